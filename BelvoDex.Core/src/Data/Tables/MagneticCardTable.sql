USE [{CompanyName}]
CREATE TABLE [dbo].[MagneticCardTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [CardData] [nvarchar](255) NULL,
    [Balance] [decimal](10, 2) NULL,
    [Discount] [decimal](10, 2) NULL,
    [SoldBy] [nvarchar](255) NULL,
    [FirstUsedDateTime] [datetime] NULL,
    [LastUsedDateTime] [datetime] NULL,
    [CashID] [bigint] NULL,
    CONSTRAINT [PK_MagneticCardTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
