''' <summary>
''' Shared codes for stock-take, serial, scan and database actions.
''' </summary>
Public Class Declarations

    ''' <summary>
    ''' Values are set explicitly and skip numbers (4, 16 to 19, 34 to 39, 45 to 49). Renumbering a
    ''' member changes the Integer it yields wherever that value is stored or compared.
    ''' </summary>
    Public Enum SQLFetchTable As Integer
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
    End Enum

    Public Structure Fforms
        ''' <summary>
        ''' A Visual Basic Structure must declare at least one instance member, and the constants
        ''' alone do not count.
        ''' </summary>
        Dim dummy As String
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
    End Enum

    Public Enum BackGroundTasks As Integer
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
        StockCorrectionIn = 60
        StockCorrectionOut = 61
        StockMovement = 62
        DeleteLocation = 63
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
        ScannedNewBin
        FlaggedBinUpdate
        BinUpdated
    End Enum

    Public Enum StockTakeStockCodes As Integer
        None
        All
        Individual
        Categories
    End Enum

    Public Enum StockTakeReviewStatus As Integer
        NotStarted
        PartReviewed
        Complete
        BinsReviewed
    End Enum

    Public Enum StockTakeStatus As Integer
        NotStarted
        InProgress
        Finished
        UserAbandon
    End Enum

    Public Enum StockTakeStatusPO As Integer
        None
        RaisingPO
        Complete
    End Enum



End Class
