-- Stock lists: the list builder's procedures (SQL Server T-SQL), each written from the code that
-- calls it (ClassListBuilder, frmStockListProperties, frmStockTakeNew, ClassSQL.WriteListBuilder).
-- They read the ERP's stock items, categories, departments and suppliers (ERP_ tables, loaded
-- after this file). A list's products are: every stock item when StockCodes is ALL, else the
-- products chosen one by one plus those whose category, department, supplier or ERP location is
-- chosen. SN lists take serial-tracked items only, BATCHES lists batch-tracked items only.

-- Folders, for the builder's tree and the new stock-take dialog.
CREATE PROCEDURE Sage200_Fetch_StockListBuilder_GroupNames
AS
    SELECT GroupID, GroupName FROM StockTakeList_Groups ORDER BY GroupName
GO

-- One row per list, then one per chosen filter value (the stored codes, as the tree shows them and
-- StockBuilder_HighLightRows compares them with Stock_Cat, Dept_Number, Purchase_Ref and
-- SageLocation); all rows of a list together.
CREATE PROCEDURE Sage200_Fetch_StockListBuilder
AS
    SELECT ListID, GroupID, ListName, ListType, Category, Purchase_Ref, Department, SageLocation
    FROM (
        SELECT l.ListID, l.GroupID, l.ListName, l.ListType, CAST(NULL AS nvarchar(30)) AS Category,
            CAST(NULL AS nvarchar(30)) AS Purchase_Ref, CAST(NULL AS nvarchar(30)) AS Department,
            CAST(NULL AS nvarchar(30)) AS SageLocation, 0 AS RowKind
        FROM StockTakeLists l
        UNION ALL
        SELECT l.ListID, l.GroupID, l.ListName, l.ListType, c.Stock_Cat, NULL, NULL, NULL, 1
        FROM StockTakeLists l JOIN StockTakeList_Stock_Cat c ON c.ListID = l.ListID
        UNION ALL
        SELECT l.ListID, l.GroupID, l.ListName, l.ListType, NULL, p.Purchase_Ref, NULL, NULL, 2
        FROM StockTakeLists l JOIN StockTakeList_Purchase_Ref p ON p.ListID = l.ListID
        UNION ALL
        SELECT l.ListID, l.GroupID, l.ListName, l.ListType, NULL, NULL, d.Dept_Number, NULL, 3
        FROM StockTakeLists l JOIN StockTakeList_Dept_Number d ON d.ListID = l.ListID
        UNION ALL
        SELECT l.ListID, l.GroupID, l.ListName, l.ListType, NULL, NULL, NULL, s.SageLocation, 4
        FROM StockTakeLists l JOIN StockTakeList_SageLocation s ON s.ListID = l.ListID
    ) r
    ORDER BY ListID, RowKind
GO

-- One list with all its properties (LastStockTakeDateTime as the properties dialog reads it).
CREATE PROCEDURE Sage200_Fetch_StockTakeList
    @ListID int
AS
    SELECT ListID, ListName, GroupID, ListType, StockCodes, SortOrder, Perpetual_ExcludePastDays,
        AllBarcodesAreNonFixed, Perpetual_Random_10, IsReplenishmentList, Replenishment_Sold_Days,
        Replenishment_Sold_Multiplier, Replenishment_Min_Level, Replenishment_Max_Level,
        Replenishment_Transit_Location, CreatedDateTime, LastStockTakeDate AS LastStockTakeDateTime
    FROM StockTakeLists WHERE ListID = @ListID
GO

-- The preview grid: every stock item (of the tracking type asked for) with its category,
-- location, supplier and department, its last counted date, and what list @ListID has chosen:
-- Stock_Code_CheckBox 1 = chosen by itself, 2 = included through a chosen filter, 0 = not.
CREATE PROCEDURE Sage200_Fetch_StockTake_Preview
    @ListID int,
    @TraceableType nvarchar(6) = NULL
