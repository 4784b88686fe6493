-- Stock takes: the procedures of the stock-take screen (SQL Server T-SQL), each written from the
-- code that calls it (ClassStockTake, frmStockTake, frmStockTakeNew, ClassSQL.WriteStockTake,
-- WriteStockTakeSN, InsertNewStockTake, GetSQLString). Stored codes kept as the code reads them:
-- StockTakes.Status_n NEW / IN PROGRESS / FINISHED / USER ABANDON (StatusCol1 sums them up),
-- ReviewStatus NULL / PART REVIEWED / COMPLETE / BINS REVIEWED; StockTake_Items.Status is
-- StockTakeItemStatus (0 not counted, 1 counted, 2 counted and matching the ERP, 3 marked for a
-- recount, 4 marked to update the ERP, 6 re-count listed, 7 ERP updated), Status_PO NULL, 1 or 2.
-- The counters' terminals (through the Core Server) write Qty_Actual_n, Status and Status_n.
-- Saving a review posts each adjustment to the ERP's stock (ERP_BinItem and ERP_StockMovement).

-- The ERP's stock items a stock list may count (kept by the program in dtAllStockListProducts).
CREATE PROCEDURE Sage200_Fetch_AllStockListProducts
AS
    SELECT i.Code AS Stock_Code, i.Name AS Description, i.Location AS SageLocation
    FROM ERP_StockItem i WHERE i.ItemType = 'STOCK-ITEM' ORDER BY i.Code
GO

-- The stock takes, newest first, with their list and the counters' progress summed up in
-- StatusCol1: USER ABANDON when one abandoned, FINISHED when all finished, IN PROGRESS when one
-- started, '' when none has.
CREATE PROCEDURE Sage200_Fetch_StockTake_Headers
AS
    SELECT h.StockTakeID, h.StockTakeName, h.ListID, h.ListType, l.ListName, h.UserID_1, h.UserID_2, h.UserID_3,
        h.UserNotes_1, h.UserNotes_2, h.UserNotes_3, h.CreateSubTotal, h.CountMultipleLocations,
        h.CreatedDateTime, h.FinishDateTime, h.ReviewStatus,
        CASE WHEN h.Abandoned > 0 THEN 'USER ABANDON'
             WHEN h.Users > 0 AND h.Finished = h.Users THEN 'FINISHED'
             WHEN h.Started > 0 OR h.Finished > 0 THEN 'IN PROGRESS'
             ELSE '' END AS StatusCol1
    FROM (SELECT s.*,
            CASE WHEN s.Status_1 = 'USER ABANDON' THEN 1 ELSE 0 END + CASE WHEN s.Status_2 = 'USER ABANDON' THEN 1 ELSE 0 END + CASE WHEN s.Status_3 = 'USER ABANDON' THEN 1 ELSE 0 END + CASE WHEN s.Status_4 = 'USER ABANDON' THEN 1 ELSE 0 END + CASE WHEN s.Status_5 = 'USER ABANDON' THEN 1 ELSE 0 END + CASE WHEN s.Status_6 = 'USER ABANDON' THEN 1 ELSE 0 END + CASE WHEN s.Status_7 = 'USER ABANDON' THEN 1 ELSE 0 END + CASE WHEN s.Status_8 = 'USER ABANDON' THEN 1 ELSE 0 END + CASE WHEN s.Status_9 = 'USER ABANDON' THEN 1 ELSE 0 END AS Abandoned,
            CASE WHEN s.Status_1 = 'IN PROGRESS' THEN 1 ELSE 0 END + CASE WHEN s.Status_2 = 'IN PROGRESS' THEN 1 ELSE 0 END + CASE WHEN s.Status_3 = 'IN PROGRESS' THEN 1 ELSE 0 END + CASE WHEN s.Status_4 = 'IN PROGRESS' THEN 1 ELSE 0 END + CASE WHEN s.Status_5 = 'IN PROGRESS' THEN 1 ELSE 0 END + CASE WHEN s.Status_6 = 'IN PROGRESS' THEN 1 ELSE 0 END + CASE WHEN s.Status_7 = 'IN PROGRESS' THEN 1 ELSE 0 END + CASE WHEN s.Status_8 = 'IN PROGRESS' THEN 1 ELSE 0 END + CASE WHEN s.Status_9 = 'IN PROGRESS' THEN 1 ELSE 0 END AS Started,
            CASE WHEN s.Status_1 = 'FINISHED' THEN 1 ELSE 0 END + CASE WHEN s.Status_2 = 'FINISHED' THEN 1 ELSE 0 END + CASE WHEN s.Status_3 = 'FINISHED' THEN 1 ELSE 0 END + CASE WHEN s.Status_4 = 'FINISHED' THEN 1 ELSE 0 END + CASE WHEN s.Status_5 = 'FINISHED' THEN 1 ELSE 0 END + CASE WHEN s.Status_6 = 'FINISHED' THEN 1 ELSE 0 END + CASE WHEN s.Status_7 = 'FINISHED' THEN 1 ELSE 0 END + CASE WHEN s.Status_8 = 'FINISHED' THEN 1 ELSE 0 END + CASE WHEN s.Status_9 = 'FINISHED' THEN 1 ELSE 0 END AS Finished,
            CASE WHEN s.UserID_1 IS NOT NULL THEN 1 ELSE 0 END + CASE WHEN s.UserID_2 IS NOT NULL THEN 1 ELSE 0 END + CASE WHEN s.UserID_3 IS NOT NULL THEN 1 ELSE 0 END + CASE WHEN s.UserID_4 IS NOT NULL THEN 1 ELSE 0 END + CASE WHEN s.UserID_5 IS NOT NULL THEN 1 ELSE 0 END + CASE WHEN s.UserID_6 IS NOT NULL THEN 1 ELSE 0 END + CASE WHEN s.UserID_7 IS NOT NULL THEN 1 ELSE 0 END + CASE WHEN s.UserID_8 IS NOT NULL THEN 1 ELSE 0 END + CASE WHEN s.UserID_9 IS NOT NULL THEN 1 ELSE 0 END AS Users
          FROM StockTakes s) h
        LEFT JOIN StockTakeLists l ON l.ListID = h.ListID
    ORDER BY h.StockTakeID DESC
