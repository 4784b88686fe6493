''' <summary>
''' Supplies the built-in preference values as a two-column table of key and value, indexed as (row,
''' column). classSettings takes this table in its constructor and copies every row into its list
''' before it overlays the pairs found in the saved XML file, so a saved value always replaces the
''' default. Most rows are keyed by the grid preferences; the last is keyed by the Orders To Go
''' filter.
''' </summary>
Public Class SettingDefaults

    ''' <summary>
    ''' Column 0 must be a UserPreferences key and column 1 its value as a string. Read loads the
    ''' rows from top to bottom, so a repeated key keeps its last value, while GetDefaultValue
    ''' returns the first match. The empty OrdersToGoFilter value makes GetString return "", and
    ''' Initialise then keeps the first filter entry, All Orders, selected.
    ''' </summary>
    Public Shared Values(,) As String =
    {
    {UserPreferences.GridProducts_Product_Code, "230"},
    {UserPreferences.GridProducts_Product_Description, "441"},
    {UserPreferences.GridProducts_Unit_Of_Sale, "90"},
    {UserPreferences.GridProducts_Stock_Type, "90"},
    {UserPreferences.GridProducts_Barcodes, "90"},
    {UserPreferences.GridProducts_Purchase_Pack, "0"},
    {UserPreferences.GridProducts_Barcode_Label, "0"},
    {UserPreferences.GridProducts_Shelf_Label, "0"},
    {UserPreferences.GridProducts_Serial_Label, "0"},
    {UserPreferences.GridProducts_Serial_Mode, "0"},
    {UserPreferences.GridProducts_Traceability, "0"},
    {UserPreferences.GridProducts_BOM, "37"},
    {UserPreferences.GridProducts_SageLocation, "120"},
    {UserPreferences.GridSerials_ID, "0"},
    {UserPreferences.GridSerials_Serial_Number, "120"},
    {UserPreferences.GridSerials_Supplier, "140"},
    {UserPreferences.GridSerials_POP_Ref, "90"},
    {UserPreferences.GridSerials_POP_Acnt, "0"},
    {UserPreferences.GridSerials_Date_In, "90"},
    {UserPreferences.GridSerials_Customer, "140"},
    {UserPreferences.GridSerials_SOP_Ref, "90"},
    {UserPreferences.GridSerials_SOP_Acnt, "0"},
    {UserPreferences.GridSerials_Date_Out, "90"},
    {UserPreferences.GridSerials_Hold, "35"},
    {UserPreferences.GridSerials_Notes, "150"},
    {UserPreferences.GridSerials_Attribute_1, "0"},
    {UserPreferences.GridSerials_Attribute_4, "0"},
    {UserPreferences.GridSerials_Attribute_7, "0"},
    {UserPreferences.GridSerials_Stock_Take_Date, "60"},
    {UserPreferences.GridSerials_Lot_No, "60"},
    {UserPreferences.GridStockTakeHeaders_ID, "50"},
    {UserPreferences.GridStockTakeHeaders_Description, "200"},
    {UserPreferences.GridStockTakeHeaders_User_1, "85"},
    {UserPreferences.GridStockTakeHeaders_User_2, "85"},
    {UserPreferences.GridStockTakeHeaders_User_3, "85"},
    {UserPreferences.GridStockTakeHeaders_Sum, "50"},
    {UserPreferences.GridStockTakeHeaders_Stock_List, "180"},
    {UserPreferences.GridStockTakeHeaders_Scanned_Date, "0"},
    {UserPreferences.GridStockTakeHeaders_Progress, "110"},
    {UserPreferences.GridStockTakeHeaders_Reviewed, "120"},
    {UserPreferences.GridStockTakeHeaders_CountMultipleLocations, "0"},
    {UserPreferences.GridStockTakeReview_Stock_Code, "120"},
    {UserPreferences.GridStockTakeReview_Description, "220"},
    {UserPreferences.GridStockTakeReview_StatusDescription, "100"},
    {UserPreferences.GridStockTakeReview_Qty_Reorder_Level, "0"},
    {UserPreferences.GridStockTakeReview_Qty_Reorder, "0"},
    {UserPreferences.GridStockTakeReview_Notes, "150"},
    {UserPreferences.OrdersToGoFilter, ""}
   }

End Class