AS
    SELECT CASE WHEN EXISTS (SELECT 1 FROM StockTakeList_Stock_Code x WHERE x.ListID = @ListID AND x.Stock_Code = i.Code) THEN 1
                WHEN EXISTS (SELECT 1 FROM StockTakeList_Stock_Cat x WHERE x.ListID = @ListID AND x.Stock_Cat = c.Code)
                  OR EXISTS (SELECT 1 FROM StockTakeList_Dept_Number x WHERE x.ListID = @ListID AND x.Dept_Number = d.Code)
                  OR EXISTS (SELECT 1 FROM StockTakeList_Purchase_Ref x WHERE x.ListID = @ListID AND x.Purchase_Ref = s.AccountRef)
                  OR EXISTS (SELECT 1 FROM StockTakeList_SageLocation x WHERE x.ListID = @ListID AND x.SageLocation = i.Location) THEN 2
                ELSE 0 END AS Stock_Code_CheckBox,
        i.Code AS Stock_Code, i.Name AS Description, c.Name AS Category, c.Code AS Stock_Cat,
        i.Location AS SageLocation, s.AccountRef AS Purchase_Ref, d.Name AS Department, d.Code AS Dept_Number,
        (SELECT MAX(t.Stock_Take_Date) FROM StockTake_Items t WHERE t.Stock_Code = i.Code) AS Stock_Take_Date,
        CASE WHEN EXISTS (SELECT 1 FROM StockTakeList_Stock_Cat x WHERE x.ListID = @ListID AND x.Stock_Cat = c.Code) THEN 1 ELSE 0 END AS Selected_ThisList_Stock_Cat,
        CASE WHEN EXISTS (SELECT 1 FROM StockTakeList_SageLocation x WHERE x.ListID = @ListID AND x.SageLocation = i.Location) THEN 1 ELSE 0 END AS Selected_ThisList_SageLocation,
        CASE WHEN EXISTS (SELECT 1 FROM StockTakeList_Dept_Number x WHERE x.ListID = @ListID AND x.Dept_Number = d.Code) THEN 1 ELSE 0 END AS Selected_ThisList_Dept_Number,
        CASE WHEN EXISTS (SELECT 1 FROM StockTakeList_Purchase_Ref x WHERE x.ListID = @ListID AND x.Purchase_Ref = s.AccountRef) THEN 1 ELSE 0 END AS Selected_ThisList_Purchase_Ref,
        0 AS Highlight_Row
    FROM ERP_StockItem i
        LEFT JOIN ERP_StockCategory c ON c.CategoryID = i.CategoryID
        LEFT JOIN ERP_Department d ON d.DepartmentID = i.DepartmentID
        LEFT JOIN ERP_Supplier s ON s.SupplierID = i.SupplierID
    WHERE i.ItemType = 'STOCK-ITEM' AND (@TraceableType IS NULL OR i.TraceableType = @TraceableType)
    ORDER BY i.Code
GO

-- The preview of an SN list: serial-tracked items only.
CREATE PROCEDURE Sage200_Fetch_StockTake_Serials_Preview
    @ListID int
AS
    EXEC Sage200_Fetch_StockTake_Preview @ListID = @ListID, @TraceableType = 'SERIAL'
GO

-- The preview of a BATCHES list: batch-tracked items only.
CREATE PROCEDURE Sage200_Fetch_StockTake_Batches_Preview
    @ListID int
AS
    EXEC Sage200_Fetch_StockTake_Preview @ListID = @ListID, @TraceableType = 'BATCH'
GO

-- The filter lists of the builder: every value, Selected 1 where list @ListID has chosen it.
CREATE PROCEDURE Sage200_Select_StockTake_Distinct_Stock_Cat
    @ListID int
AS
    SELECT c.Code AS Stock_Cat, c.Name AS Category,
        CASE WHEN EXISTS (SELECT 1 FROM StockTakeList_Stock_Cat x WHERE x.ListID = @ListID AND x.Stock_Cat = c.Code) THEN 1 ELSE 0 END AS Selected
    FROM ERP_StockCategory c ORDER BY c.Name
GO

CREATE PROCEDURE Sage200_Select_StockTake_Distinct_Dept_Number
    @ListID int
AS
    SELECT d.Code AS Dept_Number, d.Name AS Department,
        CASE WHEN EXISTS (SELECT 1 FROM StockTakeList_Dept_Number x WHERE x.ListID = @ListID AND x.Dept_Number = d.Code) THEN 1 ELSE 0 END AS Selected
    FROM ERP_Department d ORDER BY d.Name
GO

CREATE PROCEDURE Sage200_Select_StockTake_Distinct_Purchase_Ref
    @ListID int
