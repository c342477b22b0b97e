USE [{CompanyName}]
CREATE TABLE [dbo].[UserFunctionsTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [UserGroupID] [int] NULL,
    [Level] [int] NULL,
    [FunctionName] [nvarchar](255) NULL,
    [Access] [bit] NULL DEFAULT (0),
    CONSTRAINT [PK_UserFunctionsTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
