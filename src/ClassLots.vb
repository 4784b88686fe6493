''' <summary>
''' Drives a lots screen for traceable stock items: the user picks a stock code, that code's lots
''' are listed in gridLots, and one lot's movements are listed in gridLotActivity. Dialogs let the
''' user edit a lot's attributes, rename it or add a lot. PromptForProduct passes the chosen code to
''' PopulateProduct. PopulateProduct loads the shared dtLots and dvLots, binds them to gridLots and
''' then rebuilds that grid's columns through ResetGridLots. Both grids use hand-built columns with
''' AutoGenerateColumns off, so data reaches a column only through its DataPropertyName.
''' EditAttributes calls PopulateProduct again after a saved change so the list shows the new
''' values.
''' </summary>
Public Class ClassLots

    ''' <summary>
    ''' Clears the chosen stock code and the activity caption, then rebuilds the column layouts of
    ''' both grids; neither grid's data source is changed here.
    ''' </summary>
    Public Sub Initialise()

        ffrmLots.txtLotsStockCode.Text = ""
        ffrmLots.lblActivityLotNo.Text = ""
        ResetGridLots()
        ResetgridLotActivity()

    End Sub

    ''' <summary>
    ''' Builds the ten columns of the movement grid. The nine data columns bind by DataPropertyName
    ''' to fields of the table PopulateHistory fetches, and the unbound last column takes up spare
    ''' width.
    ''' </summary>
    Public Sub ResetgridLotActivity()

        Dim colDate As New DataGridViewTextBoxColumn
        Dim colType As New DataGridViewTextBoxColumn
        Dim colRef As New DataGridViewTextBoxColumn
        Dim colDetails As New DataGridViewTextBoxColumn
        Dim colAccountRef As New DataGridViewTextBoxColumn
        Dim colAccountName As New DataGridViewTextBoxColumn
        Dim colQtyIn As New DataGridViewTextBoxColumn
        Dim colQtyOut As New DataGridViewTextBoxColumn
        Dim colQtyUsed As New DataGridViewTextBoxColumn
        Dim colFiller As New DataGridViewTextBoxColumn

        ' Create highlight style for the column headers
        Dim AlertStyle As New DataGridViewCellStyle
        AlertStyle.BackColor = SystemColors.Highlight
        AlertStyle.ForeColor = SystemColors.HighlightText
        AlertStyle.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        ' LOAD COLUMN HEADINGS AND WIDTHS
        colDate.Name = "colDate" : colType.Name = "colType" : colRef.Name = "colRef"
        colDetails.Name = "colDetails" : colAccountRef.Name = "colAccountRef" : colAccountName.Name = "colAccountName"
        colQtyIn.Name = "colQtyIn" : colQtyOut.Name = "colQtyOut" : colQtyUsed.Name = "colQtyUsed"
        colFiller.Name = "filler"

        colDate.HeaderText = "Date" : colType.HeaderText = "Type" : colRef.HeaderText = "Ref."
        colDetails.HeaderText = "Details" : colAccountRef.HeaderText = "A/C" : colAccountName.HeaderText = "Customer/Supplier"
        colQtyIn.HeaderText = "In" : colQtyOut.HeaderText = "Out" : colQtyUsed.HeaderText = "Used"
        colFiller.HeaderText = ""

        ' Shows the day, the short month name and a four-digit year, then 24-hour time after two
        ' spaces.
        colDate.DefaultCellStyle.Format = "dd MMM yyyy  HH:mm"
        ' FormatColumn_DecPlaces is a shared format string, so all quantity columns in both grids
        ' show the same number of decimals.
        colQtyIn.DefaultCellStyle.Format = FormatColumn_DecPlaces : colQtyIn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        colQtyOut.DefaultCellStyle.Format = FormatColumn_DecPlaces : colQtyOut.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        colQtyUsed.DefaultCellStyle.Format = FormatColumn_DecPlaces : colQtyUsed.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        colDate.DataPropertyName = "MovementDateTime"
        colType.DataPropertyName = "Type"
        colRef.DataPropertyName = "Reference"
        colDetails.DataPropertyName = "Details"
        colAccountRef.DataPropertyName = "Account_Ref"
        colAccountName.DataPropertyName = "Account_Name"
        colQtyIn.DataPropertyName = "Qty_In"
        colQtyOut.DataPropertyName = "Qty_Out"
        colQtyUsed.DataPropertyName = "Qty_Used"

        colQtyIn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        colQtyOut.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        colQtyUsed.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

        colDate.DisplayIndex = 1 : colType.DisplayIndex = 2 : colRef.DisplayIndex = 3 : colDetails.DisplayIndex = 4
        colAccountRef.DisplayIndex = 5 : colAccountName.DisplayIndex = 6
        colQtyIn.DisplayIndex = 7 : colQtyOut.DisplayIndex = 8 : colQtyUsed.DisplayIndex = 9
        colFiller.DisplayIndex = 10
        colDate.Width = 120
        colType.Width = 60 : colRef.Width = 120 : colDetails.Width = 160
        colAccountRef.Width = 100 : colAccountName.Width = 160
        colQtyIn.Width = 90 : colQtyOut.Width = 90 : colQtyUsed.Width = 90

        colDate.ReadOnly = True
        colType.ReadOnly = True : colRef.ReadOnly = True : colDetails.ReadOnly = True
        colAccountRef.ReadOnly = True : colAccountName.ReadOnly = True
        colQtyIn.ReadOnly = True : colQtyOut.ReadOnly = True : colQtyUsed.ReadOnly = True
        colFiller.ReadOnly = True

        colDate.Visible = True
        colType.Visible = True : colRef.Visible = True : colDetails.Visible = True
        colAccountRef.Visible = True : colAccountName.Visible = True
        colQtyIn.Visible = True : colQtyOut.Visible = True : colQtyUsed.Visible = True
        colFiller.Visible = True

        ' The filler is the only column set to Fill, and the grid's AutoSizeColumnsMode is None.
        ' It therefore takes whatever width the fixed-width columns leave over.
        colFiller.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colFiller.FillWeight = 100


        ' STYLE THE COLUMNS AND GRIDS

        With ffrmLots.gridLotActivity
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
            ' With auto-generation off, only the columns added below appear, and table fields with
            ' no matching DataPropertyName stay out of the grid.
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = AlertStyle
            .RowHeadersVisible = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 20

            ' Clearing first lets this method run again, as Initialise does, without stacking
            ' duplicate columns.
            .Columns.Clear()
            .Columns.Add(colDate)
            .Columns.Add(colType)
            .Columns.Add(colRef)
            .Columns.Add(colDetails)
            .Columns.Add(colAccountRef)
            .Columns.Add(colAccountName)
            .Columns.Add(colQtyIn)
            .Columns.Add(colQtyOut)
            .Columns.Add(colQtyUsed)
            .Columns.Add(colFiller)
        End With
    End Sub

    ''' <summary>
    ''' Opens a modal list of stock codes; only an OK result loads that code's lots, and cancelling
    ''' leaves the screen as it was.
    ''' </summary>
    Public Sub PromptForProduct()
        ' GET SELECTION OF APT STOCK CODES FOR USER TO SELECT FROM
        Dim frmDropDown As New frmDropDown
        Dim dvLookup As DataView

        frmDropDown.StartPosition = FormStartPosition.Manual
        ' Places the list just under the stock code box. The top edge sums the vertical offsets of
        ' the main form, its button table, the lots form and the text box, plus the box height and
        ' a fixed 36-pixel margin; the left edge adds the text box offset and 8 to the main form's
        ' left.
        frmDropDown.Top = ffrmMain.Top + ffrmMain.TableMainButtons.Height + ffrmLots.Top + ffrmLots.txtLotsStockCode.Top + ffrmLots.txtLotsStockCode.Height + 36
        frmDropDown.Left = ffrmMain.Left + ffrmLots.txtLotsStockCode.Left + 8

        ' The view wraps the shared products table, so the filter below narrows only what the list
        ' shows and leaves dtProducts itself unchanged.
        dvLookup = New DataView(dtProducts)
        ' FILTER LIST TO JUST SHOW 'IN + OUT' TRACEABLE ITEM STOCK CODES
        dvLookup.RowFilter = "TraceableItem_Mode = 'IN + OUT'"
        frmDropDown.resetGridDropDown()
        frmDropDown.gridDropDown.DataSource = dvLookup
        frmDropDown.dropdownFunction = "SelectLocationStockCode"
        frmDropDown.Text = "Select Stock Code"
        ' With the add and delete buttons hidden, the list can only be picked from.
        frmDropDown.btnAdd.Visible = False
        frmDropDown.btnDelete.Visible = False
        frmDropDown.btnOK.Focus()

        frmDropDown.ShowDialog()

        If frmDropDown.DialogResult = DialogResult.OK Then
            PopulateProduct(frmDropDown.SelectedStockCode)
        Else

        End If

        frmDropDown = Nothing
    End Sub

    ''' <summary>
    ''' Loads every lot fetched for the given stock code into the shared dtLots table and binds a
    ''' filtered view of it to gridLots. The code is also kept in the shared CurrentLots_Stock_Code.
    ''' </summary>
    Public Sub PopulateProduct(ByVal inStockCode As String)

        Dim SQL As New ClassSQL

        ffrmLots.txtLotsStockCode.Text = inStockCode
        CurrentLots_Stock_Code = inStockCode

        dtLots = SQL.Fetch(SQLFetchTable.TraceableItems, inStockCode, -1, "", -1, -1, "", "", "")
        dvLots = New DataView
        dvLots.Table = dtLots

        ' With the in-stock option ticked, lots whose Qty_In_Stock is zero or below are filtered
        ' out of the view, not removed from dtLots. For example, lots holding 5, 0 and -1 would
        ' show only the first.
        If ffrmLots.optInStockOnly.Checked = True Then
            dvLots.RowFilter = "Qty_In_Stock > 0"
        Else
            dvLots.RowFilter = ""
        End If

        ' Binding happens before ResetGridLots replaces the columns. Because auto-generation is
        ' off, the new columns pick up the bound data through their DataPropertyName values.
        ffrmLots.gridLots.DataSource = dvLots


        If ffrmLots.gridLots.RowCount > 0 Then
        End If

        ResetGridLots()
        SQL = Nothing

    End Sub

    ''' <summary>
    ''' Builds the eleven columns of the lots grid and binds the lot, attribute, quantity and cost
    ''' columns to TraceableItems fields. The image column and the filler have no DataPropertyName.
    ''' </summary>
    Public Sub ResetGridLots()
        Dim colIcon As New DataGridViewImageColumn
        Dim colLotNo As New DataGridViewTextBoxColumn
        Dim colAttribute1 As New DataGridViewTextBoxColumn
        Dim colAttribute4 As New DataGridViewTextBoxColumn
        Dim colAttribute7 As New DataGridViewTextBoxColumn
        Dim colQtyIn As New DataGridViewTextBoxColumn
        Dim colQtyOut As New DataGridViewTextBoxColumn
        Dim colQtyInStock As New DataGridViewTextBoxColumn
        Dim colCP As New DataGridViewTextBoxColumn
        Dim colSP As New DataGridViewTextBoxColumn
        Dim colFiller As New DataGridViewTextBoxColumn

        ' Create highlight style for the column headers.
        Dim AlertStyle As New DataGridViewCellStyle
        AlertStyle.BackColor = SystemColors.Highlight
        AlertStyle.ForeColor = SystemColors.HighlightText
        AlertStyle.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        colIcon.Name = "colIcon"
        colLotNo.Name = "colLotNo"
        colAttribute1.Name = "colAttribute1" : colAttribute4.Name = "colAttribute4" : colAttribute7.Name = "colAttribute7"
        colQtyIn.Name = "colQtyIn"
        colQtyOut.Name = "colQtyOut"
        colQtyInStock.Name = "colQtyInStock"
        colCP.Name = "colCP"
        colSP.Name = "colSP"
        colFiller.Name = "filler"

        colIcon.HeaderText = ""
        colLotNo.HeaderText = "Lot No"
        ' Attribute headers come from the shared label settings. The same labels later decide
        ' whether each attribute column stays visible, and that check runs only after the columns
        ' are added, since Columns(name) finds a column only once it is in the grid.
        colAttribute1.HeaderText = Attribute_1_Label : colAttribute4.HeaderText = Attribute_4_Label : colAttribute7.HeaderText = Attribute_7_Label
        colQtyIn.HeaderText = "In" : colQtyIn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        colQtyOut.HeaderText = "Out" : colQtyOut.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        colQtyInStock.HeaderText = "Qty In Stock"
        colCP.HeaderText = "Cost Price"
        colSP.HeaderText = "Sales Price"
        colFiller.HeaderText = ""

        colQtyIn.DefaultCellStyle.Format = FormatColumn_DecPlaces : colQtyIn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        colQtyOut.DefaultCellStyle.Format = FormatColumn_DecPlaces : colQtyOut.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        colQtyInStock.DefaultCellStyle.Format = FormatColumn_DecPlaces : colQtyInStock.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Prices show thousands separators and exactly two decimals, so 1234.5 displays as
        ' 1,234.50, with the separators following the current culture.
        colCP.DefaultCellStyle.Format = "###,##0.00" : colCP.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        colSP.DefaultCellStyle.Format = "###,##0.00" : colSP.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        colLotNo.DataPropertyName = "LotNo"
        colAttribute1.DataPropertyName = "Attribute_1" : colAttribute4.DataPropertyName = "Attribute_4" : colAttribute7.DataPropertyName = "Attribute_7"
        colQtyIn.DataPropertyName = "GoodsInQuantity"
        colQtyOut.DataPropertyName = "GoodsOutQuantity"
        colQtyInStock.DataPropertyName = "Qty_In_Stock"
        colCP.DataPropertyName = "Last_Cost_Price"


        colIcon.DisplayIndex = 1
        colLotNo.DisplayIndex = 2
        colAttribute1.DisplayIndex = 3
        colAttribute4.DisplayIndex = 4
        colAttribute7.DisplayIndex = 5
        colQtyIn.DisplayIndex = 6
        colQtyOut.DisplayIndex = 7
        colQtyInStock.DisplayIndex = 8
        colCP.DisplayIndex = 9
        colSP.DisplayIndex = 10
        colFiller.DisplayIndex = 11

        colIcon.Width = 40
        colLotNo.Width = 120
        colAttribute1.Width = 110 : colAttribute4.Width = 110 : colAttribute7.Width = 110
        colQtyIn.Width = 90
        colQtyOut.Width = 90
        colQtyInStock.Width = 140
        colCP.Width = 120
        colSP.Width = 120

        colIcon.ReadOnly = True
        colLotNo.ReadOnly = True : colAttribute1.ReadOnly = True : colAttribute4.ReadOnly = True : colAttribute7.ReadOnly = True
        colQtyIn.ReadOnly = True
        colQtyOut.ReadOnly = True
        colQtyInStock.ReadOnly = True
        colCP.ReadOnly = True
        colSP.ReadOnly = True
        colFiller.ReadOnly = True

        colIcon.Visible = True
        colLotNo.Visible = True : colAttribute1.Visible = True : colAttribute4.Visible = True : colAttribute7.Visible = True
        colQtyIn.Visible = True
        colQtyOut.Visible = True
        colQtyInStock.Visible = True
        colCP.Visible = True
        colSP.Visible = True
        colFiller.Visible = True
        colFiller.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colFiller.FillWeight = 100

        ' STYLE THE COLUMNS AND GRIDS
        With ffrmLots.gridLots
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
            .ColumnHeadersDefaultCellStyle = AlertStyle
            .RowHeadersVisible = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 20

            ' Clearing here matters because PopulateProduct calls this method on every reload,
            ' right after binding new data.
            .Columns.Clear()
            .Columns.Add(colIcon)
            .Columns.Add(colLotNo)
            .Columns.Add(colAttribute1)
            .Columns.Add(colAttribute4)
            .Columns.Add(colAttribute7)
            .Columns.Add(colQtyIn)
            .Columns.Add(colQtyOut)
            .Columns.Add(colQtyInStock)
            .Columns.Add(colCP)
            .Columns.Add(colSP)
            .Columns.Add(colFiller)

        End With

        ' HIDE ANY ATTRIBUTE COLUMN THAT HAS NO LABEL
        If Attribute_1_Label = "" Then ffrmLots.gridLots.Columns("colAttribute1").Visible = False
        If Attribute_4_Label = "" Then ffrmLots.gridLots.Columns("colAttribute4").Visible = False
        If Attribute_7_Label = "" Then ffrmLots.gridLots.Columns("colAttribute7").Visible = False

    End Sub

    ''' <summary>
    ''' Shows the attribute dialog for one lot, filled from its data row. On OK it writes the three
    ''' attributes back through WriteTraceableItem and then reloads the lots list.
    ''' </summary>
    Public Sub EditAttributes(ByVal inStock_Code As String, ByVal inLotNo As String, ByVal inRow As DataRow)

        Dim SQL As New ClassSQL
        Dim ok As Boolean

        Dim frmEditAttributes As New frmEditAttributes

        frmEditAttributes.lblLotNo.Text = inLotNo
        frmEditAttributes.lblLotNo_Header.Text = "Lot No:"

        ' Null database values become blank text for attribute 1, Nothing for attribute 4 and zero
        ' for attribute 7, so the dialog never receives DBNull.
        If Not IsDBNull(inRow.Item("Attribute_1")) Then
            frmEditAttributes.txtAttribute_1.Text = CStr(inRow.Item("Attribute_1"))
        Else
            frmEditAttributes.txtAttribute_1.Text = ""
        End If

        If Not IsDBNull(inRow.Item("Attribute_4")) Then
            frmEditAttributes.txtAttribute_4.Value = inRow.Item("Attribute_4")
        Else
            frmEditAttributes.txtAttribute_4.Value = Nothing
        End If

        If Not IsDBNull(inRow.Item("Attribute_7")) Then
            frmEditAttributes.txtAttribute_7.Value = inRow.Item("Attribute_7")
        Else
            frmEditAttributes.txtAttribute_7.Value = 0
        End If

        frmEditAttributes.ShowDialog()

        If frmEditAttributes.DialogResult = DialogResult.OK Then
            ' Attribute 4 is passed through CDate and attribute 7 through CDbl. The stock code and
            ' lot number identify which lot the UpdateTraceableItem action changes.
            ok = SQL.WriteTraceableItem(SQLAction.UpdateTraceableItem, inStock_Code, inLotNo, _
                                        Nothing, frmEditAttributes.txtAttribute_1.Text, CDate(frmEditAttributes.txtAttribute_4.Value), CDbl(frmEditAttributes.txtAttribute_7.Value), -1, False, 0, "")

            ' Reloading rebuilds dtLots and the grid columns so the edited values show, and it
            ' applies the in-stock filter again from the option's current state.
            PopulateProduct(inStock_Code)
        Else

        End If

        ' The dialog is disposed only after its values have been read, since a form shown with
        ' ShowDialog is not disposed when it closes.
        frmEditAttributes.Dispose()
        frmEditAttributes = Nothing
        SQL = Nothing

    End Sub

    ''' <summary>
    ''' Lets the user rename a lot through the shared ffrmEditSerial dialog in LOTNO mode. On OK,
    ''' the old and new lot numbers are both sent to the RenameLotNo action.
    ''' </summary>
    Public Sub EditLotNo(ByVal inStock_Code As String, ByVal inLotNo As String)

        Dim SQL As New ClassSQL
        Dim ok As Boolean

        ' A fresh dialog is stored in the shared ffrmEditSerial field on each call, and the field
        ' is set back to Nothing once the method finishes.
        ffrmEditSerial = New frmEditSerial
        ffrmEditSerial.mode = "LOTNO"

        ffrmEditSerial.Text = "Edit " & LOTS_LABEL
        ffrmEditSerial.lblHeader.Text = LOTS_LABEL

        ffrmEditSerial.txtSN.Text = inLotNo

        ffrmEditSerial.ShowDialog()

        If ffrmEditSerial.DialogResult = DialogResult.OK Then


            ' A blank entry sends nothing, so this method never renames a lot to an empty string.
            If Not ffrmEditSerial.txtSN.Text = "" Then
                ok = SQL.WriteTraceableItem(SQLAction.RenameLotNo, inStock_Code, inLotNo, ffrmEditSerial.txtSN.Text, "", Nothing, 0, -1, False, 0, "")
            End If

        Else

        End If

        ffrmEditSerial = Nothing
        SQL = Nothing

    End Sub

    ''' <summary>
    ''' Opens the new-lot dialog for the given stock code after resetting it. Only the stock code is
    ''' passed in, and the dialog's result is not checked here.
    ''' </summary>
    Public Sub NewLot(ByVal inStock_Code As String)

        Dim frmNewLot As New frmNewLot

        frmNewLot.Reset()
        frmNewLot.lblStockCode.Text = inStock_Code

        frmNewLot.ShowDialog()

        frmNewLot = Nothing

    End Sub

    ''' <summary>
    ''' Fills gridLotActivity with one lot's movements, oldest first by MovementDateTime and then by
    ''' Type, and makes the last row current.
    ''' </summary>
    Public Sub PopulateHistory(ByVal inStock_Code As String, ByVal inLotNo As String)
        ' READ THE LOT'S ACTIVITY TO SHOW ITS MOVEMENTS

        Dim SQL As New ClassSQL
        Dim dtActivity As DataTable

        dtActivity = SQL.Fetch(SQLFetchTable.TraceableItemMovements, inStock_Code, -1, "", -1, -1, "", inLotNo, "")
        ' A grid bound to a DataTable shows the table's DefaultView, so this sort sets the order
        ' on screen.
        dtActivity.DefaultView.Sort = "MovementDateTime, Type"
        ffrmLots.gridLotActivity.DataSource = dtActivity
        ffrmLots.lblActivityLotNo.Text = "Movements of Lot " & inLotNo

        ' Row index Count - 1 is the last row in sort order, which is the latest movement. With 6
        ' movements, for example, the date cell of row 5 becomes current and scrolls into view.
        ' The second test keeps that index within the rows the grid actually holds.
        If dtActivity.Rows.Count > 0 And dtActivity.Rows.Count <= ffrmLots.gridLotActivity.RowCount Then
            ffrmLots.gridLotActivity.CurrentCell = ffrmLots.gridLotActivity.Item("colDate", dtActivity.Rows.Count - 1)
        End If

        SQL = Nothing
        dtActivity = Nothing

    End Sub


End Class
