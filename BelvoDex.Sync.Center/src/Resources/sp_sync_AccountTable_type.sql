CREATE TYPE sp_sync_AccountTable_type AS TABLE (
    Number int,
    Name nvarchar(255)
)
