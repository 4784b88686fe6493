-- Tables of the program's own database (SQL Server T-SQL).
-- Run in a fresh database before 02_Views.sql and 03_Data.sql.
-- Flags are nvarchar(1) holding 'Y' / 'N' / NULL, as the program reads and writes them.
-- Quantities of the program are float (the program passes Double), stock codes nvarchar(30).

-- Program settings: one row, RecType 'TC' (read by GetTCSettings, written by Sage200_WriteSettings
-- and the Sage200_Update_AdvancedSettings* procedures).
CREATE TABLE Settings (
    RecType nvarchar(10) NOT NULL PRIMARY KEY,
    TCPServer nvarchar(100) NULL,
    TCPPort int NULL,
    SharedPath nvarchar(255) NULL,
    SageVersion nvarchar(20) NULL,
    SageUser1 nvarchar(50) NULL,
    SageUser2 nvarchar(50) NULL,
    SageUser3 nvarchar(50) NULL,
    AllowNegativeStock nvarchar(10) NULL,
    DefaultBarcode1 nvarchar(20) NULL,
    DefaultBarcode2 nvarchar(20) NULL,
    DefaultBarcodeFixed1 nvarchar(1) NULL,
    DefaultBarcodeFixed2 nvarchar(1) NULL,
    DecimalPlaces int NULL,
    CEShortOrFull nvarchar(10) NULL,
    TimerScreenRefresh int NULL,
    Default_Barcode_Label nvarchar(255) NULL,
    Default_Shelf_Label nvarchar(255) NULL,
    Default_Serial_Label nvarchar(255) NULL,
    Default_Despatch_Label nvarchar(255) NULL,
    Shipping_Label nvarchar(255) NULL,
    Pallet_Label nvarchar(255) NULL,
    POPIncludeNonAlloc nvarchar(10) NULL,
    POPQuantityValidated nvarchar(10) NULL,
    SOPSortOrder nvarchar(30) NULL,
    SOPFetch_SortOrder nvarchar(30) NULL,
    POPFetch_SortOrder nvarchar(30) NULL,
    DNote_Filename nvarchar(255) NULL,
    DNote_NumberOfCopies int NULL,
    GRN_Filename nvarchar(255) NULL,
    GRN_NumberOfCopies int NULL,
    SOPAutoPrintShippingLabel nvarchar(10) NULL,
    Serial_ConcatanatedChars nvarchar(50) NULL,
    Serial_Format nvarchar(100) NULL,
    BarTenderInstalledLocal nvarchar(1) NULL,
    StockTakeReview_FilterPercent1 float NULL,
    StockTakeReview_FilterPercent2 float NULL,
    StockTakeReview_FilterPercent3 float NULL,
    Invoice_Filename nvarchar(255) NULL,
    Invoice_NumberOfCopies int NULL,
    TapToSelect nvarchar(1) NULL,
    VerifyDNote nvarchar(20) NULL,
    PromptConsignmentRef nvarchar(1) NULL,
    Attribute_1_Label nvarchar(50) NULL,
    Lots_Label nvarchar(50) NULL,
    SOPJourney nvarchar(20) NULL,
    POPJourney nvarchar(20) NULL,
    SOP_Tray nvarchar(10) NULL,
    Show_SOP_Remaining nvarchar(1) NULL,
    PromptStockMovementRef nvarchar(1) NULL,
    PromptCourier nvarchar(1) NULL,
    PromptConsignmentBeforeSavingSOP nvarchar(1) NULL,
    POP_ShowNotes nvarchar(10) NULL,
    SOP_ShowNotes nvarchar(10) NULL,
    DespatchEmail_Use_Customers_EMail nvarchar(1) NULL,
    DespatchEmail_SalesReps_ToCcBcc nvarchar(5) NULL,
    EmailAlert_SMTPserver nvarchar(255) NULL,
    EmailAlert_SMTPport int NULL,
    EmailAlert_SMTPusername nvarchar(255) NULL,
    SufficientStockLevelsOnly nvarchar(20) NULL,
    PromptConsignmentNumberOfParcels nvarchar(10) NULL,
    PromptConsignmentWeight nvarchar(1) NULL,
    BOM_KitWithOrder_VerifyOnly nvarchar(1) NULL,
    LockSOP nvarchar(1) NULL,
    LockPOP nvarchar(1) NULL,
    BOM_Make_Final_Assemblies_Only nvarchar(1) NULL,
    HeldDespatch_UpdateInvoiceDate nvarchar(1) NULL,
    SOP_PartDeliverRequiresPIN nvarchar(1) NULL,
    SOP_Unallocate_Remaining nvarchar(1) NULL,
    POPAllowAddOrderLines nvarchar(10) NULL,
    TraceableItem_QtyDefault_SOP nvarchar(20) NULL,
    SOPBOM_Enabled nvarchar(1) NULL,
    GDN_InvoiceWrite nvarchar(10) NULL,
    AlwaysHoldDespatchOnSopSave nvarchar(1) NULL,
    StockMovement_Permit_ZeroPriority nvarchar(1) NULL,
    NewLocations_DefaultPickingPriority int NOT NULL DEFAULT 9,
    NewLocations_DefaultPutAwayPriority int NOT NULL DEFAULT 9,
    PromptGRN nvarchar(1) NULL,
    POPItem_Qty_Input nvarchar(10) NULL,
    SOPItem_Qty_Input nvarchar(10) NULL,
    Locations_Label nvarchar(50) NULL
)
GO

