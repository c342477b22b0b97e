CREATE PROCEDURE [dbo].[CommandExecute]
    @Command nvarchar(max)
AS
BEGIN
    EXECUTE (@Command)
END
