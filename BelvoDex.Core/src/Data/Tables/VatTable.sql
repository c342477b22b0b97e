USE [{CompanyName}]
CREATE TABLE [dbo].[VatTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [AddProcent] [decimal](18, 4) NULL,
    [SubtractProcent] [decimal](18, 6) NULL,
    [AccountNumber] [int] NULL,
    CONSTRAINT [PK_VatTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
INSERT INTO [dbo].[VatTable] ([AddProcent], [SubtractProcent], [AccountNumber]) VALUES (25, 20, 2610)
INSERT INTO [dbo].[VatTable] ([AddProcent], [SubtractProcent], [AccountNumber]) VALUES (12, 10.714286, 2620)
INSERT INTO [dbo].[VatTable] ([AddProcent], [SubtractProcent], [AccountNumber]) VALUES (6, 5.660377, 2630)
