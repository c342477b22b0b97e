CREATE TYPE sp_sync_PricesToArticlesTable_Type AS TABLE (
    Number nvarchar(255),
    SellPrice decimal(18, 4),
    SellPriceInclVat decimal(18, 4)
)