-- Connection string of the ERP's database (password part encrypted), RecType 'TC'.
CREATE TABLE Settings_Sage200 (
    RecType nvarchar(10) NOT NULL PRIMARY KEY,
    ConnectionString_Sage200 nvarchar(1000) NULL
)
GO

-- Users of the program and the hand-held scanners. IsAdmin is 'Y' or NULL only.
CREATE TABLE Users (
    UserID nvarchar(20) NOT NULL PRIMARY KEY,
    PIN nvarchar(20) NULL,
    AccountDisabled nvarchar(1) NOT NULL DEFAULT 'N',
    IsAdmin nvarchar(1) NULL,
    SOPMode nvarchar(10) NULL,
    PrinterName_DNote nvarchar(255) NULL,
    BarTenderLabels_FolderName nvarchar(255) NULL,
    GoodsIn_Location nvarchar(30) NULL,
    HomeWarehouse nvarchar(30) NULL,
    HostName nvarchar(100) NULL
)
GO

-- Licence keys, company key, one-way serial and encrypted passwords (RecType COMPANY, LICENSE,
-- ONEWAY, SAGEUSER1..3, SMTP). Several LICENSE rows may exist.
CREATE TABLE Admin (
    AdminID int IDENTITY(1,1) PRIMARY KEY,
    RecType nvarchar(20) NOT NULL,
    Admin_Value varbinary(max) NULL,
    Admin_Desc varbinary(max) NULL
)
GO

-- The ERP company this installation works with (one row).
CREATE TABLE Company (
    CompanyName nvarchar(60) NOT NULL PRIMARY KEY
)
GO

-- Order routes: rules that pick the sales orders shown to a picker.
CREATE TABLE OrderRoute (
    OrderRouteID int NOT NULL PRIMARY KEY,
    Description nvarchar(100) NOT NULL,
    SQL_Criteria nvarchar(max) NULL,
    SQL_SortOrder nvarchar(500) NULL,
    Product_Filtering nvarchar(10) NULL,
    IncludeNewOrders nvarchar(1) NULL,
    IncludePartOrders nvarchar(1) NULL,
    Shortages_1inStock nvarchar(1) NULL,
    Shortages_AllInStock nvarchar(1) NULL,
    MaxOrders int NULL,
    ConsolidatedPicking nvarchar(10) NULL,
    Warehouse nvarchar(30) NULL
)
GO

