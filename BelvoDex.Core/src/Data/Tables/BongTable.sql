USE [{CompanyName}]
CREATE TABLE [dbo].[BongTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [CashID] [int] NULL,
    [PrinterWord] [nvarchar](255) NULL,
    [Status] [int] NULL,
    [CreatedDateTime] [datetime] NULL,
    [CreatedBy] [nvarchar](255) NULL,
    [TableNumber] [decimal](18, 4) NULL,
    [ICCID] [nvarchar](255) NULL,
    [DeviceToken] [nvarchar](255) NULL,
    [Category] [nvarchar](255) NULL,
    [Advertisement] [nvarchar](max) NULL,
    [TableState] [int] NULL,
    [ReadyStatus] [int] NULL,
    [Hot] [bit] NULL DEFAULT (0),
    [TableCode] [int] NULL,
    [ReadyDateTime] [datetime] NULL,
    [SessionId] [uniqueidentifier] NULL,
    [Quantity] [int] NULL,
    CONSTRAINT [PK_BongTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
