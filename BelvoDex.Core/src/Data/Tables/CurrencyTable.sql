USE [{CompanyName}]
CREATE TABLE [dbo].[CurrencyTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [Code] [nvarchar](255) NULL,
    [Symbol] [nvarchar](255) NULL,
    [Exchange] [decimal](18, 4) NULL,
    [CreatedDateTime] [datetime] NULL,
    [ModifiedDateTime] [datetime] NULL,
    [ModifiedBy] [nvarchar](255) NULL,
    [ProfitProcent] [decimal](18, 4) NULL,
    [ExchangeOriginal] [decimal](18, 4) NULL,
    CONSTRAINT [PK_CurrencyTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
