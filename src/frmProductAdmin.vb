''' <summary>
''' Edits the stored settings of one stock item, keyed by ThisStockCode. These cover its label
''' choices, POP barcode printing, serial or traceable-item tracking, serial length limits and its
''' purchase packs. ResetProduct fills the combos with their fixed choices and label lists, then
''' loads the pack rows into dtPacks and binds them to gridPacks. PopulateProduct then selects the
''' stored values by matching item text, so it must run after ResetProduct and after ThisStockCode
''' is set. Saving writes the properties and packs through ClassSQL. It then copies the new label
''' and mode values into the current row of the product grid on the barcode form, so that grid shows
''' them without a reload.
''' </summary>
Public Class frmProductAdmin
    ''' <summary>
    ''' Stock code that every Fetch and Save call in this form is keyed on; ResetProduct already
    ''' uses it to load packs, so it has to be set before that call.
    ''' </summary>
    Public ThisStockCode As String
    ''' <summary>
    ''' PopulateProduct always sets this to False, and the optHasBOM handlers force the checkbox
    ''' back to this value, so the user cannot change it.
    ''' </summary>
    Private HasBOM As Boolean
    ''' <summary>
    ''' Strikeout font created on the first CellFormatting call and shared by every flagged cell;
    ''' released in the Disposed handler.
    ''' </summary>
    Private fontGrid As System.Drawing.Font

    Private Sub frmProductAdmin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape here closes with Cancel, so the caller knows nothing was saved.
        If e.KeyChar = ChrW(Keys.Escape) Then
            DialogResult = Windows.Forms.DialogResult.Cancel
            Close()
        End If
    End Sub

    Private Sub frmProductAdmin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        GroupBox_SerialSettings.Visible = True
        GroupBox_BOMKitting.Visible = True
    End Sub

    Private Sub frmProductAdmin_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The font only exists once the packs grid has formatted at least one cell, hence the
        ' check.
        If Not fontGrid Is Nothing Then
            fontGrid.Dispose()
            fontGrid = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Puts every control into its default state and rebinds the packs grid; PopulateProduct
    ''' selects entries from these lists with IndexOf on the stored text, so the item texts added
    ''' here must match the stored values.
    ''' </summary>
    Public Sub ResetProduct()
        Dim cSQL As ClassSQL
        cSQL = New ClassSQL

        ComboSerial_ScanMode.Items.Clear()
        ' The item text is what btnSave_Click saves as the scan mode and what PopulateProduct
        ' looks up, so renaming an entry would stop stored modes from being selected.
        ComboSerial_ScanMode.Items.Add("IN + OUT")
        ComboSerial_ScanMode.Items.Add("IN ONLY")
        ComboSerial_ScanMode.Items.Add("OUT ONLY")
        ComboSerial_ScanMode.SelectedIndex = 0

        ComboTraceableItemMode.Items.Clear()
        ComboTraceableItemMode.Items.Add("IN + OUT")
        ComboTraceableItemMode.SelectedIndex = 0

        ComboLotNoSageColumn.Items.Clear()
        ' Only the index matters elsewhere: 0 saves an empty value and 1 saves JOB_REFERENCE.
        ComboLotNoSageColumn.Items.Add("N/A")
        ComboLotNoSageColumn.Items.Add("Job Reference")
        ComboLotNoSageColumn.SelectedIndex = 0

        Dim cSupport As ClassSupport
        cSupport = New ClassSupport
        ' Each combo gets its own list from a separate call, so their selections are independent;
        ' PopulateProduct looks up [USE DEFAULT LABEL] in these lists, and a text that is not
        ' present gives IndexOf -1, which leaves the combo with no selection.
        ComboBarcode_Label.DataSource = cSupport.GetAllBartenderFiles(True, True)
        ComboShelf_Label.DataSource = cSupport.GetAllBartenderFiles(True, True)
        ComboSerial_Label.DataSource = cSupport.GetAllBartenderFiles(True, True)
        cSupport = Nothing


        optPOPPrintBarcodeLabel.Checked = False

        optSerialsEnabled.Checked = False

        GroupBox_PurchasePacks.Visible = True
        optPOPPrintBarcodeLabel.Visible = True
        ' Columns are built before binding because resetGridPacks turns AutoGenerateColumns off;
        ' dtPacks is the table that btnPackDelete flags and btnSave_Click passes to SavePacks.
        Call resetGridPacks()
        dtPacks = cSQL.Fetch(Declarations.SQLFetchTable.Packs, ThisStockCode, -1, "", -1, -1, "", "", "")
        gridPacks.DataSource = dtPacks

        ' Both lengths default to 0 and are limited to whole numbers from 0 to 99.
        txtSerialMinLength.Value = 0
        txtSerialMaxLength.Value = 0
        txtSerialMinLength.MinValue = 0
        txtSerialMaxLength.MinValue = 0
        txtSerialMinLength.MaxValue = 99
        txtSerialMaxLength.MaxValue = 99
        txtSerialMinLength.DecimalPlaces = 0
        txtSerialMaxLength.DecimalPlaces = 0
    End Sub

    ''' <summary>
    ''' Any failure while reading is reported and OK is disabled, so the defaults set by
    ''' ResetProduct cannot be saved over the stored settings.
    ''' </summary>
    Public Sub PopulateProduct()
        Dim cSQL As ClassSQL
        Dim dt As DataTable
        Dim sMode As String

        cSQL = New ClassSQL
        ' Enabled before reading, so only a read that throws leaves OK disabled.
        btnOK.Enabled = True
        Try
            dt = cSQL.Fetch(Declarations.SQLFetchTable.ProductProperties, ThisStockCode, -1, "", -1, -1, "", "", "")
            ' With no table or no row, every control keeps its ResetProduct default and OK stays
            ' enabled.
            If Not IsNothing(dt) Then
                If dt.Rows.Count > 0 Then
                    If Not IsDBNull(dt.Rows(0)("SageDesc")) Then
                        ' The title is the stock code, followed by the stored description when one
                        ' exists.
                        Me.Text = CurrentStock_Code & " - " & dt.Rows(0)("SageDesc")
                    Else
                        Me.Text = CurrentStock_Code
                    End If

                    If Not IsDBNull(dt.Rows(0)("Barcode_Label")) Then
                        ' A stored label name no longer in the list gives -1 and clears the
                        ' selection rather than falling back to the default entry.
                        ComboBarcode_Label.SelectedIndex = ComboBarcode_Label.Items.IndexOf(dt.Rows(0)("Barcode_Label").ToString)
                    Else
                        ComboBarcode_Label.SelectedIndex = ComboBarcode_Label.Items.IndexOf("[USE DEFAULT LABEL]")
                    End If

                    If Not IsDBNull(dt.Rows(0)("Shelf_Label")) Then
                        ComboShelf_Label.SelectedIndex = ComboShelf_Label.Items.IndexOf(dt.Rows(0)("Shelf_Label").ToString)
                    Else
                        ComboShelf_Label.SelectedIndex = ComboShelf_Label.Items.IndexOf("[USE DEFAULT LABEL]")
                    End If

                    If Not IsDBNull(dt.Rows(0)("Serial_Label")) Then
                        ComboSerial_Label.SelectedIndex = ComboSerial_Label.Items.IndexOf(dt.Rows(0)("Serial_Label").ToString)
                    Else
                        ComboSerial_Label.SelectedIndex = ComboSerial_Label.Items.IndexOf("[USE DEFAULT LABEL]")
                    End If

                    If Not IsDBNull(dt.Rows(0)("POPPrintBarcodeLabel")) Then
                        ' Only the exact text Y ticks the box; any other non-null value clears it,
                        ' and null leaves the unchecked default from ResetProduct.
                        If dt.Rows(0)("POPPrintBarcodeLabel") = "Y" Then
                            optPOPPrintBarcodeLabel.Checked = True
                        Else
                            optPOPPrintBarcodeLabel.Checked = False
                        End If
                    End If

                    ' Tracking starts as disabled; a non-null stored serial scan mode or
                    ' traceable-item mode below switches the matching option on.
                    optTraceabilityDisabled.Checked = True

                    ' A non-null scan mode is what marks serials as enabled; btnSave_Click sends
                    ' an empty mode when serials are off and writes DBNull into the product grid
                    ' row.
                    If Not IsDBNull(dt.Rows(0)("Serial_ScanMode")) Then
                        optSerialsEnabled.Checked = True
                        PanelSerials.Visible = True

                        ComboSerial_ScanMode.SelectedIndex = ComboSerial_ScanMode.Items.IndexOf(dt.Rows(0)("Serial_ScanMode").ToString)

                        If Not IsDBNull(dt.Rows(0)("Serial_GenerateMode")) Then
                            If dt.Rows(0)("Serial_GenerateMode") = "Y" Then
                                OptSerialGenerated.Checked = True
                            Else
                                OptSerialGenerated.Checked = False
                            End If
                        End If
                    End If

                    If Not IsDBNull(dt.Rows(0)("TraceableItem_Mode")) Then
                        optTraceableItemsEnabled.Checked = True
                        PanelTraceableItems.Visible = True

                        ComboTraceableItemMode.SelectedIndex = ComboTraceableItemMode.Items.IndexOf(dt.Rows(0)("TraceableItem_Mode").ToString)

                        If Not IsDBNull(dt.Rows(0)("LotNo_SageColumn")) Then
                            ' Compared in upper case, so job_reference in any case selects Job
                            ' Reference; any other non-null value selects N/A.
                            sMode = dt.Rows(0)("LotNo_SageColumn").ToString.ToUpper
                            If sMode = "JOB_REFERENCE" Then
                                ComboLotNoSageColumn.SelectedIndex = 1
                            Else
                                ComboLotNoSageColumn.SelectedIndex = 0
                            End If
                        End If
                    End If

                    ' BOM settings are never read from the row and are always cleared;
                    ' optBOMPrintBarcodeLabel is also disabled, yet all of these values are still
                    ' passed on save.
                    HasBOM = False
                    optHasBOM.Checked = False
                    opt_BOM_Either.Checked = False
                    opt_BOM_PreAssemble.Checked = False
                    opt_BOM_KitWithOrder.Checked = False
                    optBOMPrintBarcodeLabel.Enabled = False
                    optBOMPrintBarcodeLabel.Checked = False

                    If Not IsDBNull(dt.Rows(0)("Serial_MinLength")) Then
                        ' Null means no limit was stored and shows as 0.
                        txtSerialMinLength.Value = dt.Rows(0)("Serial_MinLength")
                    Else
                        txtSerialMinLength.Value = 0
                    End If

                    If Not IsDBNull(dt.Rows(0)("Serial_MaxLength")) Then
                        txtSerialMaxLength.Value = dt.Rows(0)("Serial_MaxLength")
                    Else
                        txtSerialMaxLength.Value = 0
                    End If

                End If
            End If
        Catch ex As Exception
            btnOK.Enabled = False
            MessageBox.Show(ex.Message, "Error.", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cSQL = Nothing

    End Sub
    ''' <summary>
    ''' Gathers the control values and saves the properties and packs. It then mirrors the saved
    ''' values into the selected row of the barcode form's product grid and closes with OK.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim cSQL As ClassSQL
        Dim sBarcodeLabel As String
        Dim sShelfLabel As String
        Dim sSerialLabel As String
        Dim sScanMode As String
        Dim sLotNoSageColumn As String
        Dim sTraceableItemMode As String
        Dim iRow As Integer
        Dim bindMgr As CurrencyManager
        Dim dv As System.Data.DataView

        cSQL = New ClassSQL

        ' Choosing [USE DEFAULT LABEL] leaves the variable Nothing, so no label name is passed to
        ' the save and the grid row below also gets Nothing for that column.
        If Not ComboBarcode_Label.Text = "[USE DEFAULT LABEL]" Then
            sBarcodeLabel = ComboBarcode_Label.Text
        End If

        If Not ComboShelf_Label.Text = "[USE DEFAULT LABEL]" Then
            sShelfLabel = ComboShelf_Label.Text
        End If

        If Not ComboSerial_Label.Text = "[USE DEFAULT LABEL]" Then
            sSerialLabel = ComboSerial_Label.Text
        End If

        ' Inconsistent limits are not rejected but zeroed: min 8 with max 5 is saved as 0 and 0,
        ' while 6 and 6 is kept.
        If txtSerialMinLength.Value > txtSerialMaxLength.Value Then
            txtSerialMinLength.Value = 0
            txtSerialMaxLength.Value = 0
        End If

        ' A mode is empty when its feature is off; the grid update below turns empty into DBNull,
        ' matching the null test PopulateProduct uses to decide whether the feature is on.
        If optSerialsEnabled.Checked Then
            sScanMode = ComboSerial_ScanMode.Text
        Else
            sScanMode = ""
        End If

        If optTraceableItemsEnabled.Checked Then
            sTraceableItemMode = ComboTraceableItemMode.Text
            iRow = ComboLotNoSageColumn.SelectedIndex
            ' Index 1 is Job Reference, saved as JOB_REFERENCE, the upper-case text
            ' PopulateProduct compares against.
            If iRow = 1 Then
                sLotNoSageColumn = "JOB_REFERENCE"
            Else
                sLotNoSageColumn = ""
            End If
        Else
            sTraceableItemMode = ""
            sLotNoSageColumn = ""
        End If

        ' Arguments are positional and must follow the order SaveProductProperties expects; the
        ' two BOM options come from controls that PopulateProduct always clears.
        cSQL.SaveProductProperties(ThisStockCode, sShelfLabel, sBarcodeLabel, sSerialLabel, optPOPPrintBarcodeLabel.Checked, _
            sScanMode, OptSerialGenerated.Checked, _
            optBOMPrintBarcodeLabel.Checked, _
            opt_BOM_KitWithOrder.Checked, _
            opt_BOM_PreAssemble.Checked, _
            CInt(txtSerialMinLength.Value), _
            CInt(txtSerialMaxLength.Value), _
            sTraceableItemMode, _
            Nothing, _
            sLotNoSageColumn _
            )

        ' Sends the whole pack table, including rows whose FlagToDelete is Y.
        cSQL.SavePacks(ThisStockCode, dtPacks)

        ' The barcode form's product grid is reached through the main form's BindingContext, and
        ' the row at that grid's current position is updated.
        bindMgr = DirectCast(ffrmMain.BindingContext(ffrmBarcodes.gridProducts.DataSource, ffrmBarcodes.gridProducts.DataMember), CurrencyManager)
        dv = DirectCast(bindMgr.List, System.Data.DataView)
        ' Position is -1 when that grid has no current row, in which case only the database is
        ' updated.
        If bindMgr.Position > -1 Then
            dv(bindMgr.Position)("Shelf_Label") = sShelfLabel
            dv(bindMgr.Position)("Barcode_Label") = sBarcodeLabel
            dv(bindMgr.Position)("Serial_Label") = sSerialLabel

            If Not (sScanMode = "") Then
                dv(bindMgr.Position)("Serial_ScanMode") = sScanMode
            Else
                dv(bindMgr.Position)("Serial_ScanMode") = DBNull.Value
            End If

            If Not (sTraceableItemMode = "") Then
                dv(bindMgr.Position)("TraceableItem_Mode") = sTraceableItemMode
            Else
                dv(bindMgr.Position)("TraceableItem_Mode") = DBNull.Value
            End If

            If Not (sLotNoSageColumn = "") Then
                dv(bindMgr.Position)("LotNo_SageColumn") = sLotNoSageColumn
            Else
                dv(bindMgr.Position)("LotNo_SageColumn") = DBNull.Value
            End If

            ' AcceptChanges marks the edited row as unchanged, so these values are treated as
            ' already stored rather than as pending edits in that table.
            dv(bindMgr.Position).Row.AcceptChanges()
        End If

        DialogResult = Windows.Forms.DialogResult.OK
        Close()

        cSQL = Nothing
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Shared by all three options; at most one panel is shown, and serials take precedence if both
    ''' enabling options read as checked.
    ''' </summary>
    Private Sub optSerialsEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTraceabilityDisabled.CheckedChanged, optSerialsEnabled.CheckedChanged, optTraceableItemsEnabled.CheckedChanged
        If optSerialsEnabled.Checked Then
            PanelSerials.Visible = True
            PanelTraceableItems.Visible = False
        ElseIf optTraceableItemsEnabled.Checked Then
            PanelSerials.Visible = False
            PanelTraceableItems.Visible = True
        Else
            PanelSerials.Visible = False
            PanelTraceableItems.Visible = False
        End If
    End Sub

    Private Sub frmProductAdmin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Closes without setting DialogResult, unlike the KeyPress handler.
        If e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub

    Private Sub ComboBarcode_Label_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBarcode_Label.SelectedValueChanged
        ' Picking [NONE] clears the POP print option but does not disable it, so it can be ticked
        ' again.
        If ComboBarcode_Label.Text = "[NONE]" Then
            optPOPPrintBarcodeLabel.Checked = False
        End If
    End Sub
    Private Sub btnPackDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPackDelete.Click
        Dim bindMgr As CurrencyManager
        Dim dv As System.Data.DataView

        ' The binding manager's position gives the selected row in the DataView, which is how the
        ' flag reaches the right row in dtPacks.
        bindMgr = DirectCast(Me.BindingContext(gridPacks.DataSource, gridPacks.DataMember), CurrencyManager)
        dv = DirectCast(bindMgr.List, System.Data.DataView)

        If bindMgr.Position > -1 Then
            ' Deletion is only a flag: the row stays in the grid, drawn struck through in red by
            ' gridPacks_CellFormatting, and is passed to SavePacks with the flag set.
            dv(bindMgr.Position)("FlagToDelete") = "Y"

            ' AcceptChanges commits the flag, so the row reads as unchanged in dtPacks.
            dtPacks.AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' Shows a modal dropdown of stock items for choosing the inner product, tagged AddInner; this
    ''' method itself adds nothing to dtPacks.
    ''' </summary>
    Private Sub btnPackAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPackAdd.Click
        Dim ffrmDropdown As frmDropDown
        Dim dv As System.Data.DataView

        ffrmDropdown = New frmDropDown
        ' Only a warning: the dropdown still opens when the outer product is itself a stock item.
        If CurrentStock_Item_Desc = "STOCK-ITEM" Then
            MessageBox.Show("Warning. This Outer Stock Code " & CurrentStock_Code.Trim & _
            " is itself a Stock-Item, which could lead to double-counting when booking-in. With Purchase Packs, you are advised to make the Outer product a Non-Stock Item.", _
            "Warning.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        ffrmDropdown.StartPosition = FormStartPosition.Manual
        ' Places the dropdown under the Add button by summing the offsets of its containers plus
        ' 32 pixels; e.g. form top 100, group 200, button 10, panel 20 and button height 23 give a
        ' top of 385.
        ffrmDropdown.Top = Me.Top + GroupBox_PurchasePacks.Top + btnPackAdd.Top + _
            TableLayoutPanel3.Top + btnPackAdd.Height + 32
        ffrmDropdown.Left = Me.Left + GroupBox_PurchasePacks.Left + btnPackAdd.Left + 6

        dv = New DataView(dtProducts)
        ' Only rows whose Item_Desc is STOCK-ITEM are offered as inner codes.
        dv.RowFilter = "Item_Desc = 'STOCK-ITEM'"
        ffrmDropdown.resetGridDropDown()
        ffrmDropdown.gridDropDown.DataSource = dv
        ffrmDropdown.dropdownFunction = "AddInner"
        ffrmDropdown.Text = "Select Inner Stock Code"

        ffrmDropdown.btnAdd.Visible = False
        ffrmDropdown.btnDelete.Visible = False
        ffrmDropdown.btnOK.Focus()
        ffrmDropdown.ShowDialog()
        ' Disposed once the modal dialog returns, as a form shown with ShowDialog is not disposed
        ' when it closes.
        ffrmDropdown.Dispose()

        ffrmDropdown = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the stock code, quantity and filler columns; Columns.Clear runs first, so repeated
    ''' calls from ResetProduct do not duplicate them.
    ''' </summary>
    Public Sub resetGridPacks()
        Dim _cellStyle As DataGridViewCellStyle
        Dim gridColStockCode As DataGridViewTextBoxColumn
        Dim gridColQty As DataGridViewTextBoxColumn
        Dim gridColFiller As DataGridViewTextBoxColumn

        '# Define the style of the column header
        _cellStyle = New DataGridViewCellStyle()
        _cellStyle.BackColor = SystemColors.Highlight
        _cellStyle.ForeColor = SystemColors.HighlightText
        _cellStyle.Font = New Font("Microsoft Sans Serif", CType(10, Single), FontStyle.Bold)

        gridColStockCode = New DataGridViewTextBoxColumn()
        gridColQty = New DataGridViewTextBoxColumn()
        gridColFiller = New DataGridViewTextBoxColumn() 'Make a blank column, to eat-up any excess as the Grid resizes   

        gridColStockCode.Name = "colInnerStockCode"
        gridColQty.Name = "colQty"
        gridColFiller.Name = "filler"

        gridColStockCode.HeaderText = "Inner Stock Code"
        gridColQty.HeaderText = "Qty"
        gridColFiller.HeaderText = ""

        ' The filler column has no DataPropertyName, so it stays blank and only takes up spare
        ' width.
        gridColStockCode.DataPropertyName = "Inner_Stock_Code"
        gridColQty.DataPropertyName = "Qty_Pack"

        gridColStockCode.DisplayIndex = 1
        gridColQty.DisplayIndex = 2
        gridColFiller.DisplayIndex = 3

        gridColStockCode.Width = 45
        gridColQty.Width = 35
        gridColStockCode.ReadOnly = True
        ' Only the quantity can be edited, and its input is checked in gridPacks_CellValidating.
        gridColQty.ReadOnly = False
        gridColFiller.ReadOnly = True
        gridColStockCode.Visible = True
        gridColQty.Visible = True
        gridColFiller.Visible = True

        gridColQty.DefaultCellStyle.Format = FormatColumn_DecPlaces
        gridColFiller.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        gridColFiller.FillWeight = 100

        With gridPacks
            .AllowDrop = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False

            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal

            ' Without this, binding dtPacks would add a column for each field, including
            ' FlagToDelete.
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = _cellStyle

            .RowHeadersVisible = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .RowTemplate.Height = 20

            .Columns.Clear()
            .Columns.Add(gridColStockCode)
            .Columns.Add(gridColQty)
            .Columns.Add(gridColFiller)

        End With
    End Sub

    Private Sub optHasBOM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHasBOM.Click
        ' Reasserts HasBOM on every click and change, so the box always shows that value; setting
        ' Checked to the value it already has raises no further CheckedChanged, so this does not
        ' loop.
        optHasBOM.Checked = HasBOM
    End Sub

    Private Sub optHasBOM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHasBOM.CheckedChanged
        optHasBOM.Checked = HasBOM
    End Sub

    Private Sub btnCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub gridPacks_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridPacks.CellContentClick

    End Sub

    ''' <summary>
    ''' Runs for each cell being painted; the row is looked up through the bound DataView so flagged
    ''' rows are drawn red with the shared strikeout font.
    ''' </summary>
    Private Sub gridPacks_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridPacks.CellFormatting
        Dim bindMgr As CurrencyManager
        Dim dv As System.Data.DataView

        bindMgr = DirectCast(Me.BindingContext(gridPacks.DataSource, gridPacks.DataMember), CurrencyManager)
        dv = DirectCast(bindMgr.List, System.Data.DataView)

        If fontGrid Is Nothing Then
            fontGrid = New System.Drawing.Font("Microsoft Sans Serif", CType(10, Single), FontStyle.Strikeout)
        End If

        ' Header cells arrive with RowIndex -1 and are skipped.
        If e.RowIndex > -1 Then
            ' A null flag means the row is not marked for deletion.
            If Not IsDBNull(dv(e.RowIndex)("FlagToDelete")) Then
                If dv(e.RowIndex)("FlagToDelete") = "Y" Then
                    e.CellStyle.ForeColor = Color.Red
                    e.CellStyle.Font = fontGrid
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refuses a quantity that is not numeric or not above zero by cancelling validation, which
    ''' keeps focus in the cell: 0, -2 or abc are refused, 2.5 is accepted.
    ''' </summary>
    Private Sub gridPacks_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles gridPacks.CellValidating
        Dim bindMgr As CurrencyManager
        Dim dv As System.Data.DataView
        Dim sColumn As String

        bindMgr = DirectCast(Me.BindingContext(gridPacks.DataSource, gridPacks.DataMember), CurrencyManager)
        dv = DirectCast(bindMgr.List, System.Data.DataView)
        If e.RowIndex > -1 Then
            sColumn = gridPacks.Columns(e.ColumnIndex).Name
            If sColumn = "colQty" Then
                If IsNumeric(e.FormattedValue) Then
                    'Ensure Val>0, else Cancel     
                    If e.FormattedValue <= 0 Then
                        e.Cancel = True
                    End If
                Else
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handling the event, even with an empty body, stops the grid from showing its default error
    ''' dialog for values it cannot convert.
    ''' </summary>
    Private Sub gridPacks_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gridPacks.DataError

    End Sub
End Class