-- Products included in / excluded from an order route.
CREATE TABLE OrderRoute_Products (
    OrderRouteID int NOT NULL,
    Stock_Code nvarchar(30) NOT NULL,
    PRIMARY KEY (OrderRouteID, Stock_Code)
)
GO

-- Barcodes of products: Source 'U' entered by a user, 'S' imported from the ERP. The same
-- barcode may be held by two products (see view Sage_Barcodes_Duplicates).
CREATE TABLE Barcodes (
    Barcode nvarchar(30) NOT NULL,
    Stock_Code nvarchar(30) NOT NULL,
    Qty_Default float NOT NULL DEFAULT 1,
    Qty_Set nvarchar(1) NOT NULL DEFAULT 'Y',
    Unit_Of_Storage nvarchar(12) NULL,
    Source nvarchar(1) NOT NULL DEFAULT 'U',
    Barcode_Label nvarchar(255) NULL,
    PRIMARY KEY (Barcode, Stock_Code)
)
GO

-- Purchase packs: an outer product holding Qty_Pack of an inner product.
CREATE TABLE PACKS (
    PackID int IDENTITY(1,1) PRIMARY KEY,
    Outer_Stock_Code nvarchar(30) NOT NULL,
    Inner_Stock_Code nvarchar(30) NOT NULL,
    Qty_Pack float NOT NULL DEFAULT 1
)
GO

-- Sales representatives who receive despatch e-mails.
CREATE TABLE SalesReps (
    Name nvarchar(100) NOT NULL PRIMARY KEY,
    EmailAddress nvarchar(255) NOT NULL
)
GO

-- Default printer per report / document type.
CREATE TABLE CrystalDefaultPrinters (
    ReportName nvarchar(255) NOT NULL PRIMARY KEY,
    DefaultPrinter nvarchar(255) NOT NULL,
    DocumentType nvarchar(30) NOT NULL DEFAULT ''
)
GO

-- Scheduled tasks (e-mails, reports, stored procedures, exports).
CREATE TABLE TaskScheduler (
    TaskID nvarchar(100) NOT NULL PRIMARY KEY,
    TaskType nvarchar(30) NULL,
    Description nvarchar(100) NOT NULL DEFAULT '',
    Email_From nvarchar(100) NULL,
    Email_From_DisplayName nvarchar(100) NULL,
    Email_To nvarchar(500) NULL,
    Email_Cc nvarchar(500) NULL,
    Email_Bcc nvarchar(500) NULL,
    Email_Subject nvarchar(100) NULL,
    Email_Body nvarchar(max) NULL,
    Email_Attachments_GDN nvarchar(1) NULL,
    Email_Attachments_Invoice nvarchar(1) NULL,
    Email_SalesReps_ToCcBcc nvarchar(5) NULL,
    PrinterName nvarchar(100) NULL,
    Archive_Folder nvarchar(255) NULL,
    Crystal_DataSource nvarchar(128) NULL,
    Crystal_ReportFilename nvarchar(255) NULL,
    Currency nvarchar(100) NULL,
    Currency_Variation_Percent decimal(5,2) NULL,
    Currency_Add_Percent decimal(5,2) NULL,
    SQL_StoredProcedure nvarchar(128) NULL,
    SQL_ParamName_1 nvarchar(128) NULL,
    SQL_ParamName_2 nvarchar(128) NULL,
    SQL_ParamName_3 nvarchar(128) NULL,
    SQL_ParamName_4 nvarchar(128) NULL,
    SQL_ParamName_5 nvarchar(128) NULL,
    SQL_ParamName_6 nvarchar(128) NULL,
    SQL_ParamName_7 nvarchar(128) NULL,
    SQL_ParamName_8 nvarchar(128) NULL,
    SQL_ParamName_9 nvarchar(128) NULL,
    SQL_ParamValue_1 nvarchar(255) NULL,
    SQL_ParamValue_2 nvarchar(255) NULL,
    SQL_ParamValue_3 nvarchar(255) NULL,
    SQL_ParamValue_4 nvarchar(255) NULL,
    SQL_ParamValue_5 nvarchar(255) NULL,
    SQL_ParamValue_6 nvarchar(255) NULL,
    SQL_ParamValue_7 nvarchar(255) NULL,
    SQL_ParamValue_8 nvarchar(255) NULL,
    SQL_ParamValue_9 nvarchar(255) NULL,
    ExportFileName nvarchar(255) NULL,
    ExportFileType nvarchar(12) NULL,
    Output_FileName nvarchar(255) NULL,
    Output_Filename_AppendDateTime nvarchar(1) NULL
)
GO

