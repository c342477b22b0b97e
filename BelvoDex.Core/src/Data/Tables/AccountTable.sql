USE [{CompanyName}]
CREATE TABLE [dbo].[AccountTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [Number] [smallint] NULL,
    [Name] [nvarchar](255) NULL,
    [TypeID] [smallint] NULL,
    [GroupID] [smallint] NULL,
    [CreatedBy] [nvarchar](255) NULL,
    [CreatedDate] [datetime] NULL,
    [ModifiedBy] [nvarchar](255) NULL,
    [ModifiedDate] [datetime] NULL,
    CONSTRAINT [PK_AccountTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
