' Shows one product's stock spread across bin locations and lets the user edit bin priorities, add
' or delete bins, move or correct stock, and look up locations and transit locations. Loading and
' most stock work go to a ClassMultipleLocations instance, and database writes go through
' ClassSQL.WriteStock. The handlers read the bound rows through a CurrencyManager taken from
' ffrmMain's BindingContext and treat CurrentLocations_Stock_Code as the product being worked on.
' The rows "Surplus" and "Unspecified" stand for a difference between the bins and the Sage
' in-stock figure. They get special icons and colours, are skipped when saving, and turn off the
' per-bin buttons.
Option Explicit On 

Imports BarcodeAdmin_Sage200.Declarations
Imports Sage.Accounting.Stock
Imports System.Drawing

Public Class frmLocations
    ''' <summary>
    ''' Each form instance has its own helper, which fills the grids and labels and runs the stock
    ''' dialogs.
    ''' </summary>
    Private ClassMultipleLocations As New ClassMultipleLocations()
    ''' <summary>
    ''' Used in the grid's CellMouseEnter handler with no Nothing check, so it must be assigned
    ''' before the pointer reaches gridLocations.
    ''' </summary>
    Public LocationsToolTip As ToolTip
    Public IsLoading As Boolean

#Region "Product Fields"
    Private Sub btnSearchProducts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchProducts.Click
        ClassMultipleLocations.PromptForProduct()
    End Sub

    ''' <summary>
    ''' Enter with a non-empty code looks the code up among stock items. A match loads that product,
    ''' and anything else opens the product prompt instead.
    ''' </summary>
    Private Sub txtLocationsStockCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLocationsStockCode.KeyPress
        If e.KeyChar = Chr(13) And Me.txtLocationsStockCode.Text <> "" Then
            'VALIDATE THE STOCK CODE
            Dim dvLogin As New DataView
            dvLogin.Table = dtProducts
            ' Only rows whose Item_Desc is STOCK-ITEM are searched, so other product kinds never
            ' match and fall through to the prompt.
            dvLogin.RowFilter = "Item_Desc = 'STOCK-ITEM'"

            ' DataView.Find needs the view sorted on the key column, and it returns the row index
            ' or -1.
            dvLogin.Sort = "Stock_Code"

            ' The lookup uses the upper-cased text without trimming, while the load below also
            ' trims. A code typed with surrounding spaces therefore goes to the prompt.
            Dim intPos As Integer = dvLogin.Find(Me.txtLocationsStockCode.Text.ToUpper)
            If intPos > -1 Then
                ClassMultipleLocations.PopulateProduct(txtLocationsStockCode.Text.Trim.ToUpper)
            Else
                ClassMultipleLocations.PromptForProduct()
            End If
        End If
    End Sub
