USE [{CompanyName}]
CREATE TABLE [dbo].[CompanyTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [FileAs] [nvarchar](255) NULL,
    CONSTRAINT [PK_CompanyTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
