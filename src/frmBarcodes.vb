''' <summary>
''' Runs a two-grid barcode screen. Entering a row in gridProducts saves any pending barcode edits,
''' then loads that product's barcodes into gridBarcodes. Buttons and the Enter key pass searching,
''' adding, printing and property editing to one ClassBarcodes instance. Each grid handler finds the
''' DataView behind its grid through ffrmMain's BindingContext, so e.RowIndex is read as a position
''' in the view, not in the table. The selected product lives in the shared CurrentStock_Code,
''' CurrentStock_Item_Desc and CurrentProductsRowIndex, which later handlers such as the
''' double-click read.
''' </summary>
Public Class frmBarcodes

    ''' <summary>
    ''' One instance serves every handler on this form, so anything it holds carries over from one
    ''' product selection to the next.
    ''' </summary>
    Dim ClassBarcodes As New ClassBarcodes
    Public gridProductsHeadersContextMenu As New ContextMenuStrip

    Public Sub New()
        InitializeComponent()
        ' The handler below has no Handles clause, so without this line the button's click would
        ' run nothing.
        AddHandler btnBarcodesRetreive.Click, AddressOf btnBarcodesRetreive_Click
    End Sub

    Private Sub btnBarcodesRetreive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frmGet As New frmGetProducts
        frmGet.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here by
        ' hand.
        frmGet.Dispose()
    End Sub

#Region "DataGridView Events"

    Private Sub gridProducts_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridProducts.CellDoubleClick
        Dim cm As CurrencyManager = DirectCast(ffrmMain.BindingContext(gridProducts.DataSource, gridProducts.DataMember), CurrencyManager)
        Dim dv As DataView = DirectCast(cm.List(), DataView)

        ' A double-click on the header row gives RowIndex -1 and is ignored. Otherwise the product
        ' opened is CurrentStock_Code, which RowEnter set when the row became current.
        ' ResetProduct runs before PopulateProduct so that no values from an earlier product
        ' remain.
        If e.RowIndex > -1 Then
            Dim frmP As New frmProductAdmin
            frmP.ThisStockCode = CurrentStock_Code
            frmP.ResetProduct()
            frmP.PopulateProduct()
            frmP.ShowDialog()
            frmP = Nothing
        End If
    End Sub

    Private Sub gridProducts_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles gridProducts.ColumnWidthChanged
        ' The settings key comes from the header text with spaces replaced, e.g. "Item Desc"
        ' becomes "GridProducts_Item_Desc", and it is written on every width change.
        Settings.SetValue("GridProducts_" & e.Column.HeaderText.Replace(" ", "_"), e.Column.Width)
    End Sub

    Private Sub gridProducts_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gridProducts.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' HitTest returns -1 for points outside any row, such as headers or empty space below
            ' the last row.
            Dim currentMouseOverRow As Integer = gridProducts.HitTest(e.X, e.Y).RowIndex

            If currentMouseOverRow > -1 Then
                ' Making column 0 of that row current fires RowEnter, so a right-click also loads
                ' that product's barcodes.
                gridProducts.CurrentCell = gridProducts.Item(0, currentMouseOverRow)
            End If
        End If
    End Sub

    Private Sub gridProducts_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gridProducts.MouseUp
        ShowColumnHeaderMenu(gridProducts, e)
    End Sub

    Private Sub gridProducts_RowEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridProducts.RowEnter
        Dim cm As CurrencyManager = DirectCast(ffrmMain.BindingContext(gridProducts.DataSource, gridProducts.DataMember), CurrencyManager)
        Dim dv As DataView = DirectCast(cm.List(), DataView)
        Dim SQL As New ClassSQL

        If e.RowIndex > -1 Then
            'If the current stock_code row is changed and there are editied barcodes, then persist and save those changes.
            ClassBarcodes.SaveBarcodeChanges()

            ' The save above must run before the stock code and dtBarcodes are replaced, so that
            ' it still works on the previous product's rows.
            CurrentStock_Code = dv.Item(e.RowIndex).Item("Stock_Code")
            CurrentStock_Item_Desc = dv.Item(e.RowIndex).Item("Item_Desc")
            ' Turns the view position into a table index. If sorting puts table row 5 at view row
            ' 0, entering view row 0 stores 5.
            CurrentProductsRowIndex = dtProducts.Rows.IndexOf(dv.Item(e.RowIndex).Row)
            dtBarcodes = SQL.Fetch(SQLFetchTable.Barcodes, CurrentStock_Code, -1, "", -1, -1, "", "", "")
            ffrmBarcodes.gridBarcodes.DataSource = dtBarcodes
            ' This call runs after gridBarcodes is rebound, so it works on the newly fetched
            ' product.
            ClassBarcodes.DisplayUoM()
        Else
            ' With no row selected, the product state and the barcode grid are cleared together so
            ' they stay consistent.
            CurrentStock_Code = ""
            CurrentStock_Item_Desc = ""
            ffrmBarcodes.lblLotNo.Text = ""
            ffrmBarcodes.gridBarcodes.DataSource = Nothing
        End If

        SQL = Nothing

    End Sub

    Private Sub btnBarcodeAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnBarcodeAdd.Click
        ClassBarcodes.AddBarcode()
    End Sub

    Private Sub gridBarcodes_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridBarcodes.CellEndEdit
        Dim cm As CurrencyManager = DirectCast(ffrmMain.BindingContext(gridBarcodes.DataSource, gridBarcodes.DataMember), CurrencyManager)
        Dim dv As DataView = DirectCast(cm.List(), DataView)

        If e.RowIndex > -1 Then
            ' Marks the row as edited so the change is kept. e.RowIndex is a view position, as in
            ' the products grid.
            dv.Item(e.RowIndex).Item("FlagChanged") = "Y"
        End If
    End Sub

    Private Sub gridBarcodes_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles gridBarcodes.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If gridBarcodes.ContextMenuStrip IsNot Nothing Then
                ' The strip opens at the click point only when the grid has one assigned, so a
                ' right-click otherwise does nothing.
                gridBarcodes.ContextMenuStrip.Show(gridBarcodes, e.Location)
            End If
        End If
    End Sub

    Private Sub frmBarcodes_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnPrintLabel_Click(sender As System.Object, e As System.EventArgs) Handles btnPrintLabel.Click
        ClassBarcodes.Barcodes_PrintBarcodeLabel(sender, e)
    End Sub

    Private Sub txtProductSearch_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtProductSearch.KeyPress
        ' Chr(13) is the Enter key, so pressing Enter in the search box searches the same way as
        ' the button does.
        If e.KeyChar = Chr(13) Then
            ClassBarcodes.SearchProducts()
        End If
    End Sub

    Private Sub btnSearchProducts_Click(sender As System.Object, e As System.EventArgs) Handles btnSearchProducts.Click
        ClassBarcodes.SearchProducts()
    End Sub


    ''' <summary>
    ''' Converts the values in some of the grid barcodes to meaningful values.
    ''' </summary>
    Private Sub gridBarcodes_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridBarcodes.CellFormatting
        Dim cm As CurrencyManager = DirectCast(ffrmMain.BindingContext(gridBarcodes.DataSource, gridBarcodes.DataMember), CurrencyManager)
        Dim dv As DataView = DirectCast(cm.List(), DataView)

        If e.RowIndex > -1 Then
            Dim ColName As String = gridBarcodes.Columns(e.ColumnIndex).Name
            Select Case ColName
                Case "colSource"
                    ' Only the displayed text changes, and the stored Source stays as it is. "S"
                    ' shows as "Sage", and any other value shows as "User".
                    If dv.Item(e.RowIndex).Item("Source") = "S" Then
                        e.Value = "Sage"
                    Else
                        e.Value = "User"
                    End If

            End Select
        End If
    End Sub

    Private Sub gridBarcodes_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gridBarcodes.DataError

    End Sub

    Private Sub btnProperties_Click(sender As System.Object, e As System.EventArgs) Handles btnProperties.Click
        ClassBarcodes.EditProductProperties(sender, e)
    End Sub

    Private Sub gridBarcodes_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles gridBarcodes.CellValidating
        Dim cm As CurrencyManager = DirectCast(ffrmMain.BindingContext(gridBarcodes.DataSource, gridBarcodes.DataMember), CurrencyManager)
        Dim dv As DataView = DirectCast(cm.List(), DataView)

        If e.RowIndex > -1 Then
            Dim ColName As String = gridBarcodes.Columns(e.ColumnIndex).Name
            Select Case ColName
                Case "colQtyD"
                    ' Setting Cancel keeps focus in the cell until the value is valid. "0", "-1"
                    ' and "abc" are rejected, while "2.5" is accepted.
                    If IsNumeric(e.FormattedValue) = True Then
                        If e.FormattedValue <= 0 Then
                            e.Cancel = True
                        End If
                    Else
                        e.Cancel = True
                    End If

            End Select
        End If
    End Sub

    Private Sub gridBarcodes_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles gridBarcodes.MouseDown
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim currentMouseOverRow As Integer = gridBarcodes.HitTest(e.X, e.Y).RowIndex

                If currentMouseOverRow > -1 Then
                    ' Works like the right-click in the products grid, so the context menu acts on
                    ' the row under the pointer.
                    gridBarcodes.CurrentCell = gridBarcodes.Item(0, currentMouseOverRow)
                End If
            End If
    End Sub

    Private Sub btnImport_Click(sender As System.Object, e As System.EventArgs) Handles btnImport.Click
        Dim f As New frmImport
        ' The file type is set before the dialog opens, because the import form needs it from the
        ' start.
        f._Filetype = frmImport.CSVFileType.Barcodes
        f.ShowDialog()
        f = Nothing
    End Sub

    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        ' RunWorkerAsync throws if the worker is still busy, so a click during a running task
        ' is ignored.
        If Not ffrmMain.BackgroundWorker1.IsBusy Then
            ' The task is set before the worker starts, so it is already in place when the
            ' background work begins.
            CurrentBackGroundTask = BackGroundTasks.GetProducts
            ffrmMain.BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub gridProducts_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridProducts.CellContentClick

    End Sub

    Private Sub gridBarcodes_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridBarcodes.CellContentClick

    End Sub

#End Region
End Class