#End Region
#Region "Products Grids"
    Private Sub gridLocations_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridLocations.CellMouseEnter
        If Not IsNothing(Me.gridLocations.DataSource) Then
            ' The grid is bound through ffrmMain's binding context, so the currency manager must
            ' come from there to share its position and list. Grid row indexes are used directly
            ' as positions in this view.
            Dim cm As CurrencyManager = ffrmMain.BindingContext(Me.gridLocations.DataSource, Me.gridLocations.DataMember)
            Dim dv As DataView = cm.List()
            ' Clearing first keeps an earlier hint from staying when the pointer moves to an
            ' ordinary cell.
            Me.LocationsToolTip.SetToolTip(Me.gridLocations, "")
            If e.RowIndex > -1 Then
                Select Case Me.gridLocations.Columns(e.ColumnIndex).Name
                    Case "colBin"
                        If dv.Item(e.RowIndex).Item("LocationID") = "Unspecified" Then
                            LocationsToolTip.SetToolTip(Me.gridLocations, "There is more In-Stock in Sage than in the sum of these Locations.")
                        End If
                        If dv.Item(e.RowIndex).Item("LocationID") = "Surplus" Then
                            LocationsToolTip.SetToolTip(Me.gridLocations, "There is more in the sum of these Locations than there is In-Stock in Sage.")
                        End If
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' The per-bin buttons and the activity history apply only to real bins. Summary rows and the
    ''' header position (RowIndex -1) disable the buttons and empty the activity grid and its label.
    ''' </summary>
    Private Sub gridLocations_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridLocations.RowEnter
        Dim cm As CurrencyManager = ffrmMain.BindingContext(Me.gridLocations.DataSource, Me.gridLocations.DataMember)
        Dim dv As DataView = cm.List()
        If e.RowIndex > -1 Then
            Dim dvPosition As Object = dv.Item(e.RowIndex).Item("LocationID")
            If Not (dvPosition = "Surplus" Or dvPosition = "Unspecified") Then
                Me.btnDeleteLocation.Enabled = True
                Me.btnStockMovement.Enabled = True
                Me.btnStockIn.Enabled = True
                Me.btnStockOut.Enabled = True
                Me.btnReplenishment.Enabled = True
                ' Loads the movement history for the entered bin, keyed by the current product
                ' code and its LocationID.
                Me.ClassMultipleLocations.PopulateHistory(CurrentLocations_Stock_Code, dv.Item(e.RowIndex).Item("LocationID"))
            Else
                Me.btnDeleteLocation.Enabled = False
                Me.btnStockMovement.Enabled = False
                Me.btnStockIn.Enabled = False
                Me.btnStockOut.Enabled = False
                Me.btnReplenishment.Enabled = False
                Me.gridActivity.DataSource = Nothing
                Me.lblActivityLocationID.Text = ""
            End If
        Else
            Me.btnDeleteLocation.Enabled = False
            Me.btnStockMovement.Enabled = False
            Me.btnStockIn.Enabled = False
            Me.btnStockOut.Enabled = False
            Me.btnReplenishment.Enabled = False
            Me.gridActivity.DataSource = Nothing
            Me.lblActivityLocationID.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Zero quantities show as blank, so a movement shows only the columns it affects. For example,
    ''' In 5, Out 0, Used 0 displays just the 5.
    ''' </summary>
    Private Sub gridActivity_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridActivity.CellFormatting
        Dim cm As CurrencyManager = ffrmMain.BindingContext(Me.gridActivity.DataSource, Me.gridActivity.DataMember)
        Dim dv As DataView = cm.List()
        If e.RowIndex > -1 Then
            Select Case Me.gridActivity.Columns(e.ColumnIndex).Name
                Case "colQtyIn", "colQtyOut", "colQtyUsed"
                    If e.Value = 0 Then
                        e.Value = String.Empty
                    End If
                Case "colUserID"
                    If Not IsDBNull(e.Value) Then
                        ' Entries recorded with the user ID SAGE are shown as made directly on
                        ' Sage. Other user IDs show unchanged.
                        Select Case e.Value
                            Case "SAGE"
                                e.Value = "Direct on Sage"
                        End Select
                    End If
            End Select
        End If
    End Sub
#End Region
#Region "Buttons"
    ''' <summary>
    ''' Shared by three labels that only display totals. Suppressing the key press stops the user
    ''' typing into them.
    ''' </summary>
    Private Sub labSageLocation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles labSageLocation.KeyDown, labTotalQtyStock.KeyDown, labTotalQtySage.KeyDown
        e.SuppressKeyPress = True
    End Sub
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' Recalculates the Sage totals, then reloads history for the bin the grid is currently on.
        ' With no current row (Position -1), only the totals are refreshed.
        Me.ClassMultipleLocations.Get_SageTotals(True)

        If Not IsNothing(Me.gridLocations.DataSource) Then
            Dim cm As CurrencyManager = ffrmMain.BindingContext(Me.gridLocations.DataSource, Me.gridLocations.DataMember)
            Dim dv As DataView = cm.List()
            If cm.Position > -1 Then
                Me.ClassMultipleLocations.PopulateHistory(CurrentLocations_Stock_Code, dv.Item(cm.Position).Item("LocationID"))
            End If
        End If
    End Sub
    Private Sub gridLocations_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim hti As DataGridView.HitTestInfo = Me.gridLocations.HitTest(e.X, e.Y)
        Console.WriteLine(hti.ColumnX & "," & hti.RowY)
    End Sub
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        txtLocationsStockCode.Text = ""
        ClassMultipleLocations.PromptForProduct()
    End Sub
    Private Sub gridLocations_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
    End Sub

