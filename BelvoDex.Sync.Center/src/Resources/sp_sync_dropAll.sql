DROP PROCEDURE IF EXISTS sp_sync_AccountTable
DROP PROCEDURE IF EXISTS sp_sync_PricesToArticlesTable
DROP PROCEDURE IF EXISTS sp_sync_ArticlesTable
DROP PROCEDURE IF EXISTS sp_sync_CustomersTable
DROP TYPE IF EXISTS sp_sync_AccountTable_type
DROP TYPE IF EXISTS sp_sync_PricesToArticlesTable_Type
DROP TYPE IF EXISTS sp_sync_ArticlesTable_Type
DROP TYPE IF EXISTS sp_sync_CustomersTable_Type
