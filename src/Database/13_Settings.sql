-- Stored procedures of the Settings screen (SQL Server T-SQL), each written from the code that
-- calls it: ClassSQL's settings, users, order routes, task scheduler and print queue writers and
-- ClassLicense.ReleaseAllHostNames. The settings are the one Settings row with RecType 'TC'.

-- General settings (ClassSQL.SaveTCSettings): success is RETURN 1.
CREATE PROCEDURE Sage200_WriteSettings
    @SageVersion nvarchar(20), @SageUser1 nvarchar(50), @SageUser2 nvarchar(50), @SageUser3 nvarchar(50) = NULL,
    @AllowNegativeStock nvarchar(10), @DefaultBarcode1 nvarchar(20), @DefaultBarcode2 nvarchar(20),
    @DefaultBarcodeFixed1 nvarchar(1), @DefaultBarcodeFixed2 nvarchar(1), @TCPServer nvarchar(100), @TCPPort int,
    @DecimalPlaces int, @CEShortOrFull nvarchar(10), @SharedPath nvarchar(255), @TimerScreenRefresh int,
    @Default_Barcode_Label nvarchar(255) = NULL, @Default_Shelf_Label nvarchar(255) = NULL,
    @Default_Serial_Label nvarchar(255) = NULL, @Default_Despatch_Label nvarchar(255) = NULL,
    @Shipping_Label nvarchar(255) = NULL, @Pallet_Label nvarchar(255) = NULL,
    @BarTenderInstalledLocal nvarchar(1) = NULL, @TapToSelect nvarchar(1)
AS
    SET NOCOUNT ON
    IF NOT EXISTS (SELECT 1 FROM Settings WHERE RecType = 'TC')
        INSERT INTO Settings (RecType) VALUES ('TC')
    UPDATE Settings SET SageVersion = @SageVersion, SageUser1 = @SageUser1, SageUser2 = @SageUser2,
        SageUser3 = @SageUser3, AllowNegativeStock = @AllowNegativeStock, DefaultBarcode1 = @DefaultBarcode1,
        DefaultBarcode2 = @DefaultBarcode2, DefaultBarcodeFixed1 = @DefaultBarcodeFixed1,
        DefaultBarcodeFixed2 = @DefaultBarcodeFixed2, TCPServer = @TCPServer, TCPPort = @TCPPort,
        DecimalPlaces = @DecimalPlaces, CEShortOrFull = @CEShortOrFull, SharedPath = @SharedPath,
        TimerScreenRefresh = @TimerScreenRefresh, Default_Barcode_Label = @Default_Barcode_Label,
        Default_Shelf_Label = @Default_Shelf_Label, Default_Serial_Label = @Default_Serial_Label,
        Default_Despatch_Label = @Default_Despatch_Label, Shipping_Label = @Shipping_Label,
        Pallet_Label = @Pallet_Label, BarTenderInstalledLocal = @BarTenderInstalledLocal, TapToSelect = @TapToSelect
    WHERE RecType = 'TC'
    RETURN 1
GO

-- Advanced POP/SOP settings and the serial number format (ClassSQL.SaveAdvancedSettings): RETURN 1.
CREATE PROCEDURE Sage200_Update_AdvancedSettings
    @POPIncludeNonAlloc nvarchar(10), @POPQuantityValidated nvarchar(10), @SOPSortOrder nvarchar(30),
    @SOPFetch_SortOrder nvarchar(30) = NULL, @POPFetch_SortOrder nvarchar(30), @DNote_Filename nvarchar(255) = NULL,
    @GRN_Filename nvarchar(255) = NULL, @DNote_NumberOfCopies int, @GRN_NumberOfCopies int,
    @SOPAutoPrintShippingLabel nvarchar(10), @Serial_Format nvarchar(100) = NULL,
    @Serial_ConcatanatedChars nvarchar(50) = NULL, @Invoice_Filename nvarchar(255) = NULL,
    @Invoice_NumberOfCopies int, @VerifyDNote nvarchar(20) = NULL, @PromptConsignmentRef nvarchar(1),
    @POP_ShowNotes nvarchar(10) = NULL, @SOP_ShowNotes nvarchar(10) = NULL,
    @PromptConsignmentBeforeSavingSOP nvarchar(1), @PromptCourier nvarchar(1), @ShowSOPRemaining nvarchar(1),
    @SOP_UnAllocate_Remaining nvarchar(1), @PromptConsignmentWeight nvarchar(1),
    @PromptConsignmentNumberOfParcels nvarchar(10) = NULL, @LockSOP nvarchar(1), @LockPOP nvarchar(1),
    @HeldDespatch_UpdateInvoiceDate nvarchar(1), @SOP_PartDeliverRequiresPIN nvarchar(1),
    @POPAllowAddOrderLines nvarchar(10), @AlwaysHoldDespatchOnSopSave nvarchar(1) = NULL,
    @GDN_InvoiceWrite nvarchar(10) = NULL, @PromptGRN nvarchar(1) = NULL, @POPItem_Qty_Input nvarchar(10),
    @SOPItem_Qty_Input nvarchar(10)
