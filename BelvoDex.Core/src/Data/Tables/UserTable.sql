USE [{CompanyName}]
CREATE TABLE [dbo].[UserTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [Name] [nvarchar](255) NULL,
    [Password] [nvarchar](255) NULL,
    [Picture] [int] NULL,
    [CreatedDateTime] [datetime] NULL,
    [CreatedBy] [nvarchar](255) NULL,
    [ClientFileName] [nvarchar](255) NULL,
    [NetsCashierId] [int] NULL,
    [UserGroupID] [int] NULL,
    CONSTRAINT [PK_UserTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
INSERT INTO [dbo].[UserTable] ([Name], [Password], [Picture], [CreatedDateTime], [CreatedBy], [ClientFileName], [NetsCashierId], [UserGroupID])
VALUES (N'Användare', N'', 0, GETDATE(), N'', N'', 0, 1)