#End Region
#Region "Search"
    Private Sub txtSOPPicking_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub
    Private Sub txtLocationSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLocationSearch.KeyPress
        ' Each typed character is replaced by its upper-case form, so the search box always holds
        ' upper case.
        e.KeyChar = e.KeyChar.ToString.ToUpper
        If e.KeyChar = Chr(13) Then
            SearchLocation()
        End If


    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SearchLocation()
    End Sub
    ''' <summary>
    ''' Passes the search text in the seventh argument of Fetch. When Fetch returns Nothing, the
    ''' grid keeps its previous results.
    ''' </summary>
    Private Sub SearchLocation()
        Dim dt As New DataTable
        Dim SQL As New ClassSQL()
        dt = SQL.Fetch(SQLFetchTable.SearchLocation, "", -1, "", -1, -1, txtLocationSearch.Text, "", "")
        If Not IsNothing(dt) Then
            gridSearch.DataSource = dt
        End If
        SQL = Nothing
        dt = Nothing
    End Sub
    Private Sub gridSearch_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridSearch.CellFormatting
    End Sub
    ''' <summary>
    ''' Each time the tab named TabTransits is selected, the shared dtTransitLocations table is
    ''' reloaded. When exactly one transit location exists, it is shown straight away. With none or
    ''' several, the user picks one from the combo.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedTab.Name
            Case "TabTransits"
                Dim SQL As New ClassSQL
                dtTransitLocations = SQL.Fetch(SQLFetchTable.TransitLocations, "", -1, "", -1, -1, "", "", "")
                SQL = Nothing
                If dtTransitLocations.Rows.Count = 1 Then
                    Me.ClassMultipleLocations.PopulateTransitLocation(CStr(dtTransitLocations.Rows(0)("LocationID")))
                End If

        End Select
    End Sub
#End Region
#Region "Context Menus"
    Private Sub gridSearch_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles gridSearch.CellMouseDown
        ' The cell's display rectangle is relative to the grid, and e.X and e.Y are relative to
        ' the cell, so their sum is the pointer position in grid coordinates. For example, a cell
        ' at X 100 clicked at e.X 12 puts the menu at X 112.
        Dim rectangle As Rectangle = gridSearch.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
        rectangle.X += e.X
        rectangle.Y += e.Y
        cmSearch.Show(gridSearch, rectangle.Location)
    End Sub