AS
    SELECT s.AccountRef AS Purchase_Ref, s.Name AS SupplierName,
        CASE WHEN EXISTS (SELECT 1 FROM StockTakeList_Purchase_Ref x WHERE x.ListID = @ListID AND x.Purchase_Ref = s.AccountRef) THEN 1 ELSE 0 END AS Selected
    FROM ERP_Supplier s ORDER BY s.AccountRef
GO

CREATE PROCEDURE Sage200_Select_StockTake_Distinct_SageLocation
    @ListID int
AS
    SELECT l.SageLocation,
        CASE WHEN EXISTS (SELECT 1 FROM StockTakeList_SageLocation x WHERE x.ListID = @ListID AND x.SageLocation = l.SageLocation) THEN 1 ELSE 0 END AS Selected
    FROM (SELECT DISTINCT Location AS SageLocation FROM ERP_StockItem WHERE Location IS NOT NULL AND ItemType = 'STOCK-ITEM') l
    ORDER BY l.SageLocation
GO

-- A new folder; returns its GroupID. "Recounts" (frmStockTakeNew) reuses the folder of that name.
CREATE PROCEDURE Sage200_WriteStockTakeLists_Group
    @GroupName nvarchar(100)
AS
    DECLARE @GroupID int
    IF @GroupName = 'Recounts'
        SELECT @GroupID = MIN(GroupID) FROM StockTakeList_Groups WHERE GroupName = @GroupName
    IF @GroupID IS NULL
    BEGIN
        INSERT INTO StockTakeList_Groups (GroupName) VALUES (@GroupName)
        SET @GroupID = SCOPE_IDENTITY()
    END
    RETURN @GroupID
GO

-- Creates a list (@ListID -1) or saves a list's properties; returns the ListID, or 0 when the name
-- is empty (nothing is written). @GroupID -1 keeps the list in its folder.
CREATE PROCEDURE Sage200_WriteStockTakeList
    @ListID int,
    @ListName nvarchar(100),
    @ListType nvarchar(10) = 'MANAGER',
    @StockCodes nvarchar(12) = NULL,
    @SortOrder nvarchar(20) = NULL,
    @GroupID int = -1,
    @Perpetual_ExcludePastDays int = NULL,
    @AllBarcodesAreNonFixed nvarchar(1) = 'N',
    @Perpetual_Random_10 int = NULL
AS
    IF @ListName IS NULL OR LTRIM(RTRIM(@ListName)) = ''
        RETURN 0
    IF @ListID > 0
    BEGIN
        UPDATE StockTakeLists SET ListName = @ListName, ListType = @ListType, StockCodes = @StockCodes,
            SortOrder = @SortOrder, Perpetual_ExcludePastDays = @Perpetual_ExcludePastDays,
            AllBarcodesAreNonFixed = @AllBarcodesAreNonFixed, Perpetual_Random_10 = @Perpetual_Random_10
        WHERE ListID = @ListID
        IF @GroupID > 0
            UPDATE StockTakeLists SET GroupID = @GroupID WHERE ListID = @ListID
        RETURN @ListID
    END
    INSERT INTO StockTakeLists (ListName, GroupID, ListType, StockCodes, SortOrder, Perpetual_ExcludePastDays,
        AllBarcodesAreNonFixed, Perpetual_Random_10)
    VALUES (@ListName, CASE WHEN @GroupID > 0 THEN @GroupID ELSE NULL END, @ListType, @StockCodes, @SortOrder,
        @Perpetual_ExcludePastDays, @AllBarcodesAreNonFixed, @Perpetual_Random_10)
    SET @ListID = SCOPE_IDENTITY()
    RETURN @ListID
GO

-- A list and everything chosen for it.
CREATE PROCEDURE Sage200_Delete_StockTakeList
    @ListID int
AS
    DELETE FROM StockTakeList_Stock_Code WHERE ListID = @ListID
    DELETE FROM StockTakeList_Stock_Cat WHERE ListID = @ListID
    DELETE FROM StockTakeList_Dept_Number WHERE ListID = @ListID
    DELETE FROM StockTakeList_SageLocation WHERE ListID = @ListID
    DELETE FROM StockTakeList_Purchase_Ref WHERE ListID = @ListID
    DELETE FROM StockTakeLists WHERE ListID = @ListID
