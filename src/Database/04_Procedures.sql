-- Stored procedures of the program, each written from the code that calls it.

-- The ERP's warehouses (Settings' users grid offers their names as home warehouses).
CREATE PROCEDURE Sage200_Fetch_Warehouses
AS
    SELECT Name FROM ERP_Warehouse ORDER BY Name
GO

-- Transit locations with their priorities and the number of stock rows held in each.
CREATE PROCEDURE Sage200_Fetch_Stock_TransitLocationList
AS
    SELECT t.LocationID, t.PickingPriority, t.PutAwayPriority,
        (SELECT COUNT(*) FROM Stock s WHERE s.LocationID = t.LocationID AND s.Qty_In_Stock <> 0) AS CountInUse
    FROM TransitLocations t
    ORDER BY t.LocationID
GO

CREATE PROCEDURE Sage200_Fetch_PrintQueue
AS
    SELECT ID, RecType, Filename, Value, CreatedDateTime, IsPrinted, ErrorMessage
    FROM PrintQueue ORDER BY CreatedDateTime DESC
GO

-- Every ERP stock item with the program's own properties of it.
CREATE PROCEDURE Sage200_Fetch_AllProducts
AS
    SELECT i.Code AS Stock_Code, i.Name AS SageDesc, i.UnitOfSale AS Unit_Of_Sale,
        (SELECT COUNT(*) FROM Barcodes b WHERE b.Stock_Code = i.Code) AS BarcodesExist,
        CASE WHEN EXISTS (SELECT 1 FROM PACKS k WHERE k.Outer_Stock_Code = i.Code) THEN 'Yes' ELSE '' END AS OuterPack,
        i.ItemType AS Item_Desc, p.Barcode_Label, p.Shelf_Label, p.Serial_Label, p.Serial_ScanMode,
        CASE WHEN i.HasBOM = 1 THEN 'Yes' ELSE '' END AS Has_BOM, p.TraceableItem_Mode, p.LotNo_SageColumn
    FROM ERP_StockItem i LEFT JOIN Products p ON p.Stock_Code = i.Code
    ORDER BY i.Code
GO

-- The barcodes of one product.
CREATE PROCEDURE Sage200_Fetch_Barcodes
    @Stock_Code nvarchar(30)
AS
    SELECT Barcode, Stock_Code, Qty_Default, Unit_Of_Storage, Qty_Set, Source, Barcode_Label
    FROM Barcodes WHERE Stock_Code = @Stock_Code ORDER BY Barcode
GO