AS
    SET NOCOUNT ON
    IF NOT EXISTS (SELECT 1 FROM Settings WHERE RecType = 'TC') RETURN 0
    UPDATE Settings SET POPIncludeNonAlloc = @POPIncludeNonAlloc, POPQuantityValidated = @POPQuantityValidated,
        SOPSortOrder = @SOPSortOrder, SOPFetch_SortOrder = @SOPFetch_SortOrder,
        POPFetch_SortOrder = @POPFetch_SortOrder, DNote_Filename = @DNote_Filename, GRN_Filename = @GRN_Filename,
        DNote_NumberOfCopies = @DNote_NumberOfCopies, GRN_NumberOfCopies = @GRN_NumberOfCopies,
        SOPAutoPrintShippingLabel = @SOPAutoPrintShippingLabel, Serial_Format = @Serial_Format,
        Serial_ConcatanatedChars = @Serial_ConcatanatedChars, Invoice_Filename = @Invoice_Filename,
        Invoice_NumberOfCopies = @Invoice_NumberOfCopies, VerifyDNote = @VerifyDNote,
        PromptConsignmentRef = @PromptConsignmentRef, POP_ShowNotes = @POP_ShowNotes, SOP_ShowNotes = @SOP_ShowNotes,
        PromptConsignmentBeforeSavingSOP = @PromptConsignmentBeforeSavingSOP, PromptCourier = @PromptCourier,
        Show_SOP_Remaining = @ShowSOPRemaining, SOP_Unallocate_Remaining = @SOP_UnAllocate_Remaining,
        PromptConsignmentWeight = @PromptConsignmentWeight,
        PromptConsignmentNumberOfParcels = @PromptConsignmentNumberOfParcels, LockSOP = @LockSOP, LockPOP = @LockPOP,
        HeldDespatch_UpdateInvoiceDate = @HeldDespatch_UpdateInvoiceDate,
        SOP_PartDeliverRequiresPIN = @SOP_PartDeliverRequiresPIN, POPAllowAddOrderLines = @POPAllowAddOrderLines,
        AlwaysHoldDespatchOnSopSave = @AlwaysHoldDespatchOnSopSave, GDN_InvoiceWrite = @GDN_InvoiceWrite,
        PromptGRN = @PromptGRN, POPItem_Qty_Input = @POPItem_Qty_Input, SOPItem_Qty_Input = @SOPItem_Qty_Input
    WHERE RecType = 'TC'
    RETURN 1
GO

-- Journeys, trays and new-location priorities (ClassSQL.SaveAdvancedSettings_Locations): RETURN 1.
-- The priorities come as the text of their boxes; an empty box is 0.
CREATE PROCEDURE Sage200_Update_AdvancedSettings_Locations
    @Locations_Label nvarchar(50) = NULL, @SOP_Tray nvarchar(10) = NULL, @SOPJourney nvarchar(20),
    @POPJourney nvarchar(20), @PromptStockMovementRef nvarchar(1), @SufficientStockLevelsOnly nvarchar(20),
    @TraceableItem_QtyDefault_SOP nvarchar(20) = NULL, @StockMovement_Permit_ZeroPriority nvarchar(1),
    @NewLocations_DefaultPickingPriority nvarchar(10), @NewLocations_DefaultPutAwayPriority nvarchar(10)
AS
    SET NOCOUNT ON
    IF NOT EXISTS (SELECT 1 FROM Settings WHERE RecType = 'TC') RETURN 0
    UPDATE Settings SET Locations_Label = @Locations_Label, SOP_Tray = @SOP_Tray, SOPJourney = @SOPJourney,
        POPJourney = @POPJourney, PromptStockMovementRef = @PromptStockMovementRef,
        SufficientStockLevelsOnly = @SufficientStockLevelsOnly,
        TraceableItem_QtyDefault_SOP = @TraceableItem_QtyDefault_SOP,
        StockMovement_Permit_ZeroPriority = @StockMovement_Permit_ZeroPriority,
        NewLocations_DefaultPickingPriority = ISNULL(CAST(NULLIF(@NewLocations_DefaultPickingPriority, '') AS int), 0),
        NewLocations_DefaultPutAwayPriority = ISNULL(CAST(NULLIF(@NewLocations_DefaultPutAwayPriority, '') AS int), 0)
    WHERE RecType = 'TC'
    RETURN 1
