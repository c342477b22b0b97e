CREATE PROCEDURE [dbo].[IndexOptimize]
    @Databases nvarchar(max),
    @pagecountLevel int = 1000,
    @UpdateStatistics nvarchar(max) = NULL
AS
BEGIN
    DECLARE @Command nvarchar(max)
    SET @Command = CONCAT(N'EXECUTE [', @Databases, N'].[sys].[sp_updatestats]')
    IF @UpdateStatistics IS NOT NULL EXECUTE [dbo].[CommandExecute] @Command = @Command
END
