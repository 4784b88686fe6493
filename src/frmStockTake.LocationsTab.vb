' Runs the location review tab of the stock-take form. It formats and paints the locations grid,
' validates reviewed quantities, and lets the user select rows and flag them for a bin update.
' Save and Cancel both return to the headers tab. Each grid handler reads rows through the
' DataView behind the grid's binding, so a grid row index addresses the same row in the view. The
' Update button must run before Save, because Save only writes bins when some row already carries
' the status that its temporary row filter tests for.
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class frmStockTake
    Inherits System.Windows.Forms.Form

#Region "Tab Locations"

    ''' <summary>
    ''' Shared by every instance of the form. It italicises quantity cells that hold no scan.
    ''' </summary>
    Private Shared ReadOnly fntItalic As New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Italic)

    ''' <summary>
    ''' Row index -1 is the column header, so only data rows are restyled. Quantity columns with a
    ''' null value show "Not scanned" in grey italics. The status column shows an image instead of
    ''' its value.
    ''' </summary>
    Private Sub gridStockTakeLocations_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridStockTakeLocations.CellFormatting

        Dim cm As CurrencyManager
        ' The list comes from the main form's BindingContext, so it carries the grid's current
        ' sort and filter and lines up with e.RowIndex.
        cm = DirectCast(ffrmMain.BindingContext(gridStockTakeLocations.DataSource, gridStockTakeLocations.DataMember), CurrencyManager)
        Dim dv As DataView = DirectCast(cm.List, DataView)

        If e.RowIndex > -1 Then
            Select Case gridStockTakeLocations.Columns(e.ColumnIndex).Name
                Case "colQtyA1", "colQtyA2", "colQtyA3"
                    Try
                        ' The column's DataPropertyName is used, so the check follows whatever
                        ' field the column is bound to. Any lookup error leaves the cell as it
                        ' was.
                        If IsDBNull(dv(e.RowIndex)(gridStockTakeLocations.Columns(e.ColumnIndex).DataPropertyName)) Then
                            e.Value = "Not scanned"
                            e.CellStyle.Font = fntItalic
                            e.CellStyle.ForeColor = SystemColors.GrayText
                        End If
                    Catch ex As Exception
                    End Try

                Case "colStatus"
                    With dv(e.RowIndex)
                        ' A green flag appears only for FlaggedBinUpdate or BinUpdated. Every
                        ' other status gets a transparent blank image so the cell still holds a
                        ' picture.
                        If Not (.Item("Status") = StockTakeItemStatus.FlaggedBinUpdate) And Not (.Item("Status") = StockTakeItemStatus.BinUpdated) Then
                            e.Value = My.Resources.blank16_trans
                        Else
                            e.Value = My.Resources.image_flag_green
                        End If
                    End With
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Visually groups rows that share a value in the first sort column. A double top border opens
    ''' a group, a single inset border joins rows inside it, and an outset bottom border closes it.
    ''' For example, sorted values A, A, B give row 0 a double top, row 1 an inset top and outset
    ''' bottom, and row 2 a double top and outset bottom.
    ''' </summary>
    Private Sub gridStockTakeLocations_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles gridStockTakeLocations.CellPainting

        ' This Cell painting overwrites borders for a specified column on the dataview, and repeats empty

        Dim cm As CurrencyManager
        Dim strColumnSearch As String
        cm = DirectCast(ffrmMain.BindingContext(gridStockTakeLocations.DataSource, gridStockTakeLocations.DataMember), CurrencyManager)
        Dim dv As DataView = DirectCast(cm.List, DataView)

        ' Header cells (index -1) keep the default painting.
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub

        ' With no sort there is no grouping column, so borders stay at their defaults.
        If dv.Sort <> "" Then
            Dim strSort() As String = dv.Sort.Split(","c)
            ' Takes the first sort key as the grouping column, with brackets and the direction
            ' removed, so "[Bin] DESC, Qty" yields "Bin".
            strColumnSearch = strSort(0).Replace("[", "").Replace("]", "").Replace("DESC", "").Trim

            ' The bottom border is cleared by default. Only the branches that close a group put
            ' one back.
            e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None

            ' The first row always opens a group. This also avoids reading row -1.
            If e.RowIndex = 0 Then
                e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.InsetDouble
            ElseIf e.RowIndex = dv.Count - 1 Then
                ' The last row has no next row to compare with, so only the previous row decides
                ' the top border. The bottom border always closes the group.
                If ConvertToString(dv(e.RowIndex)(strColumnSearch)) = ConvertToString(dv(e.RowIndex - 1)(strColumnSearch)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Inset
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.InsetDouble
                End If
                e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.Outset
            ElseIf (ConvertToString(dv(e.RowIndex)(strColumnSearch)) = ConvertToString(dv(e.RowIndex - 1)(strColumnSearch))) And _
                    (ConvertToString(dv(e.RowIndex)(strColumnSearch)) = ConvertToString(dv(e.RowIndex + 1)(strColumnSearch))) Then
                ' Same value as both neighbours, so this is a middle row of a group.
                e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Inset
            ElseIf Not (ConvertToString(dv(e.RowIndex)(strColumnSearch)) = ConvertToString(dv(e.RowIndex - 1)(strColumnSearch))) And _
                    Not (ConvertToString(dv(e.RowIndex)(strColumnSearch)) = ConvertToString(dv(e.RowIndex + 1)(strColumnSearch))) Then
                ' Differs from both neighbours, so this is a group of one row that opens and
                ' closes here.
                e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.InsetDouble
                e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.Outset
            ElseIf (ConvertToString(dv(e.RowIndex)(strColumnSearch)) = ConvertToString(dv(e.RowIndex - 1)(strColumnSearch))) And _
                    Not (ConvertToString(dv(e.RowIndex)(strColumnSearch)) = ConvertToString(dv(e.RowIndex + 1)(strColumnSearch))) Then
                ' Matches the row above but not the one below, so this is the last row of a group.
                e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Inset
                e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.Outset
            Else
                ' The remaining case differs from the row above but matches the row below, so this
                ' row starts a group.
                e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.InsetDouble
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only the reviewed quantity column is checked. Edits to other columns pass without
    ''' validation.
    ''' </summary>
    Private Sub gridStockTakeLocations_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles gridStockTakeLocations.CellValidating

        Dim cm As CurrencyManager
        cm = DirectCast(ffrmMain.BindingContext(gridStockTakeLocations.DataSource, gridStockTakeLocations.DataMember), CurrencyManager)
        Dim dv As DataView = DirectCast(cm.List, DataView)

        If e.RowIndex > -1 Then
            Select Case gridStockTakeLocations.Columns(e.ColumnIndex).Name
                Case "colQtyReview"
                    ' An empty entry is accepted so a reviewed quantity can be cleared. Any other
                    ' non-numeric text keeps the user in the cell. Mono passes the parsed number,
                    ' not the text, which CStr turns back into text.
                    If Not (IsNumeric(e.FormattedValue) Or CStr(e.FormattedValue) = "") Then e.Cancel = True
            End Select
        End If

    End Sub

    Private Sub btnStockTakeLocationSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockTakeLocationSave.Click

        Dim ClassStockTake As New ClassStockTake
        ' Commits pending grid edits in the table, so every row is Unchanged before the bins are
        ' saved.
        dtStockTakeLocations.AcceptChanges()

        ' Save data
        Dim bBinsUpdated As Boolean
        Dim dReview As DialogResult

        Try
            ' The user's filter is kept aside so the temporary status filter can be swapped in
            ' just to count matching rows.
            Dim bckFilter As String = dvStockTakeLocations.RowFilter
            Dim strfilter As String = "Status = 9"
            dvStockTakeLocations.RowFilter = strfilter
            If dvStockTakeLocations.Count > 0 Then
                bBinsUpdated = True
            Else
            End If
            dvStockTakeLocations.RowFilter = bckFilter

        Catch ex As Exception


        End Try

        If bBinsUpdated Then
            ' Bins are saved and the review prompt is shown only when the filter above found at
            ' least one row.
            ClassStockTake.SaveStockTakeBins(CurrentStockTakeID)
            ' Prompt for review
            dReview = MessageBox.Show("Do you want to review the Totals with the Sage stock figures ?", "Review", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End If

        ' Go back to header tab
        ' Headers first: Mono fails removing the selected tab while a button on it has focus.
        TabControl1.SelectedTab = tabStockTakeHeaders
        ' The review tab is removed from the control, so it must be added again before it can be
        ' shown next time.
        TabControl1.Controls.Remove(TabReviewLocations)

        ' When no bins were updated, dReview keeps its default value None rather than Yes. The
        ' Else branch then runs and clears the current stock take.
        If dReview = DialogResult.Yes Then

            Dim cm As CurrencyManager
            cm = DirectCast(ffrmMain.BindingContext(gridStockTakeHeaders.DataSource, gridStockTakeHeaders.DataMember), CurrencyManager)
            Dim dv As DataView = DirectCast(cm.List, DataView)

            ' Scans the headers view for the row of the current stock take and opens the review on
            ' the first match only.
            For i = 0 To dv.Count - 1
                If dv(i)("StockTakeID") = CurrentStockTakeID Then
                    ClassStockTake.OpenStockTakeReview(dv(i).Row)
                    Exit For
                End If
            Next
        Else
            ' Resets the current selection to its empty markers once the user declines the review.
            CurrentStockTakeID = -1
            CurrentListID = -1
            CurrentStockTakeListType = StockTakeListType.Empty
        End If

        ClassStockTake = Nothing

    End Sub

    Private Sub btnStockTakeLocationSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockTakeLocationSearch.Click
        ' The search button and the Enter key in the search box run the same search.
        ClassStockTake.SearchStockTakeLocationsSearch()
    End Sub

    Private Sub btnStockTakeLocationSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockTakeLocationSelectAll.Click

        ' Earlier selections are cleared, so after the loop only qualifying rows are selected. A
        ' view index is used directly as a grid row index.
        gridStockTakeLocations.ClearSelection()
        For i = 0 To dvStockTakeLocations.Count - 1
            ' A row qualifies when it is Scanned, or when it is already flagged and has a reviewed
            ' quantity.
            If dvStockTakeLocations(i)("Status") = StockTakeItemStatus.Scanned Or _
                (dvStockTakeLocations(i)("Status") = StockTakeItemStatus.FlaggedBinUpdate And Not IsDBNull(dvStockTakeLocations(i)("Qty_Actual_Reviewed"))) Then
                gridStockTakeLocations.Rows(i).Selected = True
            End If
        Next
        ' Repaints the grid so formatting such as the flag image is redrawn.
        gridStockTakeLocations.Invalidate()

    End Sub

    Private Sub btnStockTakeLocationUnselect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockTakeLocationUnselect.Click

        ' Rows that are Scanned or flagged go back to Scanned and are deselected. Rows with any
        ' other status keep both their status and their selection.
        For i = 0 To dvStockTakeLocations.Count - 1
            If dvStockTakeLocations(i)("Status") = StockTakeItemStatus.Scanned Or dvStockTakeLocations(i)("Status") = StockTakeItemStatus.FlaggedBinUpdate Then
                dvStockTakeLocations(i)("Status") = StockTakeItemStatus.Scanned
                gridStockTakeLocations.Rows(i).Selected = False
            End If
        Next
        gridStockTakeLocations.Invalidate()

    End Sub

    Private Sub btnStockTakeLocationUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockTakeLocationUpdate.Click

        Dim cm As CurrencyManager
        cm = DirectCast(ffrmMain.BindingContext(gridStockTakeLocations.DataSource, gridStockTakeLocations.DataMember), CurrencyManager)
        Dim dv As DataView = DirectCast(cm.List, DataView)

        ' Each selected row that has a reviewed quantity becomes FlaggedBinUpdate. A selected row
        ' without one is only deselected and keeps its status.
        For i = 0 To gridStockTakeLocations.Rows.Count - 1 Step +1
            If gridStockTakeLocations.Rows(i).Selected Then
                If Not IsDBNull(dv(i)("Qty_Actual_Reviewed")) Then dv(i)("Status") = StockTakeItemStatus.FlaggedBinUpdate
                gridStockTakeLocations.Rows(i).Selected = False
            End If
        Next
        gridStockTakeLocations.Invalidate()

    End Sub

    Private Sub comboStockTakeLocationsFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboStockTakeLocationsFilter.SelectedIndexChanged
        ' Reapplies the grid filter for the newly chosen combo entry.
        ClassStockTake.FilterStockTakeLocationsGrid()
    End Sub

    Private Sub txtStockTakeLocationSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStockTakeLocationSearch.KeyPress
        ' Character 13 is the carriage return sent by the Enter key.
        If e.KeyChar = ChrW(13) Then
            ClassStockTake.SearchStockTakeLocationsSearch()
        End If
    End Sub

    Private Sub btnStockTakeLocationCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockTakeLocationCancel.Click

        ' Leaves without saving. The headers are reloaded first so the tab being returned to shows
        ' current data.
        ClassStockTake.PopulateStockTakeHeaders()

        ' Go back to header tab
        TabControl1.SelectedIndex = 0
        ' The review tab is removed as on Save, so it must be added again before it can be shown.
        TabControl1.Controls.Remove(TabReviewLocations)

        ' Clears the current stock take, list and list type, as Save does when no review follows.
        CurrentStockTakeID = -1
        CurrentListID = -1
        CurrentStockTakeListType = StockTakeListType.Empty

    End Sub

#End Region

#Region "Tab Headers"

    Private Sub gridStockTakeHeaders_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridStockTakeHeaders.CellContentClick

    End Sub

#End Region

#Region "Tab Serial"

    Private Sub gridStockTakeSN_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridStockTakeSN.CellContentClick

    End Sub

#End Region

End Class
