USE [{CompanyName}]
CREATE TABLE [dbo].[ArticleGroupsTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [Number] [nvarchar](255) NULL,
    [Description] [nvarchar](255) NULL,
    [VatID] [int] NULL,
    [SalesAccountNumber] [int] NULL,
    [CostAccountNumber] [int] NULL,
    [NotifyMessage] [nvarchar](max) NULL,
    [ClientName] [nvarchar](255) NULL,
    [CreatedDateTime] [datetime] NULL,
    [CreatedBy] [nvarchar](255) NULL,
    [ModifiedDateTime] [datetime] NULL,
    [ModifiedBy] [nvarchar](255) NULL,
    [BongPrinterWord] [nvarchar](255) NULL,
    [CategoryID] [int] NULL,
    [TakeAwayVatID] [int] NULL,
    [TakeAwaySalesAccountNumber] [int] NULL,
    CONSTRAINT [PK_ArticleGroupsTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
