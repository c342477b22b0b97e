CREATE TYPE sp_sync_ArticlesTable_Type AS TABLE (
    Number nvarchar(255),
    Active bit,
    BarCode nvarchar(255),
    Description nvarchar(255),
    PurchasePrice decimal(18, 4),
    SellPrice decimal(18, 4),
    SellPriceInclVat decimal(18, 4),
    ArticleGroupID int,
    InStock decimal(18, 4),
    UnitCode nvarchar(255),
    VatID int,
    StockProduct bit,
    CreatedBy nvarchar(255),
    PlaceInStock nvarchar(255),
    ExtraInfo nvarchar(max),
    SearchDescription nvarchar(max)
)
