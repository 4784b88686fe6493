-- Stored procedures of the Locations screen (bins, stock movements, transit locations), each
-- written from the code that calls it. Stock per bin is the program's table Stock (Warehouse and
-- LotNo '' here, as the screen passes no warehouse and no lot); its history is StockActivity.
-- A bin's LocationID '' is shown and passed back as '<no location>'.

-- The product's bins: one row per location, with the flags the grid reads.
CREATE PROCEDURE Sage200_Fetch_Locations
    @Stock_Code nvarchar(30)
AS
    SELECT CASE WHEN s.LocationID = '' THEN '<no location>' ELSE s.LocationID END AS LocationID,
        SUM(s.Qty_In_Stock) AS Qty_In_Stock, MAX(s.PickingPriority) AS PickingPriority,
        MAX(s.PutAwayPriority) AS PutAwayPriority, MIN(s.CreatedDateTime) AS CreatedDateTime,
        MAX(s.LastUpdateDateTime) AS LastUpdateDateTime, MAX(s.Stock_Take_Date) AS Stock_Take_Date,
        SUM(s.Qty_Last_Stock_Take) AS Qty_Last_Stock_Take,
        CASE WHEN EXISTS (SELECT 1 FROM TransitLocations t WHERE t.LocationID = s.LocationID) THEN 'Y' ELSE 'N' END AS IsTransitLocation,
        CASE WHEN EXISTS (SELECT 1 FROM Products p WHERE p.Stock_Code = s.Stock_Code AND p.ReplenishmentLocation = s.LocationID) THEN 'Y' ELSE 'N' END AS IsReplenishmentLocation
    FROM Stock s
    WHERE s.Stock_Code = @Stock_Code
    GROUP BY s.Stock_Code, s.LocationID
    ORDER BY s.LocationID
GO

-- The movements in and out of one bin of a product.
CREATE PROCEDURE Sage200_Fetch_StockActivity
    @Stock_Code nvarchar(30),
    @LocationID nvarchar(30)
AS
    SELECT MovementDateTime, Type, Reference, Details, LotNo, UserID, Qty_In, Qty_Out
    FROM StockActivity
    WHERE Stock_Code = @Stock_Code AND LocationID = @LocationID
    ORDER BY MovementDateTime, ActivityID
GO

-- Books a quantity into (@Type ZI correction in, MI moved in) or out of (ZO, MO) a bin, creating
-- the bin when it is new (priorities of the transit location, else the settings' defaults for new
-- locations), and records the movement in the bin's history.
CREATE PROCEDURE Sage200_Update_Stock
    @Stock_Code nvarchar(30),
    @LocationID nvarchar(30),
    @Type nvarchar(20),
    @Qty float,
    @Reference nvarchar(30) = NULL,
    @Details nvarchar(255) = NULL,
    @UserID nvarchar(20) = NULL
AS
    SET NOCOUNT ON
    DECLARE @Qty_In float
    DECLARE @Qty_Out float
    DECLARE @PickingPriority int
    DECLARE @PutAwayPriority int
    SET @Qty_In = 0
    SET @Qty_Out = 0
    IF @Type = 'ZI' OR @Type = 'MI'
        SET @Qty_In = @Qty
    ELSE
        SET @Qty_Out = @Qty

    IF EXISTS (SELECT 1 FROM Stock WHERE Stock_Code = @Stock_Code AND Warehouse = '' AND LocationID = @LocationID AND LotNo = '')
    BEGIN
        UPDATE Stock SET Qty_In_Stock = Qty_In_Stock + @Qty_In - @Qty_Out, LastUpdateDateTime = GETDATE()
        WHERE Stock_Code = @Stock_Code AND Warehouse = '' AND LocationID = @LocationID AND LotNo = ''
    END
    ELSE
    BEGIN
        SELECT @PickingPriority = NewLocations_DefaultPickingPriority, @PutAwayPriority = NewLocations_DefaultPutAwayPriority
        FROM Settings WHERE RecType = 'TC'
        SELECT @PickingPriority = PickingPriority, @PutAwayPriority = PutAwayPriority
        FROM TransitLocations WHERE LocationID = @LocationID
        INSERT INTO Stock (Stock_Code, Warehouse, LocationID, LotNo, Qty_In_Stock, PickingPriority, PutAwayPriority, LastUpdateDateTime)
        VALUES (@Stock_Code, '', @LocationID, '', @Qty_In - @Qty_Out, ISNULL(@PickingPriority, 9), ISNULL(@PutAwayPriority, 9), GETDATE())
    END

    SET NOCOUNT OFF
    INSERT INTO StockActivity (Stock_Code, Warehouse, LocationID, Type, Reference, Details, UserID, Qty_In, Qty_Out)
    VALUES (@Stock_Code, '', @LocationID, @Type, @Reference, @Details, @UserID, @Qty_In, @Qty_Out)
GO

-- Moves a quantity from one bin to another (a transit location included).
CREATE PROCEDURE Sage200_Update_Stock_Movement
    @Stock_Code nvarchar(30),
    @LocationID nvarchar(30),
    @LocationID_MoveTo nvarchar(30),
    @Qty float,
    @Reference nvarchar(30) = NULL,
    @Details nvarchar(255) = NULL,
    @UserID nvarchar(20) = NULL
AS
    EXEC Sage200_Update_Stock @Stock_Code, @LocationID, 'MO', @Qty, @Reference, @Details, @UserID
    EXEC Sage200_Update_Stock @Stock_Code, @LocationID_MoveTo, 'MI', @Qty, @Reference, @Details, @UserID
GO