GO

-- How many stock takes already have this name.
CREATE PROCEDURE Sage200_ValidateStockTakeName
    @StockTakeName nvarchar(100)
AS
    SELECT COUNT(*) FROM StockTakes WHERE StockTakeName = @StockTakeName
GO

-- How many perpetual stock takes are still being counted (not finished).
CREATE PROCEDURE Sage200_ValidateNewPerpetualStockTake
AS
    SELECT COUNT(*) FROM StockTakes WHERE ListType = 'PERPETUAL' AND (ReviewStatus IS NULL OR ReviewStatus = '')
GO

-- 1 while the review has not started (the ERP's stock levels are still to be taken), else 0.
CREATE PROCEDURE Sage200_ValidateStockTakeComplete
    @StockTakeID int
AS
    SELECT CASE WHEN ReviewStartDateTime IS NULL THEN 1 ELSE 0 END FROM StockTakes WHERE StockTakeID = @StockTakeID
GO

-- A new stock take on list @ListID; returns its StockTakeID (-1 when the list does not exist).
-- The list's products are listed for the counters (serial numbers in stock too for an SN list);
-- EMPTY and PERPETUAL lists count whatever the counters scan.
CREATE PROCEDURE Sage200_Insert_StockTake_Header
    @ListID int,
    @StockTakeName nvarchar(100),
    @CreateSubTotal nvarchar(1) = NULL,
    @UserID_1 nvarchar(20) = NULL,
    @Status_1 nvarchar(20) = NULL,
    @UserNotes_1 nvarchar(255) = NULL,
    @UserID_2 nvarchar(20) = NULL,
    @Status_2 nvarchar(20) = NULL,
    @UserNotes_2 nvarchar(255) = NULL,
    @UserID_3 nvarchar(20) = NULL,
    @Status_3 nvarchar(20) = NULL,
    @UserNotes_3 nvarchar(255) = NULL,
    @UserID_4 nvarchar(20) = NULL,
    @Status_4 nvarchar(20) = NULL,
    @UserNotes_4 nvarchar(255) = NULL,
    @UserID_5 nvarchar(20) = NULL,
    @Status_5 nvarchar(20) = NULL,
    @UserNotes_5 nvarchar(255) = NULL,
    @UserID_6 nvarchar(20) = NULL,
    @Status_6 nvarchar(20) = NULL,
    @UserNotes_6 nvarchar(255) = NULL,
    @UserID_7 nvarchar(20) = NULL,
    @Status_7 nvarchar(20) = NULL,
    @UserNotes_7 nvarchar(255) = NULL,
    @UserID_8 nvarchar(20) = NULL,
    @Status_8 nvarchar(20) = NULL,
    @UserNotes_8 nvarchar(255) = NULL,
    @UserID_9 nvarchar(20) = NULL,
    @Status_9 nvarchar(20) = NULL,
    @UserNotes_9 nvarchar(255) = NULL,
    @CountMultipleLocations nvarchar(12) = NULL
AS
    DECLARE @ListType nvarchar(10)
    DECLARE @StockCodes nvarchar(12)
    DECLARE @StockTakeID int
    SELECT @ListType = ListType, @StockCodes = StockCodes FROM StockTakeLists WHERE ListID = @ListID
    IF @ListType IS NULL
        RETURN -1
    INSERT INTO StockTakes (StockTakeName, ListID, ListType, CreateSubTotal, CountMultipleLocations,
        UserID_1, Status_1, UserNotes_1, UserID_2, Status_2, UserNotes_2, UserID_3, Status_3, UserNotes_3, UserID_4, Status_4, UserNotes_4, UserID_5, Status_5, UserNotes_5, UserID_6, Status_6, UserNotes_6, UserID_7, Status_7, UserNotes_7, UserID_8, Status_8, UserNotes_8, UserID_9, Status_9, UserNotes_9)
    VALUES (@StockTakeName, @ListID, @ListType, @CreateSubTotal, @CountMultipleLocations,
        @UserID_1, @Status_1, @UserNotes_1, @UserID_2, @Status_2, @UserNotes_2, @UserID_3, @Status_3, @UserNotes_3, @UserID_4, @Status_4, @UserNotes_4, @UserID_5, @Status_5, @UserNotes_5, @UserID_6, @Status_6, @UserNotes_6, @UserID_7, @Status_7, @UserNotes_7, @UserID_8, @Status_8, @UserNotes_8, @UserID_9, @Status_9, @UserNotes_9)
    SET @StockTakeID = SCOPE_IDENTITY()
    IF @ListType <> 'EMPTY' AND @ListType <> 'PERPETUAL'
    BEGIN
        INSERT INTO StockTake_Items (StockTakeID, Stock_Code, Status)
        SELECT @StockTakeID, i.Code, 0 FROM ERP_StockItem i
        WHERE i.ItemType = 'STOCK-ITEM'
                    AND (@ListType <> 'SN' OR i.TraceableType = 'SERIAL')
                    AND (@ListType <> 'BATCHES' OR i.TraceableType = 'BATCH')
                    AND (@StockCodes = 'ALL'
                        OR EXISTS (SELECT 1 FROM StockTakeList_Stock_Code x WHERE x.ListID = @ListID AND x.Stock_Code = i.Code)
                        OR EXISTS (SELECT 1 FROM StockTakeList_Stock_Cat x JOIN ERP_StockCategory c ON c.Code = x.Stock_Cat WHERE x.ListID = @ListID AND c.CategoryID = i.CategoryID)
                        OR EXISTS (SELECT 1 FROM StockTakeList_Dept_Number x JOIN ERP_Department d ON d.Code = x.Dept_Number WHERE x.ListID = @ListID AND d.DepartmentID = i.DepartmentID)
                        OR EXISTS (SELECT 1 FROM StockTakeList_Purchase_Ref x JOIN ERP_Supplier s ON s.AccountRef = x.Purchase_Ref WHERE x.ListID = @ListID AND s.SupplierID = i.SupplierID)
                        OR EXISTS (SELECT 1 FROM StockTakeList_SageLocation x WHERE x.ListID = @ListID AND x.SageLocation = i.Location))
    END
    IF @ListType = 'SN'
    BEGIN
        INSERT INTO StockTake_Serials (StockTakeID, Stock_Code, Serial_Number, LocationID, Status)
        SELECT @StockTakeID, i.Code, t.IdentificationNo, b.BinName, 0
        FROM StockTake_Items si
            JOIN ERP_StockItem i ON i.Code = si.Stock_Code
            JOIN ERP_TraceableItem t ON t.ItemID = i.ItemID AND t.QtyInStock > 0
            LEFT JOIN ERP_BinItem bi ON bi.BinItemID = t.BinItemID
            LEFT JOIN ERP_Bin b ON b.BinID = bi.BinID
        WHERE si.StockTakeID = @StockTakeID
    END
    RETURN @StockTakeID
GO

-- The review starts: the ERP's quantity in stock is taken for each product, each counted product
-- gets the counted quantity (summed when the counters' totals are summed) as its reviewed
-- quantity, its adjustment, and status 2 when it matches the ERP, else 1.
CREATE PROCEDURE Sage200_Update_StockTake_StartReview
    @StockTakeID int
AS
    DECLARE @CreateSubTotal nvarchar(1)
    SELECT @CreateSubTotal = CreateSubTotal FROM StockTakes WHERE StockTakeID = @StockTakeID
    UPDATE StockTake_Items SET Qty_In_Stock_Sage = CAST(ISNULL((SELECT SUM(b.QtyInStock) FROM ERP_BinItem b
            JOIN ERP_StockItem i ON i.ItemID = b.ItemID WHERE i.Code = StockTake_Items.Stock_Code), 0) AS float)
    WHERE StockTakeID = @StockTakeID
    UPDATE StockTake_Items SET Qty_Actual_Reviewed = CASE WHEN @CreateSubTotal = 'Y'
            THEN ISNULL(Qty_Actual_1, 0) + ISNULL(Qty_Actual_2, 0) + ISNULL(Qty_Actual_3, 0) + ISNULL(Qty_Actual_4, 0) + ISNULL(Qty_Actual_5, 0) + ISNULL(Qty_Actual_6, 0) + ISNULL(Qty_Actual_7, 0) + ISNULL(Qty_Actual_8, 0) + ISNULL(Qty_Actual_9, 0)
            ELSE COALESCE(Qty_Actual_1, Qty_Actual_2, Qty_Actual_3, Qty_Actual_4, Qty_Actual_5, Qty_Actual_6, Qty_Actual_7, Qty_Actual_8, Qty_Actual_9) END
    WHERE StockTakeID = @StockTakeID AND Status IN (0, 1) AND (Qty_Actual_1 IS NOT NULL OR Qty_Actual_2 IS NOT NULL OR Qty_Actual_3 IS NOT NULL OR Qty_Actual_4 IS NOT NULL OR Qty_Actual_5 IS NOT NULL OR Qty_Actual_6 IS NOT NULL OR Qty_Actual_7 IS NOT NULL OR Qty_Actual_8 IS NOT NULL OR Qty_Actual_9 IS NOT NULL)
    UPDATE StockTake_Items SET SageAdjustment = Qty_Actual_Reviewed - Qty_In_Stock_Sage,
        Status = CASE WHEN Qty_Actual_Reviewed = Qty_In_Stock_Sage THEN 2 ELSE 1 END
    WHERE StockTakeID = @StockTakeID AND Status IN (0, 1) AND Qty_Actual_Reviewed IS NOT NULL
    UPDATE StockTakes SET ReviewStartDateTime = GETDATE() WHERE StockTakeID = @StockTakeID
GO

-- The review grid: one row per product of the stock take with the counts, the ERP's quantity
-- (live until the review starts), the review, reorder figures and the header's fields.
CREATE PROCEDURE Sage200_Fetch_StockTake_Review
    @StockTakeID int,
    @ListID int = NULL
AS
    SELECT t.Stock_Code, ISNULL(i.Name, '') AS Description,
        t.Qty_Actual_1, t.Qty_Actual_2, t.Qty_Actual_3,
        ISNULL(t.Qty_In_Stock_Sage, CAST((SELECT SUM(b.QtyInStock) FROM ERP_BinItem b WHERE b.ItemID = i.ItemID) AS float)) AS Qty_In_Stock_Sage,
        t.Qty_Actual_Reviewed, t.SageAdjustment, t.Status, t.Status_PO,
        CAST(i.ReorderLevel AS float) AS Qty_Reorder_Level, CAST(i.ReorderQuantity AS float) AS Qty_Reorder,
        CAST(i.QtyOnOrder AS float) AS Qty_On_Order,
        CASE t.Status WHEN 0 THEN 'Not Counted' WHEN 2 THEN 'Matched' WHEN 3 THEN 'Pending Recount'
            WHEN 4 THEN 'Pending Update' WHEN 6 THEN 'Recount' WHEN 7 THEN 'Sage Updated' ELSE '' END AS StatusDescription,
        t.Notes, t.Stock_Take_Date,
        CASE WHEN t.Qty_Actual_1 IS NOT NULL OR t.Qty_Actual_2 IS NOT NULL OR t.Qty_Actual_3 IS NOT NULL OR t.Qty_Actual_4 IS NOT NULL OR t.Qty_Actual_5 IS NOT NULL OR t.Qty_Actual_6 IS NOT NULL OR t.Qty_Actual_7 IS NOT NULL OR t.Qty_Actual_8 IS NOT NULL OR t.Qty_Actual_9 IS NOT NULL THEN ISNULL(t.Qty_Actual_1, 0) + ISNULL(t.Qty_Actual_2, 0) + ISNULL(t.Qty_Actual_3, 0) + ISNULL(t.Qty_Actual_4, 0) + ISNULL(t.Qty_Actual_5, 0) + ISNULL(t.Qty_Actual_6, 0) + ISNULL(t.Qty_Actual_7, 0) + ISNULL(t.Qty_Actual_8, 0) + ISNULL(t.Qty_Actual_9, 0) END AS SubTotal,
        h.CreateSubTotal, h.UserID_1, h.UserID_2, h.UserID_3, h.ReviewStatus
    FROM StockTake_Items t
        JOIN StockTakes h ON h.StockTakeID = t.StockTakeID
        LEFT JOIN ERP_StockItem i ON i.Code = t.Stock_Code
    WHERE t.StockTakeID = @StockTakeID
    ORDER BY t.Stock_Code
GO

-- Saves one reviewed line. Status 7 (the ERP updated) with an adjustment posts it to the ERP once:
-- the item's first bin changes by the adjustment and an ADJUSTMENT IN/OUT movement is written.
CREATE PROCEDURE Sage200_Update_StockTake_SaveReview
    @StockTakeID int,
    @Stock_Code nvarchar(30),
    @Qty_Actual_Save nvarchar(1) = NULL,
    @Qty_Actual_Reviewed float = 0,
    @Adjustment_Save nvarchar(1) = NULL,
    @SageAdjustment float = 0,
    @Status int,
    @Stock_Take_Date datetime = NULL,
    @Status_PO int = NULL,
    @Notes nvarchar(255) = NULL
AS
    DECLARE @OldStatus int
    DECLARE @ItemID int
    DECLARE @BinItemID int
    DECLARE @Name nvarchar(100)
    DECLARE @ListID int
    SELECT @OldStatus = Status FROM StockTake_Items WHERE StockTakeID = @StockTakeID AND Stock_Code = @Stock_Code
    IF @Status = 7 AND @Adjustment_Save = 'Y' AND ISNULL(@OldStatus, 0) <> 7
    BEGIN
        SELECT @ItemID = ItemID FROM ERP_StockItem WHERE Code = @Stock_Code
        SELECT @BinItemID = MIN(BinItemID) FROM ERP_BinItem WHERE ItemID = @ItemID
        IF @BinItemID IS NULL AND @ItemID IS NOT NULL
        BEGIN
            INSERT INTO ERP_BinItem (BinID, ItemID, QtyInStock) SELECT MIN(BinID), @ItemID, 0 FROM ERP_Bin
            SET @BinItemID = SCOPE_IDENTITY()
        END
        IF @BinItemID IS NOT NULL
        BEGIN
            SELECT @Name = StockTakeName FROM StockTakes WHERE StockTakeID = @StockTakeID
            UPDATE ERP_BinItem SET QtyInStock = QtyInStock + @SageAdjustment WHERE BinItemID = @BinItemID
            INSERT INTO ERP_StockMovement (ItemID, BinItemID, MovementType, MovementDate, Quantity, Reference, SecondReference)
            VALUES (@ItemID, @BinItemID, CASE WHEN @SageAdjustment > 0 THEN 'ADJUSTMENT IN' ELSE 'ADJUSTMENT OUT' END,
                ISNULL(@Stock_Take_Date, GETDATE()), @SageAdjustment, 'STOCK TAKE', LEFT(@Name, 30))
        END
    END
    UPDATE StockTake_Items SET
        Qty_Actual_Reviewed = CASE WHEN @Qty_Actual_Save = 'Y' THEN @Qty_Actual_Reviewed ELSE Qty_Actual_Reviewed END,
        SageAdjustment = CASE WHEN @Adjustment_Save = 'Y' THEN @SageAdjustment ELSE 0 END,
        Status = @Status, Status_PO = @Status_PO, Notes = @Notes, Stock_Take_Date = @Stock_Take_Date
    WHERE StockTakeID = @StockTakeID AND Stock_Code = @Stock_Code
    IF @Status = 7
    BEGIN
        SELECT @ListID = ListID FROM StockTakes WHERE StockTakeID = @StockTakeID
        UPDATE StockTakeLists SET LastStockTakeDate = ISNULL(@Stock_Take_Date, GETDATE()) WHERE ListID = @ListID
    END
GO

-- The stock take's review status (NULL when left out: not reviewed); COMPLETE closes it.
CREATE PROCEDURE Sage200_Update_StockTakeHeader_ReviewStatus
    @StockTakeID int,
    @ReviewStatus nvarchar(15) = NULL
AS
    UPDATE StockTakes SET ReviewStatus = @ReviewStatus,
        ClosedDateTime = CASE WHEN @ReviewStatus = 'COMPLETE' THEN GETDATE() ELSE NULL END
    WHERE StockTakeID = @StockTakeID
GO

-- The review by bin: one row per product and bin counted, with the program's bin quantity.
CREATE PROCEDURE Sage200_Fetch_StockTake_Review_Locations
    @StockTakeID int,
    @ListID int = NULL
AS
    SELECT t.Stock_Code, t.LocationID, t.LotNo, t.Qty_Actual_1, t.Qty_Actual_2, t.Qty_Actual_3,
        ISNULL(t.Qty_In_Stock_Bin, (SELECT SUM(s.Qty_In_Stock) FROM Stock s WHERE s.Stock_Code = t.Stock_Code AND s.LocationID = t.LocationID AND s.LotNo = t.LotNo)) AS Qty_In_Stock_Bin,
        t.Qty_Actual_Reviewed, t.BinAdjustment, t.Status,
        CASE t.Status WHEN 0 THEN 'Not Counted' WHEN 8 THEN 'New Bin' WHEN 9 THEN 'Pending Update' WHEN 10 THEN 'Bin Updated' ELSE '' END AS StatusDescription,
        p.TraceableItem_Mode,
        CASE WHEN t.Qty_Actual_1 IS NOT NULL OR t.Qty_Actual_2 IS NOT NULL OR t.Qty_Actual_3 IS NOT NULL
             THEN ISNULL(t.Qty_Actual_1, 0) + ISNULL(t.Qty_Actual_2, 0) + ISNULL(t.Qty_Actual_3, 0) END AS SubTotal,
        h.CreateSubTotal, h.UserID_1, h.UserID_2, h.UserID_3, h.ReviewStatus
    FROM StockTake_Bins t
        JOIN StockTakes h ON h.StockTakeID = t.StockTakeID
        LEFT JOIN Products p ON p.Stock_Code = t.Stock_Code
    WHERE t.StockTakeID = @StockTakeID
    ORDER BY t.Stock_Code, t.LocationID
GO

-- Saves one bin's review: the program's bin quantity becomes the reviewed count.
CREATE PROCEDURE Sage200_Update_StockTake_Bins_Review
    @StockTakeID int,
    @LocationID nvarchar(30),
    @Stock_Code nvarchar(30),
    @Qty_Actual_Save nvarchar(1) = NULL,
    @Qty_Actual_Reviewed float = 0,
    @Adjustment_Save nvarchar(1) = NULL,
    @BinAdjustment float = 0,
    @Status int,
    @Stock_Take_Date datetime = NULL,
    @UserID nvarchar(20) = NULL
AS
    UPDATE StockTake_Bins SET
        Qty_Actual_Reviewed = CASE WHEN @Qty_Actual_Save = 'Y' THEN @Qty_Actual_Reviewed ELSE Qty_Actual_Reviewed END,
        BinAdjustment = CASE WHEN @Adjustment_Save = 'Y' THEN @BinAdjustment ELSE 0 END,
        Status = @Status, Stock_Take_Date = @Stock_Take_Date, UserID = @UserID
    WHERE StockTakeID = @StockTakeID AND Stock_Code = @Stock_Code AND LocationID = @LocationID
    IF @Qty_Actual_Save = 'Y'
    BEGIN
        IF EXISTS (SELECT 1 FROM Stock WHERE Stock_Code = @Stock_Code AND LocationID = @LocationID AND LotNo = '')
            UPDATE Stock SET Qty_In_Stock = @Qty_Actual_Reviewed, Qty_Last_Stock_Take = @Qty_Actual_Reviewed,
                Stock_Take_Date = @Stock_Take_Date, Stock_Take_UserID = @UserID, LastUpdateDateTime = GETDATE()
            WHERE Stock_Code = @Stock_Code AND LocationID = @LocationID AND LotNo = ''
        ELSE
            INSERT INTO Stock (Stock_Code, Warehouse, LocationID, LotNo, Qty_In_Stock, Stock_Take_Date, Qty_Last_Stock_Take, Stock_Take_UserID)
            VALUES (@Stock_Code, '', @LocationID, '', @Qty_Actual_Reviewed, @Stock_Take_Date, @Qty_Actual_Reviewed, @UserID)
    END
GO

-- The serial-number review grid (Selected is the user's tick, 0 to start with).
CREATE PROCEDURE Sage200_Fetch_StockTake_Serials_Review
    @StockTakeID int,
    @ListID int = NULL
AS
    SELECT s.Serial_ID, s.Stock_Code, s.Serial_Number, s.LocationID, s.ScannedLocationID, s.Status,
        CASE s.Status WHEN 0 THEN 'Not Scanned' WHEN 1 THEN 'Valid' WHEN 2 THEN 'Location differs'
            WHEN 3 THEN 'Recount' WHEN 5 THEN 'Not in Sage' WHEN 8 THEN 'Updated' WHEN 9 THEN 'Location updated'
            WHEN 10 THEN 'Added' ELSE '' END AS StatusDescription,
        s.Notes, 0 AS Selected
    FROM StockTake_Serials s
    WHERE s.StockTakeID = @StockTakeID
    ORDER BY s.Stock_Code, s.Serial_Number
GO

-- Saves one serial's review decision (8 valid, 9 location updated, 10 added: not in the ERP).
CREATE PROCEDURE Sage200_Update_StockTake_Serials_Review
    @StockTakeID int,
    @ID int,
    @Status int,
    @Stock_Code nvarchar(30),
    @Serial_Number nvarchar(30),
    @Stock_Take_Date datetime = NULL,
    @LocationID nvarchar(30) = NULL,
    @Notes nvarchar(255) = NULL
AS
    UPDATE StockTake_Serials SET Status = @Status, Stock_Take_Date = @Stock_Take_Date, Notes = @Notes,
        ScannedLocationID = ISNULL(@LocationID, ScannedLocationID),
        LocationID = CASE WHEN @Status = 9 THEN ISNULL(@LocationID, LocationID) ELSE LocationID END
    WHERE StockTakeID = @StockTakeID AND Serial_ID = @ID
GO

-- A perpetual stock take stops counting; it may then be reviewed and a new one started.
CREATE PROCEDURE Sage200_Update_StockTake_Finish_Perpetual
    @StockTakeID int,
    @ListID int = NULL
AS
    UPDATE StockTakes SET ReviewStatus = 'PART REVIEWED', FinishDateTime = GETDATE(),
        Status_1 = CASE WHEN UserID_1 IS NOT NULL THEN 'FINISHED' ELSE Status_1 END,
                Status_2 = CASE WHEN UserID_2 IS NOT NULL THEN 'FINISHED' ELSE Status_2 END,
                Status_3 = CASE WHEN UserID_3 IS NOT NULL THEN 'FINISHED' ELSE Status_3 END,
                Status_4 = CASE WHEN UserID_4 IS NOT NULL THEN 'FINISHED' ELSE Status_4 END,
                Status_5 = CASE WHEN UserID_5 IS NOT NULL THEN 'FINISHED' ELSE Status_5 END,
                Status_6 = CASE WHEN UserID_6 IS NOT NULL THEN 'FINISHED' ELSE Status_6 END,
                Status_7 = CASE WHEN UserID_7 IS NOT NULL THEN 'FINISHED' ELSE Status_7 END,
                Status_8 = CASE WHEN UserID_8 IS NOT NULL THEN 'FINISHED' ELSE Status_8 END,
                Status_9 = CASE WHEN UserID_9 IS NOT NULL THEN 'FINISHED' ELSE Status_9 END
    WHERE StockTakeID = @StockTakeID
GO

-- A new Manager list (in the folder of list @ListID) of the products counted in the stock take.
-- Returns the new ListID.
CREATE PROCEDURE Sage200_Insert_StockTakeList_From_EmptyList
    @StockTakeID int,
    @ListID int
AS
    DECLARE @NewListID int
    DECLARE @GroupID int
    DECLARE @Name nvarchar(100)
    SELECT @Name = StockTakeName FROM StockTakes WHERE StockTakeID = @StockTakeID
    IF @Name IS NULL
        RETURN 0
    SELECT @GroupID = GroupID FROM StockTakeLists WHERE ListID = @ListID
    INSERT INTO StockTakeLists (ListName, GroupID, ListType, StockCodes, SortOrder, AllBarcodesAreNonFixed)
    VALUES (@Name, @GroupID, 'MANAGER', 'INDIVIDUAL', 'STOCK_CODE', 'N')
    SET @NewListID = SCOPE_IDENTITY()
    INSERT INTO StockTakeList_Stock_Code (ListID, Stock_Code)
    SELECT DISTINCT @NewListID, Stock_Code FROM StockTake_Items
    WHERE StockTakeID = @StockTakeID AND (Qty_Actual_1 IS NOT NULL OR Qty_Actual_2 IS NOT NULL OR Qty_Actual_3 IS NOT NULL OR Qty_Actual_4 IS NOT NULL OR Qty_Actual_5 IS NOT NULL OR Qty_Actual_6 IS NOT NULL OR Qty_Actual_7 IS NOT NULL OR Qty_Actual_8 IS NOT NULL OR Qty_Actual_9 IS NOT NULL)
    RETURN @NewListID
GO

-- A stock take with all its counts.
CREATE PROCEDURE Sage200_Delete_StockTake
    @StockTakeID int
AS
    DELETE FROM StockTake_Items WHERE StockTakeID = @StockTakeID
    DELETE FROM StockTake_Bins WHERE StockTakeID = @StockTakeID
    DELETE FROM StockTake_Serials WHERE StockTakeID = @StockTakeID
    DELETE FROM StockTakes WHERE StockTakeID = @StockTakeID
GO
