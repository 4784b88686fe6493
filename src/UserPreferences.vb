''' <summary>
''' Names the string keys under which preferences are stored in the settings list and in the add
''' elements of the XML file. Callers pass these constants to classSettings getters and SetValue,
''' and SettingDefaults pairs each one with a default value. The keys are grouped by the screen they
''' belong to: the products, serials, stock take headers and stock take review grids, then the
''' Orders To Go filter. A key's string, not the constant's name, is what is saved, so changing a
''' string orphans values already written to the file.
''' </summary>
Public Class UserPreferences

    'Products Grid
    Public Const GridProducts_Product_Code As String = "GridProducts_Product_Code"
    Public Const GridProducts_Product_Description As String = "GridProducts_Product_Description"
    Public Const GridProducts_Unit_Of_Sale As String = "GridProducts_Unit_Of_Sale"
    Public Const GridProducts_Stock_Type As String = "GridProducts_Stock_Type"
    Public Const GridProducts_Barcodes As String = "GridProducts_Barcodes"
    Public Const GridProducts_Purchase_Pack As String = "GridProducts_Purchase_Pack"
    Public Const GridProducts_Barcode_Label As String = "GridProducts_Barcode_Label"
    Public Const GridProducts_Shelf_Label As String = "GridProducts_Shelf_Label"
    Public Const GridProducts_Serial_Label As String = "GridProducts_Serial_Label"
    Public Const GridProducts_Serial_Mode As String = "GridProducts_Serial_Mode"
    Public Const GridProducts_Traceability As String = "GridProducts_Traceability"
    Public Const GridProducts_BOM As String = "GridProducts_BOM"
    ''' <summary>
    ''' Every key here has a row in SettingDefaults, so GetString returns that default text until a
    ''' saved value overrides it.
    ''' </summary>
    Public Const GridProducts_SageLocation As String = "GridProducts_SageLocation"

    'Serials Grid
    Public Const GridSerials_ID As String = "GridSerials_ID"
    ''' <summary>
    ''' The value of each constant matches its name, so the key written into the file reads the same
    ''' as the identifier.
    ''' </summary>
    Public Const GridSerials_Serial_Number As String = "GridSerials_Serial_Number"
    Public Const GridSerials_Supplier As String = "GridSerials_Supplier"
    Public Const GridSerials_POP_Ref As String = "GridSerials_POP_Ref"
    Public Const GridSerials_POP_Acnt As String = "GridSerials_POP_Acnt"
    Public Const GridSerials_Date_In As String = "GridSerials_Date_In"
    Public Const GridSerials_Customer As String = "GridSerials_Customer"
    Public Const GridSerials_SOP_Ref As String = "GridSerials_SOP_Ref"
    Public Const GridSerials_SOP_Acnt As String = "GridSerials_SOP_Acnt"
    Public Const GridSerials_Date_Out As String = "GridSerials_Date_Out"
    Public Const GridSerials_Hold As String = "GridSerials_Hold"
    Public Const GridSerials_Notes As String = "GridSerials_Notes"
    ''' <summary>
    ''' Only attributes 1, 4 and 7 have keys; any other attribute preference would need both a
    ''' constant here and a default row to read as anything but "".
    ''' </summary>
    Public Const GridSerials_Attribute_1 As String = "GridSerials_Attribute_1"
    Public Const GridSerials_Attribute_4 As String = "GridSerials_Attribute_4"
    Public Const GridSerials_Attribute_7 As String = "GridSerials_Attribute_7"
    Public Const GridSerials_Stock_Take_Date As String = "GridSerials_Stock_Take_Date"
    Public Const GridSerials_Lot_No As String = "GridSerials_Lot_No"

    'Stock take grid in startup screen (Stock Take Headers)
    Public Const GridStockTakeHeaders_ID As String = "GridStockTakeHeaders_ID"
    Public Const GridStockTakeHeaders_Description As String = "GridStockTakeHeaders_Description"
    Public Const GridStockTakeHeaders_User_1 As String = "GridStockTakeHeaders_User_1"
    Public Const GridStockTakeHeaders_User_2 As String = "GridStockTakeHeaders_User_2"
    Public Const GridStockTakeHeaders_User_3 As String = "GridStockTakeHeaders_User_3"
    Public Const GridStockTakeHeaders_Sum As String = "GridStockTakeHeaders_Sum"
    Public Const GridStockTakeHeaders_Stock_List As String = "GridStockTakeHeaders_Stock_List"
    Public Const GridStockTakeHeaders_Scanned_Date As String = "GridStockTakeHeaders_Scanned_Date"
    Public Const GridStockTakeHeaders_Progress As String = "GridStockTakeHeaders_Progress"
    Public Const GridStockTakeHeaders_Reviewed As String = "GridStockTakeHeaders_Reviewed"
    ''' <summary>
    ''' This string differs from the constant's name, so the file holds
    ''' "GridStockTakeHeaders_Counting"; renaming the constant keeps saved values, but editing the
    ''' string loses them.
    ''' </summary>
    Public Const GridStockTakeHeaders_CountMultipleLocations As String = "GridStockTakeHeaders_Counting"

    'Stock Take Review
    Public Const GridStockTakeReview_Stock_Code As String = "GridStockTakeReview_Stock_Code"
    ''' <summary>
    ''' Keys are matched as exact strings in the sorted list, so near names such as
    ''' Qty_Reorder_Level and Qty_Reorder stay separate entries.
    ''' </summary>
    Public Const GridStockTakeReview_Description As String = "GridStockTakeReview_Description"
    Public Const GridStockTakeReview_StatusDescription As String = "GridStockTakeReview_StatusDescription"
    Public Const GridStockTakeReview_Qty_Reorder_Level As String = "GridStockTakeReview_Qty_Reorder_Level"
    Public Const GridStockTakeReview_Qty_Reorder As String = "GridStockTakeReview_Qty_Reorder"
    Public Const GridStockTakeReview_Notes As String = "GridStockTakeReview_Notes"


    'Orders To Go
    Public Const OrdersToGoFilter As String = "OrdersToGoFilter"

End Class
