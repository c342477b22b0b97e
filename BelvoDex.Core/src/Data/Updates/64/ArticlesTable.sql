USE [{CompanyName}]
ALTER TABLE [dbo].[ArticlesTable] ADD [UnitCode] [nvarchar](255) NULL
