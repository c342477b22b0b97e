USE [{CompanyName}]
CREATE TABLE [dbo].[ArticleGroupCategoryTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [Description] [nvarchar](255) NULL,
    [BongPrinterName] [nvarchar](255) NULL,
    CONSTRAINT [PK_ArticleGroupCategoryTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
