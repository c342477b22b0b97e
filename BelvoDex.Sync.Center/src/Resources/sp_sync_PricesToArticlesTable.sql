-- Sets the prices of the articles given, found by Number.
CREATE PROCEDURE sp_sync_PricesToArticlesTable
    @articles sp_sync_PricesToArticlesTable_Type READONLY,
    @syncType int
AS
BEGIN
    UPDATE ArticlesTable SET SellPrice = a.SellPrice, SellPriceInclVat = a.SellPriceInclVat, ModifiedBy = 'BelvoDex Sync Center', ModifiedDateTime = GETDATE()
    FROM ArticlesTable INNER JOIN @articles a ON ArticlesTable.Number = a.Number
    SELECT @@ROWCOUNT AS UpdatedRows, 0 AS InsertedRows, 0 AS DeletedRows
END