-- Documents waiting to be printed by the print service. IsPrinted 'Y' when done.
CREATE TABLE PrintQueue (
    ID int IDENTITY(1,1) PRIMARY KEY,
    RecType nvarchar(30) NOT NULL,
    Filename nvarchar(255) NULL,
    Value nvarchar(255) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    IsPrinted nvarchar(1) NULL,
    ErrorMessage nvarchar(1000) NULL
)
GO

-- The program's own properties of an ERP stock item (labels, serial and lot modes, bins).
CREATE TABLE Products (
    Stock_Code nvarchar(30) NOT NULL PRIMARY KEY,
    Barcode_Label nvarchar(255) NULL,
    Shelf_Label nvarchar(255) NULL,
    Serial_Label nvarchar(255) NULL,
    POPPrintBarcodeLabel nvarchar(1) NULL,
    Serial_ScanMode nvarchar(10) NULL,
    Serial_GenerateMode nvarchar(1) NULL,
    BOMPrintBarcodeLabel nvarchar(1) NULL,
    BOM_Kitting nvarchar(20) NULL,
    Serial_MinLength int NOT NULL DEFAULT 0,
    Serial_MaxLength int NOT NULL DEFAULT 0,
    TraceableItem_Mode nvarchar(10) NULL,
    LotNo_SageColumn nvarchar(30) NULL,
    FirstPickingLocation nvarchar(30) NULL,
    DefaultPutAwayLocation nvarchar(30) NULL,
    ReplenishmentLocation nvarchar(30) NULL
)
GO

-- Stock held in the program's bin locations, per product, warehouse, location and lot.
-- LocationID '' is the product's stock with no location; Warehouse '' and LotNo '' when unused.
CREATE TABLE Stock (
    Stock_Code nvarchar(30) NOT NULL,
    Warehouse nvarchar(30) NOT NULL DEFAULT '',
    LocationID nvarchar(30) NOT NULL,
    LotNo nvarchar(20) NOT NULL DEFAULT '',
    Qty_In_Stock float NOT NULL DEFAULT 0,
    PickingPriority int NOT NULL DEFAULT 9,
    PutAwayPriority int NOT NULL DEFAULT 9,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    LastUpdateDateTime datetime NULL,
    Stock_Take_Date datetime NULL,
    Qty_Last_Stock_Take float NULL,
    Stock_Take_UserID nvarchar(20) NULL,
    PRIMARY KEY (Stock_Code, Warehouse, LocationID, LotNo)
)
GO

-- History of the movements in and out of the program's bin locations.
CREATE TABLE StockActivity (
    ActivityID int IDENTITY(1,1) PRIMARY KEY,
    Stock_Code nvarchar(30) NOT NULL,
    Warehouse nvarchar(30) NOT NULL DEFAULT '',
    LocationID nvarchar(30) NOT NULL,
    LotNo nvarchar(20) NULL,
    MovementDateTime datetime NOT NULL DEFAULT GETDATE(),
    Type nvarchar(20) NOT NULL,
    Reference nvarchar(30) NULL,
    Details nvarchar(255) NULL,
    UserID nvarchar(20) NULL,
    Qty_In float NOT NULL DEFAULT 0,
    Qty_Out float NOT NULL DEFAULT 0
)
GO