GO

-- BOM options (ClassSQL.SaveAdvancedSettings_BOM): RETURN 1.
CREATE PROCEDURE Sage200_Update_AdvancedSettings_BOM
    @BOM_KitWithOrder_VerifyOnly nvarchar(1), @BOM_Make_Final_Assemblies_Only nvarchar(1), @SOPBOM_Enabled nvarchar(1)
AS
    SET NOCOUNT ON
    IF NOT EXISTS (SELECT 1 FROM Settings WHERE RecType = 'TC') RETURN 0
    UPDATE Settings SET BOM_KitWithOrder_VerifyOnly = @BOM_KitWithOrder_VerifyOnly,
        BOM_Make_Final_Assemblies_Only = @BOM_Make_Final_Assemblies_Only, SOPBOM_Enabled = @SOPBOM_Enabled
    WHERE RecType = 'TC'
    RETURN 1
GO

-- E-mail settings (ClassSQL.SaveAdvancedSettings_Email): success is one row affected, so the
-- row count stays on.
CREATE PROCEDURE Sage200_Update_AdvancedSettings_Email
    @DespatchEmail_Use_Customers_Email nvarchar(1), @DespatchEmail_SalesReps_ToCcBcc nvarchar(5),
    @EmailAlert_SMTPserver nvarchar(255) = NULL, @EmailAlert_SMTPport int, @EmailAlert_SMTPUserName nvarchar(255) = NULL
AS
    UPDATE Settings SET DespatchEmail_Use_Customers_EMail = @DespatchEmail_Use_Customers_Email,
        DespatchEmail_SalesReps_ToCcBcc = @DespatchEmail_SalesReps_ToCcBcc, EmailAlert_SMTPserver = @EmailAlert_SMTPserver,
        EmailAlert_SMTPport = @EmailAlert_SMTPport, EmailAlert_SMTPusername = @EmailAlert_SMTPUserName
    WHERE RecType = 'TC'
GO

-- One user, added or updated (ClassSQL.WriteUsers, one call per row of the users grid).
CREATE PROCEDURE Sage200_WriteUser
    @UserID nvarchar(20), @PIN nvarchar(20) = NULL, @AccountDisabled nvarchar(1) = NULL, @SOPMode nvarchar(10) = NULL,
    @PrinterName_DNote nvarchar(255) = NULL, @BarTenderLabels_FolderName nvarchar(255) = NULL,
    @GoodsIn_Location nvarchar(30) = NULL, @HomeWarehouse nvarchar(30) = NULL, @IsAdmin nvarchar(1) = NULL
AS
    IF EXISTS (SELECT 1 FROM Users WHERE UserID = @UserID)
        UPDATE Users SET PIN = @PIN, AccountDisabled = ISNULL(@AccountDisabled, 'N'), SOPMode = @SOPMode,
            PrinterName_DNote = @PrinterName_DNote, BarTenderLabels_FolderName = @BarTenderLabels_FolderName,
            GoodsIn_Location = @GoodsIn_Location, HomeWarehouse = @HomeWarehouse, IsAdmin = @IsAdmin
        WHERE UserID = @UserID
    ELSE
        INSERT INTO Users (UserID, PIN, AccountDisabled, SOPMode, PrinterName_DNote, BarTenderLabels_FolderName,
            GoodsIn_Location, HomeWarehouse, IsAdmin)
        VALUES (@UserID, @PIN, ISNULL(@AccountDisabled, 'N'), @SOPMode, @PrinterName_DNote, @BarTenderLabels_FolderName,
            @GoodsIn_Location, @HomeWarehouse, @IsAdmin)
GO

-- "Logoff all Users": frees every user's binding to a terminal (ClassLicense.ReleaseAllHostNames).
CREATE PROCEDURE Sage200_Update_User_ReleaseAllHosts
AS
    UPDATE Users SET HostName = NULL WHERE HostName IS NOT NULL
GO

