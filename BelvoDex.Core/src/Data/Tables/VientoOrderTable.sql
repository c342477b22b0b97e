USE [{CompanyName}]
CREATE TABLE [dbo].[VientoOrderTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [TableNumber] [int] NULL,
    [TableCode] [int] NULL,
    [DeviceToken] [nvarchar](255) NULL,
    CONSTRAINT [PK_VientoOrderTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
