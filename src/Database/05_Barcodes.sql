-- Procedures of the Barcodes screen (products, their barcodes, properties and purchase packs),
-- each written from the code that calls it.

-- One ERP stock item's description and the program's own properties of it (frmProductAdmin).
CREATE PROCEDURE Sage200_Fetch_ProductProperties
    @Stock_Code nvarchar(30) = NULL
AS
    SELECT i.Code AS Stock_Code, i.Name AS SageDesc, p.Barcode_Label, p.Shelf_Label, p.Serial_Label,
        p.POPPrintBarcodeLabel, p.Serial_ScanMode, p.Serial_GenerateMode, p.BOMPrintBarcodeLabel, p.BOM_Kitting,
        ISNULL(p.Serial_MinLength, 0) AS Serial_MinLength, ISNULL(p.Serial_MaxLength, 0) AS Serial_MaxLength,
        p.TraceableItem_Mode, p.LotNo_SageColumn
    FROM ERP_StockItem i LEFT JOIN Products p ON p.Stock_Code = i.Code
    WHERE i.Code = @Stock_Code
GO

-- Stores the properties of one product, adding its row on the first save. NULL means "use the
-- default" or "feature off".
CREATE PROCEDURE Sage200_WriteProductProperties
    @Stock_Code nvarchar(30),
    @Barcode_Label nvarchar(255) = NULL,
    @Shelf_Label nvarchar(255) = NULL,
    @Serial_Label nvarchar(255) = NULL,
    @POPPrintBarcodeLabel nvarchar(1) = NULL,
    @Serial_ScanMode nvarchar(10) = NULL,
    @Serial_GenerateMode nvarchar(1) = NULL,
    @BOMPrintBarcodeLabel nvarchar(1) = NULL,
    @BOM_Kitting nvarchar(20) = NULL,
    @Serial_MinLength int = 0,
    @Serial_MaxLength int = 0,
    @TraceableItem_Mode nvarchar(10) = NULL,
    @LotNo_SageColumn nvarchar(30) = NULL
AS
    IF EXISTS (SELECT Stock_Code FROM Products WHERE Stock_Code = @Stock_Code)
        UPDATE Products SET Barcode_Label = @Barcode_Label, Shelf_Label = @Shelf_Label,
            Serial_Label = @Serial_Label, POPPrintBarcodeLabel = @POPPrintBarcodeLabel,
            Serial_ScanMode = @Serial_ScanMode, Serial_GenerateMode = @Serial_GenerateMode,
            BOMPrintBarcodeLabel = @BOMPrintBarcodeLabel, BOM_Kitting = @BOM_Kitting,
            Serial_MinLength = @Serial_MinLength, Serial_MaxLength = @Serial_MaxLength,
            TraceableItem_Mode = @TraceableItem_Mode, LotNo_SageColumn = @LotNo_SageColumn
        WHERE Stock_Code = @Stock_Code
    ELSE
        INSERT INTO Products (Stock_Code, Barcode_Label, Shelf_Label, Serial_Label, POPPrintBarcodeLabel,
            Serial_ScanMode, Serial_GenerateMode, BOMPrintBarcodeLabel, BOM_Kitting, Serial_MinLength,
            Serial_MaxLength, TraceableItem_Mode, LotNo_SageColumn)
        VALUES (@Stock_Code, @Barcode_Label, @Shelf_Label, @Serial_Label, @POPPrintBarcodeLabel,
            @Serial_ScanMode, @Serial_GenerateMode, @BOMPrintBarcodeLabel, @BOM_Kitting, @Serial_MinLength,
            @Serial_MaxLength, @TraceableItem_Mode, @LotNo_SageColumn)
GO

-- The purchase packs of which the product is the outer.
CREATE PROCEDURE Sage200_Fetch_Packs
    @Stock_Code nvarchar(30)
AS
    SELECT Outer_Stock_Code, Inner_Stock_Code, Qty_Pack
    FROM PACKS WHERE Outer_Stock_Code = @Stock_Code ORDER BY PackID
GO

-- The units of storage already given to barcodes, offered when a barcode is added or edited.
CREATE PROCEDURE Sage200_Select_Barcodes_Distinct_UnitOfStorage
AS
    SELECT DISTINCT Unit_Of_Storage FROM Barcodes
    WHERE Unit_Of_Storage IS NOT NULL AND Unit_Of_Storage <> ''
    ORDER BY Unit_Of_Storage
GO

-- Adds one barcode to an ERP stock item. Row counts stay on: the CSV import counts a line as
-- imported when a row was added, so a stock code the ERP does not hold adds none, and a barcode
-- that a product already holds adds none (the Add Barcode dialog refuses it too).
CREATE PROCEDURE Sage200_Insert_Barcode
    @Barcode nvarchar(30),
    @Stock_Code nvarchar(30),
    @Qty_Default float = 1,
    @Qty_Set nvarchar(1) = 'Y',
    @Unit_Of_Storage nvarchar(12) = NULL,
    @Source nvarchar(1) = 'U'
AS
    INSERT INTO Barcodes (Barcode, Stock_Code, Qty_Default, Qty_Set, Unit_Of_Storage, Source)
    SELECT @Barcode, Code, @Qty_Default, @Qty_Set, @Unit_Of_Storage, @Source
    FROM ERP_StockItem WHERE Code = @Stock_Code
        AND NOT EXISTS (SELECT Barcode FROM Barcodes WHERE Barcode = @Barcode)
GO

-- Updates a barcode's default quantity, fixed flag, unit of storage and source (never its product).
CREATE PROCEDURE Sage200_Update_Barcode
    @Barcode nvarchar(30),
    @Qty_Default float,
    @Qty_Set nvarchar(1),
    @Unit_Of_Storage nvarchar(12) = NULL,
    @Source nvarchar(1)
AS
    UPDATE Barcodes SET Qty_Default = @Qty_Default, Qty_Set = @Qty_Set,
        Unit_Of_Storage = @Unit_Of_Storage, Source = @Source
    WHERE Barcode = @Barcode
GO

-- Sets the label template printed for a barcode; NULL makes it follow the product's label.
CREATE PROCEDURE Sage200_Update_Barcode_Label
    @Barcode nvarchar(30),
    @Barcode_Label nvarchar(255) = NULL
AS
    UPDATE Barcodes SET Barcode_Label = @Barcode_Label WHERE Barcode = @Barcode
GO

-- The stock code of a scanned barcode: the program's barcodes first, then the barcode held on
-- the ERP's stock item. Barcodes are not kept per warehouse or location, so those two do not
-- narrow the search. No row when the barcode is unknown.
CREATE PROCEDURE Sage200_Search_Products
    @Barcode nvarchar(30),
    @Warehouse nvarchar(30) = '',
    @LocationID nvarchar(30) = 'ROOT'
AS
    IF EXISTS (SELECT Barcode FROM Barcodes WHERE Barcode = @Barcode)
        SELECT TOP 1 Stock_Code FROM Barcodes WHERE Barcode = @Barcode ORDER BY Stock_Code
    ELSE
        SELECT TOP 1 Code AS Stock_Code FROM ERP_StockItem WHERE Barcode = @Barcode ORDER BY Code
GO