-- Transit locations (bins for stock on the move, e.g. replenishment trolleys).
CREATE TABLE TransitLocations (
    Warehouse nvarchar(30) NOT NULL DEFAULT '',
    LocationID nvarchar(30) NOT NULL,
    PickingPriority int NOT NULL DEFAULT 0,
    PutAwayPriority int NOT NULL DEFAULT 0,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    PRIMARY KEY (Warehouse, LocationID)
)
GO

-- Serial numbers recorded by the program (goods-in / out references, hold flag, attributes).
-- TraceableItemID links a serial to the ERP's traceable item when it has one.
CREATE TABLE Serials (
    ID int IDENTITY(1,1) PRIMARY KEY,
    Stock_Code nvarchar(30) NOT NULL,
    Serial_Number nvarchar(30) NOT NULL,
    In_Ref nvarchar(20) NULL,
    In_DateTime datetime NULL,
    LotNo nvarchar(20) NULL,
    Notes nvarchar(255) NULL,
    LocationID nvarchar(30) NULL,
    In_Stock int NOT NULL DEFAULT 1,
    SOP_Number nvarchar(20) NULL,
    SOP_Account_Ref nvarchar(8) NULL,
    SOP_Account_Name nvarchar(60) NULL,
    Out_DateTime datetime NULL,
    HoldDontDespatch nvarchar(1) NULL,
    Attribute_1 nvarchar(255) NULL,
    Attribute_4 datetime NULL,
    Attribute_7 float NULL,
    TraceableItemID int NULL,
    UNIQUE (Stock_Code, Serial_Number)
)
GO

-- Lots (batches) of a product, with their attributes and quantities.
CREATE TABLE TraceableItem (
    ID int IDENTITY(1,1) PRIMARY KEY,
    Stock_Code nvarchar(30) NOT NULL,
    LotNo nvarchar(20) NOT NULL,
    Attribute_1 nvarchar(255) NULL,
    Attribute_4 datetime NULL,
    Attribute_7 float NULL,
    GoodsInQuantity float NOT NULL DEFAULT 0,
    GoodsOutQuantity float NOT NULL DEFAULT 0,
    Qty_In_Stock float NOT NULL DEFAULT 0,
    Last_Cost_Price money NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    UNIQUE (Stock_Code, LotNo)
)
GO

-- Movements of a lot (goods in, sales, use in assemblies).
CREATE TABLE TraceableItemMovement (
    ID int IDENTITY(1,1) PRIMARY KEY,
    Stock_Code nvarchar(30) NOT NULL,
    LotNo nvarchar(20) NOT NULL,
    MovementDateTime datetime NOT NULL DEFAULT GETDATE(),
    Type nvarchar(20) NOT NULL,
    Reference nvarchar(30) NULL,
    Details nvarchar(255) NULL,
    Account_Ref nvarchar(8) NULL,
    Account_Name nvarchar(60) NULL,
    Qty_In float NOT NULL DEFAULT 0,
    Qty_Out float NOT NULL DEFAULT 0,
    Qty_Used float NOT NULL DEFAULT 0,
    UserID nvarchar(20) NULL
)
GO

-- The program's priority of an ERP sales order (0 = hidden).
CREATE TABLE SOP_OrderPriority (
    Order_Number nvarchar(20) NOT NULL PRIMARY KEY,
    Priority int NOT NULL
)
GO

-- Folders of stock lists.
CREATE TABLE StockTakeList_Groups (
    GroupID int IDENTITY(1,1) PRIMARY KEY,
    GroupName nvarchar(100) NULL
)
GO

