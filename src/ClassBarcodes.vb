' Drives a barcode maintenance screen: it lays out a products grid and a barcodes grid on a shared
' form, binds them to module-level tables, and keeps a current product (code, stock type and table
' row index) that several actions use. Populating or searching products makes the first visible
' row the current product and refetches its barcodes, and searching first writes back barcode rows
' flagged as edited. Context menus on each grid lead to label printing, barcode deletion, product
' editing and other screens, and a header menu shows or hides product columns, keeping their
' widths in settings. It also imports and exports barcodes as comma-separated or XML files and
' computes EAN check digits.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Sage.ObjectStore


''' <summary>
''' Holds no fields of its own; its methods work on the shared form instances (ffrmBarcodes,
''' ffrmMain, ffrmAddBarcode) and module-level state such as dtProducts, dvProducts, dtBarcodes,
''' CurrentStock_Code and CONN, so separate instances of the class see and change the same data.
''' </summary>
Public Class ClassBarcodes

    ''' <summary>
    ''' Rebuilds both grids before filling the header menu, because PopulateColumnsContextMenu walks
    ''' the product columns that ResetGridProducts has just added and replaces their built-in widths
    ''' and visibility with the saved ones. No data is bound here; PopulateProducts does that.
    ''' </summary>
    Public Sub Initialise()

        ffrmBarcodes.PanelLots.Visible = True

        ResetGridProducts()
        ResetGridBarcodes()
        ffrmBarcodes.lblLotNo.Text = ""
        PopulateColumnsContextMenu()
        ffrmBarcodes.txtProductSearch.Text = ""

    End Sub

    ''' <summary>
    ''' Builds the product grid's columns by hand. With AutoGenerateColumns off, each column shows
    ''' the table field named in its DataPropertyName, so dtProducts must carry those field names.
    ''' The widths set here are only starting values that PopulateColumnsContextMenu overrides from
    ''' settings.
    ''' </summary>
    Public Sub ResetGridProducts()

        Dim dgvCell_NormalRow As New DataGridViewCellStyle
        Dim dgvCell_Header As New DataGridViewCellStyle

        dgvCell_Header.BackColor = SystemColors.Highlight
        dgvCell_Header.ForeColor = SystemColors.HighlightText
        dgvCell_Header.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        ' Applied as the alternating-row style below, so every second row is ivory while the
        ' others keep the white grid default.
        dgvCell_NormalRow.BackColor = Color.Ivory
        dgvCell_NormalRow.Font = ffrmBarcodes.Font

        Dim colStockCode As New DataGridViewTextBoxColumn
        Dim colDesc As New DataGridViewTextBoxColumn
        Dim colUnit As New DataGridViewTextBoxColumn
        Dim colBarcodeExists As New DataGridViewTextBoxColumn
        Dim colOuterPack As New DataGridViewTextBoxColumn
        Dim colItem_Desc As New DataGridViewTextBoxColumn
        Dim colBarcode_Label As New DataGridViewTextBoxColumn
        Dim colShelf_Label As New DataGridViewTextBoxColumn
        Dim colSerial_Label As New DataGridViewTextBoxColumn
        Dim colSerial_ScanMode As New DataGridViewTextBoxColumn
        Dim colHasBOM As New DataGridViewTextBoxColumn
        ' The filler has an empty header, which keeps it out of the columns menu, and Fill mode
        ' lets it take whatever width the fixed-width columns leave, since the grid's own
        ' autosizing is off.
        Dim fillerColumn As New DataGridViewTextBoxColumn

        ' PopulateColumnsContextMenu copies each Name onto its menu item, and Column_AddOrRemove
        ' finds the column again through that item Name.
        colStockCode.Name = "colStockCode"
        colDesc.Name = "colDesc"
        colUnit.Name = "colUnit"
        colBarcodeExists.Name = "colBarcodesExist"
        colOuterPack.Name = "colOuterPack"
        colItem_Desc.Name = "colItem_Desc"
        colBarcode_Label.Name = "colBarcodeLabel"
        colShelf_Label.Name = "colShelf_Label"
        colSerial_Label.Name = "colSerial_Label"
        colSerial_ScanMode.Name = "colSerial_ScanMode"
        colHasBOM.Name = "colHasBOM"

        fillerColumn.Name = "filler"

        ' HeaderText doubles as the settings key: spaces become underscores after a GridProducts_
        ' prefix, so "Unit Of Sale" reads and writes GridProducts_Unit_Of_Sale. Renaming a header
        ' moves its saved width to another key, which must then match the names reset in
        ' Restore_GridProducts_ColumnDefaults.
        colStockCode.HeaderText = "Product Code"
        colDesc.HeaderText = "Product Description"
        colUnit.HeaderText = "Unit Of Sale"
        colBarcodeExists.HeaderText = "Barcodes"
        colOuterPack.HeaderText = "Purchase Pack"
        colItem_Desc.HeaderText = "Stock Type"
        colBarcode_Label.HeaderText = "Barcode Label"
        colShelf_Label.HeaderText = "Shelf Label"
        colSerial_Label.HeaderText = "Serial Label"
        colSerial_ScanMode.HeaderText = "Serial Mode"
        colHasBOM.HeaderText = "BOM"

        fillerColumn.HeaderText = ""

        colStockCode.DataPropertyName = "Stock_Code"
        colDesc.DataPropertyName = "SageDesc"
        colUnit.DataPropertyName = "Unit_Of_Sale"
        colBarcodeExists.DataPropertyName = "BarcodesExist"
        colOuterPack.DataPropertyName = "OuterPack"
        colItem_Desc.DataPropertyName = "Item_Desc"
        colBarcode_Label.DataPropertyName = "Barcode_Label"
        colShelf_Label.DataPropertyName = "Shelf_Label"
        colSerial_Label.DataPropertyName = "Serial_Label"
        colSerial_ScanMode.DataPropertyName = "Serial_ScanMode"
        colHasBOM.DataPropertyName = "Has_BOM"

        colStockCode.DisplayIndex = 1
        colDesc.DisplayIndex = 2
        colUnit.DisplayIndex = 3
        colBarcodeExists.DisplayIndex = 5
        colOuterPack.DisplayIndex = 6
        colItem_Desc.DisplayIndex = 7
        colBarcode_Label.DisplayIndex = 8
        colShelf_Label.DisplayIndex = 9
        colSerial_Label.DisplayIndex = 10
        colSerial_ScanMode.DisplayIndex = 11
        colHasBOM.DisplayIndex = 12
        fillerColumn.DisplayIndex = 13

        colStockCode.Width = 120
        colDesc.Width = 200
        colUnit.Width = 80
        colBarcodeExists.Width = 45
        colOuterPack.Width = 60
        colItem_Desc.Width = 60
        colBarcode_Label.Width = 60
        colShelf_Label.Width = 60
        colSerial_Label.Width = 60
        colSerial_ScanMode.Width = 60
        colHasBOM.Width = 45

        ' Every product column is read-only; the grid is used for choosing a product, and
        ' per-product changes go through the Edit Properties dialog.
        colStockCode.ReadOnly = True
        colDesc.ReadOnly = True
        colUnit.ReadOnly = True
        colBarcodeExists.ReadOnly = True
        colOuterPack.ReadOnly = True
        colItem_Desc.ReadOnly = True
        colBarcode_Label.ReadOnly = True
        colShelf_Label.ReadOnly = True
        colSerial_Label.ReadOnly = True
        colSerial_ScanMode.ReadOnly = True
        colHasBOM.ReadOnly = True

        fillerColumn.ReadOnly = True

        colStockCode.Visible = True
        colDesc.Visible = True
        colUnit.Visible = True
        colBarcodeExists.Visible = True
        colOuterPack.Visible = True
        colItem_Desc.Visible = True
        colBarcode_Label.Visible = True
        colShelf_Label.Visible = True
        colSerial_Label.Visible = True
        colSerial_ScanMode.Visible = True
        colHasBOM.Visible = True
        fillerColumn.Visible = True

        ' All headers share one menu, so right-clicking any header, filler included, opens the
        ' same column chooser.
        colStockCode.HeaderCell.ContextMenuStrip = ffrmBarcodes.gridProductsHeadersContextMenu
        colDesc.HeaderCell.ContextMenuStrip = ffrmBarcodes.gridProductsHeadersContextMenu
        colUnit.HeaderCell.ContextMenuStrip = ffrmBarcodes.gridProductsHeadersContextMenu
        colBarcodeExists.HeaderCell.ContextMenuStrip = ffrmBarcodes.gridProductsHeadersContextMenu
        colOuterPack.HeaderCell.ContextMenuStrip = ffrmBarcodes.gridProductsHeadersContextMenu
        colItem_Desc.HeaderCell.ContextMenuStrip = ffrmBarcodes.gridProductsHeadersContextMenu
        colBarcode_Label.HeaderCell.ContextMenuStrip = ffrmBarcodes.gridProductsHeadersContextMenu
        colShelf_Label.HeaderCell.ContextMenuStrip = ffrmBarcodes.gridProductsHeadersContextMenu
        colSerial_Label.HeaderCell.ContextMenuStrip = ffrmBarcodes.gridProductsHeadersContextMenu
        colSerial_ScanMode.HeaderCell.ContextMenuStrip = ffrmBarcodes.gridProductsHeadersContextMenu
        colHasBOM.HeaderCell.ContextMenuStrip = ffrmBarcodes.gridProductsHeadersContextMenu
        fillerColumn.HeaderCell.ContextMenuStrip = ffrmBarcodes.gridProductsHeadersContextMenu

        fillerColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        fillerColumn.FillWeight = 100

        With ffrmBarcodes.gridProducts

            .AllowDrop = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            ' Only alternate rows get the ivory style; the default rows stay on the grid's white.
            .AlternatingRowsDefaultCellStyle = dgvCell_NormalRow
            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = dgvCell_Header
            .RowHeadersVisible = False
            .MultiSelect = False
            ' Whole-row selection with MultiSelect off keeps exactly one product row current,
            ' which the CurrencyManager position lookups in the menu handlers read.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            ' Mono draws no text in a cell whose line does not fit the cell less 4 px, so under Mono
            ' the rows are a pixel taller for the form's 9.75 pt font.
            .RowTemplate.Height = If(RUNNINGUNDERMONO, 21, 20)

            'Force the gridview to refresh. So when the gridview goes invisible and then visible again,
            'this stops it trying to resize the columns
            .Columns.Clear()
            .Columns.Add(colStockCode)
            .Columns.Add(colDesc)
            .Columns.Add(colUnit)
            .Columns.Add(colBarcodeExists)
            .Columns.Add(colOuterPack)
            .Columns.Add(colItem_Desc)
            .Columns.Add(colBarcode_Label)
            .Columns.Add(colShelf_Label)
            .Columns.Add(colSerial_Label)
            .Columns.Add(colSerial_ScanMode)
            .Columns.Add(colHasBOM)
            .Columns.Add(fillerColumn)

        End With

    End Sub

    ''' <summary>
    ''' Only the default quantity, unit of storage and fixed flag are editable; edits stay in
    ''' dtBarcodes until SaveBarcodeChanges writes back the rows it finds flagged.
    ''' </summary>
    Public Sub ResetGridBarcodes()

        Dim dgvCell_Header As New DataGridViewCellStyle

        dgvCell_Header.BackColor = SystemColors.Highlight
        dgvCell_Header.ForeColor = SystemColors.HighlightText
        dgvCell_Header.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        Dim colBarcode As New DataGridViewTextBoxColumn
        Dim colQtyD As New DataGridViewTextBoxColumn
        ' The unit-of-storage combo starts with no items; DisplayUoM fills them after each rebind,
        ' because a combo cell whose bound value is missing from its items makes the grid raise a
        ' DataError.
        Dim colUoS As New DataGridViewComboBoxColumn
        Dim colSet As New DataGridViewComboBoxColumn
        Dim colSource As New DataGridViewTextBoxColumn
        Dim fillerColumn As New DataGridViewTextBoxColumn

        colBarcode.Name = "colBarcode"
        colQtyD.Name = "colQtyD"
        colUoS.Name = "colUoS"
        colSet.Name = "colSet"
        colSource.Name = "colSource"
        fillerColumn.Name = "filler"

        colBarcode.HeaderText = "Barcode"
        colQtyD.HeaderText = "Default Qty"
        colUoS.HeaderText = "Unit Of Storage"
        colSet.HeaderText = "Fixed"
        colSource.HeaderText = "Source of Barcode"
        fillerColumn.HeaderText = ""

        colBarcode.DataPropertyName = "Barcode"
        colQtyD.DataPropertyName = "Qty_Default"
        colUoS.DataPropertyName = "Unit_Of_Storage"
        colSet.DataPropertyName = "Qty_Set"
        colSource.DataPropertyName = "Source"

        colBarcode.DisplayIndex = 1
        colQtyD.DisplayIndex = 2
        colUoS.DisplayIndex = 3
        colSet.DisplayIndex = 4
        colSource.DisplayIndex = 5
        fillerColumn.DisplayIndex = 6

        colBarcode.Width = 120
        colQtyD.Width = 50
        colUoS.Width = 80
        colSet.Width = 50
        colSource.Width = 70
        'filler will resize of its own accord

        colBarcode.ReadOnly = True
        colQtyD.ReadOnly = False
        colUoS.ReadOnly = False
        colSet.ReadOnly = False
        colSource.ReadOnly = True
        fillerColumn.ReadOnly = True

        colBarcode.Visible = True
        colQtyD.Visible = True
        colUoS.Visible = True
        colSet.Visible = True
        colSource.Visible = True
        fillerColumn.Visible = True

        ' With DisplayMember and ValueMember blank, the strings themselves are both shown and
        ' stored, so a Qty_Set value is only displayed when it is exactly "Y" or "N".
        Dim comboboxlists(1) As String
        comboboxlists(0) = "Y"
        comboboxlists(1) = "N"
        colSet.DataSource = comboboxlists
        colSet.DisplayMember = ""
        colSet.ValueMember = ""

        ' Only formats the displayed quantity; the bound value keeps its full precision.
        colQtyD.DefaultCellStyle.Format = FormatColumn_DecPlaces

        fillerColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        fillerColumn.FillWeight = 100

        With ffrmBarcodes.gridBarcodes

            .AllowDrop = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
            ' Editing starts as soon as a cell gets focus, so a single click opens a quantity box
            ' or combo.
            .EditMode = DataGridViewEditMode.EditOnEnter
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = dgvCell_Header
            .RowHeadersVisible = False
            .MultiSelect = False
            ' Single cells are selected so each editable cell can be reached on its own; the
            ' barcodes CurrencyManager still tracks the row, which DeleteBarcode and label
            ' printing use.
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 20

            'Force the gridview to refresh. So when the gridview goes invisible and then visible again,
            'this stops it trying to resize the columns
            .Columns.Clear()
            .Columns.Add(colBarcode)
            .Columns.Add(colQtyD)
            .Columns.Add(colUoS)
            .Columns.Add(colSet)
            .Columns.Add(colSource)
            .Columns.Add(fillerColumn)

        End With

    End Sub

    ''' <summary>
    ''' Writes the default for each column key and then rebuilds the menu, which reads those values
    ''' back and reapplies widths and visibility, so a column whose default is 5 or less comes back
    ''' hidden.
    ''' </summary>
    Public Sub Restore_GridProducts_ColumnDefaults()

        'Resets the configuration back to the system defaults
        Settings.SetValue("GridProducts_Product_Code", Settings.GetDefaultValue("GridProducts_Product_Code"))
        Settings.SetValue("GridProducts_Product_Description", Settings.GetDefaultValue("GridProducts_Product_Description"))
        Settings.SetValue("GridProducts_Unit_Of_Sale", Settings.GetDefaultValue("GridProducts_Unit_Of_Sale"))
        Settings.SetValue("GridProducts_Stock_Type", Settings.GetDefaultValue("GridProducts_Stock_Type"))
        Settings.SetValue("GridProducts_Barcodes", Settings.GetDefaultValue("GridProducts_Barcodes"))
        Settings.SetValue("GridProducts_Purchase_Pack", Settings.GetDefaultValue("GridProducts_Purchase_Pack"))
        Settings.SetValue("GridProducts_Barcode_Label", Settings.GetDefaultValue("GridProducts_Barcode_Label"))
        Settings.SetValue("GridProducts_Shelf_Label", Settings.GetDefaultValue("GridProducts_Shelf_Label"))
        Settings.SetValue("GridProducts_Serial_Label", Settings.GetDefaultValue("GridProducts_Serial_Label"))
        Settings.SetValue("GridProducts_Serial_Mode", Settings.GetDefaultValue("GridProducts_Serial_Mode"))
        Settings.SetValue("GridProducts_Traceability", Settings.GetDefaultValue("GridProducts_Traceability"))
        Settings.SetValue("GridProducts_BOM", Settings.GetDefaultValue("GridProducts_BOM"))

        'Populate the context-sensitive "Columns" menu
        PopulateColumnsContextMenu()

    End Sub

    ''' <summary>
    ''' Records the current product as the outer pack holding inInner_Stock_Code, then flags the
    ''' current products row so the Purchase Pack column shows Yes. The quantity is stored as text
    ''' from FormatNumber, for example 2.5 with QTYDECIMALPLACES of 3 gives "2.500".
    ''' CurrentStock_Code and CurrentProductsRowIndex must point at the same product, as
    ''' PopulateProducts and SearchProducts set them.
    ''' </summary>
    Public Function AddPack(ByVal inInner_Stock_Code As String, ByVal inQtyPack As Double)

        Dim drPack_Add As DataRow = dtPacks.NewRow()

        drPack_Add("Outer_Stock_Code") = CurrentStock_Code
        drPack_Add("Inner_Stock_Code") = inInner_Stock_Code
        drPack_Add("Qty_Pack") = FormatNumber(inQtyPack, QTYDECIMALPLACES)

        dtPacks.Rows.Add(drPack_Add)

        'Must set a flag to show this is an 'Outer' product
        'Update the products grid so that the 'Barcodes' column shows correctly
        dtProducts.DefaultView.AllowEdit = True
        ' CurrentProductsRowIndex indexes dtProducts.Rows rather than the filtered view, so the
        ' right row is reached whatever search filter is active; the pack row variable is reused
        ' here for it.
        drPack_Add = dtProducts.Rows(CurrentProductsRowIndex)
        drPack_Add.BeginEdit()
        drPack_Add("OuterPack") = "Yes"
        drPack_Add.EndEdit()
        ' AcceptChanges on the whole table commits every pending change in dtProducts, not only
        ' this row, so afterwards the table reports no modified rows.
        dtProducts.AcceptChanges()
        dtProducts.DefaultView.AllowEdit = True

    End Function

    ''' <summary>
    ''' Expects dtProducts to be loaded already; it only picks the current product, fetches its
    ''' barcodes, binds both grids and rebuilds their right-click menus.
    ''' </summary>
    Public Sub PopulateProducts()

        Dim objSQL As ClassSQL = New ClassSQL
        Dim contextMenu_barcodes As ContextMenuStrip
        Dim contextMenu_products As ContextMenuStrip
        Dim filter As String

        'If there are no products at all, clear the current product
        If dtProducts.Rows.Count > 0 Then
            CurrentStock_Code = dtProducts.DefaultView.Item(0)("Stock_Code")
            CurrentStock_Item_Desc = dtProducts.DefaultView.Item(0)("Item_Desc")
            CurrentProductsRowIndex = dtProducts.Rows.IndexOf(dtProducts.DefaultView.Item(0).Row)
        Else
            CurrentStock_Code = ""
            CurrentStock_Item_Desc = ""
        End If

        filter = "Stock_Code = '" & CurrentStock_Code & "'"
        ' With no products this fetch is made for an empty stock code.
        dtBarcodes = objSQL.Fetch(Declarations.SQLFetchTable.Barcodes, CurrentStock_Code, -1, "", -1, -1, "", "", "")

        ' A new DataView is made each time, so any RowFilter that SearchProducts put on the
        ' previous one is gone after repopulating.
        dvProducts = New DataView
        dvProducts.Table = dtProducts

        ffrmBarcodes.gridProducts.DataSource = dvProducts

        ffrmBarcodes.gridBarcodes.DataSource = dtBarcodes

        ' Runs after the barcode grid is rebound so the unit combo holds the units the new rows
        ' carry.
        DisplayUoM()

        ' Both menus are rebuilt on every call and replace the ones previously attached to the
        ' grids.
        contextMenu_barcodes = New ContextMenuStrip
        contextMenu_barcodes.Items.Add("&Print Barcode Label", My.Resources.PrintHS, AddressOf Barcodes_PrintBarcodeLabel)
        contextMenu_barcodes.Items.Add("&Delete Barcode", My.Resources.DeleteHS, AddressOf DeleteBarcode)
        ffrmBarcodes.gridBarcodes.ContextMenuStrip = contextMenu_barcodes

        contextMenu_products = New ContextMenuStrip

        contextMenu_products.Items.Add("&Edit Properties", My.Resources.EditTableHS, AddressOf EditProductProperties)
        contextMenu_products.Items.Add("&Print Shelf Label", My.Resources.PrintHS, AddressOf Barcodes_PrintShelfLabel)
        contextMenu_products.Items.Add("&Locations", Nothing, AddressOf ShowLocations)
        contextMenu_products.Items.Add("&Serial Numbers", Nothing, AddressOf ShowSerialNumbers)
        contextMenu_products.Items.Add("&Refresh", Nothing, AddressOf RefreshProducts)
        ffrmBarcodes.gridProducts.ContextMenuStrip = contextMenu_products

    End Sub

    ''' <summary>
    ''' A click while the background worker is busy is ignored. The task selector is set before
    ''' RunWorkerAsync so it is in place when the work starts.
    ''' </summary>
    Public Sub RefreshProducts(ByVal sender As Object, ByVal e As EventArgs)

        If Not ffrmMain.BackgroundWorker1.IsBusy Then
            CurrentBackGroundTask = Declarations.BackGroundTasks.GetProducts
            ffrmMain.BackgroundWorker1.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' ThisStockCode is set before ResetProduct and PopulateProduct run. The dialog is modal, and
    ''' the products grid is not reloaded here after it closes.
    ''' </summary>
    Public Sub EditProductProperties(ByVal sender As Object, ByVal e As EventArgs)

        Dim objfrmProductAdmin As New frmProductAdmin()
        objfrmProductAdmin.ThisStockCode = CurrentStock_Code

        objfrmProductAdmin.ResetProduct()
        objfrmProductAdmin.PopulateProduct()
        objfrmProductAdmin.ShowDialog()

        objfrmProductAdmin = Nothing

    End Sub

    Public Sub ShowSerialNumbers(ByVal sender As Object, ByVal e As EventArgs)

        ' The CurrencyManager for the grid's source and member is the one the grid binds through,
        ' so Position is the highlighted row in view order, after filtering, and List is the
        ' DataView behind the grid. This uses the grid selection rather than CurrentStock_Code.
        Dim objProduct As CurrencyManager = ffrmMain.BindingContext(ffrmBarcodes.gridProducts.DataSource, ffrmBarcodes.gridProducts.DataMember)
        Dim objView As DataView = objProduct.List
        Dim objSerials As ClassSerials
        objSerials = New ClassSerials

        ' Position is -1 when the view has no rows, and nothing happens then.
        If objProduct.Position > -1 Then
            ffrmMain.ChangeForm("Serials")
            objSerials.SelectProduct(objView(objProduct.Position)("Stock_Code"))
        End If

        objSerials = Nothing

    End Sub

    ''' <summary>
    ''' Same lookup as ShowSerialNumbers: the main form switches to the locations screen, then that
    ''' screen is given the highlighted product's code.
    ''' </summary>
    Public Sub ShowLocations(ByVal sender As Object, ByVal e As EventArgs)

        Dim objProduct As CurrencyManager = ffrmMain.BindingContext(ffrmBarcodes.gridProducts.DataSource, ffrmBarcodes.gridProducts.DataMember)
        Dim objView As DataView = objProduct.List
        Dim objLocation As ClassMultipleLocations
        objLocation = New ClassMultipleLocations

        If objProduct.Position > -1 Then
            ffrmMain.ChangeForm("Locations")
            objLocation.PopulateProduct(objView(objProduct.Position)("Stock_Code"))
        End If

        objLocation = Nothing

    End Sub

    ''' <summary>
    ''' Only barcodes whose Source is "U" are deleted, which is what AddBarcode and the CSV import
    ''' write; the test is upper-cased so "u" also passes, and a null Source becomes "" and gets the
    ''' warning. After a delete the grid is refetched from the database and the unit list refilled.
    ''' </summary>
    Public Sub DeleteBarcode(ByVal sender As Object, ByVal e As EventArgs)

        ' Load, sync to datasource.
        Dim objBarcodes As CurrencyManager = ffrmMain.BindingContext(ffrmBarcodes.gridBarcodes.DataSource, ffrmBarcodes.gridBarcodes.DataMember)
        Dim objView As DataView = objBarcodes.List

        If objBarcodes.Position > -1 Then
            If objView(objBarcodes.Position)("Source").ToString.ToUpper = "U" Then

                Dim objSQL As ClassSQL = New ClassSQL
                objSQL.WriteBarcodes(Declarations.SQLAction.Delete, objView(objBarcodes.Position)("Barcode"), "", 0, "", Nothing, "", "")

                'Refill the grid in order to show the barcode has been removed
                dtBarcodes = objSQL.Fetch(Declarations.SQLFetchTable.Barcodes, CurrentStock_Code, -1, "", -1, -1, "", "", "")
                ffrmBarcodes.gridBarcodes.DataSource = dtBarcodes
                DisplayUoM()
                objSQL = Nothing

            Else
                MessageBox.Show("This barcode has been imported from Sage, and therefore should be removed from within Sage", "Delete Barcode", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resolves which templates to offer from the selected product and barcode rows: a null product
    ''' Shelf_Label or Barcode_Label becomes "[DEFAULT]". With a barcode row selected, that row's
    ''' own Barcode_Label wins over the product's; without one, an empty barcode is passed so only
    ''' the shelf label is offered.
    ''' </summary>
    Public Sub Barcodes_PrintBarcodeLabel(ByVal sender As Object, ByVal e As EventArgs)

        'Must compile label 
        Dim objCurrencyManager_Products As CurrencyManager = ffrmMain.BindingContext(ffrmBarcodes.gridProducts.DataSource, ffrmBarcodes.gridProducts.DataMember)
        Dim objView_Products As DataView = objCurrencyManager_Products.List
        Dim objCurrencyManager_Barcode As CurrencyManager = ffrmMain.BindingContext(ffrmBarcodes.gridBarcodes.DataSource, ffrmBarcodes.gridBarcodes.DataMember)
        Dim objView_Barcodes As DataView = objCurrencyManager_Barcode.List

        Dim ShelfLabel As String
        Dim BarcodeLabel As String

        If objCurrencyManager_Products.Position > -1 Then

            'OK, we have a product row
            'Let's see if there is a corresponding barcode row
            If Not IsDBNull(objView_Products(objCurrencyManager_Products.Position)("Shelf_Label")) Then
                ShelfLabel = objView_Products(objCurrencyManager_Products.Position)("Shelf_Label")
            Else
                ShelfLabel = "[DEFAULT]"
            End If

            If Not IsDBNull(objView_Products(objCurrencyManager_Products.Position)("Barcode_Label")) Then
                BarcodeLabel = objView_Products(objCurrencyManager_Products.Position)("Barcode_Label")
            Else
                BarcodeLabel = "[DEFAULT]"
            End If

            If objCurrencyManager_Barcode.Position > -1 Then
                'OK, we have a corresponding barcode row
                'If the barcode row has a specific 'Barcode_Label' then use that.
                If Not IsDBNull(objView_Barcodes(objCurrencyManager_Barcode.Position)("Barcode_Label")) Then
                    ' The product's label is always passed as the fifth argument so PrintLabel can
                    ' compare the user's choice with it. Example: product label "Small", barcode
                    ' label "Large" offers "Large"; if the user then picks "Small", PrintLabel
                    ' clears the barcode's own label.
                    PrintLabel(objView_Products(objCurrencyManager_Products.Position)("Stock_Code"), ShelfLabel, objView_Barcodes(objCurrencyManager_Barcode.Position)("Barcode"), objView_Barcodes(objCurrencyManager_Barcode.Position)("Barcode_Label"), BarcodeLabel, objView_Barcodes(objCurrencyManager_Barcode.Position).Row)
                Else
                    PrintLabel(objView_Products(objCurrencyManager_Products.Position)("Stock_Code"), ShelfLabel, objView_Barcodes(objCurrencyManager_Barcode.Position)("Barcode"), BarcodeLabel, BarcodeLabel, objView_Barcodes(objCurrencyManager_Barcode.Position).Row)
                End If

            Else
                PrintLabel(objView_Products(objCurrencyManager_Products.Position)("Stock_Code"), ShelfLabel, "", "", "", Nothing)
            End If

        Else
            'No stock code so can't do this!
        End If

    End Sub

    ''' <summary>
    ''' Same product lookup as the barcode-label handler, but no barcode is passed, so only the
    ''' shelf label is offered and nothing is tied to a barcode row.
    ''' </summary>
    Public Sub Barcodes_PrintShelfLabel(ByVal sender As Object, ByVal e As EventArgs)

        'Must compile label 
        Dim objCurrencyManager_Products As CurrencyManager = ffrmMain.BindingContext(ffrmBarcodes.gridProducts.DataSource, ffrmBarcodes.gridProducts.DataMember)
        Dim objView_Products As DataView = objCurrencyManager_Products.List

        Dim ShelfLabel As String

        If objCurrencyManager_Products.Position > -1 Then

            If Not IsDBNull(objView_Products(objCurrencyManager_Products.Position)("Shelf_Label")) Then
                ShelfLabel = objView_Products(objCurrencyManager_Products.Position)("Shelf_Label")
            Else
                ShelfLabel = "[DEFAULT]"
            End If

            PrintLabel(objView_Products(objCurrencyManager_Products.Position)("Stock_Code"), ShelfLabel, "", "", "", Nothing)

        End If

    End Sub

    ''' <summary>
    ''' FilterIndex is one-based, so 2 starts the dialog on "All files". Yes passes True and No
    ''' passes False as inDeleteAllBarcodes; Cancel, or cancelling the file dialog, imports nothing.
    ''' </summary>
    Public Sub PromptBarcodesCSV()

        Dim dlgFilePrompt As OpenFileDialog = New OpenFileDialog
        Dim DeleteExisting As Integer

        dlgFilePrompt.InitialDirectory = DATAPATH
        dlgFilePrompt.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
        dlgFilePrompt.FilterIndex = 2
        dlgFilePrompt.RestoreDirectory = True

        If dlgFilePrompt.ShowDialog = DialogResult.OK Then

            DeleteExisting = MessageBox.Show("Do you want to DELETE ALL existing barcodes before continuing." & vbNewLine & vbNewLine & "YES - Importing this file will replace your current barcodes" & vbNewLine & vbNewLine & "NO  - Append to your existing barcodes" & vbNewLine & vbNewLine & "CANCEL - Abort Import", "Delete All Barcodes", MessageBoxButtons.YesNoCancel)

            If DeleteExisting = DialogResult.Yes Then
                ImportBarcodesCSV(dlgFilePrompt.FileName, True)
            End If

            If DeleteExisting = DialogResult.No Then
                ImportBarcodesCSV(dlgFilePrompt.FileName, False)
            End If

        Else

            'Cancel. Abort csv import.

        End If

    End Sub

    ''' <summary>
    ''' Reads inFilename line by line, splits each into barcode, stock code, default quantity, fixed
    ''' flag and unit of storage, and inserts it through a stored procedure on the shared CONN; it
    ''' then closes CONN, asks for a products refresh and reports counts. No header line is
    ''' expected, and every line counts as read. A missing file only resets the cursor.
    ''' </summary>
    Public Sub ImportBarcodesCSV(ByVal inFilename As String, ByVal inDeleteAllBarcodes As Boolean)

        Dim intDuplicateCount As Integer
        Dim intFailCount As Integer
        Dim strBarcode As String
        Dim strStock_Code As String
        Dim objQty_Default As Object
        Dim objQty_Set As Object
        Dim objUnit_Of_Storage As Object
        Dim fileSpec As IO.FileInfo
        Dim fileSize As Integer
        Dim cmdUpdate As SqlCommand
        Dim intSQLResult As Integer

        Dim fields(10) As String
        Dim i As Integer

        Cursor.Current = Cursors.WaitCursor

        If IO.File.Exists(inFilename) Then

            fileSpec = New IO.FileInfo(inFilename)
            fileSize = fileSpec.Length

            Dim read As IO.StreamReader
            Dim readLine As String
            Dim intReadCount As Integer
            Dim intImportCount As Integer

            intReadCount = 0
            intImportCount = 0

            If inDeleteAllBarcodes = True Then
            End If

            ' The inserts below run on CONN, which ClassSQL closes after each of its calls, so it
            ' is opened here for them.
            Dim objSQL As New ClassSQL
            objSQL.OpenSQLConnection()
            ' Releasing the ClassSQL object leaves CONN open, since CONN is the shared connection
            ' the inserts below use.
            objSQL = Nothing

            read = IO.File.OpenText(inFilename)
            readLine = read.ReadLine

            ' ReadLine returns Nothing at end of file, which ends the loop; an empty line comes
            ' back as "" and is processed, then skipped for lacking a barcode.
            While Not readLine Is Nothing

                'Fields: barcode, stock code, default qty, fixed qty, unit of storage
                fields = readLine.Split(","c)

                ' Values are reset for each line. A line with only two fields keeps Qty_Default 1,
                ' Qty_Set "Y" and no unit; for example "5012,ABC" inserts 5012 for ABC as fixed
                ' with quantity 1.
                strBarcode = ""
                strStock_Code = ""
                objQty_Default = 1
                objQty_Set = "Y"
                objUnit_Of_Storage = ""

                ' Only as many positions are visited as the line has fields; fields past index 4
                ' match no case and are ignored.
                For i = 0 To fields.GetUpperBound(0)
                    Select Case i
                        Case 0
                            ' Trimmed and cut to 30 characters, then three quote rules apply: a
                            ' bare pair of quotes becomes empty, a quoted value loses its outer
                            ' quotes, and a lone quote becomes empty. Example: ' "501234" '
                            ' becomes "501234" after Trim and then 501234.
                            strBarcode = Left(Trim(fields(0)), 30)
                            If strBarcode = ControlChars.Quote & ControlChars.Quote Then
                                strBarcode = ""
                            End If
                            If Left(strBarcode, 1) = ControlChars.Quote And Right(strBarcode, 1) = ControlChars.Quote And Len(strBarcode) > 2 Then
                                strBarcode = Mid(strBarcode, 2, Len(strBarcode) - 2)
                            End If
                            If strBarcode = ControlChars.Quote Then
                                strBarcode = ""
                            End If
                        Case 1
                            ' The stock code follows the same trim, 30-character cut and quote
                            ' rules as the barcode.
                            strStock_Code = Left(Trim(fields(1)), 30)
                            If strStock_Code = ControlChars.Quote & ControlChars.Quote Then
                                strStock_Code = ""
                            End If
                            If Left(strStock_Code, 1) = ControlChars.Quote And Right(strStock_Code, 1) = ControlChars.Quote And Len(strStock_Code) > 2 Then
                                strStock_Code = Mid(strStock_Code, 2, Len(strStock_Code) - 2)
                            End If
                            If strStock_Code = ControlChars.Quote Then
                                strStock_Code = ""
                            End If
                        Case 2
                            ' Non-numeric text such as "two" keeps the default of 1. Val reads "."
                            ' as the decimal point whatever the culture, so "2.5" gives 2.5.
                            If IsNumeric(fields(2)) Then
                                objQty_Default = Val(fields(2))
                            End If

                        Case 3
                            ' Upper-cased, unquoted, then cut to its first character, so "yes" in
                            ' quotes becomes YES and then Y; a blank field becomes "" and is sent
                            ' as N below.
                            objQty_Set = UCase(Trim(fields(3)))
                            If objQty_Set = """""" Then
                                objQty_Set = ""
                            End If
                            If Left(objQty_Set, 1) = ControlChars.Quote And Right(objQty_Set, 1) = ControlChars.Quote And Len(objQty_Set) > 2 Then
                                objQty_Set = Mid(objQty_Set, 2, Len(objQty_Set) - 2)
                            End If
                            If objQty_Set = """" Then
                                objQty_Set = ""
                            End If
                            objQty_Set = Left(objQty_Set, 1)
                        Case 4
                            ' The unit is trimmed and cut to 12 characters, then the same quote
                            ' rules apply.
                            objUnit_Of_Storage = Left(Trim(fields(4)), 12)
                            If objUnit_Of_Storage = """""" Then
                                objUnit_Of_Storage = ""
                            End If
                            If Left(objUnit_Of_Storage, 1) = ControlChars.Quote And Right(objUnit_Of_Storage, 1) = ControlChars.Quote And Len(objUnit_Of_Storage) > 2 Then
                                objUnit_Of_Storage = Mid(objUnit_Of_Storage, 2, Len(objUnit_Of_Storage) - 2)
                            End If
                            If objUnit_Of_Storage = """" Then
                                objUnit_Of_Storage = ""
                            End If
                    End Select
                Next i

                'Write out the barcode record
                Try

                    ' A line lacking either a barcode or a stock code is skipped without counting
                    ' as imported or failed.
                    If Not strBarcode = "" And Not strStock_Code = "" Then

                        cmdUpdate = New SqlCommand
                        cmdUpdate.Connection = CONN
                        cmdUpdate.CommandText = "Sage200_Insert_Barcode"
                        cmdUpdate.CommandType = CommandType.StoredProcedure
                        cmdUpdate.Parameters.AddWithValue("@Barcode", strBarcode)
                        cmdUpdate.Parameters.AddWithValue("@Stock_Code", strStock_Code)

                        ' A missing fourth field keeps the default "Y", while a present but empty
                        ' one becomes "N".
                        If objQty_Set <> "" Then
                            cmdUpdate.Parameters.AddWithValue("@Qty_Set", objQty_Set)
                        Else
                            cmdUpdate.Parameters.AddWithValue("@Qty_Set", "N")
                        End If

                        ' Zero or negative quantities are replaced by 1.
                        If Val(objQty_Default) > 0 Then
                            cmdUpdate.Parameters.AddWithValue("@Qty_Default", Val(objQty_Default))
                        Else
                            cmdUpdate.Parameters.AddWithValue("@Qty_Default", 1)
                        End If

                        ' A blank unit is sent as a database null rather than an empty string.
                        If objUnit_Of_Storage <> "" Then
                            cmdUpdate.Parameters.AddWithValue("@Unit_Of_Storage", objUnit_Of_Storage)
                        Else
                            cmdUpdate.Parameters.AddWithValue("@Unit_Of_Storage", DBNull.Value)
                        End If

                        ' Marking imported barcodes with Source "U" lets DeleteBarcode remove them
                        ' later.
                        cmdUpdate.Parameters.AddWithValue("@Source", "U")

                        intSQLResult = 0
                        ' Only a call reporting at least one affected row counts as imported; one
                        ' that reports none counts as neither imported nor failed.
                        intSQLResult = cmdUpdate.ExecuteNonQuery()

                        If intSQLResult > 0 Then
                            intImportCount = intImportCount + 1
                        End If

                    Else
                        'Skip - do not import a record without both a barcode and a stock code
                    End If

                Catch ex As Exception
                    ' Any error on one record is counted and the loop continues with the next
                    ' line.
                    intFailCount = intFailCount + 1
                End Try

                readLine = read.ReadLine
                ' Incremented once per processed line, skipped lines included.
                intReadCount = intReadCount + 1

            End While

            read.Close()

            ' Closed before the refresh below, whose fetch opens CONN afresh on another thread.
            If Not IsNothing(CONN) Then CONN.Close()

            'Trigger a refresh of products to get the latest barcode details
            If (ffrmMain.BackgroundWorker1.IsBusy <> True) Then
                CurrentBackGroundTask = Declarations.BackGroundTasks.GetProducts
                ffrmMain.BackgroundWorker1.RunWorkerAsync()
            End If

            ' The duplicate count is reported alongside the read, imported and failed counts.
            MessageBox.Show("Number of records read: " & intReadCount & vbNewLine _
            & "Number of records imported: " & intImportCount & vbNewLine _
            & "Number of duplicate barcodes rejected: " & intDuplicateCount & vbNewLine _
            & "Number of non-duplicate records failed to import: " & intFailCount, "File Import Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

        ' Also runs when the file does not exist, so the wait cursor never stays on.
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Fetches all barcodes into a DataSet named Barcodes and writes them as CSV or XML according
    ''' to the filter chosen in the dialog. The CSV fields follow the order ImportBarcodesCSV reads,
    ''' with text fields quoted and no header line, so a saved file can be imported again. Nothing
    ''' is written when the fetch returns no rows.
    ''' </summary>
    Public Sub ExportBarcodesCSV()

        Dim cmd As SqlClient.SqlCommand
        Dim ds As DataSet
        Dim param As SqlClient.SqlParameter

        Dim dlgSave As New SaveFileDialog
        dlgSave.Filter = "CSV File|*.csv|XML File|*.xml"
        dlgSave.Title = "Save Barcodes to File"
        dlgSave.ShowDialog()

        ' Cancelling the dialog leaves FileName empty, which ends the export before anything is
        ' fetched.
        If dlgSave.FileName = "" Then
            Exit Sub
        End If

        'Fetch the barcode table
        Try

            ' SqlDataAdapter.Fill opens CONN if it is closed and returns it to that state
            ' afterwards, so the fetch works whether or not CONN was left open.
            cmd = New SqlClient.SqlCommand
            cmd.Connection = CONN
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "Sage200_Fetch_AllBarcodes"
            param = cmd.Parameters.AddWithValue("@SearchIncludesNonStockItems", "Y")

            ds = New DataSet("Barcodes")

            ' Open the table through a SQLDataAdapter.
            Dim adapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmd)

            ' Name our new table within the DataSet.
            adapter.Fill(ds, "Barcodes")

            cmd.Dispose()
            adapter.Dispose()

        Catch ex As Exception
            ' A failed fetch is reported and the method returns before ds is used.
            MessageBox.Show(ex.Message, "Save Barcodes to File", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        'Save the fetched table
        If Not IsNothing(ds.Tables(0)) Then

            If ds.Tables(0).Rows.Count > 0 Then

                Cursor.Current = Cursors.WaitCursor

                ' FilterIndex is one-based: 1 is the CSV filter and 2 the XML filter.
                Select Case dlgSave.FilterIndex

                    Case 1 'csv

                        Dim strCSVFile As System.IO.StreamWriter

                        ' CreateText writes UTF-8 and replaces any existing file of that name.
                        strCSVFile = System.IO.File.CreateText(dlgSave.FileName)

                        Try

                            For Each aRow As DataRow In ds.Tables(0).Rows
                                ' Example row: barcode 5012, code ABC, quantity 1, flag Y and no
                                ' unit are written as "5012","ABC",1,"Y","" with quotes around
                                ' every field except the quantity.
                                strCSVFile.WriteLine(ControlChars.Quote & aRow("Barcode").ToString & ControlChars.Quote & "," _
                                & ControlChars.Quote & aRow("Stock_Code").ToString & ControlChars.Quote & "," _
                                & aRow("Qty_Default").ToString & "," _
                                & ControlChars.Quote & aRow("Qty_Set").ToString & ControlChars.Quote & "," _
                                & ControlChars.Quote & aRow("Unit_Of_Storage").ToString & ControlChars.Quote)

                            Next

                        Catch ex As Exception
                            MessageBox.Show(ex.Message, "Save Barcodes to File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Finally
                            ' The writer is closed in Finally, so the file is released even when a
                            ' row fails to write.
                            strCSVFile.Close()
                        End Try

                    Case 2 'xml

                        Dim strXMLFile As System.IO.FileStream
                        ' OpenFile opens the chosen file for writing; the XML writer needs a
                        ' stream rather than a path here.
                        strXMLFile = CType(dlgSave.OpenFile(), System.IO.FileStream)

                        'Set the mapping types for the different columns in the order as they will be written to the xml file
                        ds.Tables(0).Columns("Stock_Code").ColumnMapping = MappingType.Attribute
                        ds.Tables(0).Columns("Barcode").ColumnMapping = MappingType.Attribute
                        ds.Tables(0).Columns("Qty_Set").ColumnMapping = MappingType.Attribute
                        ds.Tables(0).Columns("Qty_Default").ColumnMapping = MappingType.Attribute
                        ds.Tables(0).Columns("Unit_Of_Storage").ColumnMapping = MappingType.Attribute
                        ' WriteXml names the root element after the DataSet and each row element
                        ' after the table, both "Barcodes"; the five mapped columns become
                        ' attributes and any other columns the procedure returns stay child
                        ' elements.
                        ds.WriteXml(strXMLFile)
                        strXMLFile.Close()

                End Select

                Cursor.Current = Cursors.Default

            End If

        End If

    End Sub

    ''' <summary>
    ''' Filters the bound product view to rows whose code or description contains the search text,
    ''' makes the first remaining row current, saves flagged barcode edits and then reloads that
    ''' product's barcodes. An empty search box clears the filter.
    ''' </summary>
    Public Sub SearchProducts()

        Dim objSQL As ClassSQL = New ClassSQL

        Dim strFilter As String

        Cursor.Current = Cursors.WaitCursor

        If ffrmBarcodes.txtProductSearch.Text <> "" Then

            'Escape characters that have a meaning in a filter expression
            Dim strSearch As String = ""
            ' In a DataView LIKE filter, * and % are wildcards and brackets escape, so each
            ' special character is wrapped in brackets and an apostrophe is doubled to stay inside
            ' the literal. Example: AB*1' becomes AB[*]1'' inside '%...%'.
            For Each ch As Char In ffrmBarcodes.txtProductSearch.Text
                Select Case ch
                    Case "["c, "]"c, "*"c, "%"c
                        strSearch &= "[" & ch & "]"
                    Case "'"c
                        strSearch &= "''"
                    Case Else
                        strSearch &= ch
                End Select
            Next

            strFilter = "Stock_Code LIKE '%" _
            & strSearch _
            & "%' OR SageDesc LIKE '%" _
            & strSearch _
            & "%'"

            ' dvProducts is the view bound to the products grid by PopulateProducts, so the grid
            ' follows the filter at once; PopulateProducts must have run first.
            dvProducts.RowFilter = strFilter

        Else
            dvProducts.RowFilter = ""
        End If


        ' With no matching rows the current code and type are blanked and the row index keeps its
        ' last value.
        If dvProducts.Count > 0 Then
            CurrentStock_Code = dvProducts.Item(0)("Stock_Code")
            CurrentStock_Item_Desc = dvProducts.Item(0)("Item_Desc")
            CurrentProductsRowIndex = dtProducts.Rows.IndexOf(dvProducts.Item(0).Row)
        Else
            CurrentStock_Code = ""
            CurrentStock_Item_Desc = ""
        End If

        ' Runs before dtBarcodes is replaced so flagged edits are not lost; each row carries its
        ' own Stock_Code, so the outgoing product's edits are written even though
        ' CurrentStock_Code has already changed.
        SaveBarcodeChanges()

        dtBarcodes = objSQL.Fetch(Declarations.SQLFetchTable.Barcodes, CurrentStock_Code, -1, "", -1, -1, "", "", "")
        ffrmBarcodes.gridBarcodes.DataSource = dtBarcodes

        DisplayUoM()

        Cursor.Current = Cursors.Default

        objSQL = Nothing

    End Sub

    ''' <summary>
    ''' Opens the add-barcode dialog for the current product and, on OK, writes the new barcode,
    ''' then reloads the barcode grid.
    ''' </summary>
    Public Sub AddBarcode()

        ffrmAddBarcode = New frmAddBarcode

        ' ScanMode is switched for as long as the dialog is open and set back to SearchProducts
        ' afterwards, whichever way the dialog closes.
        Module1.ScanMode = Declarations.ScanMode.NewBarcode

        ffrmAddBarcode.txtStockCode.Text = CurrentStock_Code
        ffrmAddBarcode.txtNewBarcode.Text = ""
        ffrmAddBarcode.txtNewQty_Default.Text = "1"
        ffrmAddBarcode.ComboFixed.Items.Clear()
        ffrmAddBarcode.ComboFixed.Items.Add("Yes")
        ffrmAddBarcode.ComboFixed.Items.Add("No")
        ' Index 0 is "Yes", so new barcodes default to a fixed quantity.
        ffrmAddBarcode.ComboFixed.SelectedIndex = 0

        Dim SQL As ClassSQL = New ClassSQL
        Dim dtUoS_List As DataTable

        ' The offered units are the distinct units already stored, the same list DisplayUoM gives
        ' the grid's combo.
        dtUoS_List = SQL.Fetch(Declarations.SQLFetchTable.DistinctUnitOfStorage, "", -1, "", -1, -1, "", "", "")
        ffrmAddBarcode.ComboUnitOfStorage.DataSource = dtUoS_List
        ffrmAddBarcode.ComboUnitOfStorage.DisplayMember = "Unit_Of_Storage"  ' the table column used for display

        ffrmAddBarcode.txtNewQty_Default.DecimalPlaces = QTYDECIMALPLACES

        ffrmAddBarcode.ShowDialog()

        ' Cancelling writes nothing and leaves the grid as it was.
        If ffrmAddBarcode.DialogResult = DialogResult.OK Then

            Dim strFixed As String

            ' Pending grid edits are written first, since the grid is refetched below and replaces
            ' dtBarcodes.
            SaveBarcodeChanges()

            'Write the barcode record
            If ffrmAddBarcode.ComboFixed.Text = "Yes" Then strFixed = "Y" Else strFixed = "N"

            ' The new barcode gets Source "U", so DeleteBarcode allows it to be removed; the fixed
            ' choice is reduced to Y or N.
            SQL.WriteBarcodes(Declarations.SQLAction.Insert, ffrmAddBarcode.txtNewBarcode.Text, CurrentStock_Code, ffrmAddBarcode.txtNewQty_Default.Text, strFixed, ffrmAddBarcode.ComboUnitOfStorage.Text, "U", "")

            'Refill the grid with any newly added barcodes
            dtBarcodes = SQL.Fetch(Declarations.SQLFetchTable.Barcodes, CurrentStock_Code, -1, "", -1, -1, "", "", "")
            ffrmBarcodes.gridBarcodes.DataSource = dtBarcodes
            DisplayUoM()

        End If

        ' ffrmAddBarcode is released so a later call builds a fresh dialog.
        Module1.ScanMode = Declarations.ScanMode.SearchProducts
        ffrmAddBarcode = Nothing

    End Sub

    ''' <summary>
    ''' Shows the print dialog preset with the given templates, and after OK records which barcode
    ''' label was chosen. inBarcodeLabel is the template to preselect,
    ''' barcode_label_from_product_table is the product-level label compared after OK, and
    ''' inDRbarcode is the grid row kept in step, or Nothing when no barcode row was selected.
    ''' </summary>
    Public Sub PrintLabel(ByVal inStockCode As String, ByVal inShelfLabel As String, ByVal inBarcode As String, ByVal inBarcodeLabel As String, ByVal barcode_label_from_product_table As String, ByVal inDRbarcode As DataRow)

        Dim objfrmPrintLabels As New frmPrintLabel

        'Initialise and hide all irrelevant controls
        objfrmPrintLabels.Initalise()

        'Turn on the shelf label option
        objfrmPrintLabels.ThisStockCode = inStockCode
        objfrmPrintLabels.txtStockCode.Text = inStockCode
        objfrmPrintLabels.optShelfLabel.Enabled = True
        objfrmPrintLabels.optShelfLabel.Checked = True
        objfrmPrintLabels.Text = "Print Label for " & inStockCode

        'Sort out which label to print - shelf label or barcode label??

        Select Case inShelfLabel

            ' "[NONE]" gives an empty template, both default spellings map to "[USE DEFAULT
            ' LABEL]", and any other text is used as a template name; a product with a null
            ' Shelf_Label arrives as "[DEFAULT]" and becomes "[USE DEFAULT LABEL]".
            Case "[NONE]"
                objfrmPrintLabels.Shelf_Label_Template = ""

            Case "[DEFAULT]", "[USE DEFAULT LABEL]"
                objfrmPrintLabels.Shelf_Label_Template = "[USE DEFAULT LABEL]"

            Case Else
                'we have a specific label name for this product- pass this in.
                objfrmPrintLabels.Shelf_Label_Template = inShelfLabel

        End Select

        ' Called only after Shelf_Label_Template is assigned so it works with the chosen template.
        objfrmPrintLabels.SetShelfLabel()

        ' Shelf-only calls pass an empty barcode, so the barcode option and format list stay as
        ' Initalise left them.
        If inBarcode <> "" Then

            objfrmPrintLabels.ThisBarcode = inBarcode
            objfrmPrintLabels.txtBarcode.Text = inBarcode
            objfrmPrintLabels.optBarcodeLabel.Enabled = True
            objfrmPrintLabels.optBarcodeLabel.Checked = True
            objfrmPrintLabels.ComboFormatFileName.Enabled = True

            Select Case inBarcodeLabel
                Case "[NONE]"
                    objfrmPrintLabels.Barcode_Label_Template = ""

                Case "[DEFAULT]", "[USE DEFAULT LABEL]"
                    objfrmPrintLabels.Barcode_Label_Template = "[USE DEFAULT LABEL]"

                Case Else
                    'we have a specific label name for this barcode- pass this in.
                    objfrmPrintLabels.Barcode_Label_Template = inBarcodeLabel
            End Select

            ' As with the shelf label, the template is assigned before SetBarcodeLabel runs.
            objfrmPrintLabels.SetBarcodeLabel()

        End If

        ' Modal; the label choice is only recorded when the dialog returns OK.
        objfrmPrintLabels.ShowDialog()

        If objfrmPrintLabels.DialogResult = DialogResult.OK Then

            Dim objSQL As ClassSQL

            'User may have changed the label file for a specific barcode
            If objfrmPrintLabels.ComboFormatFileName.Text = barcode_label_from_product_table Or objfrmPrintLabels.ComboFormatFileName.Text = DEFAULT_BARCODE_LABEL Then

                ' Choosing the product's label or the default stores no barcode-specific label:
                ' the call sends no label and the row is set to null, so later prints fall back to
                ' the product's label. Example: product label "Small" and chosen "Small" clears
                ' it, while chosen "Large" stores "Large".
                objSQL = New ClassSQL
                objSQL.WriteBarcodes(Declarations.SQLAction.UpdateBarcodeLabel, inBarcode, "", 0, "", Nothing, "", "")
                objSQL = Nothing

                If Not IsNothing(inDRbarcode) Then
                    inDRbarcode("Barcode_Label") = DBNull.Value
                    ' AcceptChanges makes the grid row agree with what was written without leaving
                    ' it marked as modified.
                    inDRbarcode.AcceptChanges()
                End If

            Else

                objSQL = New ClassSQL
                ' A different template is stored against this barcode so it is preselected next
                ' time.
                objSQL.WriteBarcodes(Declarations.SQLAction.UpdateBarcodeLabel, inBarcode, "", 0, "", Nothing, "", objfrmPrintLabels.ComboFormatFileName.Text)
                objSQL = Nothing

                'Now need to update the drBarcode row so that the payload contains 
                '(a) the new barcode label
                '(b) a used row

                If Not IsNothing(inDRbarcode) Then
                    inDRbarcode("Barcode_Label") = objfrmPrintLabels.ComboFormatFileName.Text
                    inDRbarcode.AcceptChanges()
                End If

            End If

        End If

        ' The label dialog object is released after each print.
        objfrmPrintLabels = Nothing

    End Sub

    ''' <summary>
    ''' Sends an Update for each barcode row flagged as changed. The flag itself is not cleared
    ''' here; the callers refetch dtBarcodes straight afterwards, which replaces the rows.
    ''' dtBarcodes must already be assigned, as PopulateProducts does.
    ''' </summary>
    Public Sub SaveBarcodeChanges()

        Dim objSQL As New ClassSQL

        For Each drEachBarcode As DataRow In dtBarcodes.Rows
            ' Only a null flag is skipped; any stored value, including False or an empty string,
            ' counts as changed.
            If Not IsDBNull(drEachBarcode("FlagChanged")) Then
                'Update the barcode, Qty_Default, Qty_Set ,Unit of storage
                objSQL.WriteBarcodes(Declarations.SQLAction.Update, drEachBarcode.Item("Barcode"), drEachBarcode.Item("Stock_Code"), drEachBarcode.Item("Qty_Default"), drEachBarcode.Item("Qty_Set"), drEachBarcode.Item("Unit_Of_Storage"), drEachBarcode.Item("Source"), "")
            End If
        Next

        objSQL = Nothing

    End Sub

    ''' <summary>
    ''' Builds one checkable menu item per titled product column and applies each column's saved
    ''' width and visibility, then adds a separator line and a Use Defaults item.
    ''' </summary>
    Public Sub PopulateColumnsContextMenu()

        Dim strColumnName As String
        Dim newToolStripItem As ToolStripMenuItem

        ' Clearing first keeps repeated calls from stacking items; the old items' handlers go with
        ' them.
        ffrmBarcodes.gridProductsHeadersContextMenu.Items.Clear()

        'First loop round - Populate the menu with the gridview column names
        For Each column As DataGridViewColumn In ffrmBarcodes.gridProducts.Columns

            strColumnName = column.HeaderText

            ' The filler column has an empty header and gets no menu item.
            If strColumnName <> "" Then

                newToolStripItem = New ToolStripMenuItem
                newToolStripItem.Text = column.HeaderText
                newToolStripItem.Name = column.Name
                newToolStripItem.Checked = True
                newToolStripItem.CheckOnClick = True

                'Restore the column width from the configuration settings
                ' Mono refuses a width below MinimumWidth, which .NET raises to MinimumWidth.
                column.Width = Math.Max(column.MinimumWidth, Settings.GetInt("GridProducts_" & column.HeaderText.Replace(" ", "_")))
                ' A width of 5 or less means hidden. Example: a stored 0 is raised to the default
                ' MinimumWidth of 5, which is not above 5, so the column is hidden and unticked; a
                ' stored 120 shows it.
                If column.Width > 5 Then
                    newToolStripItem.Checked = True
                    column.Visible = True
                Else
                    newToolStripItem.Checked = False
                    column.Visible = False
                End If

                ffrmBarcodes.gridProductsHeadersContextMenu.Items.Add(newToolStripItem)
                ' Each new item gets its own handler; CheckOnClick flips its tick before the
                ' handler runs.
                AddHandler newToolStripItem.Click, AddressOf Column_AddOrRemove

            End If

        Next

        'Next, add a separator and one other menu item
        newToolStripItem = New ToolStripMenuItem("-")
        ffrmBarcodes.gridProductsHeadersContextMenu.Items.Add(newToolStripItem)
        ' Use Defaults shares the handler, which recognises it by its text.
        newToolStripItem = New ToolStripMenuItem("Use Defaults", Nothing, AddressOf Column_AddOrRemove)
        ffrmBarcodes.gridProductsHeadersContextMenu.Items.Add(newToolStripItem)

    End Sub

    ''' <summary>
    ''' Because CheckOnClick toggles the tick before Click is raised, Checked is already the new
    ''' state: ticked means show the column, unticked means hide it. The column is found through the
    ''' item Name, which matches the column Name.
    ''' </summary>
    Public Sub Column_AddOrRemove(ByVal sender As Object, ByVal e As EventArgs)

        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        If menuItem.Text = "Use Defaults" Then
            Restore_GridProducts_ColumnDefaults()
        Else
            ' The Product Code column is never shown or hidden from this menu.
            If menuItem.Text <> "Product Code" Then
                If menuItem.Checked Then
                    'restore a previously hidden column
                    ffrmBarcodes.gridProducts.Columns(menuItem.Name).Width = Math.Max(ffrmBarcodes.gridProducts.Columns(menuItem.Name).MinimumWidth, CInt(Settings.GetDefaultValue("GridProducts_" & ffrmBarcodes.gridProducts.Columns(menuItem.Name).HeaderText.Replace(" ", "_"))))
                    ffrmBarcodes.gridProducts.Columns(menuItem.Name).Visible = True

                    ' Falls back to 120 when the default width is 5 or less, for example a default
                    ' of 0, so the column is visibly wide.
                    If ffrmBarcodes.gridProducts.Columns(menuItem.Name).Width <= 5 Then
                        ffrmBarcodes.gridProducts.Columns(menuItem.Name).Width = 120
                    End If

                    'update the user settings
                    Settings.SetValue("GridProducts_" & ffrmBarcodes.gridProducts.Columns(menuItem.Name).HeaderText.Replace(" ", "_"), ffrmBarcodes.gridProducts.Columns(menuItem.Name).Width)
                Else
                    'hide a column
                    ffrmBarcodes.gridProducts.Columns(menuItem.Name).Width = ffrmBarcodes.gridProducts.Columns(menuItem.Name).MinimumWidth
                    ' Storing 0 makes PopulateColumnsContextMenu keep the column hidden on its
                    ' next run.
                    ffrmBarcodes.gridProducts.Columns(menuItem.Name).Visible = False

                    'update the user settings
                    Settings.SetValue("GridProducts_" & ffrmBarcodes.gridProducts.Columns(menuItem.Name).HeaderText.Replace(" ", "_"), 0)
                End If
            Else
                'Do not remove or hide the product code column
            End If
        End If

    End Sub

    ''' <summary>
    ''' Looks up the stock code for a barcode and, if one comes back, searches products for it. The
    ''' search is a contains match, so codes holding the found code also stay listed, and the first
    ''' row in view order becomes current. An empty result changes nothing.
    ''' </summary>
    Public Sub SearchBarcode(ByVal inBarcode As String)

        Dim objSQL As New ClassSQL
        Dim strReturnStockCode As String

        strReturnStockCode = objSQL.GetSQLString("Sage200_Search_Products", inBarcode, "", -1, "", "", "", "")

        If strReturnStockCode <> "" Then
            ffrmBarcodes.txtProductSearch.Text = strReturnStockCode
            SearchProducts()
        End If

        objSQL = Nothing

    End Sub

    ''' <summary>
    ''' Offers the units of storage already in use in the barcodes grid's unit column, so that the
    ''' bound values are shown and can be chosen.
    ''' </summary>
    Public Sub DisplayUoM()

        Dim objSQL As New ClassSQL
        ' colUoS must already exist, so ResetGridBarcodes has to have run before this.
        Dim colUoS As DataGridViewComboBoxColumn = ffrmBarcodes.gridBarcodes.Columns("colUoS")

        ' Cleared first so the list matches the current distinct units without repeats from
        ' earlier calls.
        colUoS.Items.Clear()
        For Each drUoS As DataRow In objSQL.Fetch(Declarations.SQLFetchTable.DistinctUnitOfStorage).Rows
            colUoS.Items.Add(drUoS("Unit_Of_Storage"))
        Next

        objSQL = Nothing

    End Sub

    ''' <summary>
    ''' Appends the EAN-13 check digit to 12 digits, recomputing it when 13 are given. Example:
    ''' 123456789012 gives 1234567890128. Other lengths come back unchanged, and a 13-character
    ''' input containing a non-digit comes back cut to 12.
    ''' </summary>
    Function AddEAN13CheckDigit(ByVal inData As String) As String

        Dim Total As Long
        Dim count As Integer

        ' A 13-character value loses its last character so the check digit is recomputed rather
        ' than trusted.
        If Len(inData) = 13 Then inData = Mid(inData, 1, 12)

        If Len(inData) = 12 Then

            count = 1

            ' Codes 48 to 57 are the characters 0 to 9; any other character sets count to 0 and
            ' leaves the loop, so the sum is skipped and the value is returned as it stands.
            While count <= 12
                If Asc(Mid(inData, count, 1)) < 48 Or Asc(Mid(inData, count, 1)) > 57 Then count = 0 : Exit While

                count = count + 1

            End While

            If count = 13 Then

                'Add the odd positions

                Total = 0

                ' Counting from the right, positions 12, 10, down to 2 carry weight 3. For
                ' 123456789012 they hold 2, 0, 8, 6, 4, 2, which sum to 22, times 3 is 66.
                For count = 12 To 1 Step -2

                    Total = Total + Val(Mid(inData, count, 1))

                Next

                Total = Total * 3

                ' Positions 11, 9, down to 1 carry weight 1; for 123456789012 they add 1, 9, 7, 5,
                ' 3, 1, which is 26, making 92.
                For count = 11 To 1 Step -2

                    Total = Total + Val(Mid(inData, count, 1))

                Next

                ' & binds more loosely than Mod and minus, so the digit is (10 - Total Mod 10) Mod
                ' 10; for 92 that is 8, and a total ending in 0 gives 10 Mod 10, which is 0.
                inData = inData & (10 - (Total Mod 10)) Mod 10

            End If

        End If

        Return inData

    End Function

    ''' <summary>
    ''' Appends the EAN-8 check digit to 7 digits, recomputing it when 8 are given. Example: 1234567
    ''' gives 12345670. Other lengths come back unchanged, and an 8-character input containing a
    ''' non-digit comes back cut to 7.
    ''' </summary>
    Function AddEAN8CheckDigit(ByVal inData As String) As String

        Dim Total As Long
        Dim count As Integer

        If Len(inData) = 8 Then inData = Mid(inData, 1, 7)

        If Len(inData) = 7 Then

            count = 1

            ' Same digit test as the EAN-13 version; count reaches 8 only when all seven
            ' characters are 0 to 9.
            While count <= 7
                If Asc(Mid(inData, count, 1)) < 48 Or Asc(Mid(inData, count, 1)) > 57 Then count = 0 : Exit While

                count = count + 1

            End While

            If count = 8 Then

                'Add the odd positions

                Total = 0

                ' Positions 7, 5, 3 and 1 carry weight 3: for 1234567 they hold 7, 5, 3, 1, which
                ' sum to 16, times 3 is 48.
                For count = 7 To 1 Step -2

                    Total = Total + Val(Mid(inData, count, 1))

                Next

                Total = Total * 3

                ' Positions 6, 4 and 2 carry weight 1 and add 6, 4, 2 for 1234567, making 60.
                For count = 6 To 1 Step -2

                    Total = Total + Val(Mid(inData, count, 1))

                Next

                ' 60 Mod 10 is 0, so (10 - 0) Mod 10 gives the check digit 0.
                inData = inData & (10 - (Total Mod 10)) Mod 10

            End If

        End If

        Return inData

    End Function

End Class
