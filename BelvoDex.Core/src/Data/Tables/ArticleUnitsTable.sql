USE [{CompanyName}]
CREATE TABLE [dbo].[ArticleUnitsTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [Description] [nvarchar](255) NULL,
    [CreatedBy] [nvarchar](255) NULL,
    [CreatedDateTime] [datetime] NULL,
    [ModifiedBy] [nvarchar](255) NULL,
    [ModifiedDateTime] [datetime] NULL,
    [QuantityPerUnit] [decimal](18, 4) NULL,
    CONSTRAINT [PK_ArticleUnitsTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
