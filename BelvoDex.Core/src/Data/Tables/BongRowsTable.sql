USE [{CompanyName}]
CREATE TABLE [dbo].[BongRowsTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [BongID] [int] NULL,
    [Description] [nvarchar](255) NULL,
    [Quantity] [decimal](18, 4) NULL,
    [CashID] [int] NULL,
    [RowID] [int] NULL,
    [ArticleID] [int] NULL,
    [TableNumber] [int] NULL,
    [Status] [int] NULL,
    [Advertisement] [nvarchar](max) NULL,
    [Hot] [bit] NULL DEFAULT (0),
    [HotValue] [int] NULL,
    CONSTRAINT [PK_BongRowsTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