-- Removes an empty bin of a product; its history stays (a new bin of the same name offers to
-- clear it).
CREATE PROCEDURE Sage200_Delete_Stock_Location
    @Stock_Code nvarchar(30),
    @LocationID nvarchar(30)
AS
    DELETE FROM Stock WHERE Stock_Code = @Stock_Code AND LocationID = @LocationID AND Qty_In_Stock = 0
GO

-- Clears a bin's earlier history, keeping its latest movement (the new bin's opening balance).
CREATE PROCEDURE Sage200_Delete_StockActivity
    @Stock_Code nvarchar(30),
    @LocationID nvarchar(30)
AS
    DELETE FROM StockActivity
    WHERE Stock_Code = @Stock_Code AND LocationID = @LocationID
        AND ActivityID < (SELECT MAX(a.ActivityID) FROM StockActivity a WHERE a.Stock_Code = @Stock_Code AND a.LocationID = @LocationID)
GO

-- Picking and put-away priorities of one bin of a product.
CREATE PROCEDURE Sage200_Update_Stock_Priorities
    @Stock_Code nvarchar(30),
    @LocationID nvarchar(30),
    @PickingPriority int,
    @PutAwayPriority int
AS
    UPDATE Stock SET PickingPriority = @PickingPriority, PutAwayPriority = @PutAwayPriority
    WHERE Stock_Code = @Stock_Code AND LocationID = @LocationID
GO

-- The product's first picking bin: of its bins that are not transit locations and have a picking
-- priority, one holding stock first, then the lowest priority, then by name.
CREATE PROCEDURE Sage200_Update_Products_FirstPickingLocation
    @Stock_Code nvarchar(30)
AS
    IF NOT EXISTS (SELECT 1 FROM Products WHERE Stock_Code = @Stock_Code)
        INSERT INTO Products (Stock_Code) VALUES (@Stock_Code)
    UPDATE Products SET FirstPickingLocation = (
        SELECT TOP 1 s.LocationID FROM Stock s
        WHERE s.Stock_Code = @Stock_Code AND s.PickingPriority > 0
            AND NOT EXISTS (SELECT 1 FROM TransitLocations t WHERE t.LocationID = s.LocationID)
        ORDER BY CASE WHEN s.Qty_In_Stock > 0 THEN 0 ELSE 1 END, s.PickingPriority, s.LocationID)
    WHERE Stock_Code = @Stock_Code
GO

-- Each product's (or one product's) default put-away bin: of its bins that are not transit
-- locations and have a put-away priority, the lowest priority, then by name.
CREATE PROCEDURE Sage200_Update_Products_DefaultPutAwayLocation
    @Stock_Code nvarchar(30) = NULL
AS
    UPDATE Products SET DefaultPutAwayLocation = (
        SELECT TOP 1 s.LocationID FROM Stock s
        WHERE s.Stock_Code = Products.Stock_Code AND s.PutAwayPriority > 0
            AND NOT EXISTS (SELECT 1 FROM TransitLocations t WHERE t.LocationID = s.LocationID)
        ORDER BY s.PutAwayPriority, s.LocationID)
    WHERE @Stock_Code IS NULL OR Stock_Code = @Stock_Code
GO

-- The bin the product is replenished into (NULL clears it).
CREATE PROCEDURE Sage200_Update_Products_User_ReplenishmentLocation
    @Stock_Code nvarchar(30),
    @ReplenishmentLocation nvarchar(30) = NULL
AS
    IF NOT EXISTS (SELECT 1 FROM Products WHERE Stock_Code = @Stock_Code)
        INSERT INTO Products (Stock_Code) VALUES (@Stock_Code)
    UPDATE Products SET ReplenishmentLocation = @ReplenishmentLocation WHERE Stock_Code = @Stock_Code
GO

-- What each product holds in one bin (any warehouse when @Warehouse is '').
CREATE PROCEDURE Sage200_Search_Location
    @Warehouse nvarchar(30) = '',
    @LocationID nvarchar(30)
AS
    SELECT s.LocationID, s.Stock_Code, i.Name AS SageDesc, SUM(s.Qty_In_Stock) AS Qty_In_Stock
    FROM Stock s LEFT JOIN ERP_StockItem i ON i.Code = s.Stock_Code
    WHERE s.LocationID = @LocationID AND (ISNULL(@Warehouse, '') = '' OR s.Warehouse = @Warehouse)
    GROUP BY s.LocationID, s.Stock_Code, i.Name
    ORDER BY s.Stock_Code
GO

-- What a transit location holds.
CREATE PROCEDURE Sage200_Fetch_Stock_TransitLocation
    @LocationID nvarchar(30)
AS
    SELECT s.Stock_Code, s.LotNo, i.Name AS SageDesc, s.Qty_In_Stock, s.LastUpdateDateTime
    FROM Stock s LEFT JOIN ERP_StockItem i ON i.Code = s.Stock_Code
    WHERE s.LocationID = @LocationID AND s.Qty_In_Stock <> 0
    ORDER BY s.Stock_Code, s.LotNo
GO

CREATE PROCEDURE Sage200_Insert_TransitLocation
    @Warehouse nvarchar(30) = '',
    @TransitLocationID nvarchar(30)
AS
    INSERT INTO TransitLocations (Warehouse, LocationID) VALUES (ISNULL(@Warehouse, ''), @TransitLocationID)
GO

CREATE PROCEDURE Sage200_Delete_TransitLocation
    @Warehouse nvarchar(30) = '',
    @TransitLocationID nvarchar(30)
AS
    DELETE FROM TransitLocations WHERE Warehouse = ISNULL(@Warehouse, '') AND LocationID = @TransitLocationID
GO
