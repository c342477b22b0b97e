-- @syncType 1: insert or update AccountTable by Number; 4: delete the accounts given.
CREATE PROCEDURE sp_sync_AccountTable
    @accounts sp_sync_AccountTable_type READONLY,
    @syncType int
AS
BEGIN
    DECLARE @updated int = 0
    DECLARE @inserted int = 0
    DECLARE @deleted int = 0
    IF @syncType = 4
    BEGIN
        DELETE FROM AccountTable WHERE Number IN (SELECT Number FROM @accounts)
        SET @deleted = @@ROWCOUNT
    END
    ELSE
    BEGIN
        UPDATE AccountTable SET Name = a.Name, ModifiedBy = 'BelvoDex Sync Center', ModifiedDate = GETDATE()
        FROM AccountTable INNER JOIN @accounts a ON AccountTable.Number = a.Number
        SET @updated = @@ROWCOUNT
        INSERT INTO AccountTable (Number, Name, CreatedBy, CreatedDate)
        SELECT a.Number, a.Name, 'BelvoDex Sync Center', GETDATE() FROM @accounts a
        WHERE NOT EXISTS (SELECT 1 FROM AccountTable t WHERE t.Number = a.Number)
        SET @inserted = @@ROWCOUNT
    END
    SELECT @updated AS UpdatedRows, @inserted AS InsertedRows, @deleted AS DeletedRows
END
