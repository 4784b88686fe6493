' Lets the user view, filter, search and reprioritise orders awaiting dispatch. Priority tables
' are fetched through ClassSQL into the shared Module1.dtPriorityOrders, which is then bound to
' gridPriorityOrders. The refresh button and the filter combo both replace that table and rebind
' the grid. Searching is handed to ClassSOPOrders. Editing a Priority cell saves the new value for
' that order at once, and cell formatting greys orders whose priority is 0.
Imports System.ComponentModel

Public Class frmOrdersToGo

    ''' <summary>
    ''' One instance serves both the Enter-key search and the search button.
    ''' </summary>
    Private objSOPOrders As New ClassSOPOrders

#Region "Orders-To-Go"

    Private Sub btnPriorityRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPriorityRefresh.Click
        Dim objSQL As New ClassSQL
        ' Always reloads the all-orders list, whatever the filter combo currently shows.
        Module1.dtPriorityOrders = objSQL.Fetch(Declarations.SQLFetchTable.Priority_AllOrders, "", -1, "", -1, -1, "", "", "")
        gridPriorityOrders.DataSource = Module1.dtPriorityOrders

        txtPriorityOrderSearch.Focus()
        objSQL = Nothing
    End Sub

    Private Sub txtPriorityOrderSearch_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPriorityOrderSearch.KeyPress
        ' Chr(13) is Enter, so pressing Enter runs the same trimmed search as the button.
        If e.KeyChar = Chr(13) Then
            objSOPOrders.SearchPriorityOrders(txtPriorityOrderSearch.Text.Trim)
        End If
    End Sub

    Private Sub btnSearchPriorityOrders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchPriorityOrders.Click
        objSOPOrders.SearchPriorityOrders(txtPriorityOrderSearch.Text.Trim)
    End Sub

    Private Sub gridPriorityOrders_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridPriorityOrders.CellEndEdit
        ' Rows are read from the DataView behind the main form's binding context, indexed by the
        ' grid's row index.
        Dim cm As CurrencyManager = Module1.ffrmMain.BindingContext(gridPriorityOrders.DataSource, gridPriorityOrders.DataMember)
        Dim dv As DataView = cm.List

        ' Row index -1 is the header row, which has no order to save.
        If e.RowIndex > -1 Then
            Select Case gridPriorityOrders.Columns(e.ColumnIndex).Name
                Case "colPriority"
                    Dim objSQL As New ClassSQL
                    ' The order is identified by the row's Order_Number and saved with the row's
                    ' current Priority.
                    objSQL.SaveOrderPriority(dv(e.RowIndex).Item("Order_Number"), dv(e.RowIndex).Item("Priority"))
                    objSQL = Nothing
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Runs for every painted cell and re-reads Priority each time, so after a priority is edited
    ''' to 0, that row's order, account and priority cells turn grey.
    ''' </summary>
    Private Sub gridPriorityOrders_CellFormatting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridPriorityOrders.CellFormatting
        Dim cm As CurrencyManager = Module1.ffrmMain.BindingContext(gridPriorityOrders.DataSource, gridPriorityOrders.DataMember)
        Dim dv As DataView = cm.List

        If e.RowIndex > -1 Then
            Select Case gridPriorityOrders.Columns(e.ColumnIndex).Name
                Case "colOrder", "colAccountName", "colPriority" 'grey if 0
                    If dv(e.RowIndex).Item("Priority") = 0 Then
                        e.CellStyle.ForeColor = SystemColors.GrayText
                    Else
                        e.CellStyle.ForeColor = SystemColors.ControlText
                    End If
            End Select
        End If
    End Sub

    Private Sub ComboPriorityFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboPriorityFilter.SelectedIndexChanged
        Dim objSQL As New ClassSQL
        Dim rowOrderRoute As DataRow
        Dim routeID As Integer
        Select Case ComboPriorityFilter.Text.ToUpper
            Case "ALL ORDERS"
                Module1.dtPriorityOrders = objSQL.Fetch(Declarations.SQLFetchTable.Priority_AllOrders, "", -1, "", -1, -1, "", "", "")
            Case "ALLOCATED ORDERS"
                Module1.dtPriorityOrders = objSQL.Fetch(Declarations.SQLFetchTable.Priority_AllocatedOrders, "", -1, "", -1, -1, "", "", "")
            Case "PART DISPATCHED"
                Module1.dtPriorityOrders = objSQL.Fetch(Declarations.SQLFetchTable.Priority_PartDispatched, "", -1, "", -1, -1, "", "", "")
            Case Else
                ' Substring(13) drops the "Order Route: " prefix, so "Order Route: North" yields
                ' "North". That text is compared case-insensitively with each route's Description.
                If ComboPriorityFilter.Text.IndexOf("Order Route:") > -1 Then
                    routeID = -1
                    For Each rowOrderRoute In Module1.dtOrderRoutes.Rows
                        If rowOrderRoute.Item("Description").ToString.ToUpper = ComboPriorityFilter.Text.Substring(13).ToString.ToUpper Then
                            routeID = rowOrderRoute.Item("OrderRouteID")
                            Exit For
                        End If
                    Next
                    ' If no description matches, routeID stays -1 and the previous table is kept.
                    If routeID > -1 Then
                        Module1.dtPriorityOrders = objSQL.Fetch(Declarations.SQLFetchTable.Priority_ByOrderRoute, "", routeID, "", -1, -1, "", "", "")
                    Else
                        'no route found
                    End If
                End If
        End Select
        ' The grid is rebound and the not-found label hidden on every selection, even when no
        ' route matched.
        Module1.ffrmOrdersToGo.gridPriorityOrders.DataSource = Module1.dtPriorityOrders
        Module1.ffrmOrdersToGo.labOrderNumberNotFound.Visible = False
        ' The chosen filter text is stored under "OrdersToGoFilter".
        Module1.Settings.SetValue("OrdersToGoFilter", Module1.ffrmOrdersToGo.ComboPriorityFilter.Text)
        objSQL = Nothing
    End Sub

#End Region

End Class
