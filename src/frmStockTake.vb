' Event handlers for a stock-take form with two parts: a headers grid that lists stock-takes and a
' review tab for the items of one stock-take. Header actions such as refresh, new, filter and the
' context menu hand off to shared ClassStockTake routines. The review buttons work directly on
' dvStockTake and on gridStockTakeReview, matching view rows to grid rows by the same index.
' Cancel and save both close the review the same way: they remove tabReview and reset
' CurrentStockTakeID, CurrentListID and CurrentStockTakeListType to -1, -1 and Empty. Save first
' runs three checks on the items, each with a temporary row filter, and saves only if at least one
' check succeeds.
Partial Public Class frmStockTake
    Inherits System.Windows.Forms.Form

    'stock-take headers
    Private Sub btnStockTakeHeadersRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockTakeHeadersRefresh.Click
        ClassStockTake.PopulateStockTakeHeaders()
    End Sub

    Private Sub btnStockTakeNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockTakeNew.Click
        ClassStockTake.StockTakeNew()
    End Sub

    ''' <summary>
    ''' Builds the row menu for the header under the pointer. The grid row index is used directly on
    ''' the bound DataView, so it relies on the grid showing that view's rows in the same order.
    ''' </summary>
    Private Sub gridStockTakeHeaders_CellContextMenuStripNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles gridStockTakeHeaders.CellContextMenuStripNeeded

        Dim xrowView As System.Data.DataRowView
        Dim xcurrencyManager As CurrencyManager
        Dim xview As System.Data.DataView

        xcurrencyManager = CType(ffrmStockTake.BindingContext(ffrmStockTake.gridStockTakeHeaders.DataSource, ffrmStockTake.gridStockTakeHeaders.DataMember), CurrencyManager)
        xview = CType(xcurrencyManager.List, DataView)

        ' A Position of -1 means the bound list has no rows. Clicks on column or row headers give
        ' -1 indexes and get no menu.
        If xcurrencyManager.Position > -1 Then
            If e.ColumnIndex > -1 And e.RowIndex > -1 Then
                gridStockTakeHeaders.ClearSelection()
                ' Makes the clicked cell current so the grid's current row is the row the menu
                ' acts on.
                gridStockTakeHeaders.CurrentCell = gridStockTakeHeaders(e.ColumnIndex, e.RowIndex)
                ClassStockTake.ShowContextHeadersMenu(xview(e.RowIndex).Row)
            End If
        End If

    End Sub

    Private Sub gridStockTakeHeaders_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gridStockTakeHeaders.MouseDown
        ' Mono never raises CellContextMenuStripNeeded, so its right-click asks for the row's menu
        ' here, before Mono shows the grid's menu as the button is let go.
        Dim hit As DataGridView.HitTestInfo = gridStockTakeHeaders.HitTest(e.X, e.Y)
        ' A right-click on empty grid space gives -1 indexes, which the called handler ignores.
        If RUNNINGUNDERMONO And e.Button = MouseButtons.Right Then gridStockTakeHeaders_CellContextMenuStripNeeded(sender, New DataGridViewCellContextMenuStripNeededEventArgs(hit.ColumnIndex, hit.RowIndex))
    End Sub

    ''' <summary>
    ''' Greys every cell of a header row whose ReviewStatus decodes to Complete. Rows with a null
    ''' status keep the default colour.
    ''' </summary>
    Private Sub gridStockTakeHeaders_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles gridStockTakeHeaders.CellFormatting

        Dim xrowView As System.Data.DataRowView
        Dim xcurrencyManager As CurrencyManager
        Dim xview As System.Data.DataView

        xcurrencyManager = CType(ffrmMain.BindingContext(ffrmStockTake.gridStockTakeHeaders.DataSource, ffrmStockTake.gridStockTakeHeaders.DataMember), CurrencyManager)
        xview = CType(xcurrencyManager.List, DataView)

        If e.RowIndex > -1 Then

            Dim xcolumnName As String = gridStockTakeHeaders.Columns(e.ColumnIndex).Name

            ' Any error while decoding is swallowed, so the cell still paints with its default
            ' style.
            Try
                If Not IsDBNull(xview(e.RowIndex).Item("ReviewStatus")) Then
                    If ClassStockTake.DecodeStockTakeReviewStatus(xview(e.RowIndex).Item("ReviewStatus")) = StockTakeReviewStatus.Complete Then
                        e.CellStyle.ForeColor = SystemColors.GrayText
                    End If
                End If

            Catch ex As Exception

            End Try


        End If

    End Sub

    Private Sub gridStockTakeHeaders_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles gridStockTakeHeaders.ColumnWidthChanged
        ' Saves each column width under a key built from its header text, with spaces turned into
        ' underscores; for example, "Qty Actual" is stored as "GridStockTakeHeaders_Qty_Actual".
        Settings.SetValue("GridStockTakeHeaders_" & e.Column.HeaderText.Replace(" ", "_"), e.Column.Width)
    End Sub



    Private Sub comboStockTakeFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboStockTakeFilter.SelectedIndexChanged
        ClassStockTake.FilterStockTakeGrid()
    End Sub

    ''' <summary>
    ''' Selects the rows that are Matched, Reviewed or Recount, plus Adjusted rows that already have
    ''' a Qty_Actual_Reviewed. Adjusted rows with a null reviewed quantity stay unselected.
    ''' </summary>
    Private Sub btnStockTakeSelectAll_Click(sender As Object, e As EventArgs) Handles btnStockTakeSelectAll.Click
        Dim xrowIndex As Integer
        gridStockTakeReview.ClearSelection()

        For xrowIndex = 0 To dvStockTake.Count - 1
            If dvStockTake(xrowIndex)("Status") = StockTakeStatus.Matched Or dvStockTake(xrowIndex)("Status") = StockTakeStatus.Reviewed Or dvStockTake(xrowIndex)("Status") = StockTakeStatus.Recount Or (dvStockTake(xrowIndex)("Status") = StockTakeStatus.Adjusted And Not IsDBNull(dvStockTake(xrowIndex)("Qty_Actual_Reviewed"))) Then
                gridStockTakeReview.Rows(xrowIndex).Selected = True
            End If
        Next xrowIndex
        ' Repaints the grid so the new selection shows at once.
        gridStockTakeReview.Invalidate()

    End Sub

    ''' <summary>
    ''' Besides deselecting, this resets every Matched, Reviewed, Recount or Adjusted row to
    ''' Reviewed and clears its description, so those earlier statuses are lost. Rows in any other
    ''' status are left alone.
    ''' </summary>
    Private Sub btnStockTakeUnSelectAll_Click(sender As Object, e As EventArgs) Handles btnStockTakeUnSelectAll.Click
        Dim xrowIndex As Integer
        For xrowIndex = 0 To dvStockTake.Count - 1
            If dvStockTake(xrowIndex)("Status") = StockTakeStatus.Matched Or dvStockTake(xrowIndex)("Status") = StockTakeStatus.Reviewed Or dvStockTake(xrowIndex)("Status") = StockTakeStatus.Recount Or dvStockTake(xrowIndex)("Status") = StockTakeStatus.Adjusted Then
                dvStockTake(xrowIndex)("Status") = StockTakeStatus.Reviewed
                dvStockTake(xrowIndex)("StatusDescription") = ""
                gridStockTakeReview.Rows(xrowIndex).Selected = False
            End If
        Next xrowIndex
        gridStockTakeReview.Invalidate()
        gridStockTakePreview.ClearSelection()
    End Sub

    Private Sub btnStockTakeCancel_Click(sender As Object, e As EventArgs) Handles btnStockTakeCancel.Click
        ' Nothing is saved here. The header list is only reloaded before the review closes.
        ClassStockTake.PopulateStockTakeHeaders()
        ' Headers first: Mono fails removing the selected tab while a button on it has focus.
        TabControl1.SelectedIndex = 0
        TabControl1.Controls.Remove(tabReview)
        ' These values mark that no stock-take is open for review.
        CurrentStockTakeID = -1
        CurrentListID = -1
        CurrentStockTakeListType = StockTakeListType.Empty
    End Sub

    Private Sub btnStockTakeSave_Click(sender As Object, e As EventArgs) Handles btnStockTakeSave.Click

        Dim xfrmStockTakeSave As New frmStockTakeSave
        Dim xfrmStockTakeNew As New frmStockTakeNew
        Dim xclassStockTake As New ClassStockTake
        Dim xresult As Boolean
        Dim xblindListResult As Boolean
        Dim xrecountListResult As Boolean
        Dim xstockTakeName As String = ""
        Dim xfilter As String
        Dim xkeepFilter As String
        Dim xtreeNode As TreeNode

        'this avoids the dtstocktakeitems message on exit
        dtStockTakeItems.AcceptChanges()

        ' Each check below reads dvStockTake.Count under its own filter. The order of the checks
        ' decides which dialogs the user sees.
        Try
            ' The user's filter is kept here because the three checks below replace RowFilter; it
            ' is put back in the Finally.
            xkeepFilter = dvStockTake.RowFilter
            ' First check, adjusted items. The dialog shows two counts: all adjusted items, and
            ' the subset with a non-zero SageAdjustment. For example, 12 adjusted items of which 5
            ' change stock would show 12 and 5. xresult is set only if the dialog returns OK.
            xfilter = "Status = " & StockTakeStatus.Adjusted
            dvStockTake.RowFilter = xfilter
            If dvStockTake.Count > 0 Then
                xfrmStockTakeSave.lblStockTakeItemCount.Text = dvStockTake.Count
                xfrmStockTakeSave.dtStockTakeDate.Visible = True
                xfilter = "(Status = " & StockTakeStatus.Adjusted & ") AND (SageAdjustment <> 0)"
                dvStockTake.RowFilter = xfilter
                xfrmStockTakeSave.lblStockTakeAdjustmentCount.Text = dvStockTake.Count
                xfrmStockTakeSave.ShowDialog()
                If xfrmStockTakeSave.DialogResult = Windows.Forms.DialogResult.OK Then
                    xresult = True
                End If
            Else
                ' With no adjusted items the save dialog is never shown, and its date picker
                ' supplies the date passed to SaveStockTakeResults below.
                xfrmStockTakeSave.dtStockTakeDate.Value = Nothing
            End If

            ' Second check, recount items. These open the new-list dialog preset as a blind
            ' recount list, named "Recounts" followed by the day/month and the hour:minute.
            xfilter = "Status = " & StockTakeStatus.Recount
            dvStockTake.RowFilter = xfilter
            If dvStockTake.Count > 0 Then
                xfrmStockTakeNew.PopulateTreeview()
                xfrmStockTakeNew.txtStockTakeName.Text = "Recounts " & Format(Date.Now, "dd/MM HH:mm")
                xfrmStockTakeNew.Text = "New Stock-List for Recounts"

                'SELECT RECOUNTS LIST
                For Each xtreeNode In xfrmStockTakeNew.TreeViewStockLists.Nodes(0).Nodes
                    If xtreeNode.Text = "Recounts" Then
                        xtreeNode.Expand()
                        xfrmStockTakeNew.TreeViewStockLists.SelectedNode = xtreeNode
                        Exit For
                    Else
                        xtreeNode.Collapse()
                    End If
                Next


                xfrmStockTakeNew.ThisIsRecountsList = True
                xfrmStockTakeNew.GroupBoxType.Visible = True
                xfrmStockTakeNew.optBlindList.Checked = True
                xfrmStockTakeNew.GroupBoxSubTotal.Visible = False
                xfrmStockTakeNew.GroupBoxMultipleLocations.Visible = True
                xfrmStockTakeNew.ShowDialog()
                ' The list name is kept only on OK. Otherwise xstockTakeName stays an empty string
                ' when passed to the save.
                If xfrmStockTakeNew.DialogResult = Windows.Forms.DialogResult.OK Then
                    xrecountListResult = True
                    xstockTakeName = xfrmStockTakeNew.txtStockTakeName.Text
                End If
            End If

            ' Third check: any item whose Status_PO is Saved is enough to trigger the save, with
            ' no dialog.
            xfilter = "Status_PO = " & StockTakeStatusPO.Saved
            dvStockTake.RowFilter = xfilter
            If dvStockTake.Count > 0 Then
                xblindListResult = True
            End If
        Catch ex As Exception
            ' A failure here is shown and nothing is saved, so the review stays open.
            MessageBox.Show(ex.Message, "Stock-Take Review", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        Finally
            dvStockTake.RowFilter = xkeepFilter
        End Try

        ' Saves if any of the three checks succeeded. If both dialogs are cancelled and no item
        ' has a Saved Status_PO, nothing is saved, but the review still closes below.
        If xresult = True Or xrecountListResult = True Or xblindListResult = True Then
            xclassStockTake.SaveStockTakeResults(CurrentStockTakeID, xfrmStockTakeSave.dtStockTakeDate.Value, xstockTakeName)
        End If


        ' The review closes and the current stock-take state resets whether or not a save ran.
        TabControl1.SelectedTab = tabStockTakeHeaders
        TabControl1.Controls.Remove(tabReview)
        xfrmStockTakeSave = Nothing
        xclassStockTake = Nothing
        CurrentStockTakeID = -1
        CurrentListID = -1
        CurrentStockTakeListType = StockTakeListType.Empty

        xfrmStockTakeSave = Nothing
        xfrmStockTakeNew = Nothing
    End Sub



    ''' <summary>
    ''' Going back to the Stock-Takes tab reloads the headers, so changes made elsewhere show up.
    ''' Other tabs do nothing here.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If Not IsNothing(TabControl1.SelectedTab) Then
            Select Case TabControl1.SelectedTab.Text
                Case "List Builder"
                Case "Stock-Takes"
                    ClassStockTake.PopulateStockTakeHeaders()
                Case Else
            End Select
        End If
    End Sub

End Class
