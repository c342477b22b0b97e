USE [{CompanyName}]
CREATE TABLE [dbo].[ClientTable] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [Name] [nvarchar](255) NULL,
    [PostalAddress1] [nvarchar](255) NULL,
    [PostalAddress2] [nvarchar](255) NULL,
    [PostalZipCode] [nvarchar](255) NULL,
    [PostalCity] [nvarchar](255) NULL,
    [PostalCountry] [nvarchar](255) NULL,
    [Phone] [nvarchar](255) NULL,
    [Fax] [nvarchar](255) NULL,
    [OrgNumber] [nvarchar](255) NULL,
    [FullName] [nvarchar](255) NULL,
    [VATNumber] [nvarchar](255) NULL,
    [SeatLocation] [nvarchar](255) NULL,
    [BankGiro] [nvarchar](255) NULL,
    [PlusGiro] [nvarchar](255) NULL,
    [CreatedBy] [nvarchar](255) NULL,
    [CreatedDateTime] [datetime] NULL,
    [ModifiedBy] [nvarchar](255) NULL,
    [ModifiedDateTime] [datetime] NULL,
    [XentaActive] [bit] NULL DEFAULT (0),
    [XentaIP] [nvarchar](255) NULL,
    [XentaExtraSlip] [bit] NULL DEFAULT (0),
    [XentaSetEnglish] [bit] NULL DEFAULT (0),
    [XentaLogPath] [nvarchar](255) NULL,
    [OrgName] [nvarchar](255) NULL,
    CONSTRAINT [PK_ClientTable] PRIMARY KEY CLUSTERED ([ID] ASC)
)
INSERT INTO [dbo].[ClientTable] ([Name], [OrgName], [PostalAddress1], [PostalAddress2], [PostalZipCode], [PostalCity], [PostalCountry], [Phone], [Fax], [OrgNumber], [FullName], [VATNumber])
VALUES (N'{CompanyName}', N'{CompanyName}', N'', N'', N'', N'', N'', N'', N'', N'', N'', N'')
