CREATE TYPE sp_sync_CustomersTable_Type AS TABLE (
    Number nvarchar(255),
    Name nvarchar(255),
    Address nvarchar(255),
    ZipCode nvarchar(255),
    City nvarchar(255),
    CreatedBy nvarchar(255),
    CorporateNumber nvarchar(255),
    Reference nvarchar(255),
    Mobile nvarchar(255),
    Email nvarchar(255),
    Notes nvarchar(max),
    Phone nvarchar(255)
)