-- Stock lists: which products a stock take counts. ListType is EMPTY, BLIND, MANAGER, PERPETUAL,
-- SN or BATCHES; StockCodes is ALL, INDIVIDUAL, CATEGORIES or NULL.
CREATE TABLE StockTakeLists (
    ListID int IDENTITY(1,1) PRIMARY KEY,
    ListName nvarchar(100) NOT NULL,
    GroupID int NULL,
    ListType nvarchar(10) NOT NULL,
    StockCodes nvarchar(12) NULL,
    SortOrder nvarchar(20) NULL,
    Perpetual_ExcludePastDays int NULL,
    AllBarcodesAreNonFixed nvarchar(1) NULL,
    Perpetual_Random_10 int NULL,
    IsReplenishmentList nvarchar(1) NULL,
    Replenishment_Sold_Days int NULL,
    Replenishment_Sold_Multiplier float NULL,
    Replenishment_Min_Level int NULL,
    Replenishment_Max_Level int NULL,
    Replenishment_Transit_Location nvarchar(30) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    LastStockTakeDate datetime NULL
)
GO

-- Products chosen one by one for a stock list.
CREATE TABLE StockTakeList_Stock_Code (
    ListID int NOT NULL,
    Stock_Code nvarchar(30) NOT NULL,
    PRIMARY KEY (ListID, Stock_Code)
)
GO

-- Stock categories chosen for a stock list.
CREATE TABLE StockTakeList_Stock_Cat (
    ListID int NOT NULL,
    Stock_Cat nvarchar(20) NOT NULL,
    PRIMARY KEY (ListID, Stock_Cat)
)
GO

-- Departments chosen for a stock list.
CREATE TABLE StockTakeList_Dept_Number (
    ListID int NOT NULL,
    Dept_Number nvarchar(10) NOT NULL,
    PRIMARY KEY (ListID, Dept_Number)
)
GO

-- ERP locations chosen for a stock list.
CREATE TABLE StockTakeList_SageLocation (
    ListID int NOT NULL,
    SageLocation nvarchar(30) NOT NULL,
    PRIMARY KEY (ListID, SageLocation)
)
GO

-- Default suppliers chosen for a stock list.
CREATE TABLE StockTakeList_Purchase_Ref (
    ListID int NOT NULL,
    Purchase_Ref nvarchar(8) NOT NULL,
    PRIMARY KEY (ListID, Purchase_Ref)
)
GO

-- Stock takes (headers). Up to nine counters: UserID_n, their progress Status_n (NEW,
-- IN PROGRESS, FINISHED, USER ABANDON) and notes. ListType is copied from the list at creation.
CREATE TABLE StockTakes (
    StockTakeID int IDENTITY(1,1) PRIMARY KEY,
    StockTakeName nvarchar(100) NOT NULL,
    ListID int NOT NULL,
    ListType nvarchar(10) NOT NULL,
    CreateSubTotal nvarchar(1) NULL,
    CountMultipleLocations nvarchar(12) NULL,
    UserID_1 nvarchar(20) NULL,
    UserID_2 nvarchar(20) NULL,
    UserID_3 nvarchar(20) NULL,
    UserID_4 nvarchar(20) NULL,
    UserID_5 nvarchar(20) NULL,
    UserID_6 nvarchar(20) NULL,
    UserID_7 nvarchar(20) NULL,
    UserID_8 nvarchar(20) NULL,
    UserID_9 nvarchar(20) NULL,
    Status_1 nvarchar(20) NULL,
    Status_2 nvarchar(20) NULL,
    Status_3 nvarchar(20) NULL,
    Status_4 nvarchar(20) NULL,
    Status_5 nvarchar(20) NULL,
    Status_6 nvarchar(20) NULL,
    Status_7 nvarchar(20) NULL,
    Status_8 nvarchar(20) NULL,
    Status_9 nvarchar(20) NULL,
    UserNotes_1 nvarchar(255) NULL,
    UserNotes_2 nvarchar(255) NULL,
    UserNotes_3 nvarchar(255) NULL,
    UserNotes_4 nvarchar(255) NULL,
    UserNotes_5 nvarchar(255) NULL,
    UserNotes_6 nvarchar(255) NULL,
    UserNotes_7 nvarchar(255) NULL,
    UserNotes_8 nvarchar(255) NULL,
    UserNotes_9 nvarchar(255) NULL,
    ReviewStatus nvarchar(15) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    FinishDateTime datetime NULL,
    ReviewStartDateTime datetime NULL,
    ClosedDateTime datetime NULL
)
GO

