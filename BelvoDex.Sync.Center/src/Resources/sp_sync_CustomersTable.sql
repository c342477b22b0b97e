-- @syncType 1: insert or update CustomersTable by Number; 4: delete the customers given.
CREATE PROCEDURE sp_sync_CustomersTable
    @customers sp_sync_CustomersTable_Type READONLY,
    @syncType int
AS
BEGIN
    DECLARE @updated int = 0
    DECLARE @inserted int = 0
    DECLARE @deleted int = 0
    IF @syncType = 4
    BEGIN
        DELETE FROM CustomersTable WHERE Number IN (SELECT Number FROM @customers)
        SET @deleted = @@ROWCOUNT
    END
    ELSE
    BEGIN
        UPDATE CustomersTable SET Name = c.Name, Address = c.Address, ZipCode = c.ZipCode, City = c.City, CorporateNumber = c.CorporateNumber,
            Reference = c.Reference, Mobile = c.Mobile, Email = c.Email, Notes = c.Notes, Phone = c.Phone, ModifiedBy = c.CreatedBy, ModifiedDateTime = GETDATE()
        FROM CustomersTable INNER JOIN @customers c ON CustomersTable.Number = c.Number
        SET @updated = @@ROWCOUNT
        INSERT INTO CustomersTable (Number, Name, Address, ZipCode, City, CreatedBy, CreatedDateTime, CorporateNumber, Reference, Mobile, Email, Notes, Phone)
        SELECT c.Number, c.Name, c.Address, c.ZipCode, c.City, c.CreatedBy, GETDATE(), c.CorporateNumber, c.Reference, c.Mobile, c.Email, c.Notes, c.Phone
        FROM @customers c WHERE NOT EXISTS (SELECT 1 FROM CustomersTable t WHERE t.Number = c.Number)
        SET @inserted = @@ROWCOUNT
    END
    SELECT @updated AS UpdatedRows, @inserted AS InsertedRows, @deleted AS DeletedRows
END
