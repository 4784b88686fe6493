-- Stored procedures of the Batches (lots) screen, each written from the code that calls it
-- (ClassSQL.Fetch TraceableItems / TraceableItemMovements and ClassSQL.WriteTraceableItem).

-- The lots of one product with their attributes and quantities (ClassLots' lot grid).
CREATE PROCEDURE Sage200_Fetch_TraceableItems
    @Stock_Code nvarchar(30)
AS
    SELECT Stock_Code, LotNo, Attribute_1, Attribute_4, Attribute_7, GoodsInQuantity, GoodsOutQuantity,
        Qty_In_Stock, Last_Cost_Price, CreatedDateTime
    FROM TraceableItem WHERE Stock_Code = @Stock_Code ORDER BY LotNo
GO

-- The movements of one lot (ClassLots' movement grid).
CREATE PROCEDURE Sage200_Fetch_TraceableItemMovements
    @Stock_Code nvarchar(30),
    @LotNo nvarchar(20)
AS
    SELECT MovementDateTime, Type, Reference, Details, Account_Ref, Account_Name, Qty_In, Qty_Out, Qty_Used
    FROM TraceableItemMovement WHERE Stock_Code = @Stock_Code AND LotNo = @LotNo
    ORDER BY MovementDateTime, Type
GO

-- A new lot with no stock. Nothing is written when the product already has the lot number.
CREATE PROCEDURE Sage200_Insert_TraceableItem
    @Stock_Code nvarchar(30),
    @LotNo nvarchar(20),
    @Last_Cost_Price money = NULL
AS
    IF EXISTS (SELECT 1 FROM TraceableItem WHERE Stock_Code = @Stock_Code AND LotNo = @LotNo)
        RETURN 0
    INSERT INTO TraceableItem (Stock_Code, LotNo, Last_Cost_Price) VALUES (@Stock_Code, @LotNo, @Last_Cost_Price)
    RETURN 1
GO

-- Books a quantity into a lot (e.g. its opening balance, reference O/BAL) and records the movement.
CREATE PROCEDURE Sage200_TraceableItem_StockCorrectionIn
    @Stock_Code nvarchar(30),
    @LotNo nvarchar(20),
    @Qty float,
    @Reference nvarchar(30) = NULL,
    @Last_Cost_Price money = NULL
AS
    IF NOT EXISTS (SELECT 1 FROM TraceableItem WHERE Stock_Code = @Stock_Code AND LotNo = @LotNo)
        RETURN 0
    UPDATE TraceableItem SET GoodsInQuantity = GoodsInQuantity + @Qty, Qty_In_Stock = Qty_In_Stock + @Qty,
        Last_Cost_Price = ISNULL(@Last_Cost_Price, Last_Cost_Price)
    WHERE Stock_Code = @Stock_Code AND LotNo = @LotNo
    INSERT INTO TraceableItemMovement (Stock_Code, LotNo, Type, Reference, Details, Qty_In)
    VALUES (@Stock_Code, @LotNo, 'Adj In', @Reference, 'Stock correction in', @Qty)
    RETURN 1
GO

-- Writes a lot's three attributes.
CREATE PROCEDURE Sage200_Update_TraceableItem
    @Stock_Code nvarchar(30),
    @LotNo nvarchar(20),
    @Attribute_1 nvarchar(255) = NULL,
    @Attribute_4 datetime = NULL,
    @Attribute_7 float = NULL
AS
    UPDATE TraceableItem SET Attribute_1 = @Attribute_1, Attribute_4 = @Attribute_4, Attribute_7 = @Attribute_7
    WHERE Stock_Code = @Stock_Code AND LotNo = @LotNo
GO

-- Renames a lot, its movements with it. Nothing is written when the product already has the new
-- lot number.
CREATE PROCEDURE Sage200_Rename_TraceableItem_LotNo
    @Stock_Code nvarchar(30),
    @LotNo nvarchar(20),
    @LotNo_To nvarchar(20)
AS
    IF EXISTS (SELECT 1 FROM TraceableItem WHERE Stock_Code = @Stock_Code AND LotNo = @LotNo_To)
        RETURN 0
    UPDATE TraceableItem SET LotNo = @LotNo_To WHERE Stock_Code = @Stock_Code AND LotNo = @LotNo
    UPDATE TraceableItemMovement SET LotNo = @LotNo_To WHERE Stock_Code = @Stock_Code AND LotNo = @LotNo
    RETURN 1
GO
