USE [{CompanyName}]
CREATE TABLE [dbo].[DatabaseTranslationTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [Type] [nvarchar](50) NULL,
    [en-us] [nvarchar](255) NULL,
    [sv] [nvarchar](255) NULL,
    CONSTRAINT [PK_DatabaseTranslationTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
