USE [{CompanyName}]
CREATE TABLE [dbo].[CombiArticlesTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [ArticlesCombiID] [int] NULL,
    [ArticleID] [bigint] NULL,
    [ArticleNumber] [nvarchar](255) NULL,
    CONSTRAINT [PK_CombiArticlesTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
