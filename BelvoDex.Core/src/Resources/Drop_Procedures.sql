DROP PROCEDURE IF EXISTS [dbo].[IndexOptimize]
DROP PROCEDURE IF EXISTS [dbo].[CommandExecute]
