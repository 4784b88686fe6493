' Drives the serial-number screen: it builds the serial grid and its column menu, loads a
' product's serial rows and totals, and handles each right-click action on a serial row. Column
' widths and visibility are kept in Settings, one key per column, and PopulateColumnsContextMenu
' applies them each time it rebuilds the header menu. Picking a product goes through
' PromptForProduct or SelectProduct, which starts the shared background worker and asks the server
' for totals. The reply comes back through ProcessCompleted_GetSerialsTotals, and ShowSerials
' binds the loaded dtSerials to the grid. Row actions find their row through the grid's
' CurrencyManager and edit dtSerials in memory, calling ClassSage200SDK for renames and notes.
Imports Sage.Accounting.Stock
Imports Sage.Accounting.PurchaseOrderProcessing
Imports Sage.Accounting.Exceptions
Imports Sage.Accounting.CustomerOrderProcessing
Imports Sage.Accounting.Utilities
Imports Sage.Utilities

Public Partial Class ClassSerials

    ''' <summary>
    ''' Puts the serial screen back to an empty state with no product chosen. The search box,
    ''' labels, grid columns and header menu are all reset, and the scan mode becomes SearchSerials.
    ''' </summary>
    Public Sub Initalise()
        ffrmSerials.txtSearchSerialNumber.Text = ""
        ffrmSerials.txtSerialsSelectStockCode.Text = ""
        ffrmSerials.labSerial_Mode.Text = ""
        ffrmSerials.labSerialNumberNotFound.Visible = False

        ffrmSerials.labSerialsTotalQtyDiff.Text = ""
        ffrmSerials.labSerialsTotalQtySage.Text = ""
        ffrmSerials.labSerialsTotalQtyStock.Text = ""
        ' ResetGridSerials has to run first, because PopulateColumnsContextMenu builds its menu
        ' from the grid's columns and sets their stored widths. In the other order the menu would
        ' describe the old columns, which ResetGridSerials then clears.
        Call ResetGridSerials()
        Call PopulateColumnsContextMenu()

        ' Setting the mode to SerialMode.None means PlaceHolders_Add adds no rows until
        ' ShowSerials finds a scan mode for a newly chosen product.
        CurrentSerials_Stock_Code = ""
        CurrentSerials_SerialMode = SerialMode.None
        Module1.ScanMode = Declarations.ScanMode.SearchSerials

        ' Products are loaded only once and only when the shared worker is idle. RunWorkerAsync
        ' raises an exception if the worker is already running. dtProducts is later read by
        ' ShowSerials, Serials_PrintLabel and PromptForProduct.
        If IsNothing(dtProducts) = True And Not ffrmMain.BackgroundWorker1.IsBusy Then
            CurrentBackGroundTask = BackGroundTasks.GetProducts
            ffrmMain.BackgroundWorker1.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the serial grid's columns from scratch, with fixed header text, data bindings,
    ''' display order, widths, edit rights and a shared header context menu. The widths set here are
    ''' only starting values, because PopulateColumnsContextMenu replaces them with stored settings.
    ''' </summary>
    Public Sub ResetGridSerials()
        ' The header style uses the system highlight colours with a bold 10-point font. It is
        ' assigned to the grid's ColumnHeadersDefaultCellStyle further down.
        Dim dataGridViewCellStyle As New System.Windows.Forms.DataGridViewCellStyle
        dataGridViewCellStyle.BackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        ' There are twenty columns. filler has an empty header and no binding, so it gets no menu
        ' item and is never hidden through the header menu.
        Dim colID As New System.Windows.Forms.DataGridViewTextBoxColumn
        Dim colSN As New DataGridViewTextBoxColumn
        Dim colPOPAccountName As New System.Windows.Forms.DataGridViewTextBoxColumn
        Dim colPOP As New System.Windows.Forms.DataGridViewTextBoxColumn
        Dim colPOPAccountRef As New DataGridViewTextBoxColumn
        Dim colIn As New DataGridViewTextBoxColumn
        Dim colSOPAccountName As New System.Windows.Forms.DataGridViewTextBoxColumn
        Dim colSOP As New System.Windows.Forms.DataGridViewTextBoxColumn
        Dim colSOPAccountRef As New DataGridViewTextBoxColumn
        Dim colOut As New DataGridViewTextBoxColumn
        Dim colHold As New DataGridViewCheckBoxColumn
        Dim colNotes As New DataGridViewTextBoxColumn
        Dim colStockTakeDate As New DataGridViewTextBoxColumn
        Dim colLocationID As New DataGridViewTextBoxColumn
        Dim colAttrib1 As New DataGridViewTextBoxColumn
        Dim colAttrib4 As New DataGridViewTextBoxColumn
        Dim colAttrib7 As New DataGridViewTextBoxColumn
        Dim colReturnNo As New DataGridViewTextBoxColumn
        Dim colReturnDate As New DataGridViewTextBoxColumn
        Dim filler As New System.Windows.Forms.DataGridViewTextBoxColumn
        
        colID.Name = "colID"
        colSN.Name = "colSN"
        colPOPAccountName.Name = "colPOPAccountName"
        colPOP.Name = "colPOP"
        colPOPAccountRef.Name = "colPOPAccountRef"
        colIn.Name = "colIn"
        colSOPAccountName.Name = "colSOPAccountName"
        colSOP.Name = "colSOP"
        colSOPAccountRef.Name = "colSOPAccountRef"
        colOut.Name = "colOut"
        colHold.Name = "colHold"
        colNotes.Name = "colNotes"
        colStockTakeDate.Name = "colStockTakeDate"
        colLocationID.Name = "colLocationID"
        colAttrib1.Name = "colAttrib1"
        colAttrib4.Name = "colAttrib4"
        colAttrib7.Name = "colAttrib7"
        colReturnNo.Name = "colReturnNo"
        colReturnDate.Name = "colReturnDate"
        filler.Name = "filler"

        ' The three attribute headers come from the configurable Attribute_n_Label values. If a
        ' label is empty, PopulateColumnsContextMenu skips that column, so it has no menu entry
        ' and keeps the width set below.
        colID.HeaderText = "ID"
        colSN.HeaderText = "S/N"
        colPOPAccountName.HeaderText = "Supplier"
        colPOP.HeaderText = "POP Ref"
        colPOPAccountRef.HeaderText = "A/C"
        colIn.HeaderText = "Date In"
        colSOPAccountName.HeaderText = "Customer"
        colSOP.HeaderText = "SOP Ref"
        colSOPAccountRef.HeaderText = "A/C"
        colOut.HeaderText = "Date Out"
        colHold.HeaderText = "Hold"
        colNotes.HeaderText = "Notes"
        colStockTakeDate.HeaderText = "Stock Take"
        colLocationID.HeaderText = "Location"
        colAttrib1.HeaderText = Attribute_1_Label
        colAttrib4.HeaderText = Attribute_4_Label
        colAttrib7.HeaderText = Attribute_7_Label
        colReturnNo.HeaderText = "Returns No."
        colReturnDate.HeaderText = "Return Date"
        filler.HeaderText = ""

        ' Each DataPropertyName must match a column name in dtSerials, because AutoGenerateColumns
        ' is off. Hold and Stock Take have an empty DataPropertyName, so those cells are not bound
        ' to any table column.
        colID.DataPropertyName = "TraceableItemID"
        colSN.DataPropertyName = "Serial_Number"
        colPOPAccountName.DataPropertyName = "SupplierName"
        colPOP.DataPropertyName = "PurchaseOrderNo"
        colPOPAccountRef.DataPropertyName = "SupplierRef"
        colIn.DataPropertyName = "ReceiptDate"
        colSOPAccountName.DataPropertyName = "CustomerAccountName"
        colSOP.DataPropertyName = "SOP_Number"
        colSOPAccountRef.DataPropertyName = "CustomerAccountNumber"
        colOut.DataPropertyName = "Out_DateTime"
        colHold.DataPropertyName = ""
        colNotes.DataPropertyName = "Notes"
        colStockTakeDate.DataPropertyName = ""
        colLocationID.DataPropertyName = "BinName"
        colAttrib1.DataPropertyName = "Attribute_1"
        colAttrib4.DataPropertyName = "Attribute_4"
        colAttrib7.DataPropertyName = "Attribute_7"
        colReturnNo.DataPropertyName = "SOP_Return_Number"
        colReturnDate.DataPropertyName = "Return_Date"

        ' DisplayIndex sets only where a column appears on screen. Returns No. and Return Date are
        ' shown after Date Out, but the Add order below still places them near the end of the
        ' Columns collection.
        colID.DisplayIndex = 1
        colSN.DisplayIndex = 2
        colPOPAccountName.DisplayIndex = 3
        colPOP.DisplayIndex = 4
        colPOPAccountRef.DisplayIndex = 5
        colIn.DisplayIndex = 6
        colSOPAccountName.DisplayIndex = 7
        colSOP.DisplayIndex = 8
        colSOPAccountRef.DisplayIndex = 9
        colOut.DisplayIndex = 10
        colReturnNo.DisplayIndex = 11
        colReturnDate.DisplayIndex = 12
        colHold.DisplayIndex = 13
        colNotes.DisplayIndex = 14
        colStockTakeDate.DisplayIndex = 15
        colLocationID.DisplayIndex = 16
        colAttrib1.DisplayIndex = 17
        colAttrib4.DisplayIndex = 18
        colAttrib7.DisplayIndex = 19
        filler.DisplayIndex = 20

        colID.Width = 45
        colSN.Width = 70
        colPOPAccountName.Width = 60
        colPOP.Width = 60
        colPOPAccountRef.Width = 60
        colIn.Width = 60
        colSOPAccountName.Width = 60
        colSOP.Width = 60
        colSOPAccountRef.Width = 60
        colOut.Width = 60
        colHold.Width = 60
        colNotes.Width = 60
        colStockTakeDate.Width = 90
        colLocationID.Width = 60
        colAttrib1.Width = 60
        colAttrib4.Width = 60
        colAttrib7.Width = 60
        colReturnNo.Width = 60
        colReturnDate.Width = 60

        ' Only S/N, Hold and Notes accept typing in the grid. Every other value changes only
        ' through the context-menu dialogs.
        colID.ReadOnly = True
        colSN.ReadOnly = False
        colPOPAccountName.ReadOnly = True
        colPOP.ReadOnly = True
        colPOPAccountRef.ReadOnly = True
        colIn.ReadOnly = True
        colSOPAccountName.ReadOnly = True
        colSOP.ReadOnly = True
        colSOPAccountRef.ReadOnly = True
        colOut.ReadOnly = True
        colHold.ReadOnly = False
        colNotes.ReadOnly = False
        colStockTakeDate.ReadOnly = True
        colLocationID.ReadOnly = True
        colAttrib1.ReadOnly = True
        colAttrib4.ReadOnly = True
        colAttrib7.ReadOnly = True
        colReturnNo.ReadOnly = True
        colReturnDate.ReadOnly = True
        filler.ReadOnly = True

        colID.Visible = True
        colSN.Visible = True
        colPOPAccountName.Visible = True
        colPOP.Visible = True
        colPOPAccountRef.Visible = True
        colIn.Visible = True
        colSOPAccountName.Visible = True
        colSOP.Visible = True
        colSOPAccountRef.Visible = True
        colOut.Visible = True
        colHold.Visible = True
        colNotes.Visible = True
        colStockTakeDate.Visible = True
        colLocationID.Visible = True
        colAttrib1.Visible = True
        colAttrib4.Visible = True
        colAttrib7.Visible = True
        colReturnNo.Visible = True
        colReturnDate.Visible = True
        filler.Visible = True

        ' Only the Stock Take and Return Date cells get a day/month/year format. The other date
        ' columns display using the bound value's default formatting.
        colStockTakeDate.DefaultCellStyle.Format = "dd/MM/yyyy"
        colReturnDate.DefaultCellStyle.Format = "dd/MM/yyyy"

        ' The Hold checkbox stores "Y" when ticked and "N" when clear, with no third state.
        colHold.TrueValue = "Y"
        colHold.FalseValue = "N"
        colHold.ThreeState = False

        ' Every column header, filler included, opens the same column menu.
        ' PopulateColumnsContextMenu fills that menu.
        colID.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colSN.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colPOPAccountName.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colPOP.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colPOPAccountRef.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colIn.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colSOPAccountName.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colSOP.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colSOPAccountRef.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colOut.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colHold.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colNotes.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colStockTakeDate.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colLocationID.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colAttrib1.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colAttrib4.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colAttrib7.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colReturnNo.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        colReturnDate.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu
        filler.HeaderCell.ContextMenuStrip = ffrmSerials.gridSerialsHeadersContextMenu


        With ffrmSerials.gridSerials
            .AllowDrop = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .BackColor = System.Drawing.Color.White
            .BackgroundColor = System.Drawing.Color.White
            .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            .CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
            ' With auto-generation off, the grid shows only the columns added below, however many
            ' columns dtSerials carries.
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .EditMode = DataGridViewEditMode.EditOnEnter
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = dataGridViewCellStyle
            .RowHeadersVisible = False
            .MultiSelect = True
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            ' Mono draws no text in a cell whose line does not fit the cell less 4 px, so under Mono
            ' the rows are a pixel taller for the S/N column's larger fonts.
            .RowTemplate.Height = If(RUNNINGUNDERMONO, 21, 20)

            ' Clearing first lets Initalise call this method again without doubling the columns.
            .Columns.Clear()

            ' The Add order fixes each column's Index, so colSN has index 1. Serials_EditSN,
            ' Serials_EditNote and Serials_EditLocation use column index 1 to mean the S/N column.
            ' Inserting a column before colSN would break those callers.
            .Columns.Add(colID)
            .Columns.Add(colSN)
            .Columns.Add(colPOPAccountName)
            .Columns.Add(colPOP)
            .Columns.Add(colPOPAccountRef)
            .Columns.Add(colIn)
            .Columns.Add(colSOPAccountName)
            .Columns.Add(colSOP)
            .Columns.Add(colSOPAccountRef)
            .Columns.Add(colOut)
            .Columns.Add(colHold)
            .Columns.Add(colNotes)
            .Columns.Add(colStockTakeDate)
            .Columns.Add(colLocationID)
            .Columns.Add(colAttrib1)
            .Columns.Add(colAttrib4)
            .Columns.Add(colAttrib7)
            .Columns.Add(colReturnNo)
            .Columns.Add(colReturnDate)
            .Columns.Add(filler)

        End With
    End Sub

    ''' <summary>
    ''' Writes each GridSerials_ width setting back to its default value. It then rebuilds the
    ''' header menu, which reapplies those widths and show/hide states to the grid.
    ''' </summary>
    Public Sub Restore_GridSerials_ColumnDefaults()
        'Restore settings in registy
        Settings.SetValue("GridSerials_ID", Settings.GetDefaultValue("GridSerials_ID"))
        Settings.SetValue("GridSerials_Serial_Number", Settings.GetDefaultValue("GridSerials_Serial_Number"))
        Settings.SetValue("GridSerials_Supplier", Settings.GetDefaultValue("GridSerials_Supplier"))
        Settings.SetValue("GridSerials_POP_Ref", Settings.GetDefaultValue("GridSerials_POP_Ref"))
        Settings.SetValue("GridSerials_POP_Acnt", Settings.GetDefaultValue("GridSerials_POP_Acnt"))
        Settings.SetValue("GridSerials_Date_In", Settings.GetDefaultValue("GridSerials_Date_In"))
        Settings.SetValue("GridSerials_Customer", Settings.GetDefaultValue("GridSerials_Customer"))
        Settings.SetValue("GridSerials_SOP_Ref", Settings.GetDefaultValue("GridSerials_SOP_Ref"))
        Settings.SetValue("GridSerials_SOP_Acnt", Settings.GetDefaultValue("GridSerials_SOP_Acnt"))
        Settings.SetValue("GridSerials_Date_Out", Settings.GetDefaultValue("GridSerials_Date_Out"))
        Settings.SetValue("GridSerials_Hold", Settings.GetDefaultValue("GridSerials_Hold"))
        Settings.SetValue("GridSerials_Notes", Settings.GetDefaultValue("GridSerials_Notes"))
        Settings.SetValue("GridSerials_Stock_Take_Date", Settings.GetDefaultValue("GridSerials_Stock_Take_Date"))
        Settings.SetValue("GridSerials_Lot_No", Settings.GetDefaultValue("GridSerials_Lot_No"))
        Settings.SetValue("GridSerials_Location", Settings.GetDefaultValue("GridSerials_Location"))
        Settings.SetValue("GridSerials_Attribute_1", Settings.GetDefaultValue("GridSerials_Attribute_1"))
        Settings.SetValue("GridSerials_Attribute_4", Settings.GetDefaultValue("GridSerials_Attribute_4"))
        Settings.SetValue("GridSerials_Attribute_7", Settings.GetDefaultValue("GridSerials_Attribute_7"))

        'Generate columns context menu
        Call PopulateColumnsContextMenu()
    End Sub

    ''' <summary>
    ''' Rebuilds the header menu with one tickable item for each column that has a header. From the
    ''' stored setting, each item sets its column's width and whether the column is shown. All
    ''' items, plus a trailing "Use Defaults" item, send clicks to Column_AddOrRemove.
    ''' </summary>
    Public Sub PopulateColumnsContextMenu()
        'Add all grid columns to a context menu
        Dim objColumn As DataGridViewColumn
        Dim objMenuItem As ToolStripMenuItem
        Dim strSettingsname As String
        ' The old items are cleared first, so each rebuild replaces the menu instead of adding to
        ' it.
        ffrmSerials.gridSerialsHeadersContextMenu.Items.Clear()
        For Each objColumn In ffrmSerials.gridSerials.Columns
            ' Columns with an empty header are left out of the menu and keep their current width.
            ' This covers the filler column and any attribute column with a blank label.
            If objColumn.HeaderText <> "" Then
                ' The settings key is built from the header text. "S/N" is a special case mapped
                ' to GridSerials_Serial_Number. Otherwise spaces become underscores, so "Date In"
                ' reads GridSerials_Date_In and "Stock Take" reads GridSerials_Stock_Take.
                If objColumn.HeaderText = "S/N" Then
                    strSettingsname = "GridSerials_Serial_Number"
                Else
                    strSettingsname = "GridSerials_" & objColumn.HeaderText.Replace(" ", "_")
                End If
                objMenuItem = New ToolStripMenuItem
                objMenuItem.Text = objColumn.HeaderText
                ' The item carries the column's Name, for example colNotes, so Column_AddOrRemove
                ' can find its column again.
                objMenuItem.Name = objColumn.Name
                objMenuItem.Checked = True
                objMenuItem.CheckOnClick = True
                ' A stored width of 5 or less means the column is hidden. Any larger width shows
                ' the column and ticks its menu item. Mono refuses a width under the minimum of 5.
                objColumn.Width = Math.Max(Settings.GetInt(strSettingsname), 5) 'attempt to check if user width setting exists, if so return it, if not return false
                ' A stored 0 becomes Max(0, 5) = 5, so the column is hidden and its item unticked.
                ' A stored 90 is above 5, so the column is shown at 90 and its item ticked.
                If objColumn.Width > 5 Then objMenuItem.Checked = True : objColumn.Visible = True Else objMenuItem.Checked = False : objColumn.Visible = False
                ffrmSerials.gridSerialsHeadersContextMenu.Items.Add(objMenuItem)
                AddHandler objMenuItem.Click, AddressOf Column_AddOrRemove
            End If
        Next

        'Add separator and standard menu options
        objMenuItem = New ToolStripMenuItem("-")
        ' This "-" item has no click handler, so clicking it does nothing.
        ffrmSerials.gridSerialsHeadersContextMenu.Items.Add(objMenuItem)
        ' "Use Defaults" shares the column handler, and Column_AddOrRemove tells it apart by its
        ' Text.
        objMenuItem = New ToolStripMenuItem("Use Defaults", Nothing, AddressOf Column_AddOrRemove)
        ffrmSerials.gridSerialsHeadersContextMenu.Items.Add(objMenuItem)
    End Sub

    ''' <summary>
    ''' Handles a click on a header-menu item. "Use Defaults" restores every column, and the "Serial
    ''' Number" text is left alone. Any other item shows or hides its column and saves the chosen
    ''' width under a key built from the header text, with spaces made underscores.
    ''' </summary>
    Public Sub Column_AddOrRemove(sender As Object, e As EventArgs)
        'User has selected to add or remove a column
        Dim objMenuItem As ToolStripMenuItem
        objMenuItem = CType(sender, ToolStripMenuItem)
        If objMenuItem.Text = "Use Defaults" Then
            Restore_GridSerials_ColumnDefaults()
        ElseIf objMenuItem.Text <> "Serial Number" Then
            ' A ticked item shows its column and an unticked one hides it.
            If objMenuItem.Checked = True Then
                ' The shown width starts from the column's default setting, raised to at least 5.
                ' For example, a default of 70 gives 70, and a default of 0 gives 5, which the
                ' next check then replaces.
                ffrmSerials.gridSerials.Columns.Item(objMenuItem.Name).Width = Math.Max(CType(Settings.GetDefaultValue("GridSerials_" & ffrmSerials.gridSerials.Columns.Item(objMenuItem.Name).HeaderText.Replace(" ", "_")), Integer), 5)
                ffrmSerials.gridSerials.Columns.Item(objMenuItem.Name).Visible = True
                ' A width of 5 or less would be read back as hidden, so a column the user has just
                ' shown gets 120 instead. For example, default 0 becomes 5 and then 120.
                If ffrmSerials.gridSerials.Columns.Item(objMenuItem.Name).Width <= 5 Then ffrmSerials.gridSerials.Columns.Item(objMenuItem.Name).Width = 120
                ' Saving the visible width means the next PopulateColumnsContextMenu shows the
                ' column again at this size.
                Settings.SetValue("GridSerials_" & ffrmSerials.gridSerials.Columns.Item(objMenuItem.Name).HeaderText.Replace(" ", "_"), ffrmSerials.gridSerials.Columns.Item(objMenuItem.Name).Width)
            Else
                ' A hidden column is stored with width 0 (shown at the minimum of 5), which
                ' PopulateColumnsContextMenu reads back as hidden.
                ffrmSerials.gridSerials.Columns.Item(objMenuItem.Name).Width = 5
                ffrmSerials.gridSerials.Columns.Item(objMenuItem.Name).Visible = False
                Settings.SetValue("GridSerials_" & ffrmSerials.gridSerials.Columns.Item(objMenuItem.Name).HeaderText.Replace(" ", "_"), 0)
            End If
        Else
            'do nothing - serial numbers must always be visibile
        End If
    End Sub

    ''' <summary>
    ''' Asks the Core Server for the product's Sage and serial totals; the GETSERIALSTOTALS reply
    ''' reaches ProcessCompleted_GetSerialsTotals.
    ''' </summary>
    Public Sub Get_SerialTotals(ByVal inStockCode As String)
        ' The request body is a single element, such as <GETSERIALSTOTALS stock_code="..."/>.
        ' XAttribute escapes any quotes or ampersands in the stock code.
        ffrmMain.TCPSendRequest("GETSERIALSTOTALS", New XElement("GETSERIALSTOTALS", New XAttribute("stock_code", inStockCode)).ToString)
    End Sub

    ''' <summary>
    ''' Fills the totals labels from the server's reply for the selected product. Stock items with
    ''' item_type "0" get the Sage quantity, the serial count and their difference. Other items get
    ''' only the serial count. The comparison labels appear only when the reply's serial_scanmode is
    ''' "IN + OUT".
    ''' </summary>
    Public Sub ProcessCompleted_GetSerialsTotals(ByVal inXMLResponse As String)
        Dim objDoc As New Xml.XmlDocument
        Dim objRoot As Xml.XmlNode
        Dim strStockCode As String

        ' Every comparison label and header is hidden and the warning icon blanked before parsing.
        ' A reply that is Nothing, or that lacks item_type, therefore leaves only the serial-count
        ' label as it was.
        ffrmSerials.labSerialsTotalQtySage.Visible = False
        ffrmSerials.labSerialsTotalQtySage_Header.Visible = False
        ffrmSerials.labSerialsTotalQtyDiff.Visible = False
        ffrmSerials.labSerialsTotalQtyStock_Header.Visible = False
        ffrmSerials.labSerialsTotalQtyDiff_Header.Visible = False
        ffrmSerials.pictureSerialsTotalQtyDiff.Image = My.Resources.blank16_trans
        ' The header is reset to the general wording, and the "IN + OUT" branches below replace it
        ' with "Serial Numbers in Stock:".
        ffrmSerials.labSerialsTotalQtyStock_Header.Text = "Total Serial Numbers:"

        If IsNothing(inXMLResponse) = False Then
            ' With no resolver, LoadXml does not fetch any external DTD or entity that the reply
            ' refers to.
            objDoc.XmlResolver = Nothing
            objDoc.LoadXml(inXMLResponse)
            ' The first node of the reply is taken as the element holding all the attributes the
            ' method reads.
            objRoot = objDoc.FirstChild

            If IsNothing(objRoot.Attributes("item_type")) = False Then

                If objRoot.Attributes("item_type").Value = "0" Then

                    If IsNothing(objRoot.Attributes("stock_code")) = False Then strStockCode = objRoot.Attributes("stock_code").Value.ToString
                    ' A missing attribute leaves its label's earlier text in place. Initalise
                    ' clears these labels, so values from a previous product can remain until a
                    ' reply sets them again.
                    If IsNothing(objRoot.Attributes("qty_in_stock_sage")) = False Then ffrmSerials.labSerialsTotalQtySage.Text = objRoot.Attributes("qty_in_stock_sage").Value.ToString
                    If IsNothing(objRoot.Attributes("qty_in_stock_serials")) = False Then ffrmSerials.labSerialsTotalQtyStock.Text = objRoot.Attributes("qty_in_stock_serials").Value.ToString

                    If IsNothing(objRoot.Attributes("qty_in_stock_sage")) = False And IsNothing(objRoot.Attributes("qty_in_stock_serials")) = False Then
                        ' The difference is serials minus Sage. For example, 12 serials against a
                        ' Sage quantity of 10 shows "2", and 9 against 10 shows "-1". A value that
                        ' cannot be converted to Double raises an exception here.
                        ffrmSerials.labSerialsTotalQtyDiff.Text = CType(CType(objRoot.Attributes("qty_in_stock_serials").Value, Double) - CType(objRoot.Attributes("qty_in_stock_sage").Value, Double), String)
                    End If

                    If IsNothing(objRoot.Attributes("serial_scanmode")) = False Then
                        If objRoot.Attributes("serial_scanmode").Value = "IN + OUT" Then
                            ffrmSerials.labSerialsTotalQtySage.Visible = True
                            ffrmSerials.labSerialsTotalQtySage_Header.Visible = True
                            ffrmSerials.labSerialsTotalQtyStock_Header.Text = "Serial Numbers in Stock:"
                            ffrmSerials.labSerialsTotalQtyStock_Header.Visible = True
                            ffrmSerials.labSerialsTotalQtyDiff.Visible = True
                            ffrmSerials.labSerialsTotalQtyDiff_Header.Visible = True
                            ' Val reads the shown difference back as a number, so any non-zero
                            ' result, such as "2" or "-1", swaps in the exclamation icon.
                            If Val(ffrmSerials.labSerialsTotalQtyDiff.Text) <> 0 Then ffrmSerials.pictureSerialsTotalQtyDiff.Image = My.Resources.image_exclamation
                        End If
                    End If

                Else

                    ' For an item_type other than "0", only the serial count is shown. Its header
                    ' is made visible only for "IN + OUT" products.
                    If IsNothing(objRoot.Attributes("stock_code")) = False Then strStockCode = objRoot.Attributes("stock_code").Value.ToString
                    If IsNothing(objRoot.Attributes("qty_in_stock_serials")) = False Then ffrmSerials.labSerialsTotalQtyStock.Text = objRoot.Attributes("qty_in_stock_serials").Value.ToString

                    If IsNothing(objRoot.Attributes("serial_scanmode")) = False Then
                        If objRoot.Attributes("serial_scanmode").Value = "IN + OUT" Then
                            ffrmSerials.labSerialsTotalQtyStock_Header.Visible = True
                            ffrmSerials.labSerialsTotalQtyStock_Header.Text = "Serial Numbers in Stock:"
                        End If
                    End If
                End If
            End If
        End If
        objDoc = Nothing
    End Sub

    ''' <summary>
    ''' Binds the loaded dtSerials to the grid, then looks up the current product in dtProducts. It
    ''' shows the product's serial scan mode and stores the matching SerialMode. A product that is
    ''' not found, or has no scan mode, leaves the label blank and CurrentSerials_SerialMode
    ''' unchanged.
    ''' </summary>
    Public Sub ShowSerials()
        Dim dvStockCodeItemSearch As New DataView
        Dim objSQL As New ClassSQL

        ffrmSerials.labSerialNumberNotFound.Visible = False
        ffrmSerials.labSerial_Mode.Text = ""

        'Set datatable to Datagridview
        ffrmSerials.gridSerials.DataSource = dtSerials
        ' From here on, the grid shows dtSerials in its DefaultView order. Grid row i is
        ' DefaultView row i, which the search and placeholder methods rely on.
        ffrmSerials.gridSerials.Refresh()
        ffrmSerials.gridSerials.Focus()

        'Lookup up stock code in products datatable and get serial_scanmode
        dvStockCodeItemSearch = New DataView(dtProducts)
        dvStockCodeItemSearch.Sort = "Stock_Code"
        ' Find searches the Stock_Code sort key and returns -1 when the code is absent, so both
        ' later steps are skipped.
        Dim iRow As Integer = dvStockCodeItemSearch.Find(CurrentSerials_Stock_Code)
        If iRow > -1 Then
            If IsDBNull(dvStockCodeItemSearch.Item(iRow)("Serial_ScanMode")) = False Then
                ffrmSerials.labSerial_Mode.Text = dvStockCodeItemSearch.Item(iRow)("Serial_ScanMode")
                ' Each known text maps to a SerialMode, and any other text maps to None. Under
                ' None, PlaceHolders_Add adds no rows and ValidateSerialNumber returns False.
                Select Case dvStockCodeItemSearch.Item(iRow)("Serial_ScanMode")
                    Case "IN + OUT"
                        CurrentSerials_SerialMode = SerialMode.InAndOut
                    Case "IN ONLY"
                        CurrentSerials_SerialMode = SerialMode.InOnly
                    Case "OUT ONLY"
                        CurrentSerials_SerialMode = SerialMode.OutOnly
                    Case Else
                        CurrentSerials_SerialMode = SerialMode.None
                End Select
            End If
        End If

        'Clean up
        objSQL = Nothing
    End Sub 'Updates background grid and toolstrip status information

    ''' <summary>
    ''' Builds a new grid context menu for the row being right-clicked. In-stock rows get Book Out
    ''' and Edit Location, and other rows get Return to In-Stock. Both kinds share edit, delete,
    ''' print, attribute and note actions, plus Edit Lot No after the separator.
    ''' </summary>
    Public Sub PopulateContextMenu(ByVal IsInStock As Boolean)
        Dim objContextMenu As New ContextMenuStrip

        If IsInStock = True Then
            objContextMenu.Items.Add("&Edit Serial Number", My.Resources.EditTableHS, AddressOf Serials_EditSN)
            objContextMenu.Items.Add("&Book Out", Nothing, AddressOf Serials_BookOut)
            objContextMenu.Items.Add("&Delete Serial Number", My.Resources.DeleteHS, AddressOf Serials_DeleteSN)
            objContextMenu.Items.Add("&Print Serial Number Label", My.Resources.PrintHS, AddressOf Serials_PrintLabel)
            objContextMenu.Items.Add("Edit &Attributes", Nothing, AddressOf Serials_EditAttributes)
            objContextMenu.Items.Add("Edit &Notes", Nothing, AddressOf Serials_EditNote)
            objContextMenu.Items.Add("Edit &Location", Nothing, AddressOf Serials_EditLocation)
        Else
            objContextMenu.Items.Add("&Edit Serial Number", My.Resources.EditTableHS, AddressOf Serials_EditSN)
            objContextMenu.Items.Add("&Return to In-Stock", Nothing, AddressOf Serials_ReturnInStock)
            objContextMenu.Items.Add("&Delete Serial Number", My.Resources.DeleteHS, AddressOf Serials_DeleteSN)
            objContextMenu.Items.Add("&Print Serial Number Label", My.Resources.PrintHS, AddressOf Serials_PrintLabel)
            objContextMenu.Items.Add("Edit &Attributes", Nothing, AddressOf Serials_EditAttributes)
            objContextMenu.Items.Add("Edit &Notes", Nothing, AddressOf Serials_EditNote)
        End If

        'Additional items
        objContextMenu.Items.Add("-")
        ' Edit Lot No is added for both kinds of row.
        objContextMenu.Items.Add("Edit &Lot No", Nothing, AddressOf Serials_EditLotNo)

        ' Assigning the menu replaces whatever menu the grid had before, so the actions offered
        ' always match the last call.
        ffrmSerials.gridSerials.ContextMenuStrip = objContextMenu

        'Clean up
        objContextMenu = Nothing
    End Sub 'Generates the context menus to display on the grid

    ''' <summary>
    ''' Opens the print dialog for the current row's serial number. It picks the label template from
    ''' the product's Serial_Label and the global default: a null Serial_Label falls back to the
    ''' default label unless that default is "[NONE]", and a product label of "[NONE]" means no
    ''' template.
    ''' </summary>
    Public Sub Serials_PrintLabel(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The grid is bound to dtSerials, so this CurrencyManager's List is the table's
        ' DefaultView, and Position is the current grid row's index in that view. The other row
        ' actions use the same pattern.
        Dim CurrencyManager1 As CurrencyManager = CType(ffrmMain.BindingContext(ffrmSerials.gridSerials.DataSource, ffrmSerials.gridSerials.DataMember), CurrencyManager)
        Dim dvGridView As DataView = CType(CurrencyManager1.List, DataView)
        Dim objFrmPrintLine As frmPrintLabel
        Dim dvCheck As New DataView
        Dim iRow As Integer

        'Print serial number label
        If CurrencyManager1.Position > -1 Then
            ' A Position of -1 means there is no current row, and then nothing is printed.
            objFrmPrintLine = New frmPrintLabel
            objFrmPrintLine.Initalise()
            objFrmPrintLine.txtSerialNumber.Text = dvGridView(CurrencyManager1.Position)("Serial_Number")
            objFrmPrintLine.ThisSN = dvGridView(CurrencyManager1.Position)("Serial_Number")
            objFrmPrintLine.optSNLabel.Enabled = True
            objFrmPrintLine.optSNLabel.Checked = True
            objFrmPrintLine.Text = "Print S/N label for " & CurrentSerials_Stock_Code

            dvCheck = New DataView
            dvCheck.Table = dtProducts
            dvCheck.Sort = "Stock_Code"
            ' The product is found again in a view sorted by Stock_Code, so its Serial_Label
            ' setting can choose the template.
            iRow = dvCheck.Find(CurrentSerials_Stock_Code)
            If IsDBNull(dvCheck(iRow)("Serial_Label")) = True Then
                If DEFAULT_SERIAL_LABEL <> "[NONE]" Then
                    objFrmPrintLine.Serial_Label_Template = "[USE DEFAULT LABEL]"
                Else
                    objFrmPrintLine.Serial_Label_Template = ""
                End If
            Else
                If dvCheck(iRow)("Serial_Label") = "[NONE]" Then objFrmPrintLine.Serial_Label_Template = "" Else objFrmPrintLine.Serial_Label_Template = dvCheck(iRow)("Serial_Label")
            End If
            objFrmPrintLine.ThisStockCode = CurrentSerials_Stock_Code
            objFrmPrintLine.SetSerialLabel()
            objFrmPrintLine.ShowDialog()
            objFrmPrintLine = Nothing
        Else
            'no row selected
        End If
    End Sub

    ''' <summary>
    ''' Marks the current row as back in stock after the user confirms an almost empty correction
    ''' dialog. It clears the sales-order reference, customer fields and out date, and sets In_Stock
    ''' to 1. Only the in-memory row is changed in this method.
    ''' </summary>
    Public Sub Serials_ReturnInStock(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CurrencyManager1 As CurrencyManager = CType(ffrmMain.BindingContext(ffrmSerials.gridSerials.DataSource, ffrmSerials.gridSerials.DataMember), CurrencyManager)
        Dim dvGridView As DataView = CType(CurrencyManager1.List, DataView)
        Dim objSQL As New ClassSQL

        If CurrencyManager1.Position > -1 Then
            Dim objFrmSerialCorrection As New frmSerialCorrection

            objFrmSerialCorrection.lblSerialNumber.Text = dvGridView(CurrencyManager1.Position)("Serial_Number")
            objFrmSerialCorrection.Text = "Return to In-Stock"
            ' The lot, reference and location inputs are hidden, so the dialog works only as a
            ' confirmation for this serial.
            objFrmSerialCorrection.CombotNo.Visible = False
            objFrmSerialCorrection.lblLotNo_Header.Visible = False
            objFrmSerialCorrection.lblRef_Header.Visible = False
            objFrmSerialCorrection.txtRef.Text = ""
            objFrmSerialCorrection.lblLocation_Header.Visible = False
            objFrmSerialCorrection.txtLocation.Visible = False
            objFrmSerialCorrection.txtRef.Visible = False

            objFrmSerialCorrection.ShowDialog()

            If objFrmSerialCorrection.DialogResult = DialogResult.OK Then
                dvGridView(CurrencyManager1.Position)("SOP_Number") = System.DBNull.Value
                dvGridView(CurrencyManager1.Position)("CustomerAccountNumber") = System.DBNull.Value
                dvGridView(CurrencyManager1.Position)("CustomerAccountName") = System.DBNull.Value
                dvGridView(CurrencyManager1.Position)("Out_DateTime") = System.DBNull.Value
                dvGridView(CurrencyManager1.Position)("In_Stock") = 1
                ' AcceptChanges commits the edit in the table, so the row carries no pending
                ' change afterwards. InvalidateRow then makes the grid repaint that row with the
                ' new values.
                dvGridView(CurrencyManager1.Position).Row.AcceptChanges()
                ffrmSerials.gridSerials.InvalidateRow(CurrencyManager1.Position)
            Else
                'user has clicked cancel
            End If
            objFrmSerialCorrection = Nothing
        End If
        objSQL = Nothing
    End Sub

    ''' <summary>
    ''' Lets the user pick a lot number for the current row from the lot numbers already recorded
    ''' for this product. The choice is written to the row's LotNo column in memory.
    ''' </summary>
    Public Sub Serials_EditLotNo(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CurrencyManager1 As CurrencyManager = CType(ffrmMain.BindingContext(ffrmSerials.gridSerials.DataSource, ffrmSerials.gridSerials.DataMember), CurrencyManager)
        Dim dvGridView As DataView = CType(CurrencyManager1.List, DataView)
        Dim objSQL As New ClassSQL

        If CurrencyManager1.Position > -1 Then
            Dim objFrmSerialCorrection As New frmSerialCorrection
            Dim dtTraceableItems As DataTable
            Dim drTraceableItem As DataRow

            objFrmSerialCorrection.lblSerialNumber.Text = dvGridView(CurrencyManager1.Position)("Serial_Number")
            objFrmSerialCorrection.Text = "Edit Lot No"
            objFrmSerialCorrection.CombotNo.Visible = True
            objFrmSerialCorrection.lblRef_Header.Visible = False
            objFrmSerialCorrection.txtRef.Visible = False
            objFrmSerialCorrection.lblLocation_Header.Visible = False
            objFrmSerialCorrection.txtLocation.Visible = False

            ' Single quotes in the stock code are doubled so the code stays inside the SQL string
            ' literal. For example, O'BRIEN becomes O''BRIEN. The lots come back sorted by LotNo
            ' for the combo box.
            dtTraceableItems = objSQL.GetSQLTable_DataTable("SELECT LotNo FROM TraceableItem WHERE Stock_Code = '" & CurrentSerials_Stock_Code.Replace("'", "''") & "' ORDER BY LotNo", CommandType.Text)
            If IsNothing(dtTraceableItems) = False Then
                For Each drTraceableItem In dtTraceableItems.Rows
                    objFrmSerialCorrection.CombotNo.Items.Add(drTraceableItem("LotNo"))
                Next
            End If

            objFrmSerialCorrection.ShowDialog()

            If objFrmSerialCorrection.DialogResult = DialogResult.OK Then
                dvGridView(CurrencyManager1.Position)("LotNo") = objFrmSerialCorrection.CombotNo.Text
                dvGridView(CurrencyManager1.Position).Row.AcceptChanges()
                ffrmSerials.gridSerials.InvalidateRow(CurrencyManager1.Position)
            Else
                'user has clicked cancel
            End If
            objFrmSerialCorrection = Nothing
        End If
        objSQL = Nothing
    End Sub

    ''' <summary>
    ''' Books the current serial out by hand, taking a reference from the dialog. Rows with a
    ''' HoldDontDespatch value are left untouched, and only rows where it is null can be booked out.
    ''' </summary>
    Public Sub Serials_BookOut(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CurrencyManager1 As CurrencyManager = CType(ffrmMain.BindingContext(ffrmSerials.gridSerials.DataSource, ffrmSerials.gridSerials.DataMember), CurrencyManager)
        Dim dvGridView As DataView = CType(CurrencyManager1.List, DataView)

        If CurrencyManager1.Position > -1 Then
            If IsDBNull(dvGridView(CurrencyManager1.Position)("HoldDontDespatch")) = True Then
                Dim objFrmSerialCorrection As New frmSerialCorrection
                objFrmSerialCorrection.lblSerialNumber.Text = dvGridView(CurrencyManager1.Position)("Serial_Number")
                objFrmSerialCorrection.Text = "Book Out"
                objFrmSerialCorrection.lblLotNo_Header.Visible = False
                objFrmSerialCorrection.CombotNo.Visible = False
                objFrmSerialCorrection.lblLocation_Header.Visible = False
                objFrmSerialCorrection.txtLocation.Visible = False

                objFrmSerialCorrection.ShowDialog()

                If objFrmSerialCorrection.DialogResult = DialogResult.OK Then
                    ' The reference goes into CustomerAccountName with a "Ref Out: " prefix, matching
                    ' the prefix used for OUT ONLY placeholders.
                    dvGridView(CurrencyManager1.Position)("CustomerAccountName") = "Ref Out: " & objFrmSerialCorrection.txtRef.Text
                    ' The row becomes out of stock, dated now, so a later
                    ' PopulateContextMenu(False) for it offers Return to In-Stock.
                    dvGridView(CurrencyManager1.Position)("In_Stock") = 0
                    dvGridView(CurrencyManager1.Position)("Out_DateTime") = Date.Now
                    dvGridView(CurrencyManager1.Position).Row.AcceptChanges()
                    ffrmSerials.gridSerials.InvalidateRow(CurrencyManager1.Position)
                Else
                    'user has clicked cancel
                End If
                objFrmSerialCorrection = Nothing
            Else
                'Cannot change serial number as item has been assigned to a sales order
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user retype the current row's serial number in a small dialog placed under the S/N
    ''' cell. A "&lt;&lt;Serial&gt;&gt;" placeholder is changed only in the row. A row with a
    ''' TraceableItemID is also renamed through ClassSage200SDK.RenameSN, using the trimmed text.
    ''' </summary>
    Public Sub Serials_EditSN(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CurrencyManager1 As CurrencyManager = CType(ffrmMain.BindingContext(ffrmSerials.gridSerials.DataSource, ffrmSerials.gridSerials.DataMember), CurrencyManager)
        Dim dvGridView As DataView = CType(CurrencyManager1.List, DataView)
        Dim objSQL As New ClassSQL
        Dim blnResult As Boolean

        If CurrencyManager1.Position > -1 Then
            ' The scan mode is switched to EditSerialNumber while the dialog is open and is set
            ' back to SearchSerials at the end. The reset also happens when there is no current
            ' row.
            Module1.ScanMode = Declarations.ScanMode.EditSerialNumber
            ffrmEditSerial = New frmEditSerial
            ffrmEditSerial.mode = "SN"
            ffrmEditSerial.Text = "Edit Serial Number"
            ffrmEditSerial.lblHeader.Text = "S/N:"
            ffrmEditSerial.StartPosition = FormStartPosition.Manual
            ' The screen position adds the offsets of the main form, the button table, the top
            ' panel and the grid to the S/N cell's rectangle. Column index 1 is colSN, and the +6
            ' and +32 offsets place the dialog just below that cell.
            ffrmEditSerial.Location = New Point(ffrmMain.Left + ffrmMain.TableMainButtons.Left + ffrmSerials.PanelTop.Left + ffrmSerials.gridSerials.Left + ffrmSerials.gridSerials.GetCellDisplayRectangle(1, CurrencyManager1.Position, False).Left + 6, ffrmMain.Top + ffrmMain.TableMainButtons.Top + ffrmMain.TableMainButtons.Height + ffrmSerials.gridSerials.Top + ffrmSerials.gridSerials.GetCellDisplayRectangle(1, CurrencyManager1.Position, True).Top + ffrmSerials.gridSerials.GetCellDisplayRectangle(1, CurrencyManager1.Position, False).Height + 32)
            ffrmEditSerial.txtSN.Text = dvGridView(CurrencyManager1.Position)("Serial_Number")
            ffrmEditSerial.ShowDialog()
            If ffrmEditSerial.DialogResult = DialogResult.OK Then
                dvGridView(CurrencyManager1.Position)("Serial_Number") = ffrmEditSerial.txtSN.Text
                ' A placeholder keeps its "<<Serial>>" text and is not sent to Sage, so it can
                ' still be filled by a later scan.
                If dvGridView(CurrencyManager1.Position)("Serial_Number") = "<<Serial>>" Then
                    'if not yet added to database, let this remain as a place holder to be changed to an actual serial number some time in the future
                Else
                    'change serial number in database
                    If IsDBNull(dvGridView(CurrencyManager1.Position)("TraceableItemID")) = False Then
                        Dim sage200 As New ClassSage200SDK
                        blnResult = sage200.RenameSN(dvGridView(CurrencyManager1.Position)("TraceableItemID"), ffrmEditSerial.txtSN.Text.Trim)
                        sage200 = Nothing
                    Else
                        'New Serial Number
                    End If
                End If
            Else
                'user has clicked cancel
            End If
            ffrmEditSerial = Nothing
        End If
        Module1.ScanMode = Declarations.ScanMode.SearchSerials
        objSQL = Nothing
    End Sub

    ''' <summary>
    ''' Deletes the current row from dtSerials after a Yes/No confirmation. Placeholders are deleted
    ''' without asking, and rows whose ID is null are never deleted.
    ''' </summary>
    Public Sub Serials_DeleteSN(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CurrencyManager1 As CurrencyManager = CType(ffrmMain.BindingContext(ffrmSerials.gridSerials.DataSource, ffrmSerials.gridSerials.DataMember), CurrencyManager)
        Dim dvGridView As DataView = CType(CurrencyManager1.List, DataView)
        Dim objSQL As New ClassSQL
        Dim strMessage As String
        Dim iMsgBoxResult As Integer

        If CurrencyManager1.Position > -1 Then

            If dvGridView(CurrencyManager1.Position)("Serial_Number") <> "<<Serial>>" Then
                strMessage = "Are you sure you want to delete Serial Number: " & dvGridView(CurrencyManager1.Position)("Serial_Number") & " from the database."
                iMsgBoxResult = MessageBox.Show(strMessage, "Delete Serial Number", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                ' The MessageBox result is held as an Integer and compared with MsgBoxResult.Yes.
                ' That value equals DialogResult.Yes, so both the confirmed path and the
                ' placeholder path pass the test below.
                iMsgBoxResult = MsgBoxResult.Yes
            End If

            If iMsgBoxResult = MsgBoxResult.Yes Then
                If IsDBNull(dvGridView(CurrencyManager1.Position)("ID")) = False Then
                    ' DataRowView.Delete marks the row as deleted in dtSerials, which removes it
                    ' from the DefaultView and so from the grid.
                    dvGridView(CurrencyManager1.Position).Delete()
                    ffrmSerials.gridSerials.InvalidateRow(CurrencyManager1.Position)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edits the current row's note in a dialog placed under the Notes cell. It stores the trimmed
    ''' text, or DBNull when the text trims to empty, and passes the same trimmed text to
    ''' ClassSage200SDK.UpdateSNnotes using the row's TraceableItemID.
    ''' </summary>
    Public Sub Serials_EditNote(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CurrencyManager1 As CurrencyManager = CType(ffrmMain.BindingContext(ffrmSerials.gridSerials.DataSource, ffrmSerials.gridSerials.DataMember), CurrencyManager)
        Dim dvGridView As DataView = CType(CurrencyManager1.List, DataView)
        Dim objSQL As New ClassSQL

        If CurrencyManager1.Position > -1 Then
            Dim objFrmAddNotes As New frmAddNote
            Dim blnResult As Boolean

            objFrmAddNotes.StartPosition = FormStartPosition.Manual
            ' The horizontal position uses the Notes column's own cell rectangle, looked up by
            ' name. The vertical position uses the S/N cell at index 1, since both cells sit in
            ' the same row.
            objFrmAddNotes.Location = New Point(ffrmMain.Left + ffrmMain.TableMainButtons.Left + ffrmSerials.PanelTop.Left + ffrmSerials.gridSerials.Left + ffrmSerials.gridSerials.GetCellDisplayRectangle(ffrmSerials.gridSerials.Columns("colNotes").Index, CurrencyManager1.Position, False).Left + 6, ffrmMain.Top + ffrmMain.TableMainButtons.Top + ffrmMain.TableMainButtons.Height + ffrmSerials.gridSerials.Top + ffrmSerials.gridSerials.GetCellDisplayRectangle(1, CurrencyManager1.Position, True).Top + ffrmSerials.gridSerials.GetCellDisplayRectangle(ffrmSerials.gridSerials.Columns("colNotes").Index, CurrencyManager1.Position, False).Height + 32)

            If IsDBNull(dvGridView(CurrencyManager1.Position)("Notes")) = False Then objFrmAddNotes.txtNote.Text = dvGridView(CurrencyManager1.Position)("Notes")
            objFrmAddNotes.ShowDialog()

            If objFrmAddNotes.DialogResult = DialogResult.OK Then
                ' A note of only spaces is saved as DBNull in the row, while Sage receives an
                ' empty string.
                If objFrmAddNotes.txtNote.Text.Trim <> "" Then
                    dvGridView(CurrencyManager1.Position)("Notes") = objFrmAddNotes.txtNote.Text.Trim
                Else
                    dvGridView(CurrencyManager1.Position)("Notes") = System.DBNull.Value
                End If
                Dim sage200 As New ClassSage200SDK
                blnResult = sage200.UpdateSNnotes(dvGridView(CurrencyManager1.Position)("TraceableItemID"), objFrmAddNotes.txtNote.Text.Trim)
                sage200 = Nothing
            Else
                'user has clicked cancel
            End If
            objFrmAddNotes = Nothing
        End If
        objSQL = Nothing
    End Sub

    ''' <summary>
    ''' Edits the current serial's three attributes: Attribute_1 as text, Attribute_4 as a date and
    ''' Attribute_7 as a number. Null values become blank, Nothing and 0 in the dialog. On OK, blank
    ''' text and Date.MinValue are written back as DBNull.
    ''' </summary>
    Public Sub Serials_EditAttributes(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CurrencyManager1 As CurrencyManager = CType(ffrmMain.BindingContext(ffrmSerials.gridSerials.DataSource, ffrmSerials.gridSerials.DataMember), CurrencyManager)
        Dim dvGridView As DataView = CType(CurrencyManager1.List, DataView)
        Dim objSQL As New ClassSQL

        'Edit attributes
        If CurrencyManager1.Position > -1 Then
            Dim objFrmSerialAttributes As frmEditAttributes
            objFrmSerialAttributes = New frmEditAttributes
            objFrmSerialAttributes.lblLotNo.Text = dvGridView(CurrencyManager1.Position)("Serial_Number")
            objFrmSerialAttributes.lblLotNo_Header.Text = "S/N:"
            If IsDBNull(dvGridView(CurrencyManager1.Position)("Attribute_1")) = False Then objFrmSerialAttributes.txtAttribute_1.Text = dvGridView(CurrencyManager1.Position)("Attribute_1") Else objFrmSerialAttributes.txtAttribute_1.Text = ""
            ' Assigning Nothing to a Date value gives Date.MinValue. That is the same value the OK
            ' branch treats as "no date".
            If IsDBNull(dvGridView(CurrencyManager1.Position)("Attribute_4")) = False Then objFrmSerialAttributes.txtAttribute_4.Value = dvGridView(CurrencyManager1.Position)("Attribute_4") Else objFrmSerialAttributes.txtAttribute_4.Value = Nothing
            If IsDBNull(dvGridView(CurrencyManager1.Position)("Attribute_7")) = False Then objFrmSerialAttributes.txtAttribute_7.Value = dvGridView(CurrencyManager1.Position)("Attribute_7") Else objFrmSerialAttributes.txtAttribute_7.Value = 0

            objFrmSerialAttributes.ShowDialog()
            If objFrmSerialAttributes.DialogResult = DialogResult.OK Then
                If objFrmSerialAttributes.txtAttribute_1.Text <> "" Then dvGridView(CurrencyManager1.Position)("Attribute_1") = objFrmSerialAttributes.txtAttribute_1.Text Else dvGridView(CurrencyManager1.Position)("Attribute_1") = System.DBNull.Value
                If objFrmSerialAttributes.txtAttribute_4.Value <> Date.MinValue Then dvGridView(CurrencyManager1.Position)("Attribute_4") = objFrmSerialAttributes.txtAttribute_4.Value Else dvGridView(CurrencyManager1.Position)("Attribute_4") = System.DBNull.Value
                ' Attribute_7 is always written back, so a value that was null before becomes 0 if
                ' the user leaves it alone.
                dvGridView(CurrencyManager1.Position)("Attribute_7") = objFrmSerialAttributes.txtAttribute_7.Value
                ffrmSerials.gridSerials.InvalidateRow(CurrencyManager1.Position)
            End If
            objFrmSerialAttributes = Nothing
        End If
        objSQL = Nothing
    End Sub

    ''' <summary>
    ''' Checks whether a serial may be accepted for a product under the given mode. It compares the
    ''' status code from the ValidateSerialNumber SQL lookup with a fixed list of allowed codes per
    ''' mode. The result is False unless one of the cases below sets it.
    ''' </summary>
    Public Function ValidateSerialNumber(ByVal inStock_Code As String, ByVal inSerial_Number As String, ByVal inSerial_Mode As SerialMode) As Boolean
        Dim objSQL As New ClassSQL
        ' Val turns the lookup's text into a number. A reply with no leading digits, such as an
        ' empty string, gives 0.
        Dim iSerialStatus As Integer = Val(objSQL.GetSQLString("ValidateSerialNumber", inStockCode:=inStock_Code, inSerialNumber:=inSerial_Number))

        ' IN + OUT accepts status 0 or 3, IN ONLY accepts only 0, and OUT ONLY accepts 0, 2 or 3.
        ' SerialMode.None matches no case, so it returns False.
        Select Case inSerial_Mode
            Case SerialMode.InAndOut
                If iSerialStatus = 0 Or iSerialStatus = 3 Then ValidateSerialNumber = True
            Case SerialMode.InOnly
                If iSerialStatus = 0 Then ValidateSerialNumber = True
            Case SerialMode.OutOnly
                If iSerialStatus = 0 Or iSerialStatus = 2 Or iSerialStatus = 3 Then ValidateSerialNumber = True
        End Select
    End Function

    ''' <summary>
    ''' Selects the S/N cell of every row whose serial contains the search text, ignoring case. It
    ''' scrolls towards a match and shows the not-found label when nothing matches. For example,
    ''' "ab1" matches "XAB12" and "ab10".
    ''' </summary>
    Public Sub SearchForSerialNumber()
        Dim i As Integer
        Dim iMatcheFoundCounter As Integer
        Dim iRowScroll As Integer

        ffrmSerials.gridSerials.ClearSelection()
        ffrmSerials.txtSearchSerialNumber.Text = Trim(ffrmSerials.txtSearchSerialNumber.Text)
        ffrmSerials.labSerialNumberNotFound.Visible = False

        ' Sorting the DefaultView also reorders the bound grid, so loop index i addresses the same
        ' row in the view and in the grid.
        dtSerials.DefaultView.Sort = "Serial_Number"
        If dtSerials.DefaultView.Count > 0 Then
            For i = 0 To dtSerials.DefaultView.Count - 1
                ' An empty search string is found at position 0 of every serial, so it selects the
                ' S/N cell of every row.
                If dtSerials.DefaultView(i).Item("Serial_Number").ToString.ToUpper.IndexOf(ffrmSerials.txtSearchSerialNumber.Text.ToUpper) > -1 Then
                    ' Earlier selections were cleared at the start, so only this search's matches
                    ' stay selected. Edit Location can then act on all of them together.
                    ffrmSerials.gridSerials.Item("colSN", i).Selected = True
                    iMatcheFoundCounter += 1
                    If iRowScroll = 0 Then iRowScroll = i 'scroll up grid to show first row found
                End If
            Next
        End If

        If iRowScroll > 0 Then
            ffrmSerials.gridSerials.FirstDisplayedCell = ffrmSerials.gridSerials.Item("colSN", iRowScroll)
        End If

        If iMatcheFoundCounter = 0 Then
            ffrmSerials.labSerialNumberNotFound.Visible = True
        End If
    End Sub 'Search gridserials for serial number

    ''' <summary>
    ''' Asks for a quantity, a reference and attribute values. On OK it stores the reference in
    ''' CurrentSerials_AddReference and adds that many placeholder rows through PlaceHolders_Add.
    ''' </summary>
    Public Sub AddSerialNumbers()
        Dim objFrmAddSerial As New frmAddSerial
        objFrmAddSerial.ShowDialog()
        If objFrmAddSerial.DialogResult = DialogResult.OK Then
            CurrentSerials_AddReference = objFrmAddSerial.txtRef.Text
            PlaceHolders_Add(objFrmAddSerial.txtQty.Value, objFrmAddSerial.txtRef.Text, objFrmAddSerial.txtAttribute_1.Text, objFrmAddSerial.txtAttribute_4.Value, objFrmAddSerial.txtAttribute_7.Value)
        Else
            'user has clicked cancel
        End If
        objFrmAddSerial = Nothing
    End Sub 'allow the creation of place holder serial numbers to be allocated real serial numbers later

    ''' <summary>
    ''' Appends inQtyToAdd rows with the serial "&lt;&lt;Serial&gt;&gt;" for the current product.
    ''' The rows are filled as received or as booked out according to CurrentSerials_SerialMode. The
    ''' method then selects the first placeholder in view order and switches the scan mode to
    ''' AddSerialPlaceholder.
    ''' </summary>
    Public Sub PlaceHolders_Add(ByVal inQtyToAdd As Integer, ByVal inReference As String, ByVal inAttribute1 As String, ByVal inAttribute4 As Date, ByVal inAttribute7 As Double)
        Dim drSerial As Data.DataRow
        Dim i As Integer
        ' A quantity of 0 or less skips the loop, so no rows are added, but the scan mode still
        ' changes below.
        For i = 1 To inQtyToAdd
            Select Case CurrentSerials_SerialMode
                ' IN + OUT and IN ONLY rows are created in stock, with "Ref In: " and the
                ' reference in SupplierName, received now. For example, 3 with reference R1 adds
                ' three rows showing "Ref In: R1".
                Case SerialMode.InAndOut, SerialMode.InOnly
                    drSerial = dtSerials.NewRow
                    drSerial("Stock_Code") = CurrentSerials_Stock_Code
                    drSerial("Serial_Number") = "<<Serial>>"
                    drSerial("SupplierName") = "Ref In: " & inReference
                    drSerial("ReceiptDate") = Date.Now
                    drSerial("In_Stock") = 1
                    dtSerials.Rows.Add(drSerial)

                ' OUT ONLY rows are created out of stock, with "Ref Out: " and the reference in
                ' CustomerAccountName, dated now. Mode None matches neither case and adds nothing.
                Case SerialMode.OutOnly
                    drSerial = dtSerials.NewRow
                    drSerial("Stock_Code") = CurrentSerials_Stock_Code
                    drSerial("Serial_Number") = "<<Serial>>"
                    drSerial("CustomerAccountName") = "Ref Out: " & inReference
                    drSerial("Out_DateTime") = Date.Now
                    drSerial("In_Stock") = 0
                    dtSerials.Rows.Add(drSerial)
            End Select
        Next
        ' AcceptChanges commits the new rows, so they count as unchanged rows in the table.
        dtSerials.AcceptChanges()

        ' The scan goes through the sorted DefaultView, and grid row i is view row i. The first
        ' "<<Serial>>" row found is selected and scrolled to the top.
        For i = 0 To dtSerials.DefaultView.Count - 1
            If dtSerials.DefaultView.Item(i).Item("Serial_Number") = "<<Serial>>" Then
                ffrmSerials.gridSerials.Item("colSN", i).Selected = True
                ffrmSerials.gridSerials.FirstDisplayedScrollingRowIndex = i
                Exit For
            End If
        Next

        'Set program to serial numbers replacement mode
        Module1.ScanMode = Declarations.ScanMode.AddSerialPlaceholder
    End Sub 'Insert a number of place holders equal to the number placed in the qty box

    ''' <summary>
    ''' Writes one scanned serial into the first "&lt;&lt;Serial&gt;&gt;" row in the grid's current
    ''' order. The serial is first trimmed and cut to its first 30 characters, so a 35-character
    ''' scan keeps characters 1 to 30. Scans made once every placeholder is filled change nothing.
    ''' </summary>
    Public Function Placeholder_Replace(ByVal inSerialNumber As String) As Boolean
        Dim i As Integer
        Dim blnPlaceHolderReplaced As Boolean = False

        'Trim serial number down to 30 characters (form prevents typing exceedingly long values)
        inSerialNumber = Mid(Trim(inSerialNumber), 1, 30)

        ' Fills only the first placeholder in the current DefaultView order, so each scan consumes
        ' one placeholder. When none remain, no row changes. The serial is entered in the
        ' placeholder's S/N cell (grid row i is DefaultView row i), so the cell's validation books
        ' it in Sage as a typed serial is.
        For i = 0 To dtSerials.DefaultView.Count - 1
            If dtSerials.DefaultView.Item(i).Item("Serial_Number") = "<<Serial>>" Then
                ffrmSerials.gridSerials.CurrentCell = ffrmSerials.gridSerials.Item("colSN", i)
                ffrmSerials.gridSerials.BeginEdit(True)
                ' The text is typed into the editing control instead of the table, so EndEdit
                ' commits it through the grid's own cell handling.
                ffrmSerials.gridSerials.EditingControl.Text = inSerialNumber
                ffrmSerials.gridSerials.EndEdit()
                blnPlaceHolderReplaced = True
                Exit For
            End If
        Next
        ' AcceptChanges commits the filled row in dtSerials, even when no placeholder was found.
        dtSerials.AcceptChanges()

    End Function 'Inserts the barcoded serial number into the next available place holder

    ''' <summary>
    ''' Shows a product picker just below the stock-code box. It lists only products that have a
    ''' serial scan mode and whose stock code starts with the box's text. On OK it loads the chosen
    ''' product through SelectProduct and then returns focus to the grid.
    ''' </summary>
    Public Sub PromptForProduct()
        Dim objfrmDropdown As New frmDropDown
        Dim dvDropDown As DataView

        objfrmDropdown.StartPosition = FormStartPosition.Manual

        ' Top and Left are built from the main form, button table and serial form offsets, plus
        ' fixed gaps of 34 and 6 pixels, so the picker opens under the text box.
        objfrmDropdown.Top = ffrmMain.Top + ffrmMain.TableMainButtons.Height + ffrmSerials.Top + ffrmSerials.txtSerialsSelectStockCode.Top + ffrmSerials.txtSerialsSelectStockCode.Height + 34
        objfrmDropdown.Left = ffrmMain.Left + ffrmSerials.txtSerialsSelectStockCode.Left + 6

        dvDropDown = New DataView(dtProducts)
        ' The typed text becomes a prefix match with single quotes doubled. For example, AB gives
        ' Stock_Code LIKE 'AB%', and an empty box lists every serial-tracked product.
        dvDropDown.RowFilter = "Serial_ScanMode IS NOT NULL AND Stock_Code LIKE '" & ffrmSerials.txtSerialsSelectStockCode.Text.Replace("'", "''") & "%'"

        objfrmDropdown.resetGridDropDown()
        objfrmDropdown.gridDropDown.DataSource = dvDropDown
        ' dropdownFunction is a mode string read by frmDropDown. Here it carries
        ' "SelectSerialStockCode", and SelectedStockCode is read back after OK.
        objfrmDropdown.dropdownFunction = "SelectSerialStockCode"
        objfrmDropdown.Text = "Select Stock Code"
        objfrmDropdown.btnAdd.Visible = False
        objfrmDropdown.btnDelete.Visible = False
        objfrmDropdown.btnOK.Focus()

        objfrmDropdown.ShowDialog()
        If objfrmDropdown.DialogResult = DialogResult.OK Then
            SelectProduct(objfrmDropdown.SelectedStockCode)
        Else
            'user has clicked cancel
        End If
        objfrmDropdown = Nothing

        ffrmSerials.gridSerials.Focus()
    End Sub 'Search and select product where serial numbers are tracked

    ''' <summary>
    ''' Makes inStock_Code the current product, starts the GetSerials background task and asks the
    ''' server for the product's totals.
    ''' </summary>
    Public Sub SelectProduct(ByVal inStock_Code As String)
        ffrmSerials.txtSerialsSelectStockCode.Text = inStock_Code
        CurrentSerials_Stock_Code = inStock_Code
        ' An empty code only clears the text box and the current code. A busy worker also blocks
        ' the load, so the code is stored but no rows or totals are fetched.
        If CurrentSerials_Stock_Code <> "" And ffrmMain.BackgroundWorker1.IsBusy = False Then
            ' CurrentBackGroundTask is shared with the worker and is set before RunWorkerAsync, so
            ' the run picks up the GetSerials task.
            CurrentBackGroundTask = BackGroundTasks.GetSerials
            ffrmMain.BackgroundWorker1.RunWorkerAsync()
            Get_SerialTotals(CurrentSerials_Stock_Code)
        End If
    End Sub 'Populate listview with items from selected or scanned stock_code

    ''' <summary>
    ''' Sets one location for every row that has a selected S/N cell, as entered in the correction
    ''' dialog. It works from the grid's selected cells rather than the current row, so several
    ''' serials found by SearchForSerialNumber can be moved at once.
    ''' </summary>
    Public Sub Serials_EditLocation(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CurrencyManager1 As CurrencyManager = CType(ffrmMain.BindingContext(ffrmSerials.gridSerials.DataSource, ffrmSerials.gridSerials.DataMember), CurrencyManager)
        Dim dvGridView As DataView = CType(CurrencyManager1.List, DataView)
        Dim objSQL As New ClassSQL

        'Edit location
        If Not IsNothing(ffrmSerials.gridSerials.SelectedCells) Then
            If ffrmSerials.gridSerials.SelectedCells.Count > 0 Then
                Dim objFrmSerialCorrection As New frmSerialCorrection
                Dim objCell As DataGridViewCell

                ' The label counts all selected cells, including those outside the S/N column,
                ' while only S/N cells are updated below.
                objFrmSerialCorrection.lblSerialNumber.Text = ffrmSerials.gridSerials.SelectedCells.Count.ToString & " Serial Number(s)"
                objFrmSerialCorrection.Text = "Edit Location"
                ' The lot combo and reference inputs are hidden, so the dialog asks only for the
                ' location.
                objFrmSerialCorrection.CombotNo.Visible = True
                objFrmSerialCorrection.lblRef_Header.Visible = False
                objFrmSerialCorrection.txtRef.Visible = False
                objFrmSerialCorrection.lblLotNo_Header.Visible = False
                objFrmSerialCorrection.CombotNo.Visible = False
                objFrmSerialCorrection.txtLocation.Text = ""

                objFrmSerialCorrection.ShowDialog()

                If objFrmSerialCorrection.DialogResult = DialogResult.OK Then

                    For Each objCell In ffrmSerials.gridSerials.SelectedCells
                        ' Column index 1 is colSN, so each row is updated once even when several
                        ' of its cells are selected.
                        If objCell.ColumnIndex = 1 Then
                            ' The location is trimmed and upper-cased before storing. For example,
                            ' " a-12 " becomes "A-12". The cell's RowIndex also indexes the
                            ' DefaultView, because grid row i is view row i.
                            dvGridView(objCell.RowIndex)("BinName") = objFrmSerialCorrection.txtLocation.Text.Trim.ToUpper
                            dvGridView(objCell.RowIndex).Row.AcceptChanges()
                        End If
                    Next

                    ffrmSerials.gridSerials.InvalidateRow(objCell.RowIndex)
                Else
                    'user has clicked cancel
                End If
                objFrmSerialCorrection = Nothing
            End If
        End If
        objSQL = Nothing
    End Sub

End Class 'Barcode Admin 200 Serial Number Code