#End Region
#Region "Locations Grid"
    ''' <summary>
    ''' Transit locations take no picking or put-away priority. Editing those two cells is cancelled
    ''' when IsTransitLocation is "Y", and CellFormatting also blanks them.
    ''' </summary>
    Private Sub gridLocations_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles gridLocations.CellBeginEdit
        Dim cm As CurrencyManager = ffrmMain.BindingContext(Me.gridLocations.DataSource, Me.gridLocations.DataMember)
        Dim dv As DataView = cm.List()
        If e.RowIndex > -1 Then
            Select Case Me.gridLocations.Columns(e.ColumnIndex).Name
                Case "colPickingPriority", "colPutAwayPriority"
                    If Not IsDBNull(dv.Item(e.RowIndex).Item("IsTransitLocation")) Then
                        If dv.Item(e.RowIndex).Item("IsTransitLocation") = "Y" Then
                            e.Cancel = True
                        End If
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Sets the icon, colour and priority display for each location row from its LocationID and
    ''' flags. Where a flag is DBNull, the bound value is left as it is.
    ''' </summary>
    Private Sub gridLocations_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridLocations.CellFormatting
        Dim cm As CurrencyManager = ffrmMain.BindingContext(Me.gridLocations.DataSource, Me.gridLocations.DataMember)
        Dim dv As DataView = cm.List()
        If e.RowIndex > -1 Then
            Select Case Me.gridLocations.Columns(e.ColumnIndex).Name
                Case "colIcon"
                    ' Summary rows get a warning icon, transit locations the supplier icon, and
                    ' other bins a transparent blank.
                    Select Case dv.Item(e.RowIndex).Item("LocationID")
                        Case "Surplus"
                            e.Value = My.Resources.image_exclamation
                        Case "Unspecified"
                            e.Value = My.Resources.image_exclamation
                        Case Else
                            If Not IsDBNull(dv.Item(e.RowIndex).Item("IsTransitLocation")) Then
                                Select Case dv.Item(e.RowIndex).Item("IsTransitLocation")
                                    Case "Y"
                                        e.Value = My.Resources.image_suppliers_icon
                                    Case Else
                                        e.Value = My.Resources.blank16_trans
                                End Select
                            End If
                    End Select
                ' Bin text for the two summary rows is drawn in red so the mismatch with Sage
                ' stands out.
                Case "colBin"
                    Select Case dv.Item(e.RowIndex).Item("LocationID")
                        Case "Surplus", "Unspecified"
                            e.CellStyle.ForeColor = System.Drawing.Color.Red
                        Case Else
                    End Select
                Case "colReplenishment"
                    Select Case dv.Item(e.RowIndex).Item("LocationID")
                        Case "Surplus", "Unspecified"
                            e.Value = My.Resources.blank16_trans
                        Case Else
                            ' Only a bin flagged "Y" as the replenishment location shows the
                            ' checked image.
                            If Not IsDBNull(dv.Item(e.RowIndex).Item("IsReplenishmentLocation")) Then
                                Select Case dv.Item(e.RowIndex).Item("IsReplenishmentLocation")
                                    Case "Y"
                                        e.Value = My.Resources.image_checkbox_checked_first
                                    Case Else
                                        e.Value = My.Resources.blank16_trans
                                End Select
                            End If
                    End Select
                Case "colPickingPriority", "colPutAwayPriority"
                    If Not IsDBNull(dv.Item(e.RowIndex).Item("IsTransitLocation")) Then
                        If dv.Item(e.RowIndex).Item("IsTransitLocation") = "Y" Then
                            e.Value = Nothing
                        End If
                    End If

            End Select
        End If

    End Sub

    ''' <summary>
    ''' AcceptChanges commits the grid edits into dtLocations. Every row is then written, changed or
    ''' not, so the stored priorities match the table. Summary rows are skipped because they are not
    ''' real bins.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sLocation As String
        Dim SQL As New ClassSQL
        If Not IsNothing(dtLocations) Then
            Dim NewRow As DataRow
            dtLocations.AcceptChanges()
            For Each NewRow In dtLocations.Rows
                ' The "<no location>" placeholder is turned back into an empty string before it is
                ' used as the location key.
                sLocation = NewRow.Item("LocationID").ToString.Replace("<no location>", "")
                Select Case sLocation
                    Case "Surplus", "Unspecified"

                    Case Else
                        ' A DBNull priority would fail in CInt, so every real row needs both
                        ' priorities filled.
                        SQL.WriteStock(SQLAction.UpdatePriorities, CurrentLocations_Stock_Code, sLocation, "", 0, "", 0, 0, "", CInt(NewRow.Item("PickingPriority")), CInt(NewRow.Item("PutAwayPriority")), "")
                End Select
            Next
        End If

        ' Runs after all priorities are stored, since the first picking location is recalculated
        ' from them. The product is then reloaded so the grid shows the stored results.
        SQL.WriteStock(SQLAction.UpdateFirstPickingLocation, CurrentLocations_Stock_Code, Nothing, "", 0, "", 0, 0, "", 0, 0, "")
        Me.ClassMultipleLocations.PopulateProduct(CurrentLocations_Stock_Code)
        SQL = Nothing

    End Sub

