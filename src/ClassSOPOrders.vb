''' <summary>
''' Builds, fills and searches the priority orders grid on ffrmOrdersToGo.
''' </summary>
Public Class ClassSOPOrders
     
    ''' <summary>
    ''' The grid columns are built before the data is bound, because the grid does not generate
    ''' columns and binds only the three defined ones by DataPropertyName.
    ''' </summary>
    Public Sub Initialise()

        Dim objSQL As New ClassSQL
        Dim objSupport As New ClassSupport

        ScanMode = Declarations.ScanMode.None

        ' Set up the grid columns 
        ResetGridPriorityOrders()

        ' Pass the result set to the grid
        dtPriorityOrders = objSQL.Fetch(Declarations.SQLFetchTable.Priority_AllOrders, "", -1, "", -1, -1, "", "", "")
        ffrmOrdersToGo.gridPriorityOrders.DataSource = dtPriorityOrders
        ffrmOrdersToGo.txtPriorityOrderSearch.Text = ""
        ffrmOrdersToGo.txtPriorityOrderSearch.Focus()

        ffrmOrdersToGo.ComboPriorityFilter.Items.Clear()
        ffrmOrdersToGo.ComboPriorityFilter.Items.Add("All Orders")
        ffrmOrdersToGo.ComboPriorityFilter.Items.Add("Allocated Orders")
        ffrmOrdersToGo.ComboPriorityFilter.Items.Add("Part Dispatched")

        ffrmOrdersToGo.labOrderNumberNotFound.Visible = False

        objSupport.PopulateOrderRoutes()

        For Each dr As DataRow In dtOrderRoutes.Rows
            ' The saved filter is matched against this exact item text, so changing the "Order
            ' Route: " prefix or a route description means a stored filter no longer matches.
            ffrmOrdersToGo.ComboPriorityFilter.Items.Add("Order Route: " & dr("Description"))
        Next

        'Check if filter is stored in settings and select filter from combo
        Dim filterText As String = Settings.GetString(UserPreferences.OrdersToGoFilter)

        ' Select "All Orders" first so the combo still has a selection when the saved filter is
        ' empty or matches no item.
        ffrmOrdersToGo.ComboPriorityFilter.SelectedIndex = 0

        If (filterText <> "") Then
            For k As Integer = 0 To ffrmOrdersToGo.ComboPriorityFilter.Items.Count - 1
                ' The first matching item wins. A renamed or removed route leaves "All Orders"
                ' selected.
                If (ffrmOrdersToGo.ComboPriorityFilter.Items(k) = filterText) Then
                    ffrmOrdersToGo.ComboPriorityFilter.SelectedIndex = k
                    Exit For
                End If
            Next
        End If

        objSupport = Nothing
        objSQL = Nothing

    End Sub

    ''' <summary>
    ''' Columns.Clear runs before the columns are added, so calling this again does not duplicate
    ''' columns.
    ''' </summary>
    Public Sub ResetGridPriorityOrders()
        ' *************************************************************************************
        ' Set up the grid for priority orders
        ' *************************************************************************************

        Dim PriorityStyle As New DataGridViewCellStyle
        PriorityStyle.BackColor = SystemColors.Highlight
        PriorityStyle.ForeColor = SystemColors.HighlightText
        PriorityStyle.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        ' Add columns to the grid
        Dim column As New DataGridViewTextBoxColumn
        Dim column1 As New DataGridViewTextBoxColumn
        Dim column2 As New DataGridViewTextBoxColumn

        ' Assign lables to the grid columns
        column.Name = "colOrder"
        column1.Name = "colAccountName"
        column2.Name = "colPriority"

        ' Assign text to the columns
        column.HeaderText = "SOP"
        column1.HeaderText = "Customer"
        column2.HeaderText = "Priority"

        ' The data fields that the grid will be populated with
        column.DataPropertyName = "Order_Number"
        column1.DataPropertyName = "Account_Name"
        column2.DataPropertyName = "Priority"

        ' The column display order required
        column.DisplayIndex = 1
        column1.DisplayIndex = 2
        column2.DisplayIndex = 3

        ' The width of the columns
        column.Width = 45
        column1.Width = 200
        column2.Width = 60

        ' Setup the attributes of the columns
        column.ReadOnly = True
        column1.ReadOnly = True
        ' Priority is the only column left editable.
        column2.ReadOnly = False

        column.Visible = True
        column1.Visible = True
        column2.Visible = True

        ' Define the attributes of the grid
        With ffrmOrdersToGo.gridPriorityOrders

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
            ' Only the three columns defined here are shown. Other fields in the bound table stay
            ' hidden.
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = PriorityStyle
            .RowHeadersVisible = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 20
            .Columns.Clear()

            .Columns.Add(column)
            .Columns.Add(column1)
            .Columns.Add(column2)

        End With
    End Sub

    ''' <summary>
    ''' Selects the first row whose order number or customer contains the search text, ignoring
    ''' case. An empty search string matches the first row, because IndexOf("") returns 0.
    ''' </summary>
    Public Sub SearchPriorityOrders(ByVal inSearchString As String)

        Dim BindingManager As Windows.Forms.CurrencyManager
        Dim dataView As DataView
        Dim SearchFound As Boolean

        ' Post the binding manager to access the data
        BindingManager = ffrmMain.BindingContext(ffrmOrdersToGo.gridPriorityOrders.DataSource, ffrmOrdersToGo.gridPriorityOrders.DataMember)
        ' The grid is bound to a DataTable, so the list behind it is a DataView. Its Count gives
        ' the number of rows to scan.
        dataView = CType(BindingManager.List, DataView)

        ' Clear the Order Not Found label
        ffrmOrdersToGo.labOrderNumberNotFound.Visible = False

        ' Clear any selections that are in place from previous searches
        ffrmOrdersToGo.gridPriorityOrders.ClearSelection()

        ' Search for the order
        For counter As Integer = 0 To dataView.Count - 1
            ' Rows are read from the grid by the same index as the view. This relies on one grid
            ' row per view row, with no new-row placeholder. Convert.ToString turns an empty
            ' customer into "" before the comparison.
            If ffrmOrdersToGo.gridPriorityOrders.Item(0, counter).Value.ToUpper.IndexOf(inSearchString.ToUpper) > -1 Or Convert.ToString(ffrmOrdersToGo.gridPriorityOrders.Item(1, counter).Value).ToUpper.IndexOf(inSearchString.ToUpper) > -1 Then
                ' With FullRowSelect, selecting this one cell selects the whole row.
                ffrmOrdersToGo.gridPriorityOrders.Item(0, counter).Selected = True
                SearchFound = True
                Exit For
            End If
        Next

        ' No order found
        If Not SearchFound Then
            ffrmOrdersToGo.labOrderNumberNotFound.Visible = True
        End If
    End Sub
End Class
