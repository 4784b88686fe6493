-- Serial numbers: the procedures of the Serials screen, each written from the code that calls it.

-- The serial numbers of one serial-tracked product (classSage200SQL.FetchSerialNumbers): one row
-- per ERP traceable item, with its bin, its first receipt, its last despatch and last return
-- (from the ERP's movements), and the program's own record of it (Serials: hold flag, lot,
-- attributes). In_Stock is 1 while the ERP holds it.
CREATE PROCEDURE BL_Sage200_Fetch_SerialNumbers
    @Stock_Code nvarchar(30)
AS
    SELECT t.TraceableItemID, t.IdentificationNo AS Serial_Number, i.Code AS Stock_Code,
        su.Name AS SupplierName, mi.Reference AS PurchaseOrderNo, su.AccountRef AS SupplierRef, mi.MovementDate AS ReceiptDate,
        cu.Name AS CustomerAccountName, mo.Reference AS SOP_Number, cu.AccountRef AS CustomerAccountNumber, mo.MovementDate AS Out_DateTime,
        mr.Reference AS SOP_Return_Number, mr.MovementDate AS Return_Date,
        t.SpareText1 AS Notes, b.BinName,
        CASE WHEN t.QtyInStock > 0 THEN 1 ELSE 0 END AS In_Stock,
        s.ID, s.HoldDontDespatch, s.LotNo, s.Attribute_1, s.Attribute_4, s.Attribute_7
    FROM ERP_TraceableItem t
    JOIN ERP_StockItem i ON i.ItemID = t.ItemID
    LEFT JOIN ERP_BinItem bi ON bi.BinItemID = t.BinItemID
    LEFT JOIN ERP_Bin b ON b.BinID = bi.BinID
    LEFT JOIN ERP_StockMovement mi ON mi.MovementID = (SELECT MIN(x.MovementID) FROM ERP_TraceableMovement x WHERE x.TraceableItemID = t.TraceableItemID AND x.Quantity > 0)
    LEFT JOIN ERP_Supplier su ON su.SupplierID = mi.SupplierID
    LEFT JOIN ERP_StockMovement mo ON mo.MovementID = (SELECT MAX(x.MovementID) FROM ERP_TraceableMovement x WHERE x.TraceableItemID = t.TraceableItemID AND x.Quantity < 0)
    LEFT JOIN ERP_Customer cu ON cu.CustomerID = mo.CustomerID
    LEFT JOIN ERP_StockMovement mr ON mr.MovementID = (SELECT MAX(x.MovementID) FROM ERP_TraceableMovement x JOIN ERP_StockMovement m ON m.MovementID = x.MovementID
                                                       WHERE x.TraceableItemID = t.TraceableItemID AND m.MovementType = 'RETURN')
    LEFT JOIN Serials s ON s.TraceableItemID = t.TraceableItemID
    WHERE i.Code = @Stock_Code AND i.TraceableType = 'SERIAL'
    ORDER BY t.IdentificationNo
GO

-- The status of a serial number for a product (ClassSerials.ValidateSerialNumber through
-- GetSQLString): 0 the product has no such serial, 1 it is in stock, 3 it has been booked out.
CREATE PROCEDURE ValidateSerialNumber
    @Stock_Code nvarchar(30),
    @Serial_Number nvarchar(30)
AS
    SELECT ISNULL(MIN(CASE WHEN t.QtyInStock > 0 THEN 1 ELSE 3 END), 0)
    FROM ERP_TraceableItem t JOIN ERP_StockItem i ON i.ItemID = t.ItemID
    WHERE i.Code = @Stock_Code AND t.IdentificationNo = @Serial_Number
GO
