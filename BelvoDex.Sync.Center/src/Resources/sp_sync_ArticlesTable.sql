-- @syncType 0 or 1: insert or update ArticlesTable by Number; 1 (every article of the other system came over) also
-- deletes the articles that are not in the list; 4: deletes the articles given.
CREATE PROCEDURE sp_sync_ArticlesTable
    @articles sp_sync_ArticlesTable_Type READONLY,
    @syncType int
AS
BEGIN
    DECLARE @updated int = 0
    DECLARE @inserted int = 0
    DECLARE @deleted int = 0
    IF @syncType = 4
    BEGIN
        DELETE FROM ArticlesTable WHERE Number IN (SELECT Number FROM @articles)
        SET @deleted = @@ROWCOUNT
    END
    ELSE
    BEGIN
        UPDATE ArticlesTable SET Active = a.Active, BarCode = a.BarCode, Description = a.Description, PurchasePrice = a.PurchasePrice,
            SellPrice = a.SellPrice, SellPriceInclVat = a.SellPriceInclVat, ArticleGroupID = a.ArticleGroupID, UnitCode = a.UnitCode,
            VatID = a.VatID, StockProduct = a.StockProduct, PlaceInStock = a.PlaceInStock, ExtraInfo = a.ExtraInfo,
            SearchDescription = a.SearchDescription, ModifiedBy = a.CreatedBy, ModifiedDateTime = GETDATE()
        FROM ArticlesTable INNER JOIN @articles a ON ArticlesTable.Number = a.Number
        SET @updated = @@ROWCOUNT
        INSERT INTO ArticlesTable (Number, Active, BarCode, Description, PurchasePrice, SellPrice, SellPriceInclVat, ArticleGroupID, InStock,
            UnitCode, VatID, StockProduct, CreatedBy, CreatedDateTime, PlaceInStock, ExtraInfo, SearchDescription)
        SELECT a.Number, a.Active, a.BarCode, a.Description, a.PurchasePrice, a.SellPrice, a.SellPriceInclVat, a.ArticleGroupID, a.InStock,
            a.UnitCode, a.VatID, a.StockProduct, a.CreatedBy, GETDATE(), a.PlaceInStock, a.ExtraInfo, a.SearchDescription
        FROM @articles a WHERE NOT EXISTS (SELECT 1 FROM ArticlesTable t WHERE t.Number = a.Number)
        SET @inserted = @@ROWCOUNT
        IF @syncType = 1
        BEGIN
            DELETE FROM ArticlesTable WHERE Number NOT IN (SELECT Number FROM @articles)
            SET @deleted = @@ROWCOUNT
        END
    END
    SELECT @updated AS UpdatedRows, @inserted AS InsertedRows, @deleted AS DeletedRows
END
