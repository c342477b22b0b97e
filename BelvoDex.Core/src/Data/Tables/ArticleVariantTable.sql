USE [{CompanyName}]
CREATE TABLE [dbo].[ArticleVariantTable] (
    [ID] [bigint] IDENTITY(1,1) NOT NULL,
    [Code] [nvarchar](255) NULL,
    [ArticleNumber] [nvarchar](255) NULL,
    [Description] [nvarchar](255) NULL,
    CONSTRAINT [PK_ArticleVariantTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