-- Products of a stock take: each counter's count, the ERP quantity at review and the outcome.
-- Status is StockTakeItemStatus (0 not scanned ... 10 bin updated); Status_PO NULL, 1 or 2.
CREATE TABLE StockTake_Items (
    StockTakeID int NOT NULL,
    Stock_Code nvarchar(30) NOT NULL,
    Qty_Actual_1 float NULL,
    Qty_Actual_2 float NULL,
    Qty_Actual_3 float NULL,
    Qty_Actual_4 float NULL,
    Qty_Actual_5 float NULL,
    Qty_Actual_6 float NULL,
    Qty_Actual_7 float NULL,
    Qty_Actual_8 float NULL,
    Qty_Actual_9 float NULL,
    Qty_In_Stock_Sage float NULL,
    Qty_Actual_Reviewed float NULL,
    SageAdjustment float NULL,
    Status int NOT NULL DEFAULT 0,
    Status_PO int NULL,
    Notes nvarchar(255) NULL,
    Stock_Take_Date datetime NULL,
    PRIMARY KEY (StockTakeID, Stock_Code)
)
GO

-- Counts of a stock take per product and bin location (and lot when counting by batch).
CREATE TABLE StockTake_Bins (
    StockTakeID int NOT NULL,
    Stock_Code nvarchar(30) NOT NULL,
    LocationID nvarchar(30) NOT NULL,
    LotNo nvarchar(20) NOT NULL DEFAULT '',
    Qty_Actual_1 float NULL,
    Qty_Actual_2 float NULL,
    Qty_Actual_3 float NULL,
    Qty_Actual_4 float NULL,
    Qty_Actual_5 float NULL,
    Qty_Actual_6 float NULL,
    Qty_Actual_7 float NULL,
    Qty_Actual_8 float NULL,
    Qty_Actual_9 float NULL,
    Qty_In_Stock_Bin float NULL,
    Qty_Actual_Reviewed float NULL,
    BinAdjustment float NULL,
    Status int NOT NULL DEFAULT 0,
    Stock_Take_Date datetime NULL,
    UserID nvarchar(20) NULL,
    PRIMARY KEY (StockTakeID, Stock_Code, LocationID, LotNo)
)
GO

-- Serial numbers expected and scanned in a stock take.
CREATE TABLE StockTake_Serials (
    Serial_ID int IDENTITY(1,1) PRIMARY KEY,
    StockTakeID int NOT NULL,
    Stock_Code nvarchar(30) NOT NULL,
    Serial_Number nvarchar(30) NOT NULL,
    LocationID nvarchar(30) NULL,
    ScannedLocationID nvarchar(30) NULL,
    Status int NOT NULL DEFAULT 0,
    Notes nvarchar(255) NULL,
    Stock_Take_Date datetime NULL,
    UserID nvarchar(20) NULL
)
GO

-- Rows of the reports tree (read through view Sage_View_Reports_Treeview). OutputType is
-- FOLDER, CRYSTAL or EXCEL; DataSource names the report's stored procedure.
CREATE TABLE Reports_Treeview (
    ChildID int NOT NULL PRIMARY KEY,
    ParentID int NULL,
    OutputType nvarchar(10) NOT NULL,
    Description nvarchar(100) NULL,
    ReportFileName nvarchar(255) NULL,
    DataSource nvarchar(128) NULL,
    HelpFileName nvarchar(255) NULL
)
GO
