-- Rows a new installation needs (SQL Server T-SQL). Run after 01_Tables.sql and 02_Views.sql.
-- The values are the ones the settings screens offer first; SharedPath, the ERP connection string
-- and the company name are site-specific and are written when the program is set up.

-- The program settings row.
INSERT INTO Settings (
    RecType, TCPServer, TCPPort, SharedPath, SageVersion, SageUser1, SageUser2, SageUser3,
    AllowNegativeStock, DefaultBarcode1, DefaultBarcode2, DefaultBarcodeFixed1, DefaultBarcodeFixed2,
    DecimalPlaces, CEShortOrFull, TimerScreenRefresh,
    POPIncludeNonAlloc, POPQuantityValidated, SOPSortOrder, POPFetch_SortOrder,
    DNote_NumberOfCopies, GRN_NumberOfCopies, Invoice_NumberOfCopies, SOPAutoPrintShippingLabel,
    StockTakeReview_FilterPercent1, StockTakeReview_FilterPercent2, StockTakeReview_FilterPercent3,
    TapToSelect, PromptConsignmentRef, Lots_Label, SOPJourney, POPJourney,
    Show_SOP_Remaining, PromptStockMovementRef, PromptCourier, PromptConsignmentBeforeSavingSOP,
    DespatchEmail_Use_Customers_EMail, DespatchEmail_SalesReps_ToCcBcc, EmailAlert_SMTPport,
    SufficientStockLevelsOnly, PromptConsignmentWeight, BOM_KitWithOrder_VerifyOnly, LockSOP, LockPOP,
    BOM_Make_Final_Assemblies_Only, HeldDespatch_UpdateInvoiceDate, SOP_PartDeliverRequiresPIN,
    SOP_Unallocate_Remaining, POPAllowAddOrderLines, SOPBOM_Enabled, StockMovement_Permit_ZeroPriority,
    NewLocations_DefaultPickingPriority, NewLocations_DefaultPutAwayPriority,
    POPItem_Qty_Input, SOPItem_Qty_Input
) VALUES (
    'TC', '127.0.0.1', 8558, NULL, '2010', NULL, NULL, NULL,
    'No', 'STOCKCODE', 'None', 'Y', 'Y',
    0, 'Short', 10,
    'No', 'Yes', 'Item Number', 'Order Number',
    1, 1, 1, 'No',
    5, 10, 20,
    'N', 'N', 'Lot No', 'LISTVIEW', 'LISTVIEW',
    'N', 'N', 'N', 'N',
    'N', 'To', 25,
    'ANY', 'N', 'N', 'N', 'N',
    'N', 'N', 'N',
    'N', 'Yes', 'N', 'N',
    9, 9,
    'ITEM', 'ITEM'
)
GO

-- The ERP connection row (the connection string is written at set-up).
INSERT INTO Settings_Sage200 (RecType, ConnectionString_Sage200) VALUES ('TC', NULL)
GO
