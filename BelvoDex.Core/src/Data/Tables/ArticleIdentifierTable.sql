USE [{CompanyName}]
CREATE TABLE [dbo].[ArticleIdentifierTable] (
    [ID] [bigint] IDENTITY(1,1) NOT NULL,
    [Code] [nvarchar](255) NULL,
    [ArticleNumber] [nvarchar](255) NULL,
    [VariantCode] [nvarchar](255) NULL,
    [Unit] [nvarchar](255) NULL,
    CONSTRAINT [PK_ArticleIdentifierTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