#End Region
#Region "Location Operations"
    ''' <summary>
    ''' Sets the current bin as the replenishment location. It must be a non-transit bin
    ''' (IsTransitLocation "N") with a picking priority above zero. For example, a bin with priority
    ''' 0 is refused with a message and nothing is written.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplenishment.Click
        If Not IsNothing(Me.gridLocations.DataSource) Then
            Dim cm As CurrencyManager = ffrmMain.BindingContext(Me.gridLocations.DataSource, Me.gridLocations.DataMember)
            Dim dv As DataView = cm.List()
            Dim sLocation As String
            If cm.Position > -1 Then
                If dv.Item(cm.Position).Item("IsTransitLocation") = "N" Then
                    If dv.Item(cm.Position).Item("PickingPriority") > 0 Then
                        sLocation = dv.Item(cm.Position).Item("LocationID").ToString.Replace("<no location>", "")
                        Dim SQL As New ClassSQL
                        SQL.WriteStock(SQLAction.UpdateReplenishmentLocaation, CurrentLocations_Stock_Code, sLocation, "", 0, "", 0, 0, "", 0, 0, "")
                        SQL = Nothing
                    Else
                        MessageBox.Show("Your replenishment location must have a picking priority of 1 or more.", "Set Replenishment Location", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    MessageBox.Show("Your replenishment location cannot be a transit location", "Set Replenishment Location", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If
    End Sub
    Private Sub btnNewLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewLocation.Click
        Me.ClassMultipleLocations.NewLocation()
    End Sub
    ''' <summary>
    ''' A bin can be removed only when its Qty_In_Stock is exactly 0. After the delete, the
    ''' locations grid is reloaded so the removed row disappears.
    ''' </summary>
    Private Sub btnDeleteLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteLocation.Click
        If Not IsNothing(Me.gridLocations.DataSource) Then
            Dim cm As CurrencyManager = ffrmMain.BindingContext(Me.gridLocations.DataSource, Me.gridLocations.DataMember)
            Dim dv As DataView = cm.List()
            Dim sLocation As String
            If cm.Position > -1 Then
                If dv.Item(cm.Position).Item("Qty_In_Stock") = 0 Then
                    sLocation = dv.Item(cm.Position).Item("LocationID").ToString.Replace("<no location>", "")
                    Dim SQL As New ClassSQL
                    SQL.WriteStock(SQLAction.DeleteLocation, CurrentLocations_Stock_Code, sLocation, "", 0, "", 0, 0, "", 0, 0, "")
                    SQL = Nothing
                    Me.ClassMultipleLocations.PopulateLocations()
                Else
                    MessageBox.Show("Bin not empty. Bin cannot be removed.", "Delete Bin", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End If
            End If
        End If
    End Sub
    Private Sub btnStockMovement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockMovement.Click

        If Not IsNothing(Me.gridLocations.DataSource) Then
            Dim cm As CurrencyManager = ffrmMain.BindingContext(Me.gridLocations.DataSource, Me.gridLocations.DataMember)
            Dim dv As DataView = cm.List()
            Dim sLocation As String
            If cm.Position > -1 Then
                sLocation = dv.Item(cm.Position).Item("LocationID").ToString.Replace("<no location>", "")
                If dv.Item(cm.Position).Item("IsTransitLocation") = "Y" Then
                    ' Passes the bin's current quantity in stock as a Double along with the
                    ' product code and location.
                    Me.ClassMultipleLocations.StockMovement(CurrentLocations_Stock_Code, sLocation, CDbl(dv.Item(cm.Position).Item("Qty_In_Stock")))
                Else
                    Me.ClassMultipleLocations.StockMovement(CurrentLocations_Stock_Code, sLocation, CDbl(dv.Item(cm.Position).Item("Qty_In_Stock")))
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' The stock-in and stock-out buttons differ only in the correction code they pass. Both act on
    ''' the bin at the grid's current position.
    ''' </summary>
    Private Sub btnStockIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockIn.Click
        If Not IsNothing(Me.gridLocations.DataSource) Then
            Dim cm As CurrencyManager = ffrmMain.BindingContext(Me.gridLocations.DataSource, Me.gridLocations.DataMember)
            Dim dv As DataView = cm.List()
            Dim sLocation As String
            If cm.Position > -1 Then
                sLocation = dv.Item(cm.Position).Item("LocationID").ToString.Replace("<no location>", "")
                Me.ClassMultipleLocations.StockCorrection(CurrentLocations_Stock_Code, sLocation, "ZI", False)
            End If
        End If
    End Sub
    Private Sub btnStockOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockOut.Click
        If Not IsNothing(Me.gridLocations.DataSource) Then
            Dim cm As CurrencyManager = ffrmMain.BindingContext(Me.gridLocations.DataSource, Me.gridLocations.DataMember)
            Dim dv As DataView = cm.List()
            Dim sLocation As String
            If cm.Position > -1 Then
                sLocation = dv.Item(cm.Position).Item("LocationID").ToString.Replace("<no location>", "")
                Me.ClassMultipleLocations.StockCorrection(CurrentLocations_Stock_Code, sLocation, "ZO", False)
            End If
        End If
    End Sub
#End Region
#Region "Transit Locations"
    ''' <summary>
    ''' Changing the combo selection and pressing refresh both reload the transit location named by
    ''' the combo text.
    ''' </summary>
    Private Sub ComboTransitLocation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboTransitLocation.SelectedIndexChanged
        ClassMultipleLocations.PopulateTransitLocation(ComboTransitLocation.Text)
    End Sub
    Private Sub btnTransitRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransitRefresh.Click
        ClassMultipleLocations.PopulateTransitLocation(ComboTransitLocation.Text)
    End Sub
#End Region


End Class
