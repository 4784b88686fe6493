' Event handlers for the serial-number screen, mostly forwarding user actions to one ClassSerials
' instance, to the main form's BackgroundWorker, to report printing and to Sage SDK calls. Each
' grid handler gets the bound DataView from ffrmMain's BindingContext and reads rows by the
' event's row index. Only a row whose serial reads "<<Serial>>" can have its serial typed in:
' validation checks the value, inserts it into Sage with a reference taken from the row, then
' refreshes the totals. Edited notes are written back to Sage when the edit ends, and the shared
' CurrentSerials_Stock_Code and CurrentSerials_SerialMode values drive the lookups, inserts and
' printing.
Imports System.Data.SqlClient
Imports BLSerialNumber
Imports BLTraceableItem
Imports BLTraceableItemOp
Imports BLStockItem
Imports BarcodeAdmin_Sage200.Declarations
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

#Region "frmSerials"

Partial Public Class frmSerials

    ''' <summary>
    ''' Single instance used by all handlers below, so product prompting, searching, adding, totals
    ''' and context menus all go through the same object.
    ''' </summary>
    Private ClassSerials As New ClassSerials

    ' ==============================================================================================================
#Region "Code for Right Mouse Click Popup menu "

#End Region ' Code for Right Mouse Click Popup menu

#Region "Dropdown for Stock Code"

    Private Sub btnSearchProducts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchProducts.Click
        ClassSerials.PromptForProduct()
    End Sub

    ''' <summary>
    ''' Only Enter with a non-empty box does anything: a known serial-tracked code is selected
    ''' directly, anything else opens the product prompt.
    ''' </summary>
    Private Sub txtSerialsSelectStockCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSerialsSelectStockCode.KeyPress
        If e.KeyChar = ChrW(Keys.Return) And txtSerialsSelectStockCode.Text <> "" Then
            Dim oDV As New DataView
            oDV.Table = dtProducts
            ' Restricts the lookup to products that have a serial scan mode, so a stock code
            ' without one falls through to the prompt.
            oDV.RowFilter = "Serial_ScanMode IS NOT NULL"
            ' DataView.Find searches on the Sort key, so the sort must be set to Stock_Code before
            ' calling Find.
            oDV.Sort = "Stock_Code"
            ' Find returns the matching row index, or -1 when no row has that code.
            Dim iRow As Integer = oDV.Find(txtSerialsSelectStockCode.Text.ToUpper)

            If iRow > -1 Then
                ClassSerials.SelectProduct(txtSerialsSelectStockCode.Text.Trim.ToUpper())
            Else
                ClassSerials.PromptForProduct()
            End If
        End If
    End Sub

#End Region ' Dropdown for Stock Code

    ' ==============================================================================================================

#Region "Searching for Serial Number"

    Private Sub txtSearchSerialNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchSerialNumber.KeyPress
        ' Hidden on every keystroke so a previous "not found" message disappears as soon as the
        ' user starts typing again.
        labSerialNumberNotFound.Visible = False
        If e.KeyChar = ChrW(Keys.Return) Then
            ClassSerials.SearchForSerialNumber()
        End If
    End Sub

#End Region ' Searching for Serial Number

    ' ==============================================================================================================

