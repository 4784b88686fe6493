Imports System.Windows.Forms
Imports System.Reflection

''' <summary>
''' The stock-take screen as frmMain.ChangeForm("StockTake") opens it, on a fresh database, and the
''' dialogs its handlers open answered as a user would (Xvfb has nobody to click).
''' </summary>
Friend Module StockScreen

    ''' <summary>The text of each message box the last Answering closed.</summary>
    Public Messages As New List(Of String)

    ''' <summary>
    ''' Disposes forms left by earlier tests, rebuilds the database, takes settings from defaults
    ''' and sets user TC2 before building the form, so each test starts from the same state.
    ''' </summary>
    Sub OpenStockTakeScreen()
        ' OpenForms is copied first because disposing a form removes it from that collection
        ' during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            f.Dispose()
        Next
        Db.Fresh()
        DATAPATH = IO.Path.GetTempPath()
        Settings = New classSettings(SettingDefaults.Values)
        ' With AutoWrite off, preference changes the tests make stay in memory, where Settings
        ' reads them back.
        Settings.AutoWrite = False
        CURRENTUSERID = "TC2"
        ffrmMain = New frmMain
        Dim handle As IntPtr = ffrmMain.Handle ' the Core Server's replies are invoked on it
        ffrmStockTake = New frmStockTake
        ffrmStockTake.BindingContext = ffrmMain.BindingContext ' as the MDI child of frmMain shares it
        ffrmStockTake.TabControl1.Controls.Remove(ffrmStockTake.tabReview)
        ffrmStockTake.btnStockTakeListNew.Enabled = True
        ffrmStockTake.Show()
        ' Initialise runs after Show, and the list tree is filled last, from the database Db.Fresh
        ' just built.
        ffrmStockTake.ClassStockTake.Initialise()
        ffrmStockTake.ClassListBuilder.PopulateTreeviewListBuilder()
    End Sub

    ''' <summary>
    ''' Runs work; each modal form it opens is handed to answer once, after the form has come up.
    ''' A message box is closed with Yes where it offers Yes, else with OK; the boxes' caption and
    ''' text go to Messages.
    ''' </summary>
    Sub Answering(ByVal work As Action, Optional ByVal answer As Action(Of Form) = Nothing)
        ' A form stays open across many ticks; seen makes each one answered only once.
        Dim seen As New List(Of Form)
        ' A Windows Forms timer ticks on the UI thread, and a modal dialog runs its own message
        ' loop, so ticks keep coming while work is blocked inside ShowDialog.
        Dim t As New Timer With {.Interval = 100}
        Messages.Clear()
        AddHandler t.Tick, Sub()
                               Dim open As New List(Of Form)(Application.OpenForms.Cast(Of Form))
                               ' The active form is added in case it is missing from OpenForms, as
                               ' a message box may be.
                               If Form.ActiveForm IsNot Nothing AndAlso Not open.Contains(Form.ActiveForm) Then open.Add(Form.ActiveForm)
                               For Each f As Form In open
                                   If f.Modal AndAlso f.Visible AndAlso Not seen.Contains(f) Then
                                       seen.Add(f)
                                       ' Message boxes are told apart by type name; their caption
                                       ' and text sit in private string fields, read here by
                                       ' reflection and joined with spaces.
                                       If f.GetType.Name.Contains("MessageBox") Then
                                           Dim fields = f.GetType.GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                                           Messages.Add(f.Text & ": " & String.Join(" ", fields.Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f)))))
                                           ' Yes only for a YesNo box; any other button set, such
                                           ' as OKCancel, gets OK. Setting DialogResult on a modal
                                           ' form closes it.
                                           Dim yes As Boolean = fields.Any(Function(x) x.FieldType Is GetType(MessageBoxButtons) AndAlso CType(x.GetValue(f), MessageBoxButtons) = MessageBoxButtons.YesNo)
                                           f.DialogResult = If(yes, DialogResult.Yes, DialogResult.OK)
                                       ElseIf answer IsNot Nothing Then
                                           ' BeginInvoke queues answer to run after this tick
                                           ' returns, so an answer that opens its own message box
                                           ' does not block the timer.
                                           f.BeginInvoke(answer, f)
                                       End If
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            work()
        Finally
            ' Stopped in Finally so a failing test leaves no timer answering another test's
            ' dialogs.
            t.Stop()
            t.Dispose()
        End Try
    End Sub

    ''' <summary>Calls a form's own (private) event handler, as its control would.</summary>
    Sub Raise(ByVal form As Object, ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        ' GetMethod throws AmbiguousMatchException when the name is overloaded and returns Nothing
        ' when it is absent, so the handler must exist exactly once; the form itself is passed as
        ' sender.
        form.GetType.GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(form, New Object() {form, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>
    ''' Each call opens its own connection from CONNECTION_SQL and returns the first column of the
    ''' first row, or Nothing when there are no rows.
    ''' </summary>
    Function Q(ByVal sql As String) As Object
        Using con As New SqlClient.SqlConnection(CONNECTION_SQL)
            con.Open()
            Using cmd As New SqlClient.SqlCommand(sql, con)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Depth-first search in tree order; with duplicate texts the first met wins, and Nothing comes
    ''' back when none matches.
    ''' </summary>
    Function FindNode(ByVal nodes As TreeNodeCollection, ByVal text As String) As TreeNode
        For Each n As TreeNode In nodes
            If n.Text = text Then Return n
            Dim found As TreeNode = FindNode(n.Nodes, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Function ListNode(ByVal text As String) As TreeNode
        Return FindNode(ffrmStockTake.TreeViewListBuilder.Nodes, text)
    End Function

    ''' <summary>A folder and a list in it through ClassSQL as the builder writes them; the tree is rebuilt.</summary>
    Function NewList(ByVal name As String, ByVal type As StockTakeListType, ByVal stockCodes As String, ParamArray codes() As String) As Integer
        Dim s As New ClassSQL
        ' The folder is named "Folder " plus the list name, which is how the rename test finds
        ' "Folder Old name".
        Dim group As Integer = s.WriteListBuilder(SQLAction.InsertGroup, -1, "Folder " & name)
        ' With list id -1 the call saves a new list in that folder; the id it returns is used for
        ' each stock code below.
        Dim id As Integer = s.WriteListBuilder(SQLAction.SaveStockListProperties, group, , -1, name, type, "STOCK_CODE", stockCodes, 0, False)
        For Each c As String In codes
            s.WriteListBuilder(SQLAction.InsertStockCodes, , , id, , , , c)
        Next
        ' Rebuilt so ListNode finds the nodes just written.
        ffrmStockTake.ClassListBuilder.PopulateTreeviewListBuilder()
        Return id
    End Function

    ''' <summary>
    ''' A click on the tick box of the grid row whose keyCol shows key: the grid takes the focus,
    ''' the cell becomes current (and is edited), then the grid's own content click toggles it.
    ''' </summary>
    Sub ClickTick(ByVal grid As DataGridView, ByVal tickCol As String, ByVal keyCol As String, ByVal key As String)
        grid.FindForm.ActiveControl = grid
        ' First throws when no row shows the key.
        grid.CurrentCell = grid(tickCol, grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(keyCol).Value) = key).Index)
        ' OnCellContentClick is protected, so it is reached through reflection with the current
        ' cell's column and row.
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {New DataGridViewCellEventArgs(grid.CurrentCell.ColumnIndex, grid.CurrentCell.RowIndex)})
    End Sub

    ''' <summary>A click on a button: it takes the focus first, as under the mouse.</summary>
    Sub Click(ByVal b As Button)
        b.FindForm.ActiveControl = b
        b.PerformClick()
    End Sub

    Sub SelectNode(ByVal node As TreeNode)
        ' -1 is also the value CurrentListID holds when a list has nothing to edit, as the
        ' list-type test checks.
        CurrentListID = -1
        ffrmStockTake.TreeViewListBuilder.SelectedNode = node
    End Sub

End Module

''' <summary>
''' Each test opens the stock-take screen afresh through OpenStockTakeScreen and checks both the
''' screen and the rows written to the database.
''' </summary>
Public Class StockListsTests

    <Fact>
    Public Sub NewFolderAndListOfChosenCategoriesShowInTreePreviewAndNewStockTake()
        OpenStockTakeScreen()
        Dim lb As ClassListBuilder = ffrmStockTake.ClassListBuilder
        ffrmStockTake.TabControl1.SelectedTab = ffrmStockTake.TabListBuilder

        ' New Folder, named as the label edit ends.
        lb.StockListBuilder_NewFolder(Nothing, EventArgs.Empty)
        Dim folder As TreeNode = ListNode("New Folder")
        ' EndEdit(True) cancels the tree's own edit; the handler is then raised with the name a
        ' user would have typed.
        folder.EndEdit(True)
        Raise(ffrmStockTake, "TreeViewListBuilder_AfterLabelEdit", New NodeLabelEditEventArgs(folder, "Shop floor"))
        Assert.Equal("Shop floor", Q("SELECT GroupName FROM StockTakeList_Groups"))

        ' New List through frmStockListProperties: a Manager list by categories.
        SelectNode(folder)
        ' The button's handler opens the list properties dialog modally; answer fills it in and
        ' presses OK while it is open.
        Answering(Sub() Raise(ffrmStockTake, "btnStockTakeListNew_Click"),
                  Sub(f)
                      Dim p As frmStockListProperties = CType(f, frmStockListProperties)
                      p.txtStockTakeEditListName.Text = "Electrical and A2"
                      p.optCategories.Checked = True
                      p.btnOK.PerformClick()
                  End Sub)
        Assert.True(CurrentListID > 0)
        ' All seven products of the fresh database show in the preview of a new list.
        Assert.Equal(7, ffrmStockTake.gridStockTakePreview.Rows.Count)

        ' Each checked list stands under its heading; a category, a Sage location and one
        ' product, then Save.
        Dim panel As TableLayoutPanel = ffrmStockTake.PanelChooseCategories
        ' Row 0 of each checked list's column in the panel holds its heading.
        Assert.Equal("Categories Locations Suppliers Departments", String.Join(" ", {ffrmStockTake.CheckedList_Stock_Cat, ffrmStockTake.CheckedList_SageLocation, ffrmStockTake.CheckedList_Purchase_Ref, ffrmStockTake.CheckedList_Dept_Number}.Select(Function(c) panel.GetControlFromPosition(panel.GetPositionFromControl(c).Column, 0).Text)))
        CheckItem(ffrmStockTake.CheckedList_Stock_Cat, dtDistinct_Stock_Cat, "Category", "Electrical")
        CheckItem(ffrmStockTake.CheckedList_SageLocation, dtDistinct_SageLocation, "SageLocation", "A2")
        dtListBuilder.Select("Stock_Code = 'TOOLKIT'")(0)("Stock_Code_CheckBox") = 1
        ' Products picked by category or location get 2 in Stock_Code_CheckBox, the one ticked by
        ' itself 1: four rows here, plus TOOLKIT.
        Assert.Equal(4, dtListBuilder.Select("Stock_Code_CheckBox = 2").Length)
        Raise(ffrmStockTake, "btnStockTakeListEditClose_Click")

        Dim list As TreeNode = ListNode("Electrical and A2")
        Assert.Same(ListNode("Shop floor"), list.Parent)
        ' The tree shows the category's code, ELEC, although the item checked read Electrical.
        Assert.Equal("ELEC", FindNode(list.Nodes, "Stock Categories").Nodes(0).Text)
        Assert.Equal("A2", FindNode(list.Nodes, "Sage Locations").Nodes(0).Text)

        ' Edit shows the saved choice in the preview.
        SelectNode(list)
        lb.StockListBuilder_Edit(New ToolStripMenuItem, EventArgs.Empty)
        ' Reopened for edit, the saved choice comes back as 4 + 1 = 5 marked rows.
        Assert.Equal(5, dtListBuilder.Select("Stock_Code_CheckBox <> 0").Length)
        Raise(ffrmStockTake, "btnStockTakeListEditCancel_Click")

        ' The list can be picked for a new stock take, which counts its five products.
        Dim n As New frmStockTakeNew
        n.PopulateTreeview()
        ' PopulateTreeview fills the tree with NewStockTake_TreeNode items, which carry the ListID
        ' that InsertNewStockTake takes; the form need not be shown.
        Dim picked As NewStockTake_TreeNode = CType(FindNode(n.TreeViewStockLists.Nodes, "Electrical and A2"), NewStockTake_TreeNode)
        Dim id As Integer = New ClassSQL().InsertNewStockTake("Count 1", picked.ListID, "TC2", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
        Assert.True(id > 0)
        ' Five items: the four picked by category or location and TOOLKIT.
        Assert.Equal(5, CInt(Q("SELECT COUNT(*) FROM StockTake_Items WHERE StockTakeID = " & id)))
    End Sub

    <Fact>
    Public Sub ProductsTickedAndUntickedInThePreviewAreSaved()
        OpenStockTakeScreen()
        ffrmStockTake.TabControl1.SelectedTab = ffrmStockTake.TabListBuilder
        Dim id As Integer = NewList("Fixings", StockTakeListType.Manager, "INDIVIDUAL", "BOLT-M8")
        SelectNode(ListNode("Fixings"))
        ffrmStockTake.ClassListBuilder.StockListBuilder_Edit(New ToolStripMenuItem, EventArgs.Empty)
        ' BOLT-M8 unticked and TOOLKIT ticked in the preview, then Save.
        ClickTick(ffrmStockTake.gridStockTakePreview, "colSelected", "colStockCode", "BOLT-M8")
        ClickTick(ffrmStockTake.gridStockTakePreview, "colSelected", "colStockCode", "TOOLKIT")
        Click(ffrmStockTake.btnStockTakeListEditClose)
        ' One row, TOOLKIT: the unticked BOLT-M8 is removed and the ticked product added.
        Assert.Equal(1, CInt(Q("SELECT COUNT(*) FROM StockTakeList_Stock_Code WHERE ListID = " & id)))
        Assert.Equal("TOOLKIT", Q("SELECT Stock_Code FROM StockTakeList_Stock_Code WHERE ListID = " & id))
    End Sub

    ''' <summary>
    ''' Item i of the box must stand for row i of the table's DefaultView; every row whose column
    ''' equals value is ticked, none if no row does.
    ''' </summary>
    Private Sub CheckItem(ByVal box As CheckedListBox, ByVal table As DataTable, ByVal column As String, ByVal value As String)
        For i As Integer = 0 To table.DefaultView.Count - 1
            If CStr(table.DefaultView(i)(column)) = value Then box.SetItemChecked(i, True)
        Next
    End Sub

    <Fact>
    Public Sub ListPropertiesRenameAndDeleteFoldersAndLists()
        OpenStockTakeScreen()
        ffrmStockTake.TabControl1.SelectedTab = ffrmStockTake.TabListBuilder
        Dim lb As ClassListBuilder = ffrmStockTake.ClassListBuilder
        Dim id As Integer = NewList("Old name", StockTakeListType.Manager, "ALL")

        ' List Properties: the dialog shows the list, and its changes are saved.
        SelectNode(ListNode("Old name"))
        Dim shown As String = ""
        Answering(Sub() lb.StockListBuilder_ListProperties(New ToolStripMenuItem, EventArgs.Empty),
                  Sub(f)
                      Dim p As frmStockListProperties = CType(f, frmStockListProperties)
                      shown = p.txtStockTakeEditListName.Text & " " & p.optAllProducts.Checked
                      ' The combo's items must follow the enum's order, since the enum value is
                      ' used as the index.
                      p.comboStockListType.SelectedIndex = StockTakeListType.Blind
                      p.comboStockListSortOrder.SelectedIndex = 1
                      p.btnOK.PerformClick()
                  End Sub)
        ' The list was saved with ALL, so the dialog opened with the all-products option set.
        Assert.Equal("Old name True", shown)
        Assert.Equal("BLIND", Q("SELECT ListType FROM StockTakeLists WHERE ListID = " & id))
        Assert.Equal("SAGEDESC", Q("SELECT SortOrder FROM StockTakeLists WHERE ListID = " & id))

        ' Rename the folder and the list, with the window so low that the tree scrolls and the root
        ' is not its first visible node.
        Dim tree As TreeView = ffrmStockTake.TreeViewListBuilder
        Dim height As Integer = ffrmStockTake.Height
        ' Shrinks the form until the tree shows about two rows: with a 300-pixel client area and
        ' 20-pixel items it loses 260 pixels.
        ffrmStockTake.Height -= tree.ClientSize.Height - tree.ItemHeight * 2
        ListNode("Old name").EnsureVisible()
        ' EnsureVisible scrolled the tree, so the root is no longer its top node and node
        ' positions are offset.
        Assert.NotSame(tree.Nodes(0), tree.TopNode)
        ' NewList named the folder "Folder Old name"; both renames go through the same label-edit
        ' handler.
        Raise(ffrmStockTake, "TreeViewListBuilder_AfterLabelEdit", New NodeLabelEditEventArgs(ListNode("Folder Old name"), "Stores"))
        Raise(ffrmStockTake, "TreeViewListBuilder_AfterLabelEdit", New NodeLabelEditEventArgs(ListNode("Old name"), "New name"))
        ' Rebuilding from the database proves both names were saved, the list still under its
        ' folder.
        lb.PopulateTreeviewListBuilder()
        Assert.Same(ListNode("Stores"), ListNode("New name").Parent)

        ' A right click on the list offers its menu, the tree still scrolled; one on empty space
        ' then offers none.
        ListNode("New name").EnsureVisible()
        Assert.NotSame(tree.Nodes(0), tree.TopNode)
        Dim at = ListNode("New name").Bounds
        ' A point two pixels inside the node's bounds, taken while scrolled, must still hit the
        ' node for its menu to be set.
        Raise(ffrmStockTake, "TreeViewListBuilder_MouseDown", New MouseEventArgs(MouseButtons.Right, 1, at.X + 2, at.Y + 2, 0))
        Assert.Same(ffrmStockTake.ContextMenu_StockListBuilder_Edit, tree.ContextMenuStrip)
        ffrmStockTake.Height = height
        ' With the full height restored, a point near the bottom-left of the tree lies below every
        ' node, and the tree is left without a menu.
        Raise(ffrmStockTake, "TreeViewListBuilder_MouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, tree.ClientSize.Height - 5, 0))
        Assert.Null(tree.ContextMenuStrip)

        ' A folder that still holds a list is not deleted.
        SelectNode(ListNode("Stores"))
        Answering(Sub() lb.StockListBuilder_DeleteFolder(Nothing, EventArgs.Empty))
        ' The answered message box is the only one, and the folder row stays.
        Assert.Contains("not empty", Messages.Single)
        Assert.Equal(1, CInt(Q("SELECT COUNT(*) FROM StockTakeList_Groups")))

        ' Delete List (confirmed), then the empty folder.
        SelectNode(ListNode("New name"))
        Answering(Sub() lb.StockListBuilder_DeleteList(New ToolStripMenuItem, EventArgs.Empty))
        Assert.Equal(0, CInt(Q("SELECT COUNT(*) FROM StockTakeLists")))
        SelectNode(ListNode("Stores"))
        ' Called without Answering: an empty folder goes without any dialog, which would otherwise
        ' block here.
        lb.StockListBuilder_DeleteFolder(Nothing, EventArgs.Empty)
        Assert.Equal(0, CInt(Q("SELECT COUNT(*) FROM StockTakeList_Groups")))
        Assert.Null(ListNode("Stores"))
    End Sub

    <Fact>
    Public Sub NewListWithoutNameIsRefused()
        OpenStockTakeScreen()
        Dim lb As ClassListBuilder = ffrmStockTake.ClassListBuilder
        Answering(Sub() lb.NewStockList(),
                  Sub(f)
                      ' TryCast lets any other modal form pass untouched.
                      Dim p As frmStockListProperties = TryCast(f, frmStockListProperties)
                      If p Is Nothing Then Exit Sub
                      p.txtStockTakeEditListName.Text = "  "
                      ' A blank name makes OK show a message box, which the timer closes and
                      ' records; Cancel then closes the dialog if it is still open.
                      p.btnOK.PerformClick()
                      If p.Visible Then p.btnCancel.PerformClick()
                  End Sub)
        Assert.Contains("enter a name", Messages.Single)
        Assert.Equal(0, CInt(Q("SELECT COUNT(*) FROM StockTakeLists")))
        ' The procedure refuses an empty name too.
        Assert.Equal(0, New ClassSQL().WriteListBuilder(SQLAction.SaveStockListProperties, , , -1, "", StockTakeListType.Manager))
    End Sub

    <Fact>
    Public Sub EachListTypePreviewsItsProducts()
        OpenStockTakeScreen()
        ffrmStockTake.TabControl1.SelectedTab = ffrmStockTake.TabListBuilder
        ' The seven products of the fresh database, in the order the preview lists them.
        Dim all As String = "BOLT-M8 CABLE-2.5 DRILL-18V METER-DIG SCREW-4X40 SEALANT-CLR TOOLKIT"
        ' Each list type, its stock-code kind and the products its preview shows; every list also
        ' holds CABLE-2.5.
        Dim cases = {New With {.Type = StockTakeListType.Manager, .Codes = "ALL", .Shown = all},
                     New With {.Type = StockTakeListType.Blind, .Codes = "INDIVIDUAL", .Shown = all},
                     New With {.Type = StockTakeListType.SN, .Codes = "ALL", .Shown = "DRILL-18V METER-DIG"},
                     New With {.Type = StockTakeListType.Batches, .Codes = "ALL", .Shown = "CABLE-2.5 SEALANT-CLR"}}
        For Each c In cases
            NewList(c.Type.ToString, c.Type, c.Codes, "CABLE-2.5")
            SelectNode(ListNode(c.Type.ToString))
            ffrmStockTake.ClassListBuilder.StockListBuilder_Edit(New ToolStripMenuItem, EventArgs.Empty)
            Assert.Equal(c.Shown, String.Join(" ", dtListBuilder.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Stock_Code")))))
            ' CABLE-2.5 is ticked in every preview but SN, whose preview does not list it.
            Assert.Equal(If(c.Type = StockTakeListType.SN, 0, 1), dtListBuilder.Select("Stock_Code = 'CABLE-2.5' AND Stock_Code_CheckBox = 1").Length)
            ' Cancel ends the edit before the next list opens.
            Raise(ffrmStockTake, "btnStockTakeListEditCancel_Click")
        Next
        ' An Empty or Perpetual list has nothing to preview.
        For Each t In {StockTakeListType.Empty, StockTakeListType.Perpetual}
            NewList(t.ToString, t, "")
            SelectNode(ListNode(t.ToString))
            ' Answering closes the message box that Edit shows for these types.
            Answering(Sub() ffrmStockTake.ClassListBuilder.StockListBuilder_Edit(New ToolStripMenuItem, EventArgs.Empty))
            Assert.Contains("nothing to edit", Messages.Single)
            Assert.Equal(-1, CurrentListID)
        Next
    End Sub

    <Fact>
    Public Sub ReplenishmentDetailsAreSaved()
        OpenStockTakeScreen()
        Dim id As Integer = NewList("Refill", StockTakeListType.Manager, "ALL")
        SelectNode(ListNode("Refill"))
        Answering(Sub() ffrmStockTake.ClassListBuilder.StockListBuilder_EditReplenishment(New ToolStripMenuItem, EventArgs.Empty),
                  Sub(f)
                      Dim r As frmReplenishmentList = CType(f, frmReplenishmentList)
                      r.optFixed.Checked = True
                      r.txtMin.Value = 5
                      r.txtMax.Value = 50
                      r.optTransitLocation.Checked = True
                      r.txtTransitLocation.Text = "TRANSIT"
                      r.btnOK.PerformClick()
                  End Sub)
        Dim row As DataRow = New ClassSQL().Fetch(SQLFetchTable.StockTakeList, , , , id).Rows(0)
        Assert.Equal("Y", row("IsReplenishmentList"))
        ' With the fixed option the sold-days figure is saved as 0.
        Assert.Equal({5, 50, 0}, {CInt(row("Replenishment_Min_Level")), CInt(row("Replenishment_Max_Level")), CInt(row("Replenishment_Sold_Days"))})
        Assert.Equal("TRANSIT", row("Replenishment_Transit_Location"))
    End Sub

    <Fact>
    Public Sub GridColumnsReadTheirDefaultsAndRestoreThem()
        OpenStockTakeScreen()
        Dim grid As DataGridView = ffrmStockTake.gridStockTakeHeaders
        Assert.False(grid.Columns("colCountMultipleLocations").Visible)
        Assert.Equal(200, grid.Columns("colName").Width)
        Dim menu As ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeHeaders_Columns
        ' RightClick on row -1, the header row of colName, opens the column menu.
        RightClick(grid, "colName", -1)
        Assert.True(menu.Visible)
        Dim item As ToolStripMenuItem = CType(menu.Items("colName"), ToolStripMenuItem)
        item.Checked = False
        ffrmStockTake.ClassStockTake.Column_AddOrRemove(item, EventArgs.Empty)
        ' Unticking colName writes 0 to the GridStockTakeHeaders_Description preference.
        Assert.Equal(0, Settings.GetInt(UserPreferences.GridStockTakeHeaders_Description))
        Assert.False(grid.Columns("colName").Visible)
        ' The menu's last item restores the defaults: colName visible again at 200 pixels.
        ffrmStockTake.ClassStockTake.Column_AddOrRemove(menu.Items.Cast(Of ToolStripItem).Last, EventArgs.Empty)
        Assert.True(grid.Columns("colName").Visible)
        Assert.Equal(200, grid.Columns("colName").Width)
        ' The review grid reads its defaults under its columns' data properties.
        ffrmStockTake.ClassStockTake.PopulateColumnsContextMenu(ffrmStockTake.gridStockTakeReview, Nothing, ffrmStockTake.ContextMenu_StockTakeReview_Columns, "GridStockTakeReview_")
        Assert.Equal(100, ffrmStockTake.gridStockTakeReview.Columns("colStatusDesc").Width)
        Assert.False(ffrmStockTake.gridStockTakeReview.Columns("colQtyReOrderLevel").Visible)
    End Sub

End Class
