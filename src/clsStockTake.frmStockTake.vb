' Event handlers for the stock take form cover four areas: the review grid, the list builder tree
' with its preview grid and filter lists, the serial number tab, and the stock take headers grid.
' Review, serial number and locations edits are written straight into the DataView behind each
' grid, and the CellFormatting handlers later turn the Status, Status_PO and Selected values set
' there into flag images. The list builder is locked while a list is open for editing, which is
' shown by CurrentListID being above -1; the cancel and close buttons set it back to -1. The SN
' tab's cancel and save handlers clear CurrentStockTakeID, CurrentListID and
' CurrentStockTakeListType when the tab is closed.
Imports System.Data.SqlClient
Imports Sage.Accounting.StockManagement

Partial Public Class frmStockTake
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' After a reviewed quantity is typed in, this recomputes the row's Sage adjustment in memory,
    ''' so the grid shows the new difference without reloading from the database.
    ''' </summary>
    Private Sub gridStockTakeReview_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridStockTakeReview.CellEndEdit
        Dim cmMain As CurrencyManager
        Dim dvGridView As DataView
        ' Gets the DataView the grid is bound to, through the main form's binding context, so that
        ' e.RowIndex can be used directly as the view's row index.
        cmMain = ffrmMain.BindingContext(gridStockTakeReview.DataSource, gridStockTakeReview.DataMember)
        dvGridView = cmMain.List

        If e.RowIndex > -1 Then
            Select Case gridStockTakeReview.Columns.Item(e.ColumnIndex).Name

                Case "colQtyReview"
                    Dim dbAdjustment As Double
                    ' The adjustment is only recomputed when both quantities are present. For
                    ' example, reviewed 12 against Sage 10 gives 2, and reviewed 7 against Sage 10
                    ' gives -3. If either value is DBNull, the stored adjustment is left
                    ' unchanged.
                    If Not IsDBNull(dvGridView(e.RowIndex).Item("Qty_Actual_Reviewed")) And Not IsDBNull(dvGridView(e.RowIndex).Item("Qty_In_Stock_Sage")) Then
                        dbAdjustment = dvGridView(e.RowIndex).Item("Qty_Actual_Reviewed") - dvGridView(e.RowIndex).Item("Qty_In_Stock_Sage")
                        dvGridView(e.RowIndex).Item("SageAdjustment") = dbAdjustment 'This calculated in the select proc but needs to be updated on current in-memory data view
                        ' colQtyAdjust is a different cell from the one just edited, so it has to
                        ' be invalidated to repaint with the new value.
                        gridStockTakeReview.InvalidateCell(gridStockTakeReview.Item("colQtyAdjust", e.RowIndex))
                    End If

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Formatting here never changes the data. It swaps the displayed values for text or flag
    ''' images, based on the row's columns in the bound view.
    ''' </summary>
    Private Sub gridStockTakeReview_CellFormatting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridStockTakeReview.CellFormatting
        Dim cmMain As CurrencyManager
        Dim dvGridView As DataView
        cmMain = ffrmMain.BindingContext(gridStockTakeReview.DataSource, gridStockTakeReview.DataMember)
        dvGridView = cmMain.List

        If e.RowIndex > -1 Then
            Select Case gridStockTakeReview.Columns.Item(e.ColumnIndex).Name

                Case "colQtyA1", "colQtyA2", "colQtyA3"
                    Try
                        ' The scan column is found through the column's DataPropertyName, so a
                        ' single branch serves all three count columns. A DBNull count is shown as
                        ' grey italic "Not scanned", and any exception while reading it leaves the
                        ' cell as it was.
                        If IsDBNull(dvGridView(e.RowIndex).Item(gridStockTakeReview.Columns.Item(e.ColumnIndex).DataPropertyName)) Then
                            e.Value = "Not scanned"
                            e.CellStyle.Font = fntItalic
                            e.CellStyle.ForeColor = SystemColors.GrayText
                        End If

                    Catch ex As Exception

                    End Try

                Case "colStatus"
                    ' The Status values drawn here are the ones written by the Recount button (3,
                    ' orange) and the Update button (4, green). Any value not listed, including
                    ' DBNull, shows the transparent blank image.
                    Select Case dvGridView(e.RowIndex).Item("Status")
                        Case 3, 6 'pending recount/serial recount
                            e.Value = My.Resources.image_flag_orange
                        Case 4, 7, 8 'pending update
                            e.Value = My.Resources.image_flag_green
                        Case Else 'white flag
                            e.Value = My.Resources.blank16_trans
                    End Select
                Case "colStatusPO"
                    ' Status_PO is decoded through ClassStockTake before matching. RaisingPO,
                    ' which the Raise PO button sets, shows a blue flag.
                    Select Case ClassStockTake.DecodeStockTakeStatusPO(dvGridView(e.RowIndex).Item("Status_PO"))
                        Case StockTakeStatusPO.RaisingPO, StockTakeStatusPO.PreparingToRaisePO 'pending raise
                            e.Value = My.Resources.image_flag_blue
                        Case Else 'white flag
                            e.Value = My.Resources.blank16_trans
                    End Select
            End Select
        End If
    End Sub

    Private Sub gridStockTakeReview_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles gridStockTakeReview.CellValidating
        Dim cmMain As CurrencyManager
        Dim dvGridView As DataView
        cmMain = ffrmMain.BindingContext(gridStockTakeReview.DataSource, gridStockTakeReview.DataMember)
        dvGridView = cmMain.List

        If e.RowIndex > -1 Then
            Select Case gridStockTakeReview.Columns.Item(e.ColumnIndex).Name

                Case "colQtyReview"
                    ' An empty entry is accepted so a reviewed quantity can be cleared; any other
                    ' non-numeric text cancels validation and keeps the user in the cell. Mono
                    ' passes the parsed number, not the text, which CStr turns back into text.
                    If Not (IsNumeric(e.FormattedValue) Or CStr(e.FormattedValue) = "") Then
                        ' For example, "12" and an empty cell pass, while "12x" sets Cancel.
                        e.Cancel = True
                    End If
            End Select
        End If
    End Sub

    Private Sub gridStockTakeReview_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles gridStockTakeReview.ColumnWidthChanged
        ' Saves each column width under a key built from its data property name, with spaces
        ' replaced by underscores. For example, a column bound to "Stock Code" is stored as
        ' "GridStockTakeReview_Stock_Code".
        Settings.SetValue("GridStockTakeReview_" & e.Column.DataPropertyName.Replace(" ", "_"), e.Column.Width)
    End Sub

    Private Sub gridStockTakeReview_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gridStockTakeReview.MouseUp
        ' Passes every mouse-up to ShowColumnHeaderMenu, which decides from the event whether the
        ' column header menu is shown.
        ShowColumnHeaderMenu(gridStockTakeReview, e)
    End Sub
    ''' <summary>
    ''' Handling DataError at all, even with an empty body, stops the DataGridView from showing its
    ''' default error dialog when a bound value can't be formatted or parsed.
    ''' </summary>
    Private Sub gridStockTakeReview_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gridStockTakeReview.DataError

    End Sub

    ''' <summary>
    ''' Marks each selected review row as pending update and then clears its selection. Nothing is
    ''' written to the database here; only the in-memory view changes.
    ''' </summary>
    Private Sub btnStockTakeUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStockTakeUpdate.Click
        Dim cmMain As CurrencyManager
        Dim dvGridView As DataView

        cmMain = Me.BindingContext(gridStockTakeReview.DataSource, gridStockTakeReview.DataMember)
        dvGridView = cmMain.List

        Dim i As Integer
        With gridStockTakeReview
            ' Grid row i is taken to be view row i, because the grid's rows come from this bound
            ' list in its order.
            For i = 0 To .Rows.Count - 1
                If .Rows.Item(i).Selected Then
                    'Only update if the updated action based on recorded reviewed qty
                    If Not IsDBNull(dvGridView(i).Item("Qty_Actual_Reviewed")) Then
                        dvGridView(i).Item("Status") = 4
                        dvGridView(i).Item("StatusDescription") = "Pending Update"
                    End If
                    ' Deselecting each handled row makes a second click act only on rows that are
                    ' selected again.
                    .Rows.Item(i).Selected = False
                End If
            Next
        End With
        ' Repaints the whole grid so that CellFormatting redraws the status flags from the new
        ' Status values.
        gridStockTakeReview.Invalidate()
    End Sub

    ''' <summary>
    ''' Unlike Update, Recount marks every selected row, whether or not a reviewed quantity has been
    ''' entered. Status 3 is drawn as an orange flag.
    ''' </summary>
    Private Sub btnStockTakeRecount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStockTakeRecount.Click
        Dim cmMain As CurrencyManager
        Dim dvGridView As DataView

        cmMain = Me.BindingContext(gridStockTakeReview.DataSource, gridStockTakeReview.DataMember)
        dvGridView = cmMain.List

        Dim i As Integer
        With gridStockTakeReview
            For i = 0 To .Rows.Count - 1
                If .Rows.Item(i).Selected Then

                    dvGridView(i).Item("Status") = 3
                    dvGridView(i).Item("StatusDescription") = "Pending Recount"
                    .Rows.Item(i).Selected = False

                End If
            Next
        End With
        gridStockTakeReview.Invalidate()
    End Sub

    Private Sub btnStockTakeRaisePO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStockTakeRaisePO.Click
        Dim cmMain As CurrencyManager
        Dim dvGridView As DataView

        cmMain = Me.BindingContext(gridStockTakeReview.DataSource, gridStockTakeReview.DataMember)
        dvGridView = cmMain.List

        Dim i As Integer
        With gridStockTakeReview
            For i = 0 To .Rows.Count - 1
                If .Rows.Item(i).Selected Then
                    ' A PO is only flagged for rows that have a reviewed quantity and no PO status
                    ' yet, so repeated clicks don't overwrite a PO already in progress.
                    If Not IsDBNull(dvGridView(i).Item("Qty_Actual_Reviewed")) And IsDBNull(dvGridView(i).Item("Status_PO")) Then
                        dvGridView(i).Item("Status_PO") = StockTakeStatusPO.RaisingPO
                        dvGridView(i).Item("StatusDescription") = "Raising PO"
                    End If
                    .Rows.Item(i).Selected = False
                End If
            Next
        End With
        gridStockTakeReview.Invalidate()
    End Sub

    ''' <summary>
    ''' Writes a finished node rename to the database. The node's depth decides whether a group or a
    ''' stock take list is renamed, and the node's Tag supplies its id.
    ''' </summary>
    Private Sub TreeViewListBuilder_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TreeViewListBuilder.AfterLabelEdit
        Dim CSQL As New ClassSQL

        ' Label is Nothing when the user cancels the edit, and in that case nothing is written.
        If Not IsNothing(e.Node) And Not IsNothing(e.Label) Then

            ' Children of the root node are groups, and their id goes in the group argument.
            ' Deeper editable nodes are lists, and their id goes in the list argument instead.
            If e.Node.Parent Is TreeViewListBuilder.Nodes(0) Then
                'Renaming a group
                CSQL.WriteListBuilder(SQLAction.RenameGroup, e.Node.Tag, e.Label, -1, "", StockTakeListType.Manager, "", "", -1, False, "", "", "", "", False, 0, 0.0, 0, 0, "", -1)
            Else
                'Renaming a stock take list
                CSQL.WriteListBuilder(SQLAction.RenameStockList, 0, Nothing, e.Node.Tag, e.Label, StockTakeListType.Manager, "", "", -1, False, "", "", "", "", False, 0, 0.0, 0, 0, "", -1)
            End If

            'Update the preview window header
            If labStockTakePreviewHeader.Visible = True And CurrentListID = e.Node.Tag Then
                ' Keeps the preview header in step when the renamed list is the one currently open
                ' for editing.
                labStockTakePreviewHeader.Text = "Edit: " & e.Label
            End If

            ' Closes the shared CONN connection after the write.
            CONN.Close()

            Cursor.Current = Cursors.Default
        Else

        End If

        CSQL = Nothing
    End Sub


    ''' <summary>
    ''' Only group nodes (children of the root) and list nodes (grandchildren of the root) can be
    ''' renamed. The root itself and any deeper node have their edit cancelled.
    ''' </summary>
    Private Sub TreeViewListBuilder_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TreeViewListBuilder.BeforeLabelEdit
        If e.Node Is TreeViewListBuilder.Nodes(0) Then
            e.CancelEdit = True
        Else
            If e.Node.Parent Is TreeViewListBuilder.Nodes(0) Or e.Node.Parent.Parent Is TreeViewListBuilder.Nodes(0) Then 'IS a top level group or a stock take list
            Else
                e.CancelEdit = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' While a list is open for editing, tree selection is frozen, so the list in the preview can't
    ''' be switched. The cancel and close buttons release the lock by setting CurrentListID back to
    ''' -1.
    ''' </summary>
    Private Sub TreeViewListBuilder_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeViewListBuilder.BeforeSelect
        Try
            If CurrentListID > -1 Then e.Cancel = True
        Catch ex As Exception

        End Try

    End Sub


    Private Sub TreeViewListBuilder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeViewListBuilder.Click
        ' Each click asks ClassListBuilder to re-highlight the builder rows for the current
        ' selection.
        ClassListBuilder.StockBuilder_HighLightRows()
    End Sub

    ''' <summary>
    ''' Selects the node under the pointer on any button, then chooses a right-click menu from that
    ''' node's depth.
    ''' </summary>
    Private Sub TreeViewListBuilder_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeViewListBuilder.MouseDown
        Dim tn As TreeNode = TreeViewListBuilder.GetNodeAt(e.X, e.Y)
        ' Setting SelectedNode here still goes through BeforeSelect, so while a list is being
        ' edited the selection does not move.
        TreeViewListBuilder.SelectedNode = tn

        ' When no list is being edited, a right-click gets the root menu for the root node, the
        ' folder menu for a group, and the edit menu for a list. A click on empty space, or any
        ' click while editing, removes the context menu.
        If Not IsNothing(tn) And CurrentListID = -1 Then
            If e.Button = MouseButtons.Right Then

                If tn Is ffrmStockTake.TreeViewListBuilder.Nodes(0) Then
                    TreeViewListBuilder.ContextMenuStrip = ContextMenu_StockListBuilder_Root
                ElseIf tn.Parent Is TreeViewListBuilder.Nodes(0) Then
                    TreeViewListBuilder.ContextMenuStrip = ContextMenu_StockListBuilder_Folders
                ElseIf tn.Parent.Parent Is TreeViewListBuilder.Nodes(0) Then
                    TreeViewListBuilder.ContextMenuStrip = ContextMenu_StockListBuilder_Edit
                Else
                    TreeViewListBuilder.ContextMenuStrip = Nothing
                End If

            End If
        Else
            TreeViewListBuilder.ContextMenuStrip = Nothing
        End If
    End Sub
    ''' <summary>
    ''' A preview row is drawn in highlight colours when any one of its five selection flags equals
    ''' 1. If none does, it gets the normal window colours.
    ''' </summary>
    Private Sub gridStockTakePreview_CellFormatting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridStockTakePreview.CellFormatting
        Dim cmMain As CurrencyManager
        Dim dvGridView As DataView

        cmMain = ffrmMain.BindingContext(gridStockTakePreview.DataSource, gridStockTakePreview.DataMember)
        dvGridView = cmMain.List

        If e.RowIndex > -1 Then
            Try
                ' If any flag can't be compared, the exception is swallowed and the cell keeps
                ' whatever style it already had.
                If dvGridView(e.RowIndex).Item("Stock_Code_CheckBox") = 1 Or
                    dvGridView(e.RowIndex).Item("Selected_ThisList_Stock_Cat") = 1 Or
                    dvGridView(e.RowIndex).Item("Selected_ThisList_SageLocation") = 1 Or
                    dvGridView(e.RowIndex).Item("Selected_ThisList_Dept_Number") = 1 Or
                    dvGridView(e.RowIndex).Item("Selected_ThisList_Purchase_Ref") = 1 Then

                    e.CellStyle.BackColor = SystemColors.Highlight
                    e.CellStyle.ForeColor = SystemColors.HighlightText
                Else
                    e.CellStyle.BackColor = SystemColors.Window
                    e.CellStyle.ForeColor = SystemColors.ControlText
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub gridStockTakePreview_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridStockTakePreview.CellValueChanged
        ' Repaints the whole row so that CellFormatting re-evaluates the highlight after a flag
        ' cell changes.
        gridStockTakePreview.InvalidateRow(e.RowIndex)
    End Sub

    ''' <summary>
    ''' One handler serves two events with different argument types, so e is typed as Object and its
    ''' ColumnIndex and RowIndex are read late-bound.
    ''' </summary>
    Private Sub gridStockTakePreview_TickFromValue(ByVal sender As System.Object, ByVal e As Object) Handles gridStockTakePreview.CellFormatting, gridStockTakePreview.CellBeginEdit
        TickFromValue(gridStockTakePreview, e.ColumnIndex, e.RowIndex)
    End Sub

    Private Sub btnStockTakeListNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockTakeListNew.Click
        ClassListBuilder.NewStockList()
    End Sub

    ''' <summary>
    ''' Leaves list editing without saving: it collapses the preview panel and resets CurrentListID,
    ''' which unlocks tree selection and context menus.
    ''' </summary>
    Private Sub btnStockTakeListEditCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockTakeListEditCancel.Click
        btnStockTakeListNew.Enabled = True
        labStockTakePreviewHeader.Text = ""
        SplitContainerListBuilder.Panel2Collapsed = True
        CurrentListID = -1
    End Sub

    Private Sub btnStockTakeListEditClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockTakeListEditClose.Click
        ' Saves first and then runs the same reset as cancel.
        ClassListBuilder.StockListSave()
        btnStockTakeListNew.Enabled = True
        labStockTakePreviewHeader.Text = ""
        SplitContainerListBuilder.Panel2Collapsed = True
        CurrentListID = -1
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the check state changes, so e.NewValue is used to decide the new
    ''' state. The Selected flag is written to the distinct table's default view at the same index
    ''' as the list item, which assumes the list is bound in that view's order.
    ''' </summary>
    Private Sub CheckedList_Stock_Cat_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedList_Stock_Cat.ItemCheck
        If e.NewValue = CheckState.Checked Then
            dtDistinct_Stock_Cat.DefaultView(e.Index)("Selected") = 1
            ClassListBuilder.HighLight_Selected_StockCat(CType(CheckedList_Stock_Cat.Items(e.Index), DataRowView).Item("Category"), True)
        Else
            dtDistinct_Stock_Cat.DefaultView(e.Index)("Selected") = 0
            ClassListBuilder.HighLight_Selected_StockCat(CType(CheckedList_Stock_Cat.Items(e.Index), DataRowView).Item("Category"), False)
        End If
    End Sub

    Private Sub CheckedList_Purchase_Ref_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedList_Purchase_Ref.ItemCheck
        If e.NewValue = CheckState.Checked Then
            dtDistinct_Purchase_Ref.DefaultView(e.Index)("Selected") = 1
            ClassListBuilder.HighLight_Selected_PurchaseRef(CType(CheckedList_Purchase_Ref.Items(e.Index), DataRowView).Item("Purchase_Ref"), True)
        Else
            dtDistinct_Purchase_Ref.DefaultView(e.Index)("Selected") = 0
            ClassListBuilder.HighLight_Selected_PurchaseRef(CType(CheckedList_Purchase_Ref.Items(e.Index), DataRowView).Item("Purchase_Ref"), False)
        End If
    End Sub

    Private Sub CheckedList_Dept_Number_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedList_Dept_Number.ItemCheck
        If e.NewValue = CheckState.Checked Then
            dtDistinct_Dept_Number.DefaultView(e.Index)("Selected") = 1
            ClassListBuilder.HighLight_Selected_Dept_Number(CType(CheckedList_Dept_Number.Items(e.Index), DataRowView).Item("Department"), True)
        Else
            dtDistinct_Dept_Number.DefaultView(e.Index)("Selected") = 0
            ClassListBuilder.HighLight_Selected_Dept_Number(CType(CheckedList_Dept_Number.Items(e.Index), DataRowView).Item("Department"), False)
        End If
    End Sub

    Private Sub CheckedList_SageLocation_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedList_SageLocation.ItemCheck
        If e.NewValue = CheckState.Checked Then
            dtDistinct_SageLocation.DefaultView(e.Index)("Selected") = 1
            ClassListBuilder.HighLight_Selected_SageLocation(CType(CheckedList_SageLocation.Items(e.Index), DataRowView).Item("SageLocation"), True)
        Else
            dtDistinct_SageLocation.DefaultView(e.Index)("Selected") = 0
            ClassListBuilder.HighLight_Selected_SageLocation(CType(CheckedList_SageLocation.Items(e.Index), DataRowView).Item("SageLocation"), False)
        End If
    End Sub

    Private Sub CheckedList_Stock_Cat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedList_Stock_Cat.SelectedIndexChanged

    End Sub

    Private Sub TreeViewListBuilder_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewListBuilder.AfterSelect

    End Sub

    ''' <summary>
    ''' The green flag shows rows whose Selected flag was set by the SN Update button. Grid
    ''' selection alone does not set it.
    ''' </summary>
    Private Sub gridStockTakeSN_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridStockTakeSN.CellFormatting
        Dim cmMain As CurrencyManager
        Dim dvGridView As DataView
        cmMain = ffrmMain.BindingContext(gridStockTakeSN.DataSource, gridStockTakeSN.DataMember)
        dvGridView = cmMain.List

        If e.RowIndex > -1 Then
            Select Case gridStockTakeSN.Columns.Item(e.ColumnIndex).Name
                Case "colStatus"
                    Select Case dvGridView(e.RowIndex).Item("Selected")
                        Case 1 'selected
                            e.Value = My.Resources.image_flag_green
                        Case Else 'white flag
                            e.Value = My.Resources.blank16_trans
                    End Select

                Case "colStatusDesc"
                    Try
                        ' Only the exact text "Not Scanned" is dimmed, and any other status keeps
                        ' the default style.
                        If Not IsDBNull(e.Value) Then
                            Select Case e.Value.ToString
                                Case "Not Scanned"
                                    e.CellStyle.Font = fntItalic
                                    e.CellStyle.ForeColor = SystemColors.GrayText
                                Case Else

                            End Select
                        End If
                    Catch ex As Exception

                    End Try


            End Select
        End If
    End Sub

    ''' <summary>
    ''' The empty handler suppresses the default DataGridView error dialog for this grid.
    ''' </summary>
    Private Sub gridStockTakeSN_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gridStockTakeSN.DataError

    End Sub

    ''' <summary>
    ''' Selects grid rows whose Status is above 0, using row index i in dvStockTake as grid row i.
    ''' Only the grid selection changes here; the Selected flag is not touched until Update.
    ''' </summary>
    Private Sub btnSNSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSNSelectAll.Click
        Dim i As Integer
        gridStockTakeSN.ClearSelection()
        For i = 0 To dvStockTake.Count - 1
            If dvStockTake(i).Item("Status") > 0 Then
                gridStockTakeSN.Rows(i).Selected = True
            End If
        Next
        gridStockTakeSN.Invalidate()
    End Sub

    ''' <summary>
    ''' Clears both the grid selection and the Selected flag in the data, which also removes the
    ''' green flags.
    ''' </summary>
    Private Sub btnSNUnselectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSNUnselectAll.Click

        Dim i As Integer
        For i = 0 To dvStockTake.Count - 1
            gridStockTakeSN.Rows(i).Selected = False
            dvStockTake(i).Item("Selected") = 0
        Next
        gridStockTakeSN.Invalidate()
        gridStockTakeSN.ClearSelection()
    End Sub

    ''' <summary>
    ''' Flags each selected serial row for processing according to its current status, without
    ''' deselecting it.
    ''' </summary>
    Private Sub btnSNUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSNUpdate.Click
        Dim cmMain As CurrencyManager
        Dim dvGridView As DataView

        cmMain = Me.BindingContext(gridStockTakeSN.DataSource, gridStockTakeSN.DataMember)
        dvGridView = cmMain.List

        Dim i As Integer
        With gridStockTakeSN
            For i = 0 To .Rows.Count - 1
                If .Rows.Item(i).Selected Then
                    ' Status 0 moves to 3 with "To book-out". Statuses 1, 2 and 5 keep their
                    ' status and only get the flag and a new description. Any other status,
                    ' including 3 after an earlier run, is left alone.
                    Select Case dvGridView(i).Item("Status")
                        Case 0
                            dvGridView(i).Item("Selected") = 1
                            dvGridView(i).Item("Status") = 3
                            dvGridView(i).Item("StatusDescription") = "To book-out"
                        Case 1
                            dvGridView(i).Item("Selected") = 1
                        Case 2
                            dvGridView(i).Item("Selected") = 1
                            dvGridView(i).Item("StatusDescription") = "To update location"
                        Case 5 'not in sage
                            dvGridView(i).Item("Selected") = 1
                            dvGridView(i).Item("StatusDescription") = "To Add"
                    End Select
                End If
            Next
        End With
        gridStockTakeSN.Invalidate()

    End Sub

    ''' <summary>
    ''' Discards the serial number tab. It reloads the headers, closes the tab and clears the
    ''' current stock take state.
    ''' </summary>
    Private Sub btnSNCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSNCancel.Click
        ClassStockTake.PopulateStockTakeHeaders()
        ' Headers first: Mono fails removing the selected tab while a button on it has focus.
        TabControl1.SelectedIndex = 0
        TabControl1.Controls.Remove(TabSN)
        CurrentStockTakeID = -1
        CurrentListID = -1
        CurrentStockTakeListType = StockTakeListType.Empty
    End Sub

    ''' <summary>
    ''' Saves the serial number results and then closes the tab the same way cancel does.
    ''' </summary>
    Private Sub btnSNSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSNSave.Click
        Dim CStockTake As New ClassStockTake
        ' AcceptChanges runs before the save, so every row reaches SaveStockTakeSN with an
        ' Unchanged row state.
        dtStockTakeItems.AcceptChanges()
        Try
            CStockTake.SaveStockTakeSN(CurrentStockTakeID)
        Catch ex As Exception

        End Try
        ' The tab is closed and the state reset whether or not SaveStockTakeSN throws.
        TabControl1.SelectedTab = tabStockTakeHeaders
        TabControl1.Controls.Remove(TabSN)
        CurrentStockTakeID = -1
        CurrentListID = -1
        CurrentStockTakeListType = StockTakeListType.Empty
        CStockTake = Nothing
    End Sub

    Private Sub comboSNFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboSNFilter.SelectedIndexChanged
        ' Re-applies the serial number grid filter for the newly chosen option.
        ClassStockTake.FilterSNGrid()
    End Sub


    Private Sub gridStockTakeHeaders_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gridStockTakeHeaders.MouseUp

        ' On a right-click over an empty headers grid, the row actions are hidden before the menu
        ' is shown.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If Me.gridStockTakeHeaders.Rows.Count = 0 Then
                Me.gridStockTakeHeaders.ContextMenuStrip.Items("miReview").Visible = False
                Me.gridStockTakeHeaders.ContextMenuStrip.Items("miPrint").Visible = False
                Me.gridStockTakeHeaders.ContextMenuStrip.Items("miDelete").Visible = False
                Me.gridStockTakeHeaders.ContextMenuStrip.Items("miFinish").Visible = False
                Me.gridStockTakeHeaders.ContextMenuStrip.Items("miConvert").Visible = False
            End If

        End If
        ShowColumnHeaderMenu(gridStockTakeHeaders, e)
    End Sub

    Private Sub gridStockTakeReview_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridStockTakeReview.CellContentClick

    End Sub

    Private Sub gridStockTakeLocations_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridStockTakeLocations.CellContentClick

    End Sub

    ''' <summary>
    ''' This is the bin-level version of the review grid's CellEndEdit. The reviewed quantity is
    ''' compared with the bin quantity, and the result is written to BinAdjustment.
    ''' </summary>
    Private Sub gridStockTakeLocations_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridStockTakeLocations.CellEndEdit
        Dim cmMain As CurrencyManager
        Dim dvGridView As DataView

        cmMain = ffrmMain.BindingContext(gridStockTakeLocations.DataSource, gridStockTakeLocations.DataMember)
        dvGridView = cmMain.List

        If e.RowIndex > -1 Then
            Select Case gridStockTakeLocations.Columns.Item(e.ColumnIndex).Name

                Case "colQtyReview"
                    Dim dbAdjustment As Double
                    ' As in the review grid, both values must be present. For example, reviewed 4
                    ' against bin 6 gives -2.
                    If Not IsDBNull(dvGridView(e.RowIndex).Item("Qty_Actual_Reviewed")) And Not IsDBNull(dvGridView(e.RowIndex).Item("Qty_In_Stock_Bin")) Then
                        dbAdjustment = dvGridView(e.RowIndex).Item("Qty_Actual_Reviewed") - dvGridView(e.RowIndex).Item("Qty_In_Stock_Bin")
                        dvGridView(e.RowIndex).Item("BinAdjustment") = dbAdjustment 'This calculated in the select proc but needs to be updated on current in-memory data view
                        gridStockTakeLocations.InvalidateCell(gridStockTakeLocations.Item("colQtyAdjust", e.RowIndex))
                    End If

            End Select
        End If

    End Sub

End Class
