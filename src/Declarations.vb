''' <summary>
''' Shared codes for stock-take, serial, scan and database actions.
''' </summary>
Public Class Declarations

    ''' <summary>
    ''' Values are set explicitly and skip numbers (4, 16 to 19, 34 to 39, 45 to 49). Renumbering a
    ''' member changes the Integer it yields wherever that value is stored or compared.
    ''' </summary>
    Public Enum SQLFetchTable As Integer
        ''' <summary>
        ''' Settings is 0, so a variable of this type that was never assigned reads as Settings.
        ''' </summary>
        Settings = 0
        Products = 1
        Barcodes = 2
        Locations = 3
        Packs = 5
        DistinctUnitOfStorage = 6
        Users = 7
        OrderRoutes = 8
        OrderRouteProducts = 9
        ProductProperties = 10
        ValidateLogon = 11
        SalesReps = 12
        LotsInStock = 13
        CrystalDefaultPrinters = 14
        TaskScheduler = 15
        AllStockTakeProducts = 20
        StockTakeHeaders = 21
        StockTakeItems = 22
        StockListBuilder = 23
        StockListBuilder_GroupNames = 24
        StockTakeList = 25
        StockTakePreview = 26
        StockTakeSerialsPreview = 27
        StockTakeSerials = 28
        StockTakeReviewLocations = 29
        StockTakeBatchesPreview = 30
        Distinct_StockCat = 31
        Distinct_DeptNumber = 32
        Distinct_PurchaseRef = 33
        SerialsForProduct = 40
        Priority_AllOrders = 41
        Priority_AllocatedOrders = 42
        Priority_PartDispatched = 43
        Priority_ByOrderRoute = 44
        StockActivity = 50
        TraceableItems = 51
        TraceableItemMovements = 52
        TransitLocation = 53
        TransitLocations = 54
        SearchLocation = 55
        PrintQueue = 56
        AllWarehouses = 57
        ''' <summary>
        ''' From here on most members are aliases that take the value of a member above.
        ''' Barcodes_Sage200_AllProducts is 1 and compares equal to Products, and turning such a
        ''' value back into a name can give either name.
        ''' </summary>
        Barcodes_Sage200_AllProducts = Products
        ''' <summary>
        ''' This member equals Barcodes, which is 2. ProductProperties is 10, a different value.
        ''' </summary>
        Barcodes_Sage200_ProductProperties = Barcodes
        Locations_Sage200_List = Locations
        ''' <summary>
        ''' Locations_Sage200_Lots is 13, the value of LotsInStock.
        ''' </summary>
        Locations_Sage200_Lots = LotsInStock
        Barcodes_Sage200_Distinct_UnitOfStorage = DistinctUnitOfStorage
        OrderRoute_Products = OrderRouteProducts
        User = ValidateLogon
        Perpetual_AllProducts = AllStockTakeProducts
        StockTake = StockTakeHeaders
        StockTake_Review = StockTakeItems
        StockTake_SN_Review = StockTakeSerials
        StockTakeLists_BuilderRows = StockListBuilder
        StockTakeLists_BuilderGroupRows = StockListBuilder_GroupNames
        StockTakeLists = StockTakeList
        StockTakePreview_SN = StockTakeSerialsPreview
        StockTakePreview_LotNo = StockTakeBatchesPreview
        StockTakeLists_UnCountedProducts_Stock_Cat = Distinct_StockCat
        StockTakeLists_UnCountedProducts_Dept_Number = Distinct_DeptNumber
        StockTakeLists_UnCountedProducts_Purchase_Ref = Distinct_PurchaseRef
        StockTakeLists_UnCountedProducts_Locations = StockTakeReviewLocations
        SOP_ActiveOrders_All = Priority_AllOrders
        SOP_ActiveOrders_Awaiting = Priority_AllocatedOrders
        SOP_ActiveOrders_Delivered = Priority_PartDispatched
        SOP_ActiveOrders_Routed = Priority_ByOrderRoute
        Stock_TransitLocation = TransitLocation
        Stock_TransitLocationList = TransitLocations
        Locations_KeyLookup = SearchLocation
        Warehouses = AllWarehouses
        ''' <summary>
        ''' 58 is the first number after AllWarehouses (57). The next line aliases it, so this
        ''' member and Distinct_SageLocation are both 58.
        ''' </summary>
        StockTakeLists_UnCountedProducts_Location = 58
        Distinct_SageLocation = StockTakeLists_UnCountedProducts_Location
        ''' <summary>
        ''' 59 to 61 continue the count past 58, and none of them has an alias.
        ''' </summary>
        Barcodes_TradeCentre_AllProducts = 59
        Stock_TradeCentre_AllProducts = 60
        Locations_TradeCentre_AllLocations = 61
    End Enum

    ''' <summary>
    ''' Members are numbered implicitly from 0, so AddSerialPlaceholder is 5 and inserting a member
    ''' shifts every later value.
    ''' </summary>
    Public Enum ScanMode As Integer
        None
        NewBarcode
        SearchProducts
        SearchSerials
        EditSerialNumber
        AddSerialPlaceholder
        ''' <summary>
        ''' AddBarcodes is 1 and EditSerial is 4, each equal to the member it is set to. Moving
        ''' NewBarcode or EditSerialNumber in the list moves the alias's value with it.
        ''' </summary>
        AddBarcodes = NewBarcode
        EditSerial = EditSerialNumber
    End Enum

    Public Structure Fforms
        ''' <summary>
        ''' A Visual Basic Structure must declare at least one instance member, and the constants
        ''' alone do not count.
        ''' </summary>
        Dim dummy As String
        ''' <summary>
        ''' Each constant's text is the same as its name. Because they are Const, they are read as
        ''' Fforms.Barcodes and so on, without creating an instance.
        ''' </summary>
        Public Const Barcodes As String = "Barcodes"
        Public Const StockTake As String = "StockTake"
        Public Const Serials As String = "Serials"
        Public Const OrdersToGo As String = "OrdersToGo"
        Public Const Locations As String = "Locations"
        Public Const Settings As String = "Settings"
        Public Const Reports As String = "Reports"
        Public Const Lots As String = "Lots"
    End Structure

    ''' <summary>
    ''' Empty is 0, which is also the value of an unset variable of this type.
    ''' </summary>
    Public Enum StockTakeListType As Integer
        Empty
        Blind
        Manager
        Perpetual
        SN
        Batches
        ''' <summary>
        ''' SerialNumber is 4, and LotNumbers and Batch are both 5. Stock is set to 6, the next
        ''' number after Batches.
        ''' </summary>
        SerialNumber = SN
        LotNumbers = Batches
        Batch = Batches
        Stock = 6
    End Enum

    Public Enum BackGroundTasks As Integer
        ''' <summary>
        ''' GetProducts is 0 and GetSerials is 1, numbered implicitly.
        ''' </summary>
        GetProducts
        GetSerials
    End Enum


    ''' <summary>
    ''' Without As Integer the underlying type is still Integer, and None is 0.
    ''' </summary>
    Public Enum SerialMode
        None
        InAndOut
        InOnly
        OutOnly
        ''' <summary>
        ''' PurchInScanOut is 1, SalesInScanOut is 2 and SalesOutOnly is 3. Each shares its value
        ''' with the member it is set to.
        ''' </summary>
        PurchInScanOut = InAndOut
        SalesInScanOut = InOnly
        SalesOutOnly = OutOnly
    End Enum

    ''' <summary>
    ''' The first seven members count up from 0, so Validate is 6. From FinishPerperualStockTake on,
    ''' the numbers are fixed and have gaps, such as 46 to 49.
    ''' </summary>
    Public Enum SQLAction As Integer
        Fetch
        Insert
        Update
        Delete
        UpdateBarcodeLabel
        UpdateCriteria
        Validate
        FinishPerperualStockTake = 21
        ConvertToStockList = 22
        StartReview = 23
        StockTakeItem = 24
        StockTakeBin = 25
        UpdateReviewStatus = 26
        SaveRecounts = 27
        StockTakeSN = 28
        ''' <summary>
        ''' 29 is unused, between StockTakeSN (28) and InsertGroup (30).
        ''' </summary>
        InsertGroup = 30
        DeleteGroup = 31
        RenameGroup = 32
        RenameStockList = 33
        SaveStockListProperties = 34
        DeleteStockCodes = 35
        InsertStockCodes = 36
        DeleteStockCat = 37
        DeleteDeptNumber = 38
        DeletePurchaseRef = 39
        DeleteSageLocation = 40
        InsertStockCat = 41
        InsertDeptNumber = 42
        InsertPurchaseRef = 43
        InsertSageLocation = 44
        UpdateReplenishmentDetails = 45
        UpdateNotes = 50
        UpdateHoldDontDespatch = 51
        BookOut = 52
        ReturnSerialInStock = 53
        UpdateLotNo = 54
        UpdateLocation = 55
        ''' <summary>
        ''' 56 to 59 are unused, between UpdateLocation (55) and StockCorrectionIn (60).
        ''' </summary>
        StockCorrectionIn = 60
        StockCorrectionOut = 61
        StockMovement = 62
        DeleteLocation = 63
        ''' <summary>
        ''' 64 is skipped between DeleteLocation (63) and Reset (65). Further down, 68, 71, 73, 74
        ''' and 78 are skipped too.
        ''' </summary>
        Reset = 65
        UpdateTraceableItem = 66
        RenameLotNo = 67
        UpdateLastCostPrice = 69
        LotOnHold = 70
        UpdateFirstPickingLocation = 72
        UpdateReplenishmentLocaation = 75
        AddTransitLocation = 76
        DeleteTransitLocation = 77
        DeleteActivity = 79
        InsertPermittedValue = 80
        DeletePermittedValue = 81
        UpdatePriorities = 82
        ''' <summary>
        ''' Aliases from here on reuse values above: Update_Label is 4, Update_OrderRoute is 5 and
        ''' Update_SOPMode is 6.
        ''' </summary>
        Update_Label = UpdateBarcodeLabel
        Update_OrderRoute = UpdateCriteria
        Update_SOPMode = Validate
        Perpetual_ManagerFinish = FinishPerperualStockTake
        Perpetual_ManagerRefreshList = ConvertToStockList
        StockTake_StartReview = StartReview
        ''' <summary>
        ''' StockTake is 24, the value of StockTakeItem, so it shares nothing with
        ''' SQLFetchTable.StockTake, which is 21 in the other enum.
        ''' </summary>
        StockTake = StockTakeItem
        StockTake_Bins = StockTakeBin
        ''' <summary>
        ''' StockTake_Bins and StockTakeLocationUpdate both equal StockTakeBin, 25, so three names
        ''' compare equal.
        ''' </summary>
        StockTakeLocationUpdate = StockTakeBin
        StockTake_ReviewStatus = UpdateReviewStatus
        ''' <summary>
        ''' Insert_StockTakeList_Stock_Code is 27, the value of SaveRecounts.
        ''' </summary>
        Insert_StockTakeList_Stock_Code = SaveRecounts
        SerialNumberUpdate = StockTakeSN
        Update_StockTakeListBuilder_Group = InsertGroup
        Delete_StockTakeList_Group = DeleteGroup
        UpdateGroupName = RenameGroup
        UpdateListName = RenameStockList
        Update_StockTakeList = SaveStockListProperties
        Delete_StockTakeListStockCode = DeleteStockCodes
        Insert_Stock_Code = InsertStockCodes
        Delete_StockTakeList_Stock_Cat = DeleteStockCat
        Delete_StockTakeList_Dept_Number = DeleteDeptNumber
        Delete_StockTakeList_Purchase_Ref = DeletePurchaseRef
        Delete_StockTakeList_SageLocation = DeleteSageLocation
        Insert_StockTakeList_Stock_Cat = InsertStockCat
        Insert_StockTakeList_Dept_Number = InsertDeptNumber
        Insert_StockTakeList_Purchase_Ref = InsertPurchaseRef
        Insert_StockTakeList_SageLocation = InsertSageLocation
        Update_StockTakeList_Replenishment = UpdateReplenishmentDetails
        ''' <summary>
        ''' Update_Location_Priorities is 82, the last and highest value in this enum.
        ''' </summary>
        Update_Location_Priorities = UpdatePriorities
        Insert_Stock_TransitLocation = AddTransitLocation
        Delete_Stock_TransitLocation = DeleteTransitLocation
        Update_Product_StockLocation = UpdateFirstPickingLocation
        ''' <summary>
        ''' Delete_Product_ReplinishmentLocation is 75, the value of UpdateReplenishmentLocaation.
        ''' Code must use the names with these exact spellings.
        ''' </summary>
        Delete_Product_ReplinishmentLocation = UpdateReplenishmentLocaation
    End Enum

    ''' <summary>
    ''' Numbered implicitly from NotScanned as 0 to BinUpdated as 10, so the order fixes each value
    ''' and new members belong at the end.
    ''' </summary>
    Public Enum StockTakeItemStatus As Integer
        NotScanned
        Scanned
        ScannedSN
        FlaggedRecount
        FlaggedSageUpdate
        FlaggedSageUpdatePerpetual
        RecountSaved
        SageUpdated
        ''' <summary>
        ''' ScannedNewBin is 8 and FlaggedBinUpdate is 9. The three bin states follow the count and
        ''' recount states in the numbering.
        ''' </summary>
        ScannedNewBin
        FlaggedBinUpdate
        BinUpdated
    End Enum

    Public Enum StockTakeStockCodes As Integer
        ''' <summary>
        ''' None is 0, All is 1, Individual is 2 and Categories is 3, numbered implicitly. None is
        ''' also what an unset variable of this type holds.
        ''' </summary>
        None
        All
        Individual
        Categories
    End Enum

    Public Enum StockTakeReviewStatus As Integer
        NotStarted
        PartReviewed
        Complete
        ''' <summary>
        ''' BinsReviewed is 3 by implicit count, the same value NotCounted sets explicitly, so a
        ''' stored 3 matches both names.
        ''' </summary>
        BinsReviewed
        ' Compared with a review line's item Status when the Recounts list is filled
        ' (frmStockTakeNew): the lines marked for a recount (StockTakeItemStatus.FlaggedRecount).
        NotCounted = 3
    End Enum

    Public Enum StockTakeStatus As Integer
        NotStarted
        InProgress
        Finished
        UserAbandon
        ''' <summary>
        ''' Reviewed to Adjusted are set explicitly and reuse the values above. Reviewed is 1 like
        ''' InProgress, Matched is 2 like Finished, and Recount is 3 like UserAbandon. Only
        ''' Adjusted, 4, has no other name.
        ''' </summary>
        Reviewed = 1
        Matched = 2
        Recount = 3
        Adjusted = 4
    End Enum

    Public Enum StockTakeStatusPO As Integer
        ''' <summary>
        ''' None is 0, RaisingPO is 1 and Complete is 2. The four aliases below all reuse 1 or 2.
        ''' </summary>
        None
        RaisingPO
        Complete
        ''' <summary>
        ''' Overwrite_Existing, PreparingToRaisePO and Saved are all 1, so a stored 1 cannot tell
        ''' them apart. Update_QtyInStock_Remainder is 2.
        ''' </summary>
        Overwrite_Existing = RaisingPO
        Update_QtyInStock_Remainder = Complete
        PreparingToRaisePO = RaisingPO
        Saved = RaisingPO
    End Enum



End Class
