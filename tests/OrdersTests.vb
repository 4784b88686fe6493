Imports System.Windows.Forms
Imports System.IO
Imports System.Data.SqlClient

''' <summary>
''' The orders-to-go screen on a fresh database with the ERP's demo orders: SO-1001
''' Active, SO-1002 Part Despatched, SO-1003 Active (nothing allocated), SO-1004 On Stop, SO-1005
''' Quote, SO-1006 Awaiting Invoicing, SO-1007 In Progress; demo routes Leeds and DPD.
''' </summary>
Public Class OrdersTests

    ''' <summary>
    ''' Opens the screen as the Orders To Go button does, with the user preferences file in a
    ''' folder of the test's own (kept between calls of one test, so a filter chosen is restored).
    ''' </summary>
    Private Shared Sub OpenScreen(ByVal preferences As String)
        DATAPATH = preferences
        Directory.CreateDirectory(DATAPATH)
        Settings = New classSettings(SettingDefaults.Values)
        CURRENTUSERID_SOPMODE = "DESPATCH"
        If ffrmOrdersToGo IsNot Nothing Then ffrmOrdersToGo.Dispose()
        If ffrmMain Is Nothing Then ffrmMain = New frmMain
        ffrmSettings = New frmSettings
        ' As frmMain.ChangeForm does, but not as an MDI child: the main form is never shown here,
        ' and the children of a hidden MDI parent are not visible.
        ffrmOrdersToGo = New frmOrdersToGo
        Call New ClassSOPOrders().Initialise()
        ffrmOrdersToGo.Show()
    End Sub

    Private Shared Function NewFolder() As String
        Return Path.Combine(Path.GetTempPath(), "orders" & Guid.NewGuid.ToString("N"))
    End Function

    ''' <summary>The order numbers in the grid, top to bottom.</summary>
    Private Shared Function Orders() As String
        Dim list As New List(Of String)
        For Each r As DataGridViewRow In ffrmOrdersToGo.gridPriorityOrders.Rows
            list.Add(r.Cells("colOrder").Value & "")
        Next
        Return String.Join(",", list)
    End Function

    Private Shared Function Priority(ByVal orderNumber As String) As String
        For Each r As DataGridViewRow In ffrmOrdersToGo.gridPriorityOrders.Rows
            If r.Cells("colOrder").Value = orderNumber Then Return r.Cells("colPriority").Value & ""
        Next
        Return Nothing
    End Function

    Private Shared Sub ChooseFilter(ByVal item As String)
        ffrmOrdersToGo.ComboPriorityFilter.SelectedItem = item
    End Sub

    ''' <summary>Types into an order's Priority cell and ends the edit as leaving the cell does.</summary>
    Private Shared Function EditPriority(ByVal orderNumber As String, ByVal text As String) As Boolean
        Dim grid As DataGridView = ffrmOrdersToGo.gridPriorityOrders
        For Each r As DataGridViewRow In grid.Rows
            If r.Cells("colOrder").Value = orderNumber Then grid.CurrentCell = r.Cells("colPriority")
        Next
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        Return grid.EndEdit()
    End Function

    <Fact>
    Public Sub FiltersListTheOrdersOfTheirStatusesOrRoute_AndTheLastOneIsRestored()
        Db.Fresh()
        Dim folder As String = NewFolder()
        OpenScreen(folder)
        Assert.Equal("All Orders", ffrmOrdersToGo.ComboPriorityFilter.Text)
        Assert.Equal("SO-1001,SO-1002,SO-1003,SO-1004,SO-1005,SO-1006,SO-1007", Orders)
        Assert.Equal("Home Improvements plc", ffrmOrdersToGo.gridPriorityOrders.Rows(2).Cells("colAccountName").Value)

        ChooseFilter("Allocated Orders")
        Assert.Equal("SO-1001,SO-1003,SO-1004,SO-1006,SO-1007", Orders)
        ChooseFilter("Part Dispatched")
        Assert.Equal("SO-1002,SO-1004,SO-1006", Orders)
        ChooseFilter("Order Route: Leeds")
        Assert.Equal("SO-1001,SO-1007", Orders)
        ' The DPD route sorts newest first; SO-1006 is not open and SO-1003 has nothing allocated.
        ChooseFilter("Order Route: DPD")
        Assert.Equal("SO-1007,SO-1002,SO-1001", Orders)

        OpenScreen(folder)
        Assert.Equal("Order Route: DPD", ffrmOrdersToGo.ComboPriorityFilter.Text)
        Assert.Equal("SO-1007,SO-1002,SO-1001", Orders)
    End Sub

    <Fact>
    Public Sub RouteWhoseCriteriaSelectNoOrderListsNone()
        Db.Fresh()
        Using con As New SqlConnection(CONNECTION_SQL)
            con.Open()
            Dim cmd As New SqlCommand("INSERT INTO OrderRoute (OrderRouteID, Description, SQL_Criteria) VALUES (@ID, @Description, @Criteria)", con)
            cmd.Parameters.AddWithValue("@ID", 9)
            cmd.Parameters.AddWithValue("@Description", "Nowhere")
            cmd.Parameters.AddWithValue("@Criteria", "Courier = 'PIGEON'")
            cmd.ExecuteNonQuery()
        End Using
        OpenScreen(NewFolder())
        ChooseFilter("Order Route: Nowhere")
        Assert.Equal("", Orders)
    End Sub

    <Fact>
    Public Sub SearchFindsAnOrderByNumberOrCustomer()
        Db.Fresh()
        OpenScreen(NewFolder())
        Dim grid As DataGridView = ffrmOrdersToGo.gridPriorityOrders

        ffrmOrdersToGo.txtPriorityOrderSearch.Text = "home"
        ffrmOrdersToGo.btnSearchPriorityOrders.PerformClick()
        Assert.Equal("SO-1003", grid.SelectedCells(0).Value)
        Assert.False(ffrmOrdersToGo.labOrderNumberNotFound.Visible)

        ffrmOrdersToGo.txtPriorityOrderSearch.Text = "1006"
        ffrmOrdersToGo.btnSearchPriorityOrders.PerformClick()
        Assert.Equal("SO-1006", grid.SelectedCells(0).Value)

        ffrmOrdersToGo.txtPriorityOrderSearch.Text = "SO-9999"
        ffrmOrdersToGo.btnSearchPriorityOrders.PerformClick()
        Assert.Equal(0, grid.SelectedCells.Count)
        Assert.True(ffrmOrdersToGo.labOrderNumberNotFound.Visible)
    End Sub

    <Fact>
    Public Sub ChangedPriorityIsKeptAcrossRefresh_AndOneThatIsNotANumberIsRefused()
        Db.Fresh()
        OpenScreen(NewFolder())
        Assert.Equal("1", Priority("SO-1002"))

        Assert.True(EditPriority("SO-1002", "5"))
        Assert.False(EditPriority("SO-1003", "soon"))
        ffrmOrdersToGo.gridPriorityOrders.CancelEdit()

        ffrmOrdersToGo.btnPriorityRefresh.PerformClick()
        Assert.Equal("5", Priority("SO-1002"))
        Assert.Equal("1", Priority("SO-1003"))
    End Sub

End Class
