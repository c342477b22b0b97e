USE [{CompanyName}]
CREATE TABLE [dbo].[UserGroupsTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [Name] [nvarchar](255) NULL,
    CONSTRAINT [PK_UserGroupsTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
INSERT INTO [dbo].[UserGroupsTable] ([Name]) VALUES (N'Ansvarig'), (N'Kassör')