-- A new route (ID 0 or less) gets the next ID; exactly one row is affected and the route's ID is
-- returned (ClassSQL.SaveOrderRoute).
CREATE PROCEDURE Sage200_WriteOrderRoute
    @OrderRouteID int, @Description nvarchar(100), @SQL_SortOrder nvarchar(500) = NULL,
    @SQL_Criteria nvarchar(max) = NULL, @Product_filtering nvarchar(10) = NULL,
    @IncludeNewOrders nvarchar(1) = NULL, @IncludePartOrders nvarchar(1) = NULL,
    @Shortages_1inStock nvarchar(1) = NULL, @Shortages_AllInStock nvarchar(1) = NULL, @MaxOrders int = NULL,
    @ConsolidatedPicking nvarchar(10) = NULL, @Warehouse nvarchar(30) = NULL
AS
    SET NOCOUNT ON
    IF @OrderRouteID IS NULL OR @OrderRouteID <= 0
    BEGIN
        SELECT @OrderRouteID = ISNULL(MAX(OrderRouteID), 0) + 1 FROM OrderRoute
        SET NOCOUNT OFF
        INSERT INTO OrderRoute (OrderRouteID, Description, SQL_Criteria, SQL_SortOrder, Product_Filtering,
            IncludeNewOrders, IncludePartOrders, Shortages_1inStock, Shortages_AllInStock, MaxOrders,
            ConsolidatedPicking, Warehouse)
        VALUES (@OrderRouteID, @Description, @SQL_Criteria, @SQL_SortOrder, @Product_filtering,
            @IncludeNewOrders, @IncludePartOrders, @Shortages_1inStock, @Shortages_AllInStock, @MaxOrders,
            @ConsolidatedPicking, @Warehouse)
    END
    ELSE
    BEGIN
        SET NOCOUNT OFF
        UPDATE OrderRoute SET Description = @Description, SQL_Criteria = @SQL_Criteria,
            SQL_SortOrder = @SQL_SortOrder, Product_Filtering = @Product_filtering,
            IncludeNewOrders = @IncludeNewOrders, IncludePartOrders = @IncludePartOrders,
            Shortages_1inStock = @Shortages_1inStock, Shortages_AllInStock = @Shortages_AllInStock,
            MaxOrders = @MaxOrders, ConsolidatedPicking = @ConsolidatedPicking, Warehouse = @Warehouse
        WHERE OrderRouteID = @OrderRouteID
    END
    RETURN @OrderRouteID
GO

-- A route and its products (ClassSQL.WriteOrderRoutes Delete): rows affected above 0.
CREATE PROCEDURE Sage200_Delete_OrderRoute
    @OrderRouteID int
AS
    DELETE FROM OrderRoute_Products WHERE OrderRouteID = @OrderRouteID
    DELETE FROM OrderRoute WHERE OrderRouteID = @OrderRouteID
GO

-- A scheduled task, added or updated by its TaskID (ClassSQL.WriteTaskScheduler): rows affected
-- above 0.
CREATE PROCEDURE Sage200_WriteTaskScheduler
    @TaskID nvarchar(100), @TaskType nvarchar(30) = NULL, @Description nvarchar(100) = '',
    @Email_From nvarchar(100) = NULL, @Email_From_DisplayName nvarchar(100) = NULL, @Email_To nvarchar(500) = NULL,
    @Email_Cc nvarchar(500) = NULL, @Email_Bcc nvarchar(500) = NULL, @Email_Subject nvarchar(100) = NULL,
    @Email_Body nvarchar(max) = NULL, @Email_Attachments_GDN nvarchar(1) = NULL,
    @Email_Attachments_Invoice nvarchar(1) = NULL, @Email_SalesReps_ToCcBcc nvarchar(5) = NULL,
    @PrinterName nvarchar(100) = NULL, @Archive_Folder nvarchar(255) = NULL, @Crystal_DataSource nvarchar(128) = NULL,
    @Crystal_ReportFilename nvarchar(255) = NULL, @Currency nvarchar(100) = NULL,
    @Currency_Variation_Percent float = NULL, @Currency_Add_Percent float = NULL,
    @SQL_StoredProcedure nvarchar(128) = NULL,
    @SQL_ParamName_1 nvarchar(128) = NULL, @SQL_ParamValue_1 nvarchar(255) = NULL,
    @SQL_ParamName_2 nvarchar(128) = NULL, @SQL_ParamValue_2 nvarchar(255) = NULL,
    @SQL_ParamName_3 nvarchar(128) = NULL, @SQL_ParamValue_3 nvarchar(255) = NULL,
    @SQL_ParamName_4 nvarchar(128) = NULL, @SQL_ParamValue_4 nvarchar(255) = NULL,
    @SQL_ParamName_5 nvarchar(128) = NULL, @SQL_ParamValue_5 nvarchar(255) = NULL,
    @SQL_ParamName_6 nvarchar(128) = NULL, @SQL_ParamValue_6 nvarchar(255) = NULL,
    @SQL_ParamName_7 nvarchar(128) = NULL, @SQL_ParamValue_7 nvarchar(255) = NULL,
    @SQL_ParamName_8 nvarchar(128) = NULL, @SQL_ParamValue_8 nvarchar(255) = NULL,
    @SQL_ParamName_9 nvarchar(128) = NULL, @SQL_ParamValue_9 nvarchar(255) = NULL,
    @ExportFilename nvarchar(255) = NULL, @ExportFiletype nvarchar(12) = NULL, @Output_FileName nvarchar(255) = NULL,
    @Output_Filename_AppendDateTime nvarchar(1) = NULL
