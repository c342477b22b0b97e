USE [{CompanyName}]
CREATE TABLE [dbo].[TransferTable] (
    [ID] [bigint] IDENTITY(1,1) NOT NULL,
    [Data] [nvarchar](max) NULL,
    [Type] [int] NULL,
    CONSTRAINT [PK_TransferTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
