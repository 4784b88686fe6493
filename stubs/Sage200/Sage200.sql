-- Stands in for the ERP's database tables: the tables and columns of the ERP that the program's
-- stored procedures and the SDK stand-in read and write, with demo data for tries.
-- Plain SQL Server T-SQL. The ERP's tables live in the program's database; every name starts
-- with ERP_ so that none clashes with the program's own objects. Load after src/Database/
-- (the last batches name the demo company and its serial items in the program's tables).

-- Companies of the ERP (the program picks the one whose Name equals Company.CompanyName).
CREATE TABLE ERP_Company (
    CompanyID int IDENTITY(1,1) PRIMARY KEY,
    Name nvarchar(60) NOT NULL UNIQUE
)
GO

-- ERP users who may log on through the SDK.
CREATE TABLE ERP_User (
    UserID int IDENTITY(1,1) PRIMARY KEY,
    UserName nvarchar(30) NOT NULL UNIQUE
)
GO

-- Warehouses.
CREATE TABLE ERP_Warehouse (
    WarehouseID int IDENTITY(1,1) PRIMARY KEY,
    Name nvarchar(30) NOT NULL UNIQUE,
    Description nvarchar(60) NULL
)
GO

-- Bins of a warehouse.
CREATE TABLE ERP_Bin (
    BinID int IDENTITY(1,1) PRIMARY KEY,
    WarehouseID int NOT NULL,
    BinName nvarchar(30) NOT NULL,
    UNIQUE (WarehouseID, BinName)
)
GO

-- Stock categories (Code is the program's Stock_Cat, Name its Category).
CREATE TABLE ERP_StockCategory (
    CategoryID int IDENTITY(1,1) PRIMARY KEY,
    Code nvarchar(20) NOT NULL UNIQUE,
    Name nvarchar(60) NOT NULL
)
GO

-- Departments (Code is the program's Dept_Number, Name its Department).
CREATE TABLE ERP_Department (
    DepartmentID int IDENTITY(1,1) PRIMARY KEY,
    Code nvarchar(10) NOT NULL UNIQUE,
    Name nvarchar(60) NOT NULL
)
GO

-- Supplier accounts (AccountRef is the program's Purchase_Ref).
CREATE TABLE ERP_Supplier (
    SupplierID int IDENTITY(1,1) PRIMARY KEY,
    AccountRef nvarchar(8) NOT NULL UNIQUE,
    Name nvarchar(60) NOT NULL
)
GO

-- Customer accounts.
CREATE TABLE ERP_Customer (
    CustomerID int IDENTITY(1,1) PRIMARY KEY,
    AccountRef nvarchar(8) NOT NULL UNIQUE,
    Name nvarchar(60) NOT NULL
)
GO

-- Stock items. ItemType is STOCK-ITEM, NON-STOCK-ITEM or SERVICE-ITEM. Location is the item's
-- location text in the ERP (the program's SageLocation). TraceableType is SERIAL, BATCH or NULL;
-- RecordNosOnGoodsReceived is 1 when numbers must be recorded when goods come in. Barcode,
-- PartNumber and CommodityCode are the fields barcodes can be imported from.
CREATE TABLE ERP_StockItem (
    ItemID int IDENTITY(1,1) PRIMARY KEY,
    Code nvarchar(30) NOT NULL UNIQUE,
    Name nvarchar(60) NOT NULL,
    ItemType nvarchar(20) NOT NULL DEFAULT 'STOCK-ITEM',
    UnitOfSale nvarchar(20) NULL,
    CategoryID int NULL,
    DepartmentID int NULL,
    SupplierID int NULL,
    Location nvarchar(30) NULL,
    Barcode nvarchar(30) NULL,
    PartNumber nvarchar(30) NULL,
    CommodityCode nvarchar(30) NULL,
    TraceableType nvarchar(6) NULL,
    RecordNosOnGoodsReceived bit NOT NULL DEFAULT 0,
    HasBOM bit NOT NULL DEFAULT 0,
    ReorderLevel decimal(18,4) NOT NULL DEFAULT 0,
    ReorderQuantity decimal(18,4) NOT NULL DEFAULT 0,
    QtyOnOrder decimal(18,4) NOT NULL DEFAULT 0,
    CostPrice money NOT NULL DEFAULT 0,
    SalesPrice money NOT NULL DEFAULT 0
)
GO

-- A stock item held in a bin, with the quantity in stock there.
CREATE TABLE ERP_BinItem (
    BinItemID int IDENTITY(1,1) PRIMARY KEY,
    BinID int NOT NULL,
    ItemID int NOT NULL,
    QtyInStock decimal(18,4) NOT NULL DEFAULT 0,
    UNIQUE (BinID, ItemID)
)
GO

-- Traceable items: one row per serial number, or per batch number and bin. QtyInStock is 1 or 0
-- for a serial, the batch quantity left for a batch. BinItemID is where it is (or last was).
-- SpareText1 holds the notes the program writes.
CREATE TABLE ERP_TraceableItem (
    TraceableItemID int IDENTITY(1,1) PRIMARY KEY,
    ItemID int NOT NULL,
    IdentificationNo nvarchar(30) NOT NULL,
    BinItemID int NULL,
    QtyInStock decimal(18,4) NOT NULL DEFAULT 0,
    ItemDate datetime NULL,
    SpareText1 nvarchar(60) NULL,
    SpareText2 nvarchar(60) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE()
)
GO

-- Stock movements. MovementType is GOODS IN (purchase receipt), ADJUSTMENT IN, ADJUSTMENT OUT,
-- DESPATCH (sale) or RETURN. Quantity is positive in and negative out. Reference holds the
-- purchase or sales order number for GOODS IN, DESPATCH and RETURN.
CREATE TABLE ERP_StockMovement (
    MovementID int IDENTITY(1,1) PRIMARY KEY,
    ItemID int NOT NULL,
    BinItemID int NULL,
    MovementType nvarchar(20) NOT NULL,
    MovementDate datetime NOT NULL DEFAULT GETDATE(),
    Quantity decimal(18,4) NOT NULL,
    CostPrice money NULL,
    Reference nvarchar(30) NULL,
    SecondReference nvarchar(30) NULL,
    SupplierID int NULL,
    CustomerID int NULL,
    UserName nvarchar(30) NULL
)
GO

-- The traceable items a stock movement moved, with the quantity of each (signed as the movement).
CREATE TABLE ERP_TraceableMovement (
    TraceableMovementID int IDENTITY(1,1) PRIMARY KEY,
    TraceableItemID int NOT NULL,
    MovementID int NOT NULL,
    Quantity decimal(18,4) NOT NULL
)
GO

-- Sales order statuses.
CREATE TABLE ERP_SalesOrderStatus (
    Status int NOT NULL PRIMARY KEY,
    Name nvarchar(30) NOT NULL
)
GO

-- Sales orders. Status is one of ERP_SalesOrderStatus.
CREATE TABLE ERP_SalesOrder (
    SalesOrderID int IDENTITY(1,1) PRIMARY KEY,
    OrderNumber nvarchar(20) NOT NULL UNIQUE,
    CustomerID int NOT NULL,
    OrderDate datetime NOT NULL DEFAULT GETDATE(),
    Status int NOT NULL,
    CustomerOrderRef nvarchar(30) NULL,
    DeliveryName nvarchar(60) NULL,
    DeliveryAddress nvarchar(255) NULL,
    DeliveryPostCode nvarchar(10) NULL,
    Courier nvarchar(30) NULL
)
GO

-- Sales order lines. QtyAllocated is allocated and not yet despatched; QtyDespatched is what
-- has gone so far.
CREATE TABLE ERP_SalesOrderLine (
    SalesOrderLineID int IDENTITY(1,1) PRIMARY KEY,
    SalesOrderID int NOT NULL,
    LineNumber int NOT NULL,
    ItemID int NOT NULL,
    WarehouseID int NULL,
    QtyOrdered decimal(18,4) NOT NULL,
    QtyAllocated decimal(18,4) NOT NULL DEFAULT 0,
    QtyDespatched decimal(18,4) NOT NULL DEFAULT 0,
    UnitPrice money NOT NULL DEFAULT 0,
    UNIQUE (SalesOrderID, LineNumber)
)
GO

-- ---------------------------------------------------------------------------------------------
-- Demo data
-- ---------------------------------------------------------------------------------------------

INSERT INTO ERP_Company (Name) VALUES ('Demo Company Ltd')
GO

INSERT INTO ERP_User (UserName) VALUES ('TC2')
GO

INSERT INTO ERP_Warehouse (Name, Description) VALUES
    ('WAREHOUSE', 'Main warehouse'),
    ('SHOWROOM', 'Trade counter showroom')
GO

INSERT INTO ERP_Bin (WarehouseID, BinName)
SELECT w.WarehouseID, b.BinName
FROM ERP_Warehouse w
JOIN (SELECT 'WAREHOUSE' AS Warehouse, 'Unspecified' AS BinName
      UNION ALL SELECT 'WAREHOUSE', 'A1'
      UNION ALL SELECT 'WAREHOUSE', 'A2'
      UNION ALL SELECT 'WAREHOUSE', 'B1'
      UNION ALL SELECT 'SHOWROOM', 'Unspecified'
      UNION ALL SELECT 'SHOWROOM', 'S1') b ON b.Warehouse = w.Name
GO

INSERT INTO ERP_StockCategory (Code, Name) VALUES
    ('FIX', 'Fixings and Sealants'),
    ('ELEC', 'Electrical'),
    ('TOOL', 'Tools')
GO

INSERT INTO ERP_Department (Code, Name) VALUES
    ('01', 'Trade'),
    ('02', 'Retail')
GO

INSERT INTO ERP_Supplier (AccountRef, Name) VALUES
    ('ACME01', 'Acme Fixings Ltd'),
    ('VOLT01', 'Volt Electrical Supplies')
GO

INSERT INTO ERP_Customer (AccountRef, Name) VALUES
    ('BUILD01', 'Builders Merchants Ltd'),
    ('HOME01', 'Home Improvements plc'),
    ('SPARK01', 'Sparks Contractors')
GO

INSERT INTO ERP_StockItem (Code, Name, ItemType, UnitOfSale, CategoryID, DepartmentID, SupplierID, Location,
                           Barcode, PartNumber, TraceableType, RecordNosOnGoodsReceived, HasBOM,
                           ReorderLevel, ReorderQuantity, QtyOnOrder, CostPrice, SalesPrice) VALUES
    ('SCREW-4X40', 'Wood screws 4 x 40mm, box of 200', 'STOCK-ITEM', 'Box',
     (SELECT CategoryID FROM ERP_StockCategory WHERE Code = 'FIX'), (SELECT DepartmentID FROM ERP_Department WHERE Code = '01'),
     (SELECT SupplierID FROM ERP_Supplier WHERE AccountRef = 'ACME01'), 'A1',
     '5012345000011', 'AC-4040', NULL, 0, 0, 50, 100, 100, 3.20, 6.50),
    ('BOLT-M8', 'M8 hex bolts, pack of 10', 'STOCK-ITEM', 'Pack',
     (SELECT CategoryID FROM ERP_StockCategory WHERE Code = 'FIX'), (SELECT DepartmentID FROM ERP_Department WHERE Code = '01'),
     (SELECT SupplierID FROM ERP_Supplier WHERE AccountRef = 'ACME01'), 'A2',
     '5012345000028', 'AC-M8-10', NULL, 0, 0, 40, 100, 0, 1.10, 2.40),
    ('SEALANT-CLR', 'Clear silicone sealant 310ml', 'STOCK-ITEM', 'Each',
     (SELECT CategoryID FROM ERP_StockCategory WHERE Code = 'FIX'), (SELECT DepartmentID FROM ERP_Department WHERE Code = '02'),
     (SELECT SupplierID FROM ERP_Supplier WHERE AccountRef = 'ACME01'), 'A2',
     '5012345000035', NULL, 'BATCH', 1, 0, 24, 48, 0, 2.05, 4.99),
    ('CABLE-2.5', '2.5mm twin and earth cable, 100m', 'STOCK-ITEM', 'Drum',
     (SELECT CategoryID FROM ERP_StockCategory WHERE Code = 'ELEC'), (SELECT DepartmentID FROM ERP_Department WHERE Code = '01'),
     (SELECT SupplierID FROM ERP_Supplier WHERE AccountRef = 'VOLT01'), 'B1',
     '5012345000042', 'VT-TE25', 'BATCH', 1, 0, 5, 10, 10, 48.00, 79.00),
    ('DRILL-18V', '18V cordless drill', 'STOCK-ITEM', 'Each',
     (SELECT CategoryID FROM ERP_StockCategory WHERE Code = 'TOOL'), (SELECT DepartmentID FROM ERP_Department WHERE Code = '02'),
     (SELECT SupplierID FROM ERP_Supplier WHERE AccountRef = 'VOLT01'), 'B1',
     '5012345000059', 'VT-D18', 'SERIAL', 1, 0, 2, 5, 0, 45.00, 89.99),
    ('METER-DIG', 'Digital multimeter', 'STOCK-ITEM', 'Each',
     (SELECT CategoryID FROM ERP_StockCategory WHERE Code = 'ELEC'), (SELECT DepartmentID FROM ERP_Department WHERE Code = '01'),
     (SELECT SupplierID FROM ERP_Supplier WHERE AccountRef = 'VOLT01'), 'B1',
     '5012345000066', 'VT-MM1', 'SERIAL', 1, 0, 1, 2, 0, 18.50, 34.00),
    ('TOOLKIT', 'Electrician''s tool kit', 'STOCK-ITEM', 'Each',
     (SELECT CategoryID FROM ERP_StockCategory WHERE Code = 'TOOL'), (SELECT DepartmentID FROM ERP_Department WHERE Code = '01'),
     NULL, 'A1',
     '5012345000073', NULL, NULL, 0, 1, 0, 0, 0, 60.00, 119.00),
    ('DELIVERY', 'Delivery charge', 'SERVICE-ITEM', 'Each',
     NULL, NULL, NULL, NULL,
     NULL, NULL, NULL, 0, 0, 0, 0, 0, 0, 7.50)
GO

-- Bin stock (current quantities, after the movements below).
INSERT INTO ERP_BinItem (BinID, ItemID, QtyInStock)
SELECT b.BinID, i.ItemID, q.Qty
FROM (SELECT 'SCREW-4X40' AS Code, 'WAREHOUSE' AS Warehouse, 'A1' AS BinName, 120 AS Qty
      UNION ALL SELECT 'SCREW-4X40', 'WAREHOUSE', 'Unspecified', 30
      UNION ALL SELECT 'SCREW-4X40', 'SHOWROOM', 'S1', 10
      UNION ALL SELECT 'BOLT-M8', 'WAREHOUSE', 'A2', 200
      UNION ALL SELECT 'SEALANT-CLR', 'WAREHOUSE', 'A2', 48
      UNION ALL SELECT 'CABLE-2.5', 'WAREHOUSE', 'B1', 15
      UNION ALL SELECT 'DRILL-18V', 'WAREHOUSE', 'Unspecified', 3
      UNION ALL SELECT 'DRILL-18V', 'WAREHOUSE', 'B1', 2
      UNION ALL SELECT 'METER-DIG', 'WAREHOUSE', 'Unspecified', 2
      UNION ALL SELECT 'TOOLKIT', 'WAREHOUSE', 'A1', 4) q
JOIN ERP_StockItem i ON i.Code = q.Code
JOIN ERP_Warehouse w ON w.Name = q.Warehouse
JOIN ERP_Bin b ON b.WarehouseID = w.WarehouseID AND b.BinName = q.BinName
GO

-- Serial numbers (DR18-0006 has been sold) and batches.
INSERT INTO ERP_TraceableItem (ItemID, IdentificationNo, BinItemID, QtyInStock, SpareText1)
SELECT i.ItemID, t.IdentificationNo, bi.BinItemID, t.Qty, t.Notes
FROM (SELECT 'DRILL-18V' AS Code, 'DR18-0001' AS IdentificationNo, 'WAREHOUSE' AS Warehouse, 'Unspecified' AS BinName, 1 AS Qty, CAST(NULL AS nvarchar(60)) AS Notes
      UNION ALL SELECT 'DRILL-18V', 'DR18-0002', 'WAREHOUSE', 'Unspecified', 1, NULL
      UNION ALL SELECT 'DRILL-18V', 'DR18-0003', 'WAREHOUSE', 'Unspecified', 1, 'Box damaged'
      UNION ALL SELECT 'DRILL-18V', 'DR18-0004', 'WAREHOUSE', 'B1', 1, NULL
      UNION ALL SELECT 'DRILL-18V', 'DR18-0005', 'WAREHOUSE', 'B1', 1, NULL
      UNION ALL SELECT 'DRILL-18V', 'DR18-0006', 'WAREHOUSE', 'Unspecified', 0, NULL
      UNION ALL SELECT 'METER-DIG', 'MM-1001', 'WAREHOUSE', 'Unspecified', 1, NULL
      UNION ALL SELECT 'METER-DIG', 'MM-1002', 'WAREHOUSE', 'Unspecified', 1, NULL
      UNION ALL SELECT 'CABLE-2.5', 'LOT-C2401', 'WAREHOUSE', 'B1', 10, NULL
      UNION ALL SELECT 'CABLE-2.5', 'LOT-C2402', 'WAREHOUSE', 'B1', 5, NULL
      UNION ALL SELECT 'SEALANT-CLR', 'LOT-S0901', 'WAREHOUSE', 'A2', 48, NULL) t
JOIN ERP_StockItem i ON i.Code = t.Code
JOIN ERP_Warehouse w ON w.Name = t.Warehouse
JOIN ERP_Bin b ON b.WarehouseID = w.WarehouseID AND b.BinName = t.BinName
JOIN ERP_BinItem bi ON bi.BinID = b.BinID AND bi.ItemID = i.ItemID
GO

-- Movements that brought the stock to the quantities above.
INSERT INTO ERP_StockMovement (ItemID, BinItemID, MovementType, MovementDate, Quantity, CostPrice,
                               Reference, SupplierID, CustomerID, UserName)
SELECT i.ItemID, bi.BinItemID, m.MovementType, m.MovementDate, m.Qty, m.CostPrice,
       m.Reference, s.SupplierID, c.CustomerID, 'TC2'
FROM (SELECT 'SCREW-4X40' AS Code, 'WAREHOUSE' AS Warehouse, 'A1' AS BinName, 'GOODS IN' AS MovementType,
             CAST('2024-01-08T10:00:00' AS datetime) AS MovementDate, 120 AS Qty, 3.20 AS CostPrice, 'PO-0106' AS Reference,
             'ACME01' AS Supp, CAST(NULL AS nvarchar(8)) AS Cust
      UNION ALL SELECT 'SCREW-4X40', 'WAREHOUSE', 'Unspecified', 'ADJUSTMENT IN', '2024-01-02T09:00:00', 30, 3.20, 'OPENING', NULL, NULL
      UNION ALL SELECT 'SCREW-4X40', 'SHOWROOM', 'S1', 'ADJUSTMENT IN', '2024-01-02T09:00:00', 10, 3.20, 'OPENING', NULL, NULL
      UNION ALL SELECT 'BOLT-M8', 'WAREHOUSE', 'A2', 'GOODS IN', '2024-01-08T10:30:00', 205, 1.10, 'PO-0107', 'ACME01', NULL
      UNION ALL SELECT 'BOLT-M8', 'WAREHOUSE', 'A2', 'DESPATCH', '2024-02-12T14:00:00', -5, NULL, 'SO-1006', NULL, 'SPARK01'
      UNION ALL SELECT 'SEALANT-CLR', 'WAREHOUSE', 'A2', 'GOODS IN', '2024-01-15T11:00:00', 48, 2.05, 'PO-0105', 'ACME01', NULL
      UNION ALL SELECT 'CABLE-2.5', 'WAREHOUSE', 'B1', 'GOODS IN', '2024-01-10T08:30:00', 15, 48.00, 'PO-0104', 'VOLT01', NULL
      UNION ALL SELECT 'DRILL-18V', 'WAREHOUSE', 'Unspecified', 'GOODS IN', '2024-01-09T09:15:00', 4, 45.00, 'PO-0101', 'VOLT01', NULL
      UNION ALL SELECT 'DRILL-18V', 'WAREHOUSE', 'B1', 'GOODS IN', '2024-01-22T13:45:00', 2, 45.00, 'PO-0102', 'VOLT01', NULL
      UNION ALL SELECT 'DRILL-18V', 'WAREHOUSE', 'Unspecified', 'DESPATCH', '2024-02-14T15:30:00', -1, NULL, 'SO-1002', NULL, 'SPARK01'
      UNION ALL SELECT 'METER-DIG', 'WAREHOUSE', 'Unspecified', 'GOODS IN', '2024-01-09T09:20:00', 2, 18.50, 'PO-0103', 'VOLT01', NULL
      UNION ALL SELECT 'TOOLKIT', 'WAREHOUSE', 'A1', 'ADJUSTMENT IN', '2024-01-05T16:00:00', 4, 60.00, 'BUILD', NULL, NULL) m
JOIN ERP_StockItem i ON i.Code = m.Code
JOIN ERP_Warehouse w ON w.Name = m.Warehouse
JOIN ERP_Bin b ON b.WarehouseID = w.WarehouseID AND b.BinName = m.BinName
JOIN ERP_BinItem bi ON bi.BinID = b.BinID AND bi.ItemID = i.ItemID
LEFT JOIN ERP_Supplier s ON s.AccountRef = m.Supp
LEFT JOIN ERP_Customer c ON c.AccountRef = m.Cust
GO

-- Which serials and batches each movement moved.
INSERT INTO ERP_TraceableMovement (TraceableItemID, MovementID, Quantity)
SELECT t.TraceableItemID, m.MovementID, x.Qty
FROM (SELECT 'DRILL-18V' AS Code, 'DR18-0001' AS IdentificationNo, 'PO-0101' AS Reference, 1 AS Qty
      UNION ALL SELECT 'DRILL-18V', 'DR18-0002', 'PO-0101', 1
      UNION ALL SELECT 'DRILL-18V', 'DR18-0003', 'PO-0101', 1
      UNION ALL SELECT 'DRILL-18V', 'DR18-0006', 'PO-0101', 1
      UNION ALL SELECT 'DRILL-18V', 'DR18-0004', 'PO-0102', 1
      UNION ALL SELECT 'DRILL-18V', 'DR18-0005', 'PO-0102', 1
      UNION ALL SELECT 'DRILL-18V', 'DR18-0006', 'SO-1002', -1
      UNION ALL SELECT 'METER-DIG', 'MM-1001', 'PO-0103', 1
      UNION ALL SELECT 'METER-DIG', 'MM-1002', 'PO-0103', 1
      UNION ALL SELECT 'CABLE-2.5', 'LOT-C2401', 'PO-0104', 10
      UNION ALL SELECT 'CABLE-2.5', 'LOT-C2402', 'PO-0104', 5
      UNION ALL SELECT 'SEALANT-CLR', 'LOT-S0901', 'PO-0105', 48) x
JOIN ERP_StockItem i ON i.Code = x.Code
JOIN ERP_TraceableItem t ON t.ItemID = i.ItemID AND t.IdentificationNo = x.IdentificationNo
JOIN ERP_StockMovement m ON m.ItemID = i.ItemID AND m.Reference = x.Reference
GO

-- The program's side of the batch items: lot tracking on, their lots and the goods-in movements
-- above, and a caption for the lots' first attribute.
INSERT INTO Products (Stock_Code)
SELECT Code FROM ERP_StockItem
WHERE TraceableType = 'BATCH' AND Code NOT IN (SELECT Stock_Code FROM Products)
GO

UPDATE Products SET TraceableItem_Mode = 'IN + OUT'
WHERE Stock_Code IN (SELECT Code FROM ERP_StockItem WHERE TraceableType = 'BATCH')
GO

INSERT INTO TraceableItem (Stock_Code, LotNo, GoodsInQuantity, Qty_In_Stock, Last_Cost_Price)
SELECT i.Code, t.IdentificationNo, t.QtyInStock, t.QtyInStock, i.CostPrice
FROM ERP_TraceableItem t
JOIN ERP_StockItem i ON i.ItemID = t.ItemID
WHERE i.TraceableType = 'BATCH'
GO

INSERT INTO TraceableItemMovement (Stock_Code, LotNo, MovementDateTime, Type, Reference, Details,
                                   Account_Ref, Account_Name, Qty_In, UserID)
SELECT i.Code, t.IdentificationNo, m.MovementDate, 'Goods In', m.Reference, 'Goods received',
       s.AccountRef, s.Name, tm.Quantity, m.UserName
FROM ERP_TraceableMovement tm
JOIN ERP_TraceableItem t ON t.TraceableItemID = tm.TraceableItemID
JOIN ERP_StockItem i ON i.ItemID = t.ItemID
JOIN ERP_StockMovement m ON m.MovementID = tm.MovementID
LEFT JOIN ERP_Supplier s ON s.SupplierID = m.SupplierID
WHERE i.TraceableType = 'BATCH'
GO

UPDATE Settings SET Attribute_1_Label = 'Supplier Batch' WHERE Attribute_1_Label IS NULL
GO

INSERT INTO ERP_SalesOrderStatus (Status, Name) VALUES
    (0, 'Quote'),
    (1, 'Active'),
    (2, 'In Progress'),
    (3, 'Complete'),
    (4, 'Part Despatched'),
    (5, 'On Stop'),
    (6, 'Awaiting Invoicing'),
    (7, 'Awaiting Payment')
GO

INSERT INTO ERP_SalesOrder (OrderNumber, CustomerID, OrderDate, Status, CustomerOrderRef,
                            DeliveryName, DeliveryAddress, DeliveryPostCode, Courier)
SELECT o.OrderNumber, c.CustomerID, o.OrderDate, o.Status, o.CustomerOrderRef,
       o.DeliveryName, o.DeliveryAddress, o.DeliveryPostCode, o.Courier
FROM (SELECT 'SO-1001' AS OrderNumber, 'BUILD01' AS Cust, CAST('2024-02-10T09:00:00' AS datetime) AS OrderDate, 1 AS Status,
             'BM-5521' AS CustomerOrderRef, 'Builders Merchants Ltd' AS DeliveryName, '1 Yard Lane, Leeds' AS DeliveryAddress,
             'LS1 1AA' AS DeliveryPostCode, 'DPD' AS Courier
      UNION ALL SELECT 'SO-1002', 'SPARK01', '2024-02-11T10:30:00', 4, NULL, 'Sparks Contractors', '7 Volt Street, York', 'YO1 2BB', 'DPD'
      UNION ALL SELECT 'SO-1003', 'HOME01', '2024-02-12T11:15:00', 1, 'HI-0042', 'Home Improvements plc', '22 High Street, Hull', 'HU1 3CC', 'ROYAL MAIL'
      UNION ALL SELECT 'SO-1004', 'HOME01', '2024-02-12T15:00:00', 5, 'HI-0043', 'Home Improvements plc', '22 High Street, Hull', 'HU1 3CC', NULL
      UNION ALL SELECT 'SO-1005', 'BUILD01', '2024-02-13T08:45:00', 0, NULL, 'Builders Merchants Ltd', '1 Yard Lane, Leeds', 'LS1 1AA', NULL
      UNION ALL SELECT 'SO-1006', 'SPARK01', '2024-02-09T14:00:00', 6, NULL, 'Sparks Contractors', 'Site 4, Ring Road, York', 'YO2 4DD', 'DPD'
      UNION ALL SELECT 'SO-1007', 'BUILD01', '2024-02-14T09:30:00', 2, 'BM-5530', 'Builders Merchants Ltd', 'Unit 9, Dock Road, Leeds', 'LS9 9ZZ', 'DPD') o
JOIN ERP_Customer c ON c.AccountRef = o.Cust
GO

-- Lines: SO-1001 allocated, SO-1002 part despatched, SO-1003 new (nothing allocated),
-- SO-1004 on stop, SO-1005 quote, SO-1006 despatched awaiting invoicing, SO-1007 in progress.
INSERT INTO ERP_SalesOrderLine (SalesOrderID, LineNumber, ItemID, WarehouseID, QtyOrdered, QtyAllocated,
                                QtyDespatched, UnitPrice)
SELECT o.SalesOrderID, l.LineNumber, i.ItemID, w.WarehouseID, l.QtyOrdered, l.QtyAllocated, l.QtyDespatched, i.SalesPrice
FROM (SELECT 'SO-1001' AS OrderNumber, 1 AS LineNumber, 'SCREW-4X40' AS Code, 20 AS QtyOrdered, 20 AS QtyAllocated, 0 AS QtyDespatched
      UNION ALL SELECT 'SO-1001', 2, 'BOLT-M8', 10, 10, 0
      UNION ALL SELECT 'SO-1001', 3, 'DELIVERY', 1, 0, 0
      UNION ALL SELECT 'SO-1002', 1, 'DRILL-18V', 2, 1, 1
      UNION ALL SELECT 'SO-1002', 2, 'METER-DIG', 1, 1, 0
      UNION ALL SELECT 'SO-1003', 1, 'CABLE-2.5', 5, 0, 0
      UNION ALL SELECT 'SO-1003', 2, 'SEALANT-CLR', 6, 0, 0
      UNION ALL SELECT 'SO-1004', 1, 'TOOLKIT', 1, 0, 0
      UNION ALL SELECT 'SO-1005', 1, 'SCREW-4X40', 100, 0, 0
      UNION ALL SELECT 'SO-1006', 1, 'BOLT-M8', 5, 0, 5
      UNION ALL SELECT 'SO-1007', 1, 'SCREW-4X40', 30, 30, 0
      UNION ALL SELECT 'SO-1007', 2, 'TOOLKIT', 1, 1, 0) l
JOIN ERP_SalesOrder o ON o.OrderNumber = l.OrderNumber
JOIN ERP_StockItem i ON i.Code = l.Code
JOIN ERP_Warehouse w ON w.Name = 'WAREHOUSE'
GO

-- The program works with the demo company.
INSERT INTO Company (CompanyName)
SELECT Name FROM ERP_Company WHERE NOT EXISTS (SELECT CompanyName FROM Company)
GO

-- The program tracks the serial numbers of the demo's serial items, both in and out.
INSERT INTO Products (Stock_Code, Serial_ScanMode)
SELECT Code, 'IN + OUT' FROM ERP_StockItem
WHERE TraceableType = 'SERIAL' AND Code NOT IN (SELECT Stock_Code FROM Products)
GO
