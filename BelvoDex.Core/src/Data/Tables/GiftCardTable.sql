USE [{CompanyName}]
CREATE TABLE [dbo].[GiftCardTable] (
    [ID] [bigint] IDENTITY(1,1) NOT NULL,
    [CorporateNumber] [nvarchar](255) NULL,
    [CardType] [nvarchar](255) NULL,
    [CardNumber] [bigint] NULL,
    [CardData] [nvarchar](255) NULL,
    [Balance] [decimal](18, 4) NULL,
    [SoldBy] [nvarchar](255) NULL,
    [FirstUsedDateTime] [datetime] NULL,
    [LastUsedDateTime] [datetime] NULL,
    CONSTRAINT [PK_GiftCardTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
