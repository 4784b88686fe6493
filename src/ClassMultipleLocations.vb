' Manages the multiple-locations form for one product code. Initialise builds the four grids with
' named columns; later methods index those columns by name (colBin, colLotNo, colCode, colDate),
' so it has to run first. Choosing a product fills the shared CurrentLocations_* fields and sends
' a totals request. The reply handler compares the locations total with the Sage total plus
' pending updates and appends balancing rows to the shared dtLocations table. The correction,
' movement and new-location dialogs write stock through ClassSQL and then reload the locations and
' activity grids. Transit locations come from the shared dtTransitLocations table, which is added
' to destination lists and blocked as a new-location name.
Imports System.Xml


Partial Public Class ClassMultipleLocations

    ''' <summary>
    ''' Resets every control on ffrmLocations to an empty state, builds the grid columns and the
    ''' search context menu, and sets up the transit priority boxes. ImageList1 and the grid columns
    ''' are built fresh on each call. Running it twice therefore adds a second copy of every image,
    ''' while the grids are cleared and rebuilt.
    ''' </summary>
    Sub Initialise()


        ' IsLoading is raised before any control is touched, so handlers on the form can tell
        ' these programmatic changes apart from user edits.
        ffrmLocations.IsLoading = True
        ffrmLocations.txtLocationsStockCode.Text = ""
        ffrmLocations.labSageLocation.Text = ""
        ffrmLocations.labTotalQtySage.Text = ""
        ffrmLocations.labTotalQtyStock.Text = ""


        ' The combo binds straight to the shared dtTransitLocations table and uses LocationID as
        ' both display text and value. Rows later added to that table show up in the list without
        ' rebinding.
        ffrmLocations.ComboTransitLocation.DataSource = dtTransitLocations
        ffrmLocations.ComboTransitLocation.DisplayMember = "LocationID"
        ffrmLocations.ComboTransitLocation.ValueMember = "LocationID"

        ffrmLocations.labQtyPendingSageUpdate.Text = ""

        ' Images are appended in this order, so their indexes run from 0 (the blank image) to 8
        ' (the unchecked box). Inserting or reordering an entry here changes the index of every
        ' image after it.
        ffrmLocations.ImageList1.Images.Add(My.Resources.blank16_trans)
        ffrmLocations.ImageList1.Images.Add(My.Resources.image_categories_icon)
        ffrmLocations.ImageList1.Images.Add(My.Resources.image_suppliers_icon)
        ffrmLocations.ImageList1.Images.Add(My.Resources.image_flag_blue)
        ffrmLocations.ImageList1.Images.Add(My.Resources.image_exclamation)
        ffrmLocations.ImageList1.Images.Add(My.Resources.info)
        ffrmLocations.ImageList1.Images.Add(My.Resources.image_checkbox_checked)
        ffrmLocations.ImageList1.Images.Add(My.Resources.image_checkbox_checked_first)
        ffrmLocations.ImageList1.Images.Add(My.Resources.image_checkbox_unchecked)

        ' A new ToolTip is created on each call and registered on gridLocations with empty text,
        ' so tooltip text can be set later without another registration.
        ffrmLocations.LocationsToolTip = New ToolTip
        ffrmLocations.LocationsToolTip.AutoPopDelay = 10000
        ffrmLocations.LocationsToolTip.InitialDelay = 500
        ffrmLocations.LocationsToolTip.ReshowDelay = 500
        ffrmLocations.LocationsToolTip.ShowAlways = True
        ffrmLocations.LocationsToolTip.SetToolTip(ffrmLocations.gridLocations, "")

        ' Each Reset* routine clears and re-adds its grid's columns, so the named columns exist
        ' before any populate method refers to them.
        ResetGridLocations()
        ResetgridActivity()
        ResetgridTransitLocations()
        ResetgridSearch()
        ffrmLocations.txtLocationSearch.Text = ""
        ffrmLocations.lblActivityLocationID.Text = ""
        ffrmLocations.lblLocationNonStockItem.Visible = False

        PopulateContextMenu_Search()

        ffrmLocations.IsLoading = True

        ' Picking and put-away priorities are whole numbers, and zero is a value the user may
        ' enter.
        ffrmLocations.txtTransitPickingPriority.AllowZero = True
        ffrmLocations.txtTransitPutAwayPriority.AllowZero = True

        ffrmLocations.txtTransitPickingPriority.DecimalPlaces = 0
        ffrmLocations.txtTransitPutAwayPriority.DecimalPlaces = 0

        ffrmLocations.txtTransitPickingPriority.Value = 0
        ffrmLocations.txtTransitPutAwayPriority.Value = 0

    End Sub

    ''' <summary>
    ''' Builds the locations grid columns by hand and binds them by DataPropertyName to the
    ''' Locations fetch. The Surplus and Unspecified rows added by ShowDiffImage appear here as
    ''' well. AutoGenerateColumns is False, so extra data columns such as IsTransitLocation are
    ''' never shown.
    ''' </summary>
    Sub ResetGridLocations()

        ' Header style shared by all grid headers: system highlight colours with 10pt bold text.
        Dim dgvCellStyle0 As New DataGridViewCellStyle()
        dgvCellStyle0.BackColor = SystemColors.Highlight
        dgvCellStyle0.ForeColor = SystemColors.HighlightText
        dgvCellStyle0.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        ' The icon and replenishment image columns get no DataPropertyName, so no data column
        ' fills them.
        Dim IconColumn = New DataGridViewImageColumn()
        IconColumn.Name = "colIcon"

        Dim colBin As New DataGridViewTextBoxColumn
        colBin.Name = "colBin"

        Dim colQty As New DataGridViewTextBoxColumn
        colQty.Name = "colQty"

        Dim colPickingPriority As New DataGridViewTextBoxColumn
        colPickingPriority.Name = "colPickingPriority"

        Dim colPutAwayPriority As New DataGridViewTextBoxColumn
        colPutAwayPriority.Name = "colPutAwayPriority"

        Dim colReplenishment As New DataGridViewImageColumn
        colReplenishment.Name = "colReplenishment"

        Dim colCreated As New DataGridViewTextBoxColumn
        colCreated.Name = "colCreated"

        Dim colLastUpdate As New DataGridViewTextBoxColumn
        colLastUpdate.Name = "colLastUpdate"

        Dim colLastStockTake As New DataGridViewTextBoxColumn
        colLastStockTake.Name = "colLastStockTake"

        Dim colQtyLastStockTake As New DataGridViewTextBoxColumn
        colQtyLastStockTake.Name = "colQtyLastStockTake"

        Dim colfiller As New DataGridViewTextBoxColumn
        colfiller.Name = "filler"

        IconColumn.HeaderText = ""
        colBin.HeaderText = "Location"
        colQty.HeaderText = "Qty In Stock"
        colPickingPriority.HeaderText = "Picking Priority"
        colPutAwayPriority.HeaderText = "Put-Away Priority"
        colReplenishment.HeaderText = "Replenishment"
        colCreated.HeaderText = "Created"
        colLastUpdate.HeaderText = "Last Update"
        colLastStockTake.HeaderText = "Last Stk-Take"
        colQtyLastStockTake.HeaderText = "Qty Last Stk-Take"
        colfiller.HeaderText = ""

        ' Each DataPropertyName must match a column name in the fetched table exactly, or that
        ' grid column stays empty.
        colBin.DataPropertyName = "LocationID"
        colQty.DataPropertyName = "Qty_In_Stock"
        colPickingPriority.DataPropertyName = "PickingPriority"
        colPutAwayPriority.DataPropertyName = "PutAwayPriority"
        colCreated.DataPropertyName = "CreatedDateTime"
        colLastUpdate.DataPropertyName = "LastUpdateDateTime"
        colLastStockTake.DataPropertyName = "Stock_Take_Date"
        colQtyLastStockTake.DataPropertyName = "Qty_Last_Stock_Take"

        ' Quantity columns share the FormatColumn_DecPlaces format string and are right-aligned so
        ' the decimal places line up.
        colQty.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colQty.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        colQtyLastStockTake.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colQtyLastStockTake.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        colCreated.DefaultCellStyle.Format = "dd/MM/yy"
        colLastUpdate.DefaultCellStyle.Format = "dd/MM/yy HH:mm"
        colLastStockTake.DefaultCellStyle.Format = "dd/MM/yy"

        ' Gaps in the DisplayIndex values (5 and 10 are unused) leave the order unchanged; the
        ' columns appear in the listed sequence.
        IconColumn.DisplayIndex = 1
        colBin.DisplayIndex = 2
        colQty.DisplayIndex = 3
        colPickingPriority.DisplayIndex = 4
        colPutAwayPriority.DisplayIndex = 6
        colReplenishment.DisplayIndex = 7
        colCreated.DisplayIndex = 8
        colLastUpdate.DisplayIndex = 9
        colLastStockTake.DisplayIndex = 11
        colQtyLastStockTake.DisplayIndex = 12
        colfiller.DisplayIndex = 13

        IconColumn.Width = 60
        colBin.Width = 170
        colQty.Width = 120
        colPickingPriority.Width = 80
        colPutAwayPriority.Width = 80
        colReplenishment.Width = 80
        colCreated.Width = 90
        colLastUpdate.Width = 110
        colLastStockTake.Width = 120
        colQtyLastStockTake.Width = 160

        ' Only the two priority columns are editable; every other cell is display-only.
        IconColumn.ReadOnly = True
        colBin.ReadOnly = True
        colQty.ReadOnly = True
        colPickingPriority.ReadOnly = False
        colPutAwayPriority.ReadOnly = False
        colReplenishment.ReadOnly = True
        colCreated.ReadOnly = True
        colLastUpdate.ReadOnly = True
        colLastStockTake.ReadOnly = True
        colQtyLastStockTake.ReadOnly = True
        colfiller.ReadOnly = True


        IconColumn.Visible = True
        colBin.Visible = True
        colQty.Visible = True
        colPickingPriority.Visible = True
        colPutAwayPriority.Visible = True
        colReplenishment.Visible = True
        colCreated.Visible = True
        colLastUpdate.Visible = True
        colLastStockTake.Visible = True
        colQtyLastStockTake.Visible = True
        colfiller.Visible = True

        IconColumn.ValuesAreIcons = False

        ' AutoSizeColumnsMode is None below, so the other columns keep their fixed widths and the
        ' filler takes up the remaining width.
        colfiller.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colfiller.FillWeight = 100

        ' Rows cannot be added, deleted or resized by the user, which keeps the grid in step with
        ' the bound view.
        With ffrmLocations.gridLocations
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
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = dgvCellStyle0
            .RowHeadersVisible = False

            .MultiSelect = False
            ' CellSelect lets the user click into a single priority cell to edit it, rather than
            ' selecting the whole row.
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 20
            .ShowCellToolTips = False

            ' Clearing before adding makes the routine repeatable; without it a second call would
            ' duplicate every column.
            .Columns.Clear()

            .Columns.Add(IconColumn)
            .Columns.Add(colBin)
            .Columns.Add(colQty)
            .Columns.Add(colPickingPriority)
            .Columns.Add(colPutAwayPriority)
            .Columns.Add(colReplenishment)
            .Columns.Add(colCreated)
            .Columns.Add(colLastUpdate)
            .Columns.Add(colLastStockTake)
            .Columns.Add(colQtyLastStockTake)
            .Columns.Add(colfiller)
        End With

    End Sub

    ''' <summary>
    ''' Builds the read-only activity grid, bound to the StockActivity fetch made in
    ''' PopulateHistory.
    ''' </summary>
    Sub ResetgridActivity()

        Dim dgvCellStyle0 As New DataGridViewCellStyle()
        dgvCellStyle0.BackColor = SystemColors.Highlight
        dgvCellStyle0.ForeColor = SystemColors.HighlightText
        dgvCellStyle0.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        Dim colDate As New DataGridViewTextBoxColumn
        colDate.Name = "colDate"

        Dim colType As New DataGridViewTextBoxColumn
        colType.Name = "colType"

        Dim colRef As New DataGridViewTextBoxColumn
        colRef.Name = "colRef"

        Dim colDetails As New DataGridViewTextBoxColumn
        colDetails.Name = "colDetails"

        Dim colLotNo As New DataGridViewTextBoxColumn
        colLotNo.Name = "colLotNo"

        Dim colUserID As New DataGridViewTextBoxColumn
        colUserID.Name = "colUserID"

        Dim colIn As New DataGridViewTextBoxColumn
        colIn.Name = "colQtyIn"

        Dim colOut As New DataGridViewTextBoxColumn
        colOut.Name = "colQtyOut"

        Dim colfiller As New DataGridViewTextBoxColumn
        colfiller.Name = "filler"

        colDate.HeaderText = "Date"
        colType.HeaderText = "Type"
        colRef.HeaderText = "Ref."
        colDetails.HeaderText = "Details"
        ' The lot column header comes from LOTS_LABEL, and PopulateHistory shows or hides the
        ' column depending on the product's traceable mode.
        colLotNo.HeaderText = LOTS_LABEL
        colUserID.HeaderText = "User"
        colIn.HeaderText = "In"
        colOut.HeaderText = "Out"
        colfiller.HeaderText = ""

        colDate.DefaultCellStyle.Format = "dd MMM yyyy  HH:mm"
        colIn.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colIn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        colOut.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colOut.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        colDate.DataPropertyName = "MovementDateTime"
        colType.DataPropertyName = "Type"
        colRef.DataPropertyName = "Reference"
        colDetails.DataPropertyName = "Details"
        colLotNo.DataPropertyName = "LotNo"
        colUserID.DataPropertyName = "UserID"
        colIn.DataPropertyName = "Qty_In"
        colOut.DataPropertyName = "Qty_Out"

        ' Header cells for In and Out are right-aligned to match the values beneath them.
        colIn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        colOut.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

        colDate.DisplayIndex = 1
        colType.DisplayIndex = 2
        colRef.DisplayIndex = 3
        colDetails.DisplayIndex = 4
        colLotNo.DisplayIndex = 5
        colUserID.DisplayIndex = 6
        colIn.DisplayIndex = 7
        colOut.DisplayIndex = 8
        colfiller.DisplayIndex = 9

        colDate.Width = 120
        colType.Width = 60
        colRef.Width = 120
        colDetails.Width = 180
        colLotNo.Width = 120
        colUserID.Width = 120
        colIn.Width = 90
        colOut.Width = 90

        colDate.ReadOnly = True
        colType.ReadOnly = True
        colRef.ReadOnly = True
        colDetails.ReadOnly = True
        colLotNo.ReadOnly = True
        colUserID.ReadOnly = True
        colIn.ReadOnly = True
        colOut.ReadOnly = True
        colfiller.ReadOnly = True

        colDate.Visible = True
        colType.Visible = True
        colRef.Visible = True
        colDetails.Visible = True
        colLotNo.Visible = True
        colUserID.Visible = True
        colIn.Visible = True
        colOut.Visible = True
        colfiller.Visible = True

        colfiller.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colfiller.FillWeight = 100

        With ffrmLocations.gridActivity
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
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = dgvCellStyle0
            .RowHeadersVisible = False

            .MultiSelect = False
            ' Activity rows are selected whole, since no cell in this grid is editable.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 20

            .Columns.Clear()

            .Columns.Add(colDate)
            .Columns.Add(colType)
            .Columns.Add(colRef)
            .Columns.Add(colDetails)
            .Columns.Add(colLotNo)
            .Columns.Add(colUserID)
            .Columns.Add(colIn)
            .Columns.Add(colOut)
            .Columns.Add(colfiller)


        End With

    End Sub

    ''' <summary>
    ''' Builds the all-locations search grid. Menu_Search_ShowProduct reads the colCode column by
    ''' name to open the selected product.
    ''' </summary>
    Sub ResetgridSearch()

        Dim dgvCellStyle0 As New DataGridViewCellStyle()
        dgvCellStyle0.BackColor = SystemColors.Highlight
        dgvCellStyle0.ForeColor = SystemColors.HighlightText
        dgvCellStyle0.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        Dim colLocationID As New DataGridViewTextBoxColumn
        colLocationID.Name = "colLocationID"

        Dim colCode As New DataGridViewTextBoxColumn
        colCode.Name = "colCode"

        Dim colDesc As New DataGridViewTextBoxColumn
        colDesc.Name = "colDesc"

        Dim colQtyInStock As New DataGridViewTextBoxColumn
        colQtyInStock.Name = "colQtyInStock"

        Dim colfiller As New DataGridViewTextBoxColumn
        colfiller.Name = "filler"

        colLocationID.HeaderText = "Location"
        colCode.HeaderText = "Product"
        colDesc.HeaderText = "Description"
        colQtyInStock.HeaderText = "Qty In Stock"
        colfiller.HeaderText = ""

        ' Stock quantities use the same decimal format as the locations grid.
        colQtyInStock.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colQtyInStock.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Stock_Code feeds colCode, which the Show Product menu item reads back.
        colLocationID.DataPropertyName = "LocationID"
        colCode.DataPropertyName = "Stock_Code"
        colDesc.DataPropertyName = "SageDesc"
        colQtyInStock.DataPropertyName = "Qty_In_Stock"

        colLocationID.DisplayIndex = 2
        colCode.DisplayIndex = 3
        colDesc.DisplayIndex = 4
        colQtyInStock.DisplayIndex = 5
        colfiller.DisplayIndex = 6

        colLocationID.Width = 140
        colCode.Width = 140
        colDesc.Width = 220
        colQtyInStock.Width = 120
        colfiller.Width = 99

        colLocationID.ReadOnly = True
        colCode.ReadOnly = True
        colDesc.ReadOnly = True
        colQtyInStock.ReadOnly = True
        colfiller.ReadOnly = True

        colLocationID.Visible = True
        colCode.Visible = True
        colDesc.Visible = True
        colQtyInStock.Visible = True
        colfiller.Visible = True

        colfiller.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colfiller.FillWeight = 100

        With ffrmLocations.gridSearch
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
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = dgvCellStyle0
            .RowHeadersVisible = False

            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .RowTemplate.Height = 20

            .Columns.Clear()

            .Columns.Add(colLocationID)
            .Columns.Add(colCode)
            .Columns.Add(colDesc)
            .Columns.Add(colQtyInStock)
            .Columns.Add(colfiller)

        End With

    End Sub

    ''' <summary>
    ''' Builds the grid of stock held in a transit location. PopulateTransitLocation binds it to the
    ''' TransitLocation fetch.
    ''' </summary>
    Sub ResetgridTransitLocations()

        Dim dgvCellStyle0 As New DataGridViewCellStyle()
        dgvCellStyle0.BackColor = SystemColors.Highlight
        dgvCellStyle0.ForeColor = SystemColors.HighlightText
        dgvCellStyle0.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        Dim colCode As New DataGridViewTextBoxColumn
        colCode.Name = "colCode"

        Dim colLotNo As New DataGridViewTextBoxColumn
        colLotNo.Name = "colLotNo"

        Dim colDesc As New DataGridViewTextBoxColumn
        colDesc.Name = "colDesc"

        Dim colQty As New DataGridViewTextBoxColumn
        colQty.Name = "colQty"

        Dim colDate As New DataGridViewTextBoxColumn
        colDate.Name = "colDate"

        Dim colfiller As New DataGridViewTextBoxColumn
        colfiller.Name = "filler"

        colCode.HeaderText = "Stock Code"
        ' The lot column uses the same LOTS_LABEL header as the activity grid.
        colLotNo.HeaderText = LOTS_LABEL
        colDesc.HeaderText = "Description"
        colQty.HeaderText = "Qty"
        colDate.HeaderText = "Last Updated"
        colfiller.HeaderText = ""

        colQty.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colQty.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        colDate.DefaultCellStyle.Format = "dd/MM/yy HH:mm"
        colDate.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        colCode.DataPropertyName = "Stock_Code"
        colLotNo.DataPropertyName = "LotNo"
        colDesc.DataPropertyName = "SageDesc"
        colQty.DataPropertyName = "Qty_In_Stock"
        colDate.DataPropertyName = "LastUpdateDateTime"

        colCode.DisplayIndex = 1
        colLotNo.DisplayIndex = 2
        colDesc.DisplayIndex = 3
        colQty.DisplayIndex = 4
        colDate.DisplayIndex = 5
        colfiller.DisplayIndex = 6

        colCode.Width = 120
        colLotNo.Width = 120
        colDesc.Width = 300
        colQty.Width = 110
        colDate.Width = 130

        colCode.ReadOnly = True
        colLotNo.ReadOnly = True
        colDesc.ReadOnly = True
        colQty.ReadOnly = True
        colDate.ReadOnly = True
        colfiller.ReadOnly = True

        colCode.Visible = True
        colLotNo.Visible = True
        colDesc.Visible = True
        colQty.Visible = True
        colDate.Visible = True
        colfiller.Visible = True


        colfiller.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colfiller.FillWeight = 100

        With ffrmLocations.gridTransitLocations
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
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = dgvCellStyle0
            .RowHeadersVisible = False

            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .RowTemplate.Height = 20

            .Columns.Clear()

            .Columns.Add(colCode)
            .Columns.Add(colLotNo)
            .Columns.Add(colDesc)
            .Columns.Add(colQty)
            .Columns.Add(colDate)
            .Columns.Add(colfiller)

        End With


    End Sub

    ''' <summary>
    ''' Opens a drop-down list of products whose code starts with the text typed in the stock code
    ''' box. If the user confirms, the chosen code is loaded through PopulateProduct.
    ''' </summary>
    Sub PromptForProduct()

        Dim dv As DataView

        Dim ffrm As New frmDropDown
        ffrm.StartPosition = FormStartPosition.Manual
        ' The screen position is built by adding the offsets of the main form, its button table
        ' and the nested panels down to the stock code box. The list then opens just under the
        ' box.
        ffrm.Top = ffrmMain.Top + ffrmMain.TableMainButtons.Height + ffrmLocations.Top + ffrmLocations.TabProducts.Top + ffrmLocations.Panel3.Height _
                    + ffrmLocations.PanelStockCode.Top + ffrmLocations.txtLocationsStockCode.Top + ffrmLocations.txtLocationsStockCode.Height + 36
        ffrm.Left = ffrmMain.Left + ffrmLocations.TabControl1.Left + ffrmLocations.PanelStockCode.Left + ffrmLocations.txtLocationsStockCode.Left + 8

        dv = New DataView(dtProducts)
        ' Quotes are doubled so the typed text stays inside the filter literal, and % makes it a
        ' prefix match. For example, typing AB'1 gives Stock_Code LIKE 'AB''1%'.
        dv.RowFilter = "Stock_Code LIKE '" & ffrmLocations.txtLocationsStockCode.Text.Replace("'", "''") & "%'"

        ffrm.resetGridDropDown()
        ffrm.gridDropDown.DataSource = dv
        ' dropdownFunction tells frmDropDown which selection this is. The chosen code comes back
        ' through SelectedStockCode.
        ffrm.dropdownFunction = "SelectLocationStockCode"
        ffrm.Text = "Select Stock Code"
        ffrm.btnAdd.Visible = False
        ffrm.btnDelete.Visible = False

        ffrm.btnOK.Focus()
        ffrm.ShowDialog()
        ' Anything other than OK leaves the current product as it was.
        If ffrm.DialogResult = DialogResult.OK Then
            PopulateProduct(ffrm.SelectedStockCode)
        Else
        End If

        ffrm = Nothing


    End Sub

    ''' <summary>
    ''' Makes inStockCode the current product. It resets the shared totals state, issues the
    ''' UpdateFirstPickingLocation write, requests the totals, and shows the activity for whichever
    ''' location is in the first grid row.
    ''' </summary>
    Sub PopulateProduct(ByVal inStockCode As String)

        Dim sql As New ClassSQL

        ' IsLoading stays True from here until the end of the routine, so setting the stock code
        ' text does not trigger the form's own handlers.
        ffrmLocations.IsLoading = True
        ffrmLocations.txtLocationsStockCode.Text = inStockCode

        ' The Sage quantities and the HasSageTotal flag are cleared before the request. Until a
        ' reply sets them again, ShowDiffImage adds no balancing rows.
        CurrentLocations_Qty_In_Sage = 0
        CurrentLocations_QtyPending_SageUpdate = 0
        CurrentLocations_HasSageTotal = False

        CurrentLocations_Stock_Code = inStockCode

        Dim dt As DataTable = sql.Fetch(SQLFetchTable.ProductProperties, inStockCode, -1, "", -1, -1, "", "", "")
        ' The UpdateFirstPickingLocation write runs before the totals request, so the locations
        ' that are reloaded reflect it.
        sql.WriteStock(SQLAction.UpdateFirstPickingLocation, inStockCode, Nothing, "", 0, "", 0, 0, "", 0, 0, "")

        '---------------------------------------------------
        ' GET RECORDED TOTALS IN ALL LOCATIONS IN SAGE
        '---------------------------------------------------
        Get_SageTotals(False)
        '---------------------------------------------------

        If ffrmLocations.gridLocations.RowCount > 0 Then
            ' Activity is shown for the first row's location. The colBin value is converted with
            ' CStr before it is passed on.
            PopulateHistory(CurrentLocations_Stock_Code, CStr(ffrmLocations.gridLocations.Item("colBin", 0).Value))
        End If


        ' Clearing IsLoading hands control back to the form's event handlers.
        ffrmLocations.IsLoading = False
        sql = Nothing


    End Sub

    ''' <summary>
    ''' Reloads dtLocations for CurrentLocations_Stock_Code and binds a new view of it to
    ''' gridLocations. The correction, movement and new-location routines call this after each
    ''' write.
    ''' </summary>
    Sub PopulateLocations()

        Dim sql As New ClassSQL

        ' The locations grid gets focus before its data source is replaced.
        ffrmLocations.gridLocations.Focus()

        '--------------------------------
        dtLocations = sql.Fetch(SQLFetchTable.Locations, CurrentLocations_Stock_Code, -1, "", -1, -1, "", "", "")
        '--------------------------------

        dvLocations = New DataView
        ' dvLocations wraps dtLocations itself, so rows ShowDiffImage later adds to the table
        ' appear in the grid without rebinding.
        dvLocations.Table = dtLocations
        If Not IsNothing(dvLocations) Then ffrmLocations.gridLocations.DataSource = dvLocations

    End Sub

    ''' <summary>
    ''' Context-menu handler with the standard event signature. It reloads the whole current
    ''' product, totals included.
    ''' </summary>
    Sub Menu_Refresh(ByVal sender As Object, ByVal e As System.EventArgs)

        PopulateProduct(CurrentLocations_Stock_Code)

    End Sub

    ''' <summary>
    ''' Asks the Core Server for the product's totals in Sage; the GETLOCATIONSTOTALS reply reloads
    ''' the locations and reaches ProcessCompleted_GetLocationsTotals.
    ''' </summary>
    Sub Get_SageTotals(ByVal inShowBusy As Boolean)
        ' PopulateProduct passes False, so the busy indicator appears only when a caller asks for
        ' it.
        If inShowBusy Then ffrmMain.ShowSQLBusy()
        ' The request body is a single element carrying the code as an attribute. For stock code
        ' ABC it is <GETLOCATIONSTOTALS stock_code="ABC" />.
        ffrmMain.TCPSendRequest("GETLOCATIONSTOTALS", New XElement("GETLOCATIONSTOTALS", New XAttribute("stock_code", CurrentLocations_Stock_Code)).ToString)
    End Sub

    ''' <summary>
    ''' Handles the totals reply. It fills the Sage total, location and pending labels, records the
    ''' quantities in the shared fields, and calls ShowDiffImage to balance the locations table.
    ''' Non-stock items hide the totals panel instead.
    ''' </summary>
    Sub ProcessCompleted_GetLocationsTotals(ByVal inXMLResponse As String)
        Dim xmlDoc As XmlDocument = New XmlDocument()
        ' With no resolver, LoadXml does not fetch external resources such as DTDs named in the
        ' reply.
        xmlDoc.XmlResolver = Nothing

        ' The Sage total and its header are hidden first, so they stay hidden for a Nothing reply
        ' or one without item_type.
        ffrmLocations.labTotalQtySage.Visible = False
        ffrmLocations.labTotalQtySage_Header.Visible = False
        ffrmLocations.labTotalQtyStock_Header.Text = "Total in All Locations:"

        Dim node As XmlNode

        ' A Nothing reply leaves only the label resets above in effect.
        If Not IsNothing(inXMLResponse) Then

            Console.WriteLine(inXMLResponse)
            xmlDoc.LoadXml(inXMLResponse)

            node = xmlDoc.FirstChild
            ' The presence of item_type alone sets HasSageTotal, whatever its value.
            If Not IsNothing(node.Attributes("item_type")) Then

                CurrentLocations_HasSageTotal = True

                ' An item_type of "0" is the only case that shows the totals panel. Any other
                ' value takes the non-stock branch.
                If node.Attributes("item_type").Value = "0" Then

                    ffrmLocations.PanelTotals.Visible = True
                    ffrmLocations.lblLocationNonStockItem.Visible = False

                    If Not IsNothing(node.Attributes("qty_in_stock_sage")) Then
                        ' FormatNumber rounds to QTYDECIMALPLACES and turns off the leading zero,
                        ' parentheses and digit grouping. For example, 1234.5 is shown with no
                        ' thousands separator.
                        ffrmLocations.labTotalQtySage.Text = FormatNumber(node.Attributes("qty_in_stock_sage").Value.ToString, QTYDECIMALPLACES, TriState.False, TriState.False, TriState.False)
                    End If

                    If Not IsNothing(node.Attributes("sagelocation")) Then
                        ffrmLocations.labSageLocation.Text = node.Attributes("sagelocation").Value.ToString
                    End If

                    If Not IsNothing(node.Attributes("qty_pending_sageupdate")) Then
                        ffrmLocations.labQtyPendingSageUpdate.Text = FormatNumber(node.Attributes("qty_pending_sageupdate").Value.ToString, QTYDECIMALPLACES, TriState.False, TriState.False, TriState.False)
                    End If

                    ffrmLocations.labTotalQtySage.Visible = True
                    ffrmLocations.labTotalQtySage_Header.Visible = True

                    ' The raw attribute strings are converted again here, because the labels hold
                    ' formatted text. These two numbers drive the comparison in ShowDiffImage.
                    CurrentLocations_Qty_In_Sage = CDbl(node.Attributes("qty_in_stock_sage").Value)
                    CurrentLocations_QtyPending_SageUpdate = CDbl(node.Attributes("qty_pending_sageupdate").Value)

                    ' The balancing rows are recomputed only for stock items, once both quantities
                    ' are known.
                    ShowDiffImage()

                Else

                    ' For non-stock items the quantities are zeroed, and the notice label replaces
                    ' the totals panel.
                    ffrmLocations.PanelTotals.Visible = False
                    ffrmLocations.lblLocationNonStockItem.Visible = True

                    CurrentLocations_Qty_In_Sage = 0
                    CurrentLocations_QtyPending_SageUpdate = 0


                End If
            End If
        End If

        xmlDoc = Nothing

    End Sub

    ''' <summary>
    ''' Makes the location quantities add up to the Sage quantity plus pending updates by adding one
    ''' balancing row. Surplus takes any excess and Unspecified any shortfall; if the two match, no
    ''' row is added.
    ''' </summary>
    Sub ShowDiffImage()

        ' Nothing happens until a totals reply has set HasSageTotal.
        If CurrentLocations_HasSageTotal Then

            Dim dr As DataRow

            Dim Sum_Excluding_Surplus_Or_Unspecified As Double
            Try
                ' Compute sums Qty_In_Stock over the rows in dtLocations at this moment. On an
                ' empty table the result is DBNull, so CDbl throws and the sum falls back to 0.
                Sum_Excluding_Surplus_Or_Unspecified = CDbl(dtLocations.Compute("sum(Qty_In_Stock)", ""))

            Catch ex As Exception
                Sum_Excluding_Surplus_Or_Unspecified = 0
            End Try

            Dim intRow As Integer

            ' Find needs the view sorted on the searched column. Both Find calls search for the
            ' balancing rows added on an earlier run.
            dtLocations.DefaultView.Sort = "LocationID"
            intRow = dtLocations.DefaultView.Find("Surplus")
            If intRow > -1 Then
                dtLocations.DefaultView.Delete(intRow)
            End If

            dtLocations.DefaultView.Sort = "LocationID"
            intRow = dtLocations.DefaultView.Find("Unspecified")
            If intRow > -1 Then
                dtLocations.DefaultView.Delete(intRow)
            End If

            ' Worked case: with a Sage quantity of 100, 10 pending and a locations sum of 120, the
            ' target is 110, so Surplus gets 120 - 110 = 10.
            If Sum_Excluding_Surplus_Or_Unspecified > CurrentLocations_Qty_In_Sage + CurrentLocations_QtyPending_SageUpdate Then

                dr = dtLocations.NewRow
                dr("LocationID") = "Surplus"
                dr("Qty_In_Stock") = Sum_Excluding_Surplus_Or_Unspecified - (CurrentLocations_Qty_In_Sage + CurrentLocations_QtyPending_SageUpdate)
                dtLocations.Rows.Add(dr)

            End If

            ' With the same target of 110 and a locations sum of 90, Unspecified gets 110 - 90 =
            ' 20. The two conditions exclude each other, so at most one row is added.
            If Sum_Excluding_Surplus_Or_Unspecified < CurrentLocations_Qty_In_Sage + CurrentLocations_QtyPending_SageUpdate Then

                dr = dtLocations.NewRow
                dr("LocationID") = "Unspecified"
                dr("Qty_In_Stock") = CurrentLocations_Qty_In_Sage + CurrentLocations_QtyPending_SageUpdate - Sum_Excluding_Surplus_Or_Unspecified
                dtLocations.Rows.Add(dr)

            End If

        Else

        End If

    End Sub

    ''' <summary>
    ''' Fetches the StockActivity rows for one product and location, binds them to gridActivity
    ''' sorted by date and then by type, and labels the panel with the location.
    ''' </summary>
    Sub PopulateHistory(ByVal inStock_Code As String, ByVal inLocationID As String)

        Dim sql As New ClassSQL

        ' "<no location>" is a display placeholder; removing it gives the empty location ID that
        ' the fetch and the label use.
        inLocationID = inLocationID.Replace("<no location>", "")

        '------------------------------------------------------------------------
        Dim dt As DataTable = sql.Fetch(SQLFetchTable.StockActivity, inStock_Code, -1, "", -1, -1, inLocationID, "", "")
        '------------------------------------------------------------------------

        dt.DefaultView.Sort = "MovementDateTime, Type"
        ' Binding the table itself means the grid shows its DefaultView, so the sort set just
        ' above applies.
        ffrmLocations.gridActivity.DataSource = dt
        ffrmLocations.lblActivityLocationID.Text = "Activity at Bin " & inLocationID

        ' The lot column appears only when the product has a traceable mode other than
        ' SerialMode.None.
        If CurrentLocations_TraceableItem_Mode <> SerialMode.None Then
            ffrmLocations.gridActivity.Columns.Item("colLotNo").Visible = True
        Else
            ffrmLocations.gridActivity.Columns.Item("colLotNo").Visible = False
        End If


        ' move the current cell to the very bottom
        If dt.Rows.Count > 0 And dt.Rows.Count < ffrmLocations.gridActivity.RowCount - 1 Then
            ' The sort is ascending by MovementDateTime, so the last grid row holds the latest
            ' movement.
            ffrmLocations.gridActivity.CurrentCell = ffrmLocations.gridActivity.Item("colDate", dt.Rows.Count - 1)
        End If

        sql = Nothing
        dt = Nothing

    End Sub

    ''' <summary>
    ''' Shows frmStockCorrection to create a location (IsNewBin) or to correct an existing one. On
    ''' OK it writes a StockCorrectionIn for "ZI" or a StockCorrectionOut for "ZO", then reloads
    ''' locations and activity.
    ''' </summary>
    Sub StockCorrection(ByVal inStock_Code As String, ByVal inLocationID As String, ByVal inType As String, ByVal IsNewBin As Boolean)

        Dim sql As New ClassSQL
        Dim ffrm As New frmStockCorrection

        ffrm.lblStockCode.Text = inStock_Code
        ffrm._IsNewBin = IsNewBin
        ffrm.lblLocationID_Header.Text = "Location"
        ffrm.gridLocationTo.Visible = False
        ffrm.lblMoveTo.Visible = False
        ffrm.lblLocationFrom_Header.Visible = False
        ffrm.txtLocationFrom.Visible = False

        ' A new bin starts empty: quantity 0, reference O/BAL, and focus on the location box for
        ' the user to type a name.
        If IsNewBin = True Then
            ffrm.Text = "New Location"
            ffrm.txtLocationID.Text = ""
            ffrm.txtQty.Text = "0"
            ffrm.txtRef.Text = "O/BAL"
            ffrm.txtDetails.Text = ""
            ffrm.txtLocationID.Focus()
        Else
            ' Only "ZI" and "ZO" set a title and details text. Any other inType leaves them blank,
            ' and on OK it writes nothing but still refreshes the grids.
            Select Case inType
                Case "ZI"
                    ffrm.Text = "Correction In"
                    ffrm.txtDetails.Text = "Correction In"
                Case "ZO"
                    ffrm.Text = "Correction Out"
                    ffrm.txtDetails.Text = "Correction Out"
            End Select

            ffrm.txtLocationID.Text = inLocationID
            ffrm.txtQty.Text = "1"
            ffrm.txtRef.Text = ""
        End If


        ffrm.ShowDialog()

        If ffrm.DialogResult = DialogResult.OK Then

            ' inType, not IsNewBin, picks the write. A new bin opened with "ZI" is created by a
            ' correction-in of the entered quantity.
            Select Case inType
                Case "ZI" '  PRODUCE QTY
                    sql.WriteStock(SQLAction.StockCorrectionIn, inStock_Code, ffrm.txtLocationID.Text.Replace("<no location>", ""), Nothing, CDbl(ffrm.txtQty.Value), ffrm.txtRef.Text, 0, 0, ffrm.txtDetails.Text, 0, 0, "")

                Case "ZO"   ' ADJUST QTY
                    sql.WriteStock(SQLAction.StockCorrectionOut, inStock_Code, ffrm.txtLocationID.Text.Replace("<no location>", ""), Nothing, CDbl(ffrm.txtQty.Value), ffrm.txtRef.Text, 0, 0, ffrm.txtDetails.Text, 0, 0, "")
            End Select

            ' The grids are refreshed after any OK, using the location passed in rather than the
            ' one typed in the dialog.
            PopulateLocations()
            PopulateHistory(inStock_Code, inLocationID.Replace("<no location>", ""))

        Else
        End If

        sql = Nothing

    End Sub

    ''' <summary>
    ''' Moves stock from one location to another picked in the dialog. The list offers every
    ''' location of the product plus all transit locations, minus the source. The user is warned if
    ''' the move would take the source below zero.
    ''' </summary>
    Sub StockMovement(ByVal inStock_Code As String, ByVal inLocationID_From As String, ByVal inQty As Double)

        Dim sql As New ClassSQL
        Dim ffrm As New frmStockCorrection
        Dim dt As DataTable = New DataTable

        ' The destination list is fetched for the shared current product, not for inStock_Code.
        dt = sql.Fetch(SQLFetchTable.Locations, CurrentLocations_Stock_Code, -1, "", -1, -1, "", "", "")
        dt.DefaultView.Sort = "LocationID"

        ' Transit locations with no stock for this product are added with zero quantity, so they
        ' can still be chosen as a destination.
        AddTransitLocations(dt)

        ' The source location is filtered out, with its quotes doubled. For example, a source of
        ' A'1 gives LocationID <> 'A''1'.
        dt.DefaultView.RowFilter = "LocationID <> '" & inLocationID_From.Replace("'", "''") & "'"

        ' Binding the table means the grid uses its DefaultView, so both the sort and the filter
        ' above apply.
        ffrm.gridLocationTo.DataSource = dt
        ffrm.lblStockCode.Text = inStock_Code
        ffrm._IsNewBin = False
        ffrm.Text = "Stock Movement"
        ffrm.lblLocationID_Header.Visible = False
        ffrm.txtLocationID.Visible = False
        ffrm.gridLocationTo.Visible = True
        ffrm.lblMoveTo.Visible = True
        ffrm.lblLocationFrom_Header.Text = "Move From Location"
        ffrm.txtLocationFrom.Text = inLocationID_From.Replace("<no location>", "")
        ffrm.txtQty.Text = inQty.ToString
        ffrm.txtRef.Text = "TRANSFER"
        ffrm.txtDetails.Text = ""

        ffrm.ShowDialog()

        If ffrm.DialogResult = DialogResult.OK Then

            Dim msgResult As DialogResult
            ' inQty is the quantity offered as the default. For example, if 5 is offered and the
            ' user enters 8, the warning appears.
            If ffrm.txtQty.Value > inQty Then
                msgResult = MessageBox.Show("This will take the stock level at " & inLocationID_From & " to below zero. " & vbCrLf & "Do you want to continue ?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                msgResult = DialogResult.Yes
            End If

            ' Answering No skips the write, but the grids below are still refreshed.
            If msgResult = DialogResult.Yes Then
                sql.WriteStock(SQLAction.StockMovement, inStock_Code, inLocationID_From.Replace("<no location>", ""), ffrm.SelectedLocationTo, CDbl(ffrm.txtQty.Value), ffrm.txtRef.Text, 0, 0, ffrm.txtDetails.Text, 0, 0, "")
            End If

            ' Activity is reloaded for the source location; PopulateHistory removes the
            ' placeholder itself.
            PopulateLocations()
            PopulateHistory(inStock_Code, inLocationID_From)

        Else
        End If

        sql = Nothing
        dt = Nothing

    End Sub

    ''' <summary>
    ''' Unbinds the activity grid and clears its location label.
    ''' </summary>
    Sub HideActivity()

        ffrmLocations.gridActivity.DataSource = Nothing
        ffrmLocations.lblActivityLocationID.Text = ""

    End Sub

    ''' <summary>
    ''' Shows the stock held in one transit location and copies its picking and put-away priorities
    ''' into the priority boxes.
    ''' </summary>
    Sub PopulateTransitLocation(ByVal inLocationID As String)

        Dim sql As New ClassSQL
        Dim intRow As Integer
        Dim dtTransit As DataTable


        dtTransitLocations.DefaultView.Sort = "LocationID"
        ' Find on the sorted DefaultView returns the row index, or -1 when inLocationID is not a
        ' transit location.
        intRow = dtTransitLocations.DefaultView.Find(inLocationID)

        ' For a location that is not a transit location, the grid and priority boxes keep whatever
        ' they showed before.
        If intRow > -1 Then
            dtTransit = sql.Fetch(SQLFetchTable.TransitLocation, "", -1, "", -1, -1, inLocationID, "", "")
            ffrmLocations.gridTransitLocations.DataSource = dtTransit


            ' The priorities come from the shared transit table row, not from the freshly fetched
            ' dtTransit.
            ffrmLocations.txtTransitPickingPriority.Value = dtTransitLocations.DefaultView(intRow)("PickingPriority")
            ffrmLocations.txtTransitPutAwayPriority.Value = dtTransitLocations.DefaultView(intRow)("PutAwayPriority")

        End If

        sql = Nothing
        dtTransit = Nothing


    End Sub

    ''' <summary>
    ''' Appends to inDT a zero-quantity row, flagged IsTransitLocation "Y", for each transit
    ''' location not already in it. inDT must contain the LocationID, IsTransitLocation and
    ''' Qty_In_Stock columns.
    ''' </summary>
    Sub AddTransitLocations(ByRef inDT As DataTable)

        Dim drTransitLoc As DataRow
        Dim drLoc As DataRow
        Dim drNewLoc As DataRow
        Dim Found As Boolean

        '----------------------------------------------
        ' SHOW TRANSIT LOCATIONS FOR THIS PRODUCT
        '----------------------------------------------
        For Each drTransitLoc In dtTransitLocations.Rows

            Found = False
            ' The match ignores case, so "transit1" and "TRANSIT1" count as the same location.
            For Each drLoc In inDT.Rows
                If drLoc("LocationID").ToString.ToUpper = drTransitLoc("LocationID").ToString.ToUpper Then
                    Found = True
                    Exit For
                End If

            Next
            ' New rows go into inDT straight away, so a transit ID that appears twice, or twice in
            ' different case, is added only once.
            If Not Found Then
                drNewLoc = inDT.NewRow

                drNewLoc("LocationID") = drTransitLoc("LocationID")
                drNewLoc("IsTransitLocation") = "Y"
                drNewLoc("Qty_In_Stock") = 0

                inDT.Rows.Add(drNewLoc)
            End If

        Next

    End Sub


#Region " NEW LOCATION"

    ''' <summary>
    ''' Asks for a location name and creates it with a zero-quantity correction-in for the current
    ''' product. It offers to clear older activity if the location was used before, refuses transit
    ''' location names, and then reloads the locations.
    ''' </summary>
    Sub NewLocation()


        Dim Accepted As Boolean
        Dim sql As New ClassSQL
        Dim dt As DataTable
        Dim result As DialogResult
        Dim i As Integer

        ' frmEditSerial is used in LOCATIONID mode so that it collects a location name. The shared
        ' ffrmEditSerial is released at the end.
        ffrmEditSerial = New frmEditSerial
        ffrmEditSerial.mode = "LOCATIONID"
        ffrmEditSerial.Text = "New Location"
        ffrmEditSerial.lblHeader.Text = "Location"
        ffrmEditSerial.txtSN.Text = ""
        ffrmEditSerial.ShowDialog()

        If ffrmEditSerial.DialogResult = DialogResult.OK Then
            ' An empty name ends the routine with no write.
            If ffrmEditSerial.txtSN.Text <> "" Then

                dtTransitLocations.DefaultView.Sort = "LocationID"
                ' Any match in the transit table, found through its sorted DefaultView, blocks the
                ' name.
                i = dtTransitLocations.DefaultView.Find(ffrmEditSerial.txtSN.Text)

                ' Creating the location and fetching its history happen only when the name is not
                ' a transit location.
                If i = -1 Then

                    '------------------------------------------------------------------ 
                    Accepted = sql.WriteStock(SQLAction.StockCorrectionIn, CurrentLocations_Stock_Code, ffrmEditSerial.txtSN.Text, "", 0, "", 0, 0, "", 0, 0, "")
                    '------------------------------------------------------------------

                    '------------------------------------------------------------------ LIMIT TO ONLY ONE MOVEMENT FOR THIS LOCATION

                    dt = sql.Fetch(SQLFetchTable.StockActivity, CurrentLocations_Stock_Code, -1, "", -1, -1, ffrmEditSerial.txtSN.Text, "", "")


                    ' A Nothing result skips the history check, but the locations are still
                    ' reloaded.
                    If Not IsNothing(dt) Then
                        ' A count above one is taken to mean the location holds activity beyond
                        ' the single movement just written.
                        If dt.Rows.Count > 1 Then
                            result = MessageBox.Show("This location has been used before to store this product" & vbNewLine & vbNewLine & _
                                                    "Do you want to clear this historical activity and start afresh ?", "Clear Activity", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                            If result = Windows.Forms.DialogResult.Yes Then
                                sql.WriteStock(SQLAction.DeleteActivity, CurrentLocations_Stock_Code, ffrmEditSerial.txtSN.Text, "", 0, "", 0, 0, "", 0, 0, "")
                            End If

                        End If
                    End If


                    ' The reload shows the new location, balancing rows aside, since ShowDiffImage
                    ' is not called here.
                    PopulateLocations()


                Else
                    ' Transit locations come from dtTransitLocations and cannot be created as
                    ' ordinary bins.
                    MessageBox.Show("Cannot add a Transit location", "New Location", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            End If
        Else
        End If

        ffrmEditSerial = Nothing

        sql = Nothing


    End Sub


#End Region

#Region " SEARCH GRID (All Locations) "

    ''' <summary>
    ''' Builds a new context menu for the search grid each time Initialise runs, with one Show
    ''' Product item.
    ''' </summary>
    Sub PopulateContextMenu_Search()

        ffrmLocations.cmSearch = New ContextMenuStrip()
        ' The & marks S as the item's access key.
        ffrmLocations.cmSearch.Items.Add("&Show Product", Nothing, AddressOf Menu_Search_ShowProduct)

    End Sub

    ''' <summary>
    ''' Loads the product in the search grid's current row and switches to the products tab.
    ''' </summary>
    Sub Menu_Search_ShowProduct(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The stock code is taken from colCode in the current cell's row. The grid must have a
        ' current cell when the menu is used.
        PopulateProduct(CStr(ffrmLocations.gridSearch.Item("colCode", ffrmLocations.gridSearch.CurrentCell.RowIndex).Value))
        ffrmLocations.TabControl1.SelectedTab = ffrmLocations.TabProducts

    End Sub

#End Region


End Class