GO

-- The chosen products and filter values, cleared and added one by one as StockListSave saves.
CREATE PROCEDURE Sage200_Delete_StockTakeList_Stock_Code
    @ListID int
AS
    DELETE FROM StockTakeList_Stock_Code WHERE ListID = @ListID
GO

CREATE PROCEDURE Sage200_Insert_StockTakeList_Stock_Code
    @ListID int,
    @Stock_Code nvarchar(30)
AS
    IF NOT EXISTS (SELECT 1 FROM StockTakeList_Stock_Code WHERE ListID = @ListID AND Stock_Code = @Stock_Code)
        INSERT INTO StockTakeList_Stock_Code (ListID, Stock_Code) VALUES (@ListID, @Stock_Code)
GO

CREATE PROCEDURE Sage200_Delete_StockTakeList_Stock_Cat
    @ListID int
AS
    DELETE FROM StockTakeList_Stock_Cat WHERE ListID = @ListID
GO

CREATE PROCEDURE Sage200_Insert_StockTakeList_Stock_Cat
    @ListID int,
    @Stock_Cat nvarchar(20)
AS
    IF NOT EXISTS (SELECT 1 FROM StockTakeList_Stock_Cat WHERE ListID = @ListID AND Stock_Cat = @Stock_Cat)
        INSERT INTO StockTakeList_Stock_Cat (ListID, Stock_Cat) VALUES (@ListID, @Stock_Cat)
GO

CREATE PROCEDURE Sage200_Delete_StockTakeList_Dept_Number
    @ListID int
AS
    DELETE FROM StockTakeList_Dept_Number WHERE ListID = @ListID
GO

CREATE PROCEDURE Sage200_Insert_StockTakeList_Dept_Number
    @ListID int,
    @Dept_Number nvarchar(10)
AS
    IF NOT EXISTS (SELECT 1 FROM StockTakeList_Dept_Number WHERE ListID = @ListID AND Dept_Number = @Dept_Number)
        INSERT INTO StockTakeList_Dept_Number (ListID, Dept_Number) VALUES (@ListID, @Dept_Number)
GO

CREATE PROCEDURE Sage200_Delete_StockTakeList_SageLocation
    @ListID int
AS
    DELETE FROM StockTakeList_SageLocation WHERE ListID = @ListID
GO

CREATE PROCEDURE Sage200_Insert_StockTakeList_SageLocation
    @ListID int,
    @SageLocation nvarchar(30)
AS
    IF NOT EXISTS (SELECT 1 FROM StockTakeList_SageLocation WHERE ListID = @ListID AND SageLocation = @SageLocation)
        INSERT INTO StockTakeList_SageLocation (ListID, SageLocation) VALUES (@ListID, @SageLocation)
GO

CREATE PROCEDURE Sage200_Delete_StockTakeList_Purchase_Ref
    @ListID int
AS
    DELETE FROM StockTakeList_Purchase_Ref WHERE ListID = @ListID
GO

CREATE PROCEDURE Sage200_Insert_StockTakeList_Purchase_Ref
    @ListID int,
    @Purchase_Ref nvarchar(8)
AS
    IF NOT EXISTS (SELECT 1 FROM StockTakeList_Purchase_Ref WHERE ListID = @ListID AND Purchase_Ref = @Purchase_Ref)
        INSERT INTO StockTakeList_Purchase_Ref (ListID, Purchase_Ref) VALUES (@ListID, @Purchase_Ref)
GO

-- Replenishment details of a list (frmReplenishmentList).
CREATE PROCEDURE Sage200_Update_StockTakeList_Replenishment
    @ListID int,
    @IsReplenishment_List nvarchar(1),
    @Sold_Days int = 0,
    @Sold_Multiplier float = 0,
    @Min_Level int = 0,
    @Max_Level int = 0,
    @Transit_Location nvarchar(30) = NULL
AS
    UPDATE StockTakeLists SET IsReplenishmentList = @IsReplenishment_List,
        Replenishment_Sold_Days = @Sold_Days, Replenishment_Sold_Multiplier = @Sold_Multiplier,
        Replenishment_Min_Level = @Min_Level, Replenishment_Max_Level = @Max_Level,
        Replenishment_Transit_Location = @Transit_Location
    WHERE ListID = @ListID
GO