AS
    IF NOT EXISTS (SELECT 1 FROM TaskScheduler WHERE TaskID = @TaskID)
        INSERT INTO TaskScheduler (TaskID, Description) VALUES (@TaskID, ISNULL(@Description, ''))
    UPDATE TaskScheduler SET TaskType = @TaskType, Description = ISNULL(@Description, ''), Email_From = @Email_From,
        Email_From_DisplayName = @Email_From_DisplayName, Email_To = @Email_To, Email_Cc = @Email_Cc,
        Email_Bcc = @Email_Bcc, Email_Subject = @Email_Subject, Email_Body = @Email_Body,
        Email_Attachments_GDN = @Email_Attachments_GDN, Email_Attachments_Invoice = @Email_Attachments_Invoice,
        Email_SalesReps_ToCcBcc = @Email_SalesReps_ToCcBcc, PrinterName = @PrinterName,
        Archive_Folder = @Archive_Folder, Crystal_DataSource = @Crystal_DataSource,
        Crystal_ReportFilename = @Crystal_ReportFilename, Currency = @Currency,
        Currency_Variation_Percent = @Currency_Variation_Percent, Currency_Add_Percent = @Currency_Add_Percent,
        SQL_StoredProcedure = @SQL_StoredProcedure,
        SQL_ParamName_1 = @SQL_ParamName_1, SQL_ParamValue_1 = @SQL_ParamValue_1,
        SQL_ParamName_2 = @SQL_ParamName_2, SQL_ParamValue_2 = @SQL_ParamValue_2,
        SQL_ParamName_3 = @SQL_ParamName_3, SQL_ParamValue_3 = @SQL_ParamValue_3,
        SQL_ParamName_4 = @SQL_ParamName_4, SQL_ParamValue_4 = @SQL_ParamValue_4,
        SQL_ParamName_5 = @SQL_ParamName_5, SQL_ParamValue_5 = @SQL_ParamValue_5,
        SQL_ParamName_6 = @SQL_ParamName_6, SQL_ParamValue_6 = @SQL_ParamValue_6,
        SQL_ParamName_7 = @SQL_ParamName_7, SQL_ParamValue_7 = @SQL_ParamValue_7,
        SQL_ParamName_8 = @SQL_ParamName_8, SQL_ParamValue_8 = @SQL_ParamValue_8,
        SQL_ParamName_9 = @SQL_ParamName_9, SQL_ParamValue_9 = @SQL_ParamValue_9,
        ExportFileName = @ExportFilename, ExportFileType = @ExportFiletype, Output_FileName = @Output_FileName,
        Output_Filename_AppendDateTime = @Output_Filename_AppendDateTime
    WHERE TaskID = @TaskID
GO

-- (ClassSQL.WriteTaskScheduler Delete): rows affected above 0.
CREATE PROCEDURE Sage200_Delete_TaskScheduler
    @TaskID nvarchar(100)
AS
    DELETE FROM TaskScheduler WHERE TaskID = @TaskID
GO

-- Print queue (ClassSQL.WritePrintQueue): a failed entry is cleared so that the print service
-- prints it again, or the entry is removed.
CREATE PROCEDURE Sage200_Update_PrintQueue_ResetError
    @ID int
AS
    UPDATE PrintQueue SET IsPrinted = NULL, ErrorMessage = NULL WHERE ID = @ID
GO

CREATE PROCEDURE Sage200_Delete_PrintQueue
    @ID int
AS
    DELETE FROM PrintQueue WHERE ID = @ID
GO
