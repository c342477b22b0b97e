USE [{CompanyName}]
CREATE TABLE [dbo].[CashDrawerTable] (
    [ID] [bigint] IDENTITY(1,1) NOT NULL,
    [JournalNumber] [int] NULL,
    [CashierID] [int] NULL,
    [CreatedDateTime] [datetime] NULL,
    [UserName] [nvarchar](255) NULL,
    [CashID] [bigint] NULL,
    CONSTRAINT [PK_CashDrawerTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
