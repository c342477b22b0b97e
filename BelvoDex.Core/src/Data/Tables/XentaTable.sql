USE [{CompanyName}]
CREATE TABLE [dbo].[XentaTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [CashierID] [int] NULL,
    [IP] [nvarchar](255) NULL,
    [Active] [bit] NULL DEFAULT (0),
    [SetEnglish] [bit] NULL DEFAULT (0),
    [ExtraSlip] [bit] NULL DEFAULT (0),
    [LogPath] [nvarchar](255) NULL,
    CONSTRAINT [PK_XentaTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