#Region "Serial Number Events"

    Private Sub gridSerials_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles gridSerials.CellBeginEdit

        ' The grid's list is fetched through the main form's BindingContext, and the next line
        ' needs that list to be a DataView; rows are then indexed by e.RowIndex, which assumes
        ' grid order matches view order.
        Dim currentMember As CurrencyManager = CType(ffrmMain.BindingContext(gridSerials.DataSource, gridSerials.DataMember), CurrencyManager)
        Dim oDV As DataView = currentMember.List()

        If e.RowIndex > -1 Then
            Dim HeaderText As String = gridSerials.Columns(e.ColumnIndex).Name()
            ' Only the serial column is guarded; other columns keep the grid's normal editing
            ' rules.
            If HeaderText = "colSN" Then
                ' An existing serial is locked by cancelling the edit; only the "<<Serial>>"
                ' placeholder row can receive a new value.
                If oDV(e.RowIndex)("Serial_Number") = "<<Serial>>" Then
                    ' do nowt
                Else
                    ' should not be able to change an existing SN.
                    e.Cancel = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shared and created once, so formatting many cells does not allocate a new Font each time.
    ''' </summary>
    Private Shared ReadOnly fontIT As Font = New Font("Microsoft Sans Serif", 10, FontStyle.Italic)

    Private Sub gridSerials_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridSerials.CellFormatting

        Dim currentMember As CurrencyManager = CType(ffrmMain.BindingContext(gridSerials.DataSource, gridSerials.DataMember), CurrencyManager)
        Dim oDV As DataView = currentMember.List()

        If e.RowIndex > -1 Then
            Dim HeaderText As String = gridSerials.Columns(e.ColumnIndex).Name()
            If HeaderText = "colSN" Then
                ' Placeholder cells are shown pale turquoise and italic so the row awaiting a new
                ' serial stands out; every other serial cell is reset to the control colour and
                ' the form font, because grid cells are reused.
                If e.Value = "<<Serial>>" Then
                    e.CellStyle.BackColor = Color.PaleTurquoise
                    e.CellStyle.Font = fontIT
                Else
                    e.CellStyle.BackColor = SystemColors.Control
                    e.CellStyle.Font = Me.Font
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The settings key comes from the header text with spaces replaced by underscores, e.g.
    ''' "Date In" becomes "GridSerials_Date_In"; "S/N" is kept as "GridSerials_Serial_Number", the
    ''' name PopulateColumnsContextMenu reads.
    ''' </summary>
    Private Sub gridSerials_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles gridSerials.ColumnWidthChanged
        ' Persist the Column size
        Settings.SetValue("GridSerials_" + e.Column.HeaderText.Replace(" ", "_").Replace("S/N", "Serial_Number"), e.Column.Width)
    End Sub

    Private Sub btnSerialAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSerialAdd.Click
        ClassSerials.AddSerialNumbers()
    End Sub


    Private Sub btnSerialRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSerialRefresh.Click
        ' A refresh is only started when the worker is idle, since RunWorkerAsync throws if it is
        ' already running.
        If Not ffrmMain.BackgroundWorker1.IsBusy = True Then
            ' The task selector is set before starting the worker so the shared worker knows to
            ' load serials.
            CurrentBackGroundTask = BackGroundTasks.GetSerials
            ffrmMain.BackgroundWorker1.RunWorkerAsync()
            ' Totals are recalculated at once on this thread, without waiting for the background
            ' load to finish.
            ClassSerials.Get_SerialTotals(CurrentSerials_Stock_Code)
        End If
    End Sub

    Private Sub btnSerialPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSerialPrint.Click

        Dim ClassReports As New ClassReports

        Dim printDlg As New PrintDialog()
        Dim printDlgResult As DialogResult
        ' Dim paramList(4) declares indices 0 to 4, so it holds the five report parameters filled
        ' in below.
        Dim paramList(4) As SqlParameter

        paramList(0) = New SqlParameter("@Stock_Code", CurrentSerials_Stock_Code)
        ' Report parameters are the current stock code, a fixed date range of 1990-01-01 to
        ' 2049-12-31 and DBNull for both serial bounds.
        paramList(1) = New SqlParameter("@LowerDate", "1990-01-01")
        paramList(2) = New SqlParameter("@UpperDate", "2049-12-31")
        paramList(3) = New SqlParameter("@Serial_Number_From", DBNull.Value)
        paramList(4) = New SqlParameter("@Serial_Number_To", DBNull.Value)

        printDlgResult = printDlg.ShowDialog()
        ' Only Cancel stops the print; any other dialog result prints to the printer name chosen
        ' in the dialog.
        If printDlgResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            ClassReports.PrintReport("Report Serial Numbers.rpt", "Serial Number List", printDlg.PrinterSettings.PrinterName, paramList)
        End If

        ClassReports = Nothing
        paramList = Nothing

    End Sub

    ''' <summary>
    ''' An empty handler stops the DataGridView from showing its default error dialog when a cell
    ''' value cannot be formatted or committed.
    ''' </summary>
    Private Sub gridSerials_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gridSerials.DataError
        ' Trap Error here so it doesnt get to the front
    End Sub

    ''' <summary>
    ''' Work happens only when a placeholder row's serial cell is left with a value other than
    ''' "&lt;&lt;Serial&gt;&gt;"; unchanged placeholders and existing serials pass without checks.
    ''' </summary>
    Private Sub gridSerials_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles gridSerials.CellValidating

        Dim currentMember As CurrencyManager = CType(ffrmMain.BindingContext(gridSerials.DataSource, gridSerials.DataMember), CurrencyManager)
        Dim oDV As DataView = currentMember.List()
        Dim bValid As Boolean

        If e.RowIndex > -1 Then
            Dim HeaderText As String = gridSerials.Columns(e.ColumnIndex).Name()
            If HeaderText = "colSN" Then
                If oDV(e.RowIndex)("Serial_Number") = "<<Serial>>" Then
                    If e.FormattedValue <> "<<Serial>>" Then
                        'look up from textbox to see if it is the default value '<<Serial>>' or is a value which could be duplicate
                        bValid = ClassSerials.ValidateSerialNumber(CurrentSerials_Stock_Code, CStr(e.FormattedValue), CurrentSerials_SerialMode)
                        If bValid Then
                            ' Need to build references based on type
                            Dim ClassSQL As New ClassSQL
                            Dim ReferenceIn As String
                            ' The reference depends on the serial mode: both scan-in modes use
                            ' SupplierName and SalesOutOnly uses CustomerAccountName; any other
                            ' mode leaves ReferenceIn unset.
                            Select Case CurrentSerials_SerialMode
                                Case Is = SerialMode.PurchInScanOut
                                    ' Replace strips the display prefix, e.g. "Ref In: PO123"
                                    ' becomes "PO123".
                                    ReferenceIn = oDV(e.RowIndex)("SupplierName").Replace("Ref In: ", "")
                                Case Is = SerialMode.SalesInScanOut
                                    ReferenceIn = oDV(e.RowIndex)("SupplierName").Replace("Ref In: ", "")
                                Case Is = SerialMode.SalesOutOnly
                                    ReferenceIn = oDV(e.RowIndex)("CustomerAccountName").Replace("Ref Out: ", "")
                            End Select

                            ' Call Sage SDK routine in ClassSage200SDK to insert SN and have the traceable item created....
                            Dim SageInsertSerialNumber As New ClassSage200SDK
                            ' The serial is written to Sage with a fixed warehouse and bin and
                            ' the reference typed in Add S/N's; the row's selector fields are
                            ' not passed.
                            bValid = SageInsertSerialNumber.InsertSerialNumbers(CurrentSerials_Stock_Code, "WAREHOUSE", "Unspecified", ReferenceIn, New String() {CStr(e.FormattedValue)})
                            If bValid Then
                                ' The row updated here is the binding's current position, not
                                ' e.RowIndex; TraceableItemID becomes 0 only after Sage reports
                                ' success.
                                oDV(currentMember.Position)("TraceableItemID") = 0
                            End If
                            SageInsertSerialNumber = Nothing
                            ' Totals are refreshed whether or not the insert succeeded.
                            ClassSerials.Get_SerialTotals(CurrentSerials_Stock_Code)
                            ClassSQL = Nothing


                        Else
                            MessageBox.Show("Duplicate or Invalid length Serial Number", "Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    Else

                    End If
                Else
                    'don't allow edit of Serial as old stock is transactional.
                End If
            End If
        End If
    End Sub

    Private Sub gridSerials_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridSerials.CellEndEdit

        Dim bSuccess As Boolean

        Dim currentMember As CurrencyManager = CType(ffrmMain.BindingContext(gridSerials.DataSource, gridSerials.DataMember), CurrencyManager)
        Dim oDV As DataView = currentMember.List()


        If e.RowIndex > -1 Then
            Dim HeaderText As String = gridSerials.Columns(e.ColumnIndex).Name()

            ' Only the hold and notes columns have end-of-edit handling; edits to other columns
            ' are left to the binding alone.
            Select Case HeaderText
                Case "colHold"
                    bSuccess = False
                    ' DBNull in HoldDontDespatch counts as not held; only the exact value "Y"
                    ' counts as held.
                    If Not IsDBNull(oDV(e.RowIndex)("HoldDontDespatch")) Then
                        If oDV(e.RowIndex)("HoldDontDespatch") = "Y" Then
                            bSuccess = True
                        End If
                    End If
                    Dim ClassSQL As New ClassSQL
                    ClassSQL = Nothing
                Case "colNotes"
                    Dim SageUpdateSerialNumber As New ClassSage200SDK
                    ' A DBNull note is sent as an empty string, so clearing the cell also clears
                    ' the notes stored against that TraceableItemID.
                    If Not IsDBNull(oDV(e.RowIndex)("Notes")) Then
                        bSuccess = SageUpdateSerialNumber.UpdateSNnotes(CStr(oDV(e.RowIndex)("TraceableItemID")), CStr(oDV(e.RowIndex)("Notes")))
                    Else
                        bSuccess = SageUpdateSerialNumber.UpdateSNnotes(CStr(oDV(e.RowIndex)("TraceableItemID")), "")
                    End If
                    SageUpdateSerialNumber = Nothing

            End Select
        End If
    End Sub

    Private Sub labSerialsTotalQtyStock_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles labSerialsTotalQtyStock.KeyDown, labSerialsTotalQtySage.KeyDown, labSerialsTotalQtyDiff.KeyDown, labSerial_Mode.KeyDown
        ' Suppressing every key press keeps these totals and mode displays from being typed into.
        e.SuppressKeyPress = True
    End Sub

    Private Sub btnSearchSerialNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchSerialNumber.Click
        ClassSerials.SearchForSerialNumber()
    End Sub

    Private Sub gridSerials_RowEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gridSerials.RowEnter

        Dim currentMember As CurrencyManager = CType(ffrmMain.BindingContext(gridSerials.DataSource, gridSerials.DataMember), CurrencyManager)
        Dim oDV As DataView = currentMember.List()

        If e.RowIndex > -1 Then
            ' Rows with In_Stock equal to 1 get the in-stock context menu; any other value gets
            ' the alternative menu.
            If oDV(e.RowIndex)("In_Stock") = 1 Then
                ClassSerials.PopulateContextMenu(True)
            Else
                ClassSerials.PopulateContextMenu(False)
            End If
        End If

    End Sub

#End Region ' Serial Number Events

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' The stock code box is emptied before the prompt opens, so no previous code is left in
        ' it.
        txtSerialsSelectStockCode.Text = ""
        ClassSerials.PromptForProduct()
    End Sub

    Private Sub btnImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim ffrmImportFile As New frmImport
        ' The file type must be set before ShowDialog so the import form treats the CSV as serial
        ' numbers.
        ffrmImportFile._Filetype = frmImport.CSVFileType.Serials
        ffrmImportFile.ShowDialog()
        ffrmImportFile = Nothing
    End Sub

    Private Sub gridSerials_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gridSerials.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' HitTest gives a RowIndex of -1 over headers or empty space, so those clicks leave
            ' the current cell unchanged.
            Dim RowNum As Integer = Me.gridSerials.HitTest(e.X, e.Y).RowIndex
            If RowNum > -1 Then ' Right click is over a row
                ' Moving the current cell to column 1 of the clicked row makes that row current,
                ' which raises RowEnter and rebuilds the context menu for that row's stock state
                ' before it is shown.
                Me.gridSerials.CurrentCell = Me.gridSerials.Item(1, RowNum)
            End If
        End If
    End Sub

    Private Sub gridSerials_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gridSerials.MouseUp
        ' Mouse-up events are passed on to ShowColumnHeaderMenu together with the grid that raised
        ' them.
        ShowColumnHeaderMenu(gridSerials, e)
    End Sub

    ''' <summary>
    ''' Public context menu kept on the form for the serial grid's column headers.
    ''' </summary>
    Public gridSerialsHeadersContextMenu As New ContextMenuStrip

    Private Sub txtSerialsSelectStockCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSerialsSelectStockCode.TextChanged

    End Sub

    Private Sub gridSerials_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridSerials.CellContentClick

    End Sub
End Class

#End Region ' frmSerials
