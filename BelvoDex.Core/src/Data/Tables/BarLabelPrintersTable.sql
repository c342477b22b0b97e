USE [{CompanyName}]
CREATE TABLE [dbo].[BarLabelPrintersTable] (
    [ID] [bigint] IDENTITY(1,1) NOT NULL,
    [Description] [nvarchar](255) NULL,
    [IpNumber] [nvarchar](255) NULL,
    CONSTRAINT [PK_BarLabelPrintersTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
