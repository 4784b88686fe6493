' Runs the stock-take list editor on ffrmStockTake, which shows a tree of folders and lists, a
' preview grid of products and four checked lists for category, department, supplier and location.
' PopulateTreeviewListBuilder rebuilds the tree from ClassSQL fetches and wires the context-menu
' handlers. Those handlers read the selected node's Tag as a folder or list id and call into the
' editing, properties and replenishment dialogs. Editing state is shared by these methods rather
' than passed between them: CurrentListID, CurrentStockTakeListType, dtListBuilder and the four
' dtDistinct tables. Handlers therefore set CurrentListID before calling StockBuilder_Edit,
' ShowStockListProperties or StockListSave. Selections flow from the checked lists into the cached
' tables through PopulateCheckedLists and reach the database through StockListSave's
' delete-then-insert writes; the tree is then rebuilt and the edited list reselected.
Imports System.Windows.Forms
Imports System.Collections.Generic

Public Class ClassListBuilder

    ''' <summary>
    ''' Rebuilds the preview grid's columns and appearance from scratch, with seven bound columns
    ''' and one unbound filler. Callers run it before binding a new DataSource, because
    ''' StockBuilder_Edit and NewStockList then look up "colSelected" by name and need that column
    ''' to exist.
    ''' </summary>
    Public Sub ResetGridStockTakePreview()
        Dim dgSelected As DataGridViewCheckBoxColumn
        Dim dgStockCode As DataGridViewTextBoxColumn
        Dim dgCategory As DataGridViewTextBoxColumn
        Dim dgSageLocation As DataGridViewTextBoxColumn
        Dim dgPurchaseRef As DataGridViewTextBoxColumn
        Dim dgDept As DataGridViewTextBoxColumn
        Dim dgDate As DataGridViewTextBoxColumn

        '*************************************************************************
        'Creates the Datagridview
        '*************************************************************************

        Dim headerStyle As DataGridViewCellStyle
        ' Applied to the whole header row through ColumnHeadersDefaultCellStyle below, so every
        ' column header shares the highlight colours and the bold face.
        headerStyle = New DataGridViewCellStyle
        With headerStyle
            .BackColor = SystemColors.Highlight
            .ForeColor = SystemColors.HighlightText
            .Font = New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        End With


        'setup datagridview columns

        dgSelected = New DataGridViewCheckBoxColumn
        dgStockCode = New DataGridViewTextBoxColumn
        dgCategory = New DataGridViewTextBoxColumn
        dgSageLocation = New DataGridViewTextBoxColumn
        dgPurchaseRef = New DataGridViewTextBoxColumn
        dgDept = New DataGridViewTextBoxColumn
        dgDate = New DataGridViewTextBoxColumn
        ' The filler gets no DataPropertyName, so it stays unbound and only takes up the width
        ' left to the right of the data columns.
        Dim dgFiller As New DataGridViewTextBoxColumn

        ' These names are the keys other methods use, e.g. Columns("colSelected") in
        ' StockBuilder_Edit and NewStockList; renaming one breaks those lookups.
        dgSelected.Name = "colSelected"
        dgStockCode.Name = "colStockCode"
        dgCategory.Name = "colCategory"
        dgSageLocation.Name = "colSageLocation"
        dgPurchaseRef.Name = "colPurchaseRef"
        dgDept.Name = "colDept"
        dgDate.Name = "colStockTakeDate"
        dgFiller.Name = "filler"

        dgSelected.HeaderText = ""
        dgStockCode.HeaderText = "Product Code"
        dgCategory.HeaderText = "Category"
        dgSageLocation.HeaderText = "Location"
        dgPurchaseRef.HeaderText = "Supplier"
        dgDept.HeaderText = "Dept"
        dgDate.HeaderText = "Last Stock Take"
        dgFiller.HeaderText = ""

        ' Each DataPropertyName must match a column of the preview tables (StockTakePreview,
        ' StockTakeSerialsPreview, StockTakeBatchesPreview). With AutoGenerateColumns off, other
        ' table columns such as Highlight_Row or the Selected_ThisList flags stay off screen,
        ' while their values are still read and written in the table.
        dgSelected.DataPropertyName = "Stock_Code_CheckBox"
        dgStockCode.DataPropertyName = "Stock_Code"
        dgCategory.DataPropertyName = "Category"
        dgSageLocation.DataPropertyName = "SageLocation"
        dgPurchaseRef.DataPropertyName = "Purchase_Ref"
        dgDept.DataPropertyName = "Department"
        dgDate.DataPropertyName = "Stock_Take_Date"

        ' DisplayIndex runs 1 to 8 in the same order the columns are added, with the checkbox
        ' first and the filler last.
        dgSelected.DisplayIndex = 1
        dgStockCode.DisplayIndex = 2
        dgCategory.DisplayIndex = 3
        dgSageLocation.DisplayIndex = 4
        dgPurchaseRef.DisplayIndex = 5
        dgDept.DisplayIndex = 6
        dgDate.DisplayIndex = 7
        dgFiller.DisplayIndex = 8

        ' Widths are in pixels; the filler gets none because its Fill mode sizes it.
        dgSelected.Width = 35
        dgStockCode.Width = 140
        dgCategory.Width = 70
        dgSageLocation.Width = 70
        dgPurchaseRef.Width = 70
        dgDept.Width = 70
        dgDate.Width = 90

        ' Only the checkbox column is editable, so an edit made in the grid can change nothing but
        ' Stock_Code_CheckBox.
        dgSelected.ReadOnly = False
        dgStockCode.ReadOnly = True
        dgCategory.ReadOnly = True
        dgSageLocation.ReadOnly = True
        dgPurchaseRef.ReadOnly = True
        dgDept.ReadOnly = True
        dgDate.ReadOnly = True
        dgFiller.ReadOnly = True

        dgSelected.Visible = True
        dgStockCode.Visible = True
        dgCategory.Visible = True
        dgSageLocation.Visible = True
        dgPurchaseRef.Visible = True
        dgDept.Visible = True
        dgDate.Visible = True
        dgFiller.Visible = True

        ' Fixed day, month, year order whatever the machine's usual date order is.
        dgDate.DefaultCellStyle.Format = "dd/MM/yyyy"
        ' A two-state checkbox mapped to the integers 1 and 0. These match the numeric
        ' Stock_Code_CheckBox values that StockListSave tests for 1 and that the
        ' HighLight_Selected methods set to 0 or 2.
        dgSelected.ThreeState = False
        dgSelected.TrueValue = 1
        dgSelected.FalseValue = 0

        ' The grid's AutoSizeColumnsMode is set to None below, so this is the only column that
        ' fills; it takes whatever width the seven fixed columns leave.
        dgFiller.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgFiller.FillWeight = 100

        With ffrmStockTake.gridStockTakePreview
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
            ' EditOnEnter puts a cell into edit mode as soon as it becomes current, so one click
            ' toggles the checkbox instead of two.
            .EditMode = DataGridViewEditMode.EditOnEnter
            ' Turned off so the grid shows only the columns built here, not every column of the
            ' bound table.
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = headerStyle
            .RowHeadersVisible = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 20

            ' Cleared first because this runs on every edit and new list, and the column names
            ' must stay unique. The current cell is let go first: with one left on the rows of the
            ' list edited before, Mono's grid fails while it clears the columns.
            .CurrentCell = Nothing
            .Columns.Clear()
            .Columns.Add(dgSelected)
            .Columns.Add(dgStockCode)
            .Columns.Add(dgCategory)
            .Columns.Add(dgSageLocation)
            .Columns.Add(dgPurchaseRef)
            .Columns.Add(dgDept)
            .Columns.Add(dgDate)

            .Columns.Add(dgFiller)
        End With

    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree. It holds the "All Stock Lists" root, one folder per group, one node
    ''' per list under its folder, and under each list the category, supplier, department and
    ''' location headings that list covers. Group folders are added first because each list row
    ''' looks up its folder among the root's children. The three context menus are also recreated on
    ''' every call.
    ''' </summary>
    Public Sub PopulateTreeviewListBuilder()
        ' This sub exists because the treeview gets populated from 
        'the Stock-Take list screen too.
        ' Therefore it wouldn't be portable just refering to the form as width
        ' the stock-take list screen it was anyway.

        Dim inGroupID As Integer
        Dim inListName As String

        ' Starts at 0, so a first row whose ListID is 0 would match it and create no list node.
        Dim childSelectNodeID As Integer
        Dim n As System.Windows.Forms.TreeNode
        Dim mycon As System.Windows.Forms.ContextMenuStrip
        Dim dr As DataRow
        Dim dtListBuilderGroups As DataTable
        Dim cls_Stock_Take As New ClassSQL

        ' BeginUpdate holds repainting until EndUpdate at the end. Clearing the nodes also drops
        ' the selection, which is why callers follow a rebuild with ReselectLastNode.
        ffrmStockTake.TreeViewListBuilder.BeginUpdate()
        ffrmStockTake.TreeViewListBuilder.Nodes.Clear()
        ' The image indices used throughout this class refer to this image list.
        ffrmStockTake.TreeViewListBuilder.ImageList = ffrmMain.ImageList1

        '*************************************************************************
        ' Creates 1st root node (All Stock-Lists')
        '*************************************************************************}

        Dim tnrAllStockLists As New System.Windows.Forms.TreeNode("All Stock Lists")
        ' The root stays at index 0 of Nodes; the Add…WithoutDuplication methods, ReselectLastNode
        ' and NewStockList all reach it through Nodes(0).
        tnrAllStockLists.ImageIndex = 11
        tnrAllStockLists.SelectedImageIndex = 12
        ffrmStockTake.TreeViewListBuilder.Nodes.Add(tnrAllStockLists)

        Dim tnrCustomPaths As New System.Windows.Forms.TreeNode("All Stock Lists")
        tnrCustomPaths.ImageIndex = 0
        tnrCustomPaths.SelectedImageIndex = 0


        ' Populate all Stock-List GROUP Folders
        dtListBuilderGroups = cls_Stock_Take.Fetch(SQLFetchTable.StockListBuilder_GroupNames)
        ' A null GroupID or GroupName falls back to 0 or "Other Stock-Lists". Groups that share a
        ' name merge into the first folder of that name, since
        ' AddGroupingTreeNodeWithoutDuplication matches on text. Example: rows (4,"Stores") then
        ' (9,"Stores") give one folder whose Tag is 4.
        If dtListBuilderGroups.Rows.Count > 0 Then
            For Each dr In dtListBuilderGroups.Rows
                If Not IsDBNull(dr("GroupID")) Then inGroupID = CType(dr("GroupID"), Integer) Else inGroupID = 0
                If Not IsDBNull(dr("GroupName")) Then inListName = CType(dr("GroupName"), String) Else inListName = "Other Stock-Lists"
                AddGroupingTreeNodeWithoutDuplication(inListName, inGroupID)
            Next
        End If

        '*************************************************************************
        ' This populates the manager stock-list treeview on the left hand side
        ' of the screen
        ' ****************{*********************************************************

        Dim dtStockLists As DataTable
        ' Rows may repeat a ListID, one row per attribute combination. Each row creates at most
        ' one list node and adds its own attribute values as leaves under that list.
        dtStockLists = cls_Stock_Take.Fetch(SQLFetchTable.StockListBuilder)

        If dtStockLists.Rows.Count > 0 Then
            For Each dr In dtStockLists.Rows
                With dr
                    If Not IsDBNull(dr("ListID")) Then
                        'Add the StockList Manager here:
                        If dr("ListiD") = 23 Then
                            Console.Write("23")
                        End If
                        ' Finds the folder whose Tag equals the row's GroupID and leaves n on it;
                        ' the new list node is added to n's Nodes below.
                        For Each n In tnrAllStockLists.Nodes
                            If Not IsDBNull(dr("GroupID")) Then
                                If dr("GroupID") = n.Tag Then
                                    Exit For
                                End If
                            End If
                        Next

                        ' childSelectNodeID holds the previous row's ListID, so a list node is
                        ' created only when the ListID changes, and rows for one list must come
                        ' together. Example: ListIDs 5,5,7 create nodes for 5 and 7, while 5,7,5
                        ' would create three nodes.
                        If Not dr("ListID") = childSelectNodeID Then
                            Dim tnrStockList As New System.Windows.Forms.TreeNode
                            tnrStockList.Text = CType(dr("ListName"), String)
                            tnrStockList.Tag = dr("ListID")
                            Dim listType = dr("ListType")

                            ' Lists of type EMPTY or PERPETUAL get image 3; every other type gets
                            ' image 2.
                            If listType = "EMPTY" OrElse listType = "PERPETUAL" Then
                                tnrStockList.ImageIndex = 3 ' should be list empty icon
                                tnrStockList.SelectedImageIndex = 3
                            Else
                                tnrStockList.ImageIndex = 2 ' must be : page icon
                                tnrStockList.SelectedImageIndex = 2
                            End If
                            tnrStockList.ForeColor = Color.Blue
                            tnrStockList.Collapse()
                            ' Recorded so that the next row with the same ListID skips node
                            ' creation.
                            childSelectNodeID = CType(dr("ListID"), Integer)
                            n.Nodes.Add(tnrStockList)
                            Dim TNCloneList As Windows.Forms.TreeNode = CType(tnrStockList.Clone, Windows.Forms.TreeNode)
                            tnrCustomPaths.Nodes.Add(TNCloneList)

                        End If
                    End If

                    ' Populate Child Lists for the StockList Manager list
                    If Not IsDBNull(dr("Category")) Then AddChildTreeNodeWithoutDuplication(CType(dr("ListID"), Integer), "Stock Categories", CType(dr("Category"), String))
                    ' Like the category call above it, each non-null attribute adds a leaf under a
                    ' fixed heading of this list. The heading texts must match the Select Case in
                    ' AddChildTreeNodeWithoutDuplication and the tests in
                    ' StockBuilder_HighLightRows, or icons and highlighting are lost.
                    If Not IsDBNull(dr("Purchase_Ref")) Then AddChildTreeNodeWithoutDuplication(CType(dr("ListID"), Integer), "Default Suppliers", CType(dr("Purchase_Ref"), String))
                    If Not IsDBNull(dr("Department")) Then AddChildTreeNodeWithoutDuplication(CType(dr("ListID"), Integer), "Default Departments", CType(dr("Department"), String))
                    If Not IsDBNull(dr("SageLocation")) Then AddChildTreeNodeWithoutDuplication(CType(dr("ListID"), Integer), "Sage Locations", CType(dr("SageLocation"), String))
                End With
            Next
        Else
            'There are NO stock-lists at all yet...

        End If

        ' Expand All 
        ffrmStockTake.TreeViewListBuilder.Nodes.Item(0).Expand()
        ' HideSelection off keeps the selected node marked when the tree loses focus. Sorted
        ' orders nodes by text, so folders and lists appear by name, not in fetch order.
        ffrmStockTake.TreeViewListBuilder.HideSelection = False
        ffrmStockTake.TreeViewListBuilder.Sorted = True
        ffrmStockTake.TreeViewListBuilder.SelectedNode = ffrmStockTake.TreeViewListBuilder.Nodes(0)
        ' Needed by StockListBuilder_NewFolder and StockListBuilder_RenameFolder, because
        ' TreeNode.BeginEdit throws while LabelEdit is off.
        ffrmStockTake.TreeViewListBuilder.LabelEdit = True

        '**************************************************************************'
        'Setup Manager Context Menu's
        '**************************************************************************'
        mycon = New System.Windows.Forms.ContextMenuStrip
        ' New menus are built on every rebuild and stored on the form. Each item's handler is a
        ' method of this instance, so menu clicks come back into this class.
        mycon.Items.Add("New &Folder", Nothing, New EventHandler(AddressOf Me.StockListBuilder_NewFolder))

        ffrmStockTake.ContextMenu_StockListBuilder_Root = mycon

        mycon = New System.Windows.Forms.ContextMenuStrip
        mycon.Items.Add("&New List", Nothing, New EventHandler(AddressOf Me.StockListBuilder_NewList))
        mycon.Items.Add("&Rename Folder", Nothing, New EventHandler(AddressOf Me.StockListBuilder_RenameFolder))
        mycon.Items.Add("&Delete Folder", My.Resources.DeleteHS, New EventHandler(AddressOf Me.StockListBuilder_DeleteFolder))

        ffrmStockTake.ContextMenu_StockListBuilder_Folders = mycon

        mycon = New System.Windows.Forms.ContextMenuStrip
        mycon.Items.Add("&Edit", Nothing, New EventHandler(AddressOf Me.StockListBuilder_Edit))
        mycon.Items.Add("&Delete List", My.Resources.DeleteHS, New EventHandler(AddressOf Me.StockListBuilder_DeleteList))
        mycon.Items.Add("List &Properties", Nothing, New EventHandler(AddressOf Me.StockListBuilder_ListProperties))
        mycon.Items.Add("Edit &Replenishment Details", Nothing, New EventHandler(AddressOf Me.StockListBuilder_EditReplenishment))
        ffrmStockTake.ContextMenu_StockListBuilder_Edit = mycon

        ' Pairs with BeginUpdate above, so the tree repaints once with all nodes in place.
        ffrmStockTake.TreeViewListBuilder.EndUpdate()

        '**************************************************************************'

        cls_Stock_Take = Nothing
    End Sub

    ''' <summary>
    ''' Adds a folder under the root unless one with the same text exists. The first folder of a
    ''' given name keeps its GroupID in Tag, and later ids with that name are dropped.
    ''' </summary>
    Public Sub AddGroupingTreeNodeWithoutDuplication(ByVal inListGrouping As String, ByVal inGroupID As Integer)
        Dim isAlreadyAdded As Boolean
        Dim tnrQuickRight As System.Windows.Forms.TreeNode
        Dim tnrQuickLeft As System.Windows.Forms.TreeNode

        ' The root must already exist; on an empty tree Nodes.Item(0) throws.
        tnrQuickRight = ffrmStockTake.TreeViewListBuilder.Nodes.Item(0)

        For Each tnrQuickLeft In tnrQuickRight.Nodes
            If tnrQuickLeft.Text = inListGrouping Then
                isAlreadyAdded = True
                Exit For
            End If
        Next

        If Not isAlreadyAdded Then
            tnrQuickLeft = New System.Windows.Forms.TreeNode
            tnrQuickLeft.Text = inListGrouping
            tnrQuickLeft.Tag = inGroupID
            tnrQuickLeft.ImageIndex = 11
            tnrQuickLeft.SelectedImageIndex = 12
            tnrQuickRight.Nodes.Add(tnrQuickLeft)
        End If
    End Sub

    ''' <summary>
    ''' Adds inText as a leaf under the heading inCategory of list inListID, creating the heading
    ''' when it is missing and skipping a leaf whose text already exists. The list is found by Tag,
    ''' searching root, then folder, then list; if no list matches, nothing is added. Headings and
    ''' leaves both carry the list id in Tag, which StockBuilder_HighLightRows compares with
    ''' CurrentListID. Example: calling (7,"Default Suppliers","S01") twice gives one heading with
    ''' one "S01" leaf.
    ''' </summary>
    Public Sub AddChildTreeNodeWithoutDuplication(ByVal inListID As Integer, ByVal inCategory As String, ByVal inText As String)
        Dim isAlreadyAdded As Boolean
        Dim tnrQuickRight As System.Windows.Forms.TreeNode
        Dim tnrQuickLeft As System.Windows.Forms.TreeNode
        Dim tnrCat As System.Windows.Forms.TreeNode
        Dim tnrCategory As System.Windows.Forms.TreeNode
        Dim child As System.Windows.Forms.TreeNode

        tnrQuickRight = ffrmStockTake.TreeViewListBuilder.Nodes.Item(0)
        For Each tnrQuickLeft In tnrQuickRight.Nodes
            For Each tnrCat In tnrQuickLeft.Nodes
                ' Every folder is checked, so a list id found under more than one folder gets the
                ' child in each.
                If tnrCat.Tag = inListID Then
                    'this is in the correct quick list:
                    For Each tnrCategory In tnrCat.Nodes
                        ' If Exit For fires, tnrCategory is left on the matching heading;
                        ' otherwise it is replaced by the new heading below. Either way, the leaf
                        ' goes under tnrCategory.
                        If tnrCategory.Text = inCategory Then
                            isAlreadyAdded = True
                            Exit For
                        End If
                    Next
                    If Not isAlreadyAdded Then
                        tnrCategory = New System.Windows.Forms.TreeNode
                        tnrCategory.Text = inCategory
                        tnrCategory.Tag = inListID

                        ' A heading text outside these four cases keeps the default image index.
                        Select Case inCategory
                            Case "Stock Categories"
                                tnrCategory.ImageIndex = 7
                                tnrCategory.SelectedImageIndex = 7
                            Case "Sage Locations"
                                tnrCategory.ImageIndex = 8
                                tnrCategory.SelectedImageIndex = 8
                            Case "Default Suppliers"
                                tnrCategory.ImageIndex = 9
                                tnrCategory.SelectedImageIndex = 9
                            Case "Default Departments"
                                tnrCategory.ImageIndex = 10
                                tnrCategory.SelectedImageIndex = 10
                        End Select

                        tnrCat.Nodes.Add(tnrCategory)
                    End If
                    ' Reset so the leaf check does not depend on whether the heading already
                    ' existed.
                    isAlreadyAdded = False
                    For Each child In tnrCategory.Nodes
                        If child.Text = inText Then
                            isAlreadyAdded = True
                            Exit For
                        End If
                    Next
                    'add the child category if we haven't already added it..
                    If Not isAlreadyAdded Then
                        Dim tnrChild As System.Windows.Forms.TreeNode
                        tnrChild = New System.Windows.Forms.TreeNode
                        tnrChild.Text = inText
                        tnrChild.Tag = inListID
                        tnrChild.ImageIndex = 3
                        tnrChild.SelectedImageIndex = 3
                        tnrCategory.Nodes.Add(tnrChild)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Creates the group in the database first, so the new folder node can carry the returned
    ''' GroupID in its Tag. It then opens in-place editing so the user can rename the folder at
    ''' once.
    ''' </summary>
    Public Sub StockListBuilder_NewFolder(ByVal sender As Object, ByVal e As EventArgs)
        Dim cls_Stock_Take As New ClassSQL
        Dim inReturnGroupID As Integer

        inReturnGroupID = cls_Stock_Take.WriteListBuilder(SQLAction.InsertGroup, -1, "New Folder")
        Dim inNewListFolder As New System.Windows.Forms.TreeNode
        inNewListFolder.Text = "New Folder"
        inNewListFolder.Tag = inReturnGroupID
        inNewListFolder.ImageIndex = 11
        inNewListFolder.SelectedImageIndex = 12

        ffrmStockTake.TreeViewListBuilder.Nodes.Item(0).Nodes.Add(inNewListFolder)

        Dim TN0 As System.Windows.Forms.TreeNode
        ' Finds the node again by Tag to start editing; if two folders share that id, the first
        ' one found is edited.
        For Each TN0 In ffrmStockTake.TreeViewListBuilder.Nodes(0).Nodes
            If TN0.Tag = inReturnGroupID Then
                TN0.BeginEdit()
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Refuses when the selected node has any descendant. GetNodeCount(True) counts all levels, so
    ''' an empty folder gives 0 and any list inside gives more. The group id is taken from the
    ''' selected node's Tag, so the handler acts on whichever node is selected.
    ''' </summary>
    Public Sub StockListBuilder_DeleteFolder(ByVal sender As Object, ByVal e As EventArgs)

        If ffrmStockTake.TreeViewListBuilder.SelectedNode.GetNodeCount(True) > 0 Then
            ' can't delete as group is not empty!
            MsgBox("This folder is not empty. Cannot delete Folder.")
            Exit Sub
        End If

        Dim cls_Stock_Take As New ClassSQL
        ' The database delete comes before the tree removal, so the node disappears only after the
        ' write call returns.
        cls_Stock_Take.WriteListBuilder(SQLAction.DeleteGroup, ffrmStockTake.TreeViewListBuilder.SelectedNode.Tag)
        cls_Stock_Take = Nothing

        ' The node removes itself from its folder; Mono's root Nodes.Remove only finds top nodes.
        ffrmStockTake.TreeViewListBuilder.SelectedNode.Remove()
    End Sub

    ''' <summary>
    ''' Starts in-place renaming of the selected node; LabelEdit was turned on in
    ''' PopulateTreeviewListBuilder.
    ''' </summary>
    Public Sub StockListBuilder_RenameFolder(ByVal sender As Object, ByVal e As EventArgs)
        If Not IsNothing(ffrmStockTake.TreeViewListBuilder.SelectedNode) Then
            ffrmStockTake.TreeViewListBuilder.SelectedNode.BeginEdit()
        End If

    End Sub

    ''' <summary>
    ''' Opens the properties dialog for the selected list. The id is passed through CurrentListID
    ''' because ShowStockListProperties writes with that shared value. It goes back to -1 once the
    ''' dialog work is done. The root, which has no parent, is ignored.
    ''' </summary>
    Public Sub StockListBuilder_ListProperties(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        'get clicked node and check if list id has been selected
        If Not IsNothing(ffrmStockTake.TreeViewListBuilder.SelectedNode) Then
            If Not IsNothing(ffrmStockTake.TreeViewListBuilder.SelectedNode.Parent) Then
                CurrentListID = ffrmStockTake.TreeViewListBuilder.SelectedNode.Tag
                ShowStockListProperties(CurrentListID)
                CurrentListID = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' A thin menu handler; NewStockList runs the dialog, the save and the refresh.
    ''' </summary>
    Public Sub StockListBuilder_NewList(ByVal sender As Object, ByVal e As EventArgs)
        NewStockList()
    End Sub

    ''' <summary>
    ''' Loads the selected list into the editor. The node's Tag becomes CurrentListID, the header
    ''' shows the node text, and StockBuilder_Edit does the fetch and the layout.
    ''' </summary>
    Public Sub StockListBuilder_Edit(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        'get clicked node and check if list id has been selected
        If Not IsNothing(ffrmStockTake.TreeViewListBuilder.SelectedNode.Parent) Then
            CurrentListID = ffrmStockTake.TreeViewListBuilder.SelectedNode.Tag
            'show preview header
            ffrmStockTake.labStockTakePreviewHeader.Text = "Edit: " & ffrmStockTake.TreeViewListBuilder.SelectedNode.Text
            StockBuilder_Edit()
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation, deletes the list by id and rebuilds the tree; Cancel changes nothing.
    ''' The node's Tag is converted to Integer here, so it must hold a number.
    ''' </summary>
    Public Sub StockListBuilder_DeleteList(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        'get clicked node and check if list id has been selected
        If Not IsNothing(ffrmStockTake.TreeViewListBuilder.SelectedNode) Then

            If Not IsNothing(ffrmStockTake.TreeViewListBuilder.SelectedNode.Parent) Then
                Dim inListID As Integer = ffrmStockTake.TreeViewListBuilder.SelectedNode.Tag
                If MessageBox.Show("Are you sure you want to delete this Stock List ?", "Delete", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                    Dim cls_Stock_Take As New ClassSQL
                    ' Empty argument slots take WriteListBuilder's optional defaults; the list id
                    ' goes in the fourth slot, as in the other list-level writes.
                    cls_Stock_Take.WriteListBuilder(SQLAction.Delete, -1, , inListID)
                    cls_Stock_Take = Nothing
                    Me.PopulateTreeviewListBuilder()

                Else
                    'Do Nothing 
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the list named by CurrentListID into the editor. The cached distinct tables are
    ''' cleared first, so PopulateCheckedLists refetches them for this list instead of reusing
    ''' another list's values. ListType chooses the layout: Blind, Manager and Batches show the
    ''' product preview with the checked lists, SN shows the serial preview without them, and other
    ''' types only get a message. An empty fetch leaves everything unchanged.
    ''' </summary>
    Public Sub StockBuilder_Edit()
        Dim dtEdit As DataTable
        Dim cls_Stock_Take As New ClassSQL
        'fetch properties - ie - list type etc..
        dtEdit = cls_Stock_Take.Fetch(SQLFetchTable.StockTakeList, , , , CurrentListID)
        If dtEdit.Rows.Count > 0 Then
            dtDistinct_Stock_Cat = Nothing
            dtDistinct_Dept_Number = Nothing
            dtDistinct_Purchase_Ref = Nothing
            dtDistinct_SageLocation = Nothing
            ' Enum.Parse with ignoreCase True maps text such as "manager" to
            ' StockTakeListType.Manager. A ListType that names no member throws ArgumentException,
            ' and a DBNull fails the conversion to String.
            CurrentStockTakeListType = [Enum].Parse(GetType(StockTakeListType), CType(dtEdit.Rows(0)("ListType"), String), True)
            Select Case CurrentStockTakeListType
                Case StockTakeListType.Blind, StockTakeListType.Manager
                    '*************************************************************************
                    'Handles a blind or Manager StockList
                    '*************************************************************************

                    ffrmStockTake.SplitContainerListBuilder.Panel2Collapsed = False
                    ' Columns are rebuilt before the lookups by name and before binding, so
                    ' "colSelected" exists and the grid binds to the new table.
                    Me.ResetGridStockTakePreview()

                    ffrmStockTake.gridStockTakePreview.Visible = True
                    ' StockCodes sets the picking mode. ALL hides the checkboxes and the
                    ' checked-list panel, INDIVIDUAL shows the checkboxes for picking products one
                    ' by one, and CATEGORIES hides the checkboxes and opens Panel2. None matches
                    ' no case and leaves both settings as they were.
                    Select Case DecodeStockTakeStockCodes(dtEdit.Rows(0)("StockCodes"))
                        Case StockTakeStockCodes.All
                            ffrmStockTake.gridStockTakePreview.Columns("colSelected").Visible = False
                            ffrmStockTake.SplitContainerPreview.Panel2Collapsed = True
                        Case StockTakeStockCodes.Individual
                            ffrmStockTake.gridStockTakePreview.Columns("colSelected").Visible = True
                            ffrmStockTake.SplitContainerPreview.Panel2Collapsed = True
                        Case StockTakeStockCodes.Categories
                            ffrmStockTake.gridStockTakePreview.Columns("colSelected").Visible = False
                            ffrmStockTake.SplitContainerPreview.Panel2Collapsed = False
                    End Select

                    dtListBuilder = cls_Stock_Take.Fetch(SQLFetchTable.StockTakePreview, , , , CurrentListID)
                    ffrmStockTake.gridStockTakePreview.DataSource = dtListBuilder

                    ' Runs after binding, so the checked lists load from the caches cleared above.
                    PopulateCheckedLists()

                ' Serial-number lists show panel 1 only. The checkbox column is hidden only for
                ' ALL, so INDIVIDUAL, CATEGORIES or a null value all show it.
                Case StockTakeListType.SN

                    ffrmStockTake.SplitContainerListBuilder.Panel2Collapsed = False
                    Me.ResetGridStockTakePreview()

                    ffrmStockTake.SplitContainerPreview.Panel1Collapsed = False
                    ffrmStockTake.SplitContainerPreview.Panel2Collapsed = True
                    Dim stockCodes As StockTakeStockCodes
                    stockCodes = DecodeStockTakeStockCodes(dtEdit.Rows(0)("StockCodes"))
                    If stockCodes = StockTakeStockCodes.All Then
                        ffrmStockTake.gridStockTakePreview.Columns("colSelected").Visible = False
                    Else
                        ffrmStockTake.gridStockTakePreview.Columns("colSelected").Visible = True
                    End If

                    ' The checked lists are not loaded for this type, so the dtDistinct tables
                    ' stay Nothing after the clearing above.
                    dtListBuilder = cls_Stock_Take.Fetch(SQLFetchTable.StockTakeSerialsPreview, , , , CurrentListID)
                    ffrmStockTake.gridStockTakePreview.DataSource = dtListBuilder

                ' Batches use the same layout as Blind and Manager, with the batch preview query.
                Case StockTakeListType.Batches

                    ffrmStockTake.SplitContainerListBuilder.Panel2Collapsed = False
                    Me.ResetGridStockTakePreview()

                    ffrmStockTake.gridStockTakePreview.Visible = True
                    Select Case DecodeStockTakeStockCodes(dtEdit.Rows(0)("StockCodes"))
                        Case StockTakeStockCodes.All
                            ffrmStockTake.gridStockTakePreview.Columns("colSelected").Visible = False
                            ffrmStockTake.SplitContainerPreview.Panel2Collapsed = True
                        Case StockTakeStockCodes.Individual
                            ffrmStockTake.gridStockTakePreview.Columns("colSelected").Visible = True
                            ffrmStockTake.SplitContainerPreview.Panel2Collapsed = True
                        Case StockTakeStockCodes.Categories
                            ffrmStockTake.gridStockTakePreview.Columns("colSelected").Visible = False
                            ffrmStockTake.SplitContainerPreview.Panel2Collapsed = False
                    End Select

                    dtListBuilder = cls_Stock_Take.Fetch(SQLFetchTable.StockTakeBatchesPreview, , , , CurrentListID)
                    ffrmStockTake.gridStockTakePreview.DataSource = dtListBuilder
                    PopulateCheckedLists()

                Case Else
                    MessageBox.Show("There is nothing to edit with an 'EMPTY' stock list.", "Edit Stock List", MessageBoxButtons.OK, MessageBoxIcon.None)
                    ' CurrentListID goes back to -1 because no list is loaded into the editor.
                    CurrentListID = -1

            End Select


        Else
            'stock list doesn't exist!


        End If

    End Sub

    ''' <summary>
    ''' Keeps the four checked lists and the cached dtDistinct tables in step, in one of two
    ''' directions chosen by PanelChooseCategories.Visible. When the panel is hidden, each control's
    ''' ticks are copied into the rows' Selected column; when it is shown, the rows' Selected values
    ''' are pushed into the controls. Any table that is Nothing is fetched for CurrentListID and
    ''' bound first. Item i is paired with row i, which holds because each list is bound to its own
    ''' table.
    ''' </summary>
    Public Sub PopulateCheckedLists()
        Dim row As DataRow
        Dim cls_Stock_Take As New ClassSQL
        Dim indexID As Integer

        'setup checkboxes for cat and purchase/dept/category- prefill if selection in db exists
        ffrmStockTake.CheckedList_Stock_Cat.CheckOnClick = True
        ffrmStockTake.CheckedList_SageLocation.CheckOnClick = True
        ffrmStockTake.CheckedList_Dept_Number.CheckOnClick = True
        ffrmStockTake.CheckedList_Purchase_Ref.CheckOnClick = True


        'get all stock cats for this list first:
        If IsNothing(dtDistinct_Stock_Cat) Then
            dtDistinct_Stock_Cat = cls_Stock_Take.Fetch(SQLFetchTable.Distinct_StockCat, , , , CurrentListID)
            ffrmStockTake.CheckedList_Stock_Cat.DataSource = dtDistinct_Stock_Cat 'load category list
            ffrmStockTake.CheckedList_Stock_Cat.DisplayMember = "Category"
            ' Only the category list sets ValueMember; the other three set only their display
            ' column.
            ffrmStockTake.CheckedList_Stock_Cat.ValueMember = "Selected"
        End If
        If IsNothing(dtDistinct_Dept_Number) Then
            dtDistinct_Dept_Number = cls_Stock_Take.Fetch(SQLFetchTable.Distinct_DeptNumber, , , , CurrentListID)
            ffrmStockTake.CheckedList_Dept_Number.DataSource = dtDistinct_Dept_Number
            ffrmStockTake.CheckedList_Dept_Number.DisplayMember = "Department"
        End If
        If IsNothing(dtDistinct_Purchase_Ref) Then
            dtDistinct_Purchase_Ref = cls_Stock_Take.Fetch(SQLFetchTable.Distinct_PurchaseRef, , , , CurrentListID)
            ffrmStockTake.CheckedList_Purchase_Ref.DataSource = dtDistinct_Purchase_Ref
            ffrmStockTake.CheckedList_Purchase_Ref.DisplayMember = "Purchase_Ref"
        End If
        If IsNothing(dtDistinct_SageLocation) Then
            dtDistinct_SageLocation = cls_Stock_Take.Fetch(SQLFetchTable.Distinct_SageLocation, , , , CurrentListID)
            ffrmStockTake.CheckedList_SageLocation.DataSource = dtDistinct_SageLocation
            ffrmStockTake.CheckedList_SageLocation.DisplayMember = "SageLocation"
        End If


        ' Panel hidden: read the controls into the tables, ready for StockListSave. Example:
        ' categories A, B and C with only B ticked leave Selected as 0, 1, 0.
        If Not ffrmStockTake.PanelChooseCategories.Visible Then
            'as they have checked the cat. box now, store their current selections for the data entry later
            indexID = 0
            If Not IsNothing(dtDistinct_Stock_Cat) Then
                For Each row In dtDistinct_Stock_Cat.Rows
                    If ffrmStockTake.CheckedList_Stock_Cat.GetItemChecked(indexID) = True Then
                        row("Selected") = 1
                    Else
                        row("Selected") = 0
                    End If
                    indexID += 1
                Next
            End If
            indexID = 0
            If Not IsNothing(dtDistinct_Purchase_Ref) Then
                For Each row In dtDistinct_Purchase_Ref.Rows
                    If ffrmStockTake.CheckedList_Purchase_Ref.GetItemChecked(indexID) = True Then
                        row("Selected") = 1
                    Else
                        row("Selected") = 0
                    End If
                    indexID += 1
                Next
            End If
            indexID = 0
            If Not IsNothing(dtDistinct_Dept_Number) Then
                For Each row In dtDistinct_Dept_Number.Rows
                    If ffrmStockTake.CheckedList_Dept_Number.GetItemChecked(indexID) = True Then
                        row("Selected") = 1
                    Else
                        row("Selected") = 0
                    End If
                    indexID += 1
                Next
            End If
            indexID = 0
            If Not IsNothing(dtDistinct_SageLocation) Then
                For Each row In dtDistinct_SageLocation.Rows
                    If ffrmStockTake.CheckedList_SageLocation.GetItemChecked(indexID) = True Then
                        row("Selected") = 1
                    Else
                        row("Selected") = 0
                    End If
                    indexID += 1
                Next
            End If

        Else
            ' Panel shown: write the stored Selected flags into the controls. row("Selected") is
            ' converted to Boolean, so 0 unticks an item and any nonzero value ticks it.
            indexID = 0
            If Not IsNothing(dtDistinct_Stock_Cat) Then
                For Each row In dtDistinct_Stock_Cat.Rows
                    ' SelectedIndex follows each item as it is set; after the loop the selection
                    ' returns to the first item, and an empty table leaves it untouched.
                    ffrmStockTake.CheckedList_Stock_Cat.SelectedIndex = indexID
                    ffrmStockTake.CheckedList_Stock_Cat.SetItemChecked(indexID, row("Selected"))
                    indexID += 1
                Next
                If dtDistinct_Stock_Cat.Rows.Count > 0 Then
                    ffrmStockTake.CheckedList_Stock_Cat.SelectedIndex = 0
                End If
            End If
            indexID = 0
            If Not IsNothing(dtDistinct_Purchase_Ref) Then
                For Each row In dtDistinct_Purchase_Ref.Rows
                    ffrmStockTake.CheckedList_Purchase_Ref.SelectedIndex = indexID
                    ffrmStockTake.CheckedList_Purchase_Ref.SetItemChecked(indexID, row("Selected"))
                    indexID += 1
                Next
                If dtDistinct_Purchase_Ref.Rows.Count > 0 Then
                    ffrmStockTake.CheckedList_Purchase_Ref.SelectedIndex = 0
                End If
            End If
            indexID = 0
            If Not IsNothing(dtDistinct_Dept_Number) Then
                For Each row In dtDistinct_Dept_Number.Rows
                    ffrmStockTake.CheckedList_Dept_Number.SelectedIndex = indexID
                    ffrmStockTake.CheckedList_Dept_Number.SetItemChecked(indexID, row("Selected"))
                    indexID += 1
                Next

                If dtDistinct_Dept_Number.Rows.Count > 0 Then
                    ffrmStockTake.CheckedList_Dept_Number.SelectedIndex = 0
                End If
            End If
            indexID = 0
            If Not IsNothing(dtDistinct_SageLocation) Then
                For Each row In dtDistinct_SageLocation.Rows
                    ffrmStockTake.CheckedList_SageLocation.SelectedIndex = indexID
                    ffrmStockTake.CheckedList_SageLocation.SetItemChecked(indexID, row("Selected"))
                    indexID += 1
                Next
                If dtDistinct_SageLocation.Rows.Count > 0 Then
                    ffrmStockTake.CheckedList_SageLocation.SelectedIndex = 0
                End If
            End If
        End If
        cls_Stock_Take = Nothing
    End Sub

    ''' <summary>
    ''' Maps the StockCodes text to the enum: "ALL", "INDIVIDUAL" and "CATEGORIES" match exactly,
    ''' and DBNull gives None. Any other text reaches End Function without a Return and yields the
    ''' enum's default value.
    ''' </summary>
    Public Function DecodeStockTakeStockCodes(ByVal inDBValue As Object) As StockTakeStockCodes
        Dim inValue As String
        If Not IsDBNull(inDBValue) Then
            inValue = inDBValue.ToString
            If inValue = "ALL" Then
                Return StockTakeStockCodes.All
            ElseIf inValue = "INDIVIDUAL" Then
                Return StockTakeStockCodes.Individual
            ElseIf inValue = "CATEGORIES" Then
                Return StockTakeStockCodes.Categories

            Else
            End If
        Else
            Return StockTakeStockCodes.None
        End If
    End Function

    ''' <summary>
    ''' Shows the properties dialog for inListID. On OK it turns the combos into a list type, sort
    ''' key, exclusion days and perpetual modulus, saves selections where the type needs it, writes
    ''' the properties, rebuilds the tree and reselects the list. The write uses CurrentListID, not
    ''' inListID; StockListBuilder_ListProperties sets both to the same id before calling. Cancel
    ''' leaves the data and the tree untouched.
    ''' </summary>
    Public Sub ShowStockListProperties(ByVal inListID As Integer)
        Dim myForm As New frmStockListProperties
        Dim cls_Stock_Take As New ClassSQL

        myForm.Populate_StockListEdit(inListID)
        myForm.ShowDialog()
        Dim ExcludePastDays As Integer

        Dim inFirstSortOrder As String
        Dim inPerpetualModulus As Integer
        If myForm.DialogResult = System.Windows.Forms.DialogResult.OK Then
            ' Sort key by combo index: 0 STOCK_CODE, 1 SAGEDESC, 2 SAGELOCATION, 3 STOCK_CODE BY
            ' BIN. Any other index leaves inFirstSortOrder as Nothing for the write.
            Select Case myForm.comboStockListSortOrder.SelectedIndex
                Case 0
                    inFirstSortOrder = "STOCK_CODE"
                Case 1
                    inFirstSortOrder = "SAGEDESC"
                Case 2
                    inFirstSortOrder = "SAGELOCATION"
                Case 3
                    inFirstSortOrder = "STOCK_CODE BY BIN"
            End Select

            ' The type combo maps indices 0 to 5 onto Empty, Blind, Manager, Perpetual, SN and
            ' Batches. Empty, Blind and Perpetual clear _StockCodes, while Manager, SN and Batches
            ' keep what the dialog set. Exclusion days apply only to Perpetual, whose modulus is
            ' the random value when optPerpetualRandom is checked and -1 otherwise. Example: index
            ' 3 with the random option and a value of 10 gives Perpetual, empty codes, the form's
            ' day count and modulus 10.
            Select Case myForm.comboStockListType.SelectedIndex
                Case 0
                    myForm._ListType = StockTakeListType.Empty
                    myForm._StockCodes = ""
                    ExcludePastDays = 0
                    inPerpetualModulus = -1
                Case 1
                    myForm._ListType = StockTakeListType.Blind
                    myForm._StockCodes = ""
                    ExcludePastDays = 0
                    inPerpetualModulus = -1

                Case 2
                    myForm._ListType = StockTakeListType.Manager
                    ExcludePastDays = 0
                    inPerpetualModulus = -1

                Case 3
                    myForm._ListType = StockTakeListType.Perpetual
                    myForm._StockCodes = ""
                    ExcludePastDays = myForm.txtExcludePastDays.Value
                    If myForm.optPerpetualRandom.Checked = True Then
                        inPerpetualModulus = myForm.txtPerpetualRandom10.Value
                    Else
                        inPerpetualModulus = -1
                    End If
                Case 4
                    myForm._ListType = StockTakeListType.SN
                    ExcludePastDays = 0
                    inPerpetualModulus = -1
                Case 5
                    myForm._ListType = StockTakeListType.Batches
                    ExcludePastDays = 0
                    inPerpetualModulus = -1
            End Select

            Select Case myForm._ListType
                Case StockTakeListType.Empty, StockTakeListType.Perpetual, StockTakeListType.SN, StockTakeListType.Batches
                    ' StockListSave runs first, against the current CurrentListID and cached
                    ' tables. The properties are then written and the tree is rebuilt again.
                    ' Empty and Perpetual lists carry no selection (as in NewStockList), so the
                    ' tables, which may hold the list edited last, are cleared first.
                    If myForm._ListType = StockTakeListType.Empty Or myForm._ListType = StockTakeListType.Perpetual Then
                        dtListBuilder = Nothing
                        dtDistinct_Stock_Cat = Nothing
                        dtDistinct_Dept_Number = Nothing
                        dtDistinct_Purchase_Ref = Nothing
                        dtDistinct_SageLocation = Nothing
                    End If
                    StockListSave()
            End Select
            ' The write returns the list id, which replaces CurrentListID; the empty slots keep
            ' WriteListBuilder's defaults and the modulus goes last.
            CurrentListID = cls_Stock_Take.WriteListBuilder(SQLAction.SaveStockListProperties, , , CurrentListID, myForm.txtStockTakeEditListName.Text, myForm._ListType, inFirstSortOrder, myForm._StockCodes, ExcludePastDays, myForm.optAllBarcodesAreNonFixed.Checked, , , , , , , , , , , inPerpetualModulus)
            ' Rebuilding shows a renamed list or a changed type icon. ReselectLastNode then
            ' selects the list again, because the rebuild cleared the selection.
            PopulateTreeviewListBuilder()
            ReselectLastNode(CurrentListID)
        Else
            'cancel - dialog result not ok!
        End If
        myForm = Nothing
        cls_Stock_Take = Nothing
    End Sub

    ''' <summary>
    ''' Selects the list node whose Tag equals inSelectedListID. It looks only at the root's folders
    ''' and their direct children, so headings and leaves that share the id are never chosen. If
    ''' nothing matches, the selection is left as it was. Example: id 7 inside folder "Stores"
    ''' selects that list node.
    ''' </summary>
    Public Sub ReselectLastNode(ByVal inSelectedListID As Integer)
        Dim n1, n2 As TreeNode
        For Each n1 In ffrmStockTake.TreeViewListBuilder.Nodes.Item(0).Nodes
            For Each n2 In n1.Nodes
                If n2.Tag = inSelectedListID Then
                    ffrmStockTake.TreeViewListBuilder.SelectedNode = n2
                    Exit Sub
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Marks preview rows whose attribute matches the selected tree leaf: Highlight_Row becomes 1
    ''' for a match and 0 otherwise. It acts only when a preview table is loaded and the leaf's
    ''' heading carries CurrentListID. The heading text picks the compared column, and rows holding
    ''' DBNull there keep their old flag.
    ''' </summary>
    Public Sub StockBuilder_HighLightRows()

        If Not IsNothing(dtListBuilder) Then
            If Not IsNothing(ffrmStockTake.TreeViewListBuilder.SelectedNode) Then
                Dim parentNode As TreeNode
                parentNode = ffrmStockTake.TreeViewListBuilder.SelectedNode.Parent
                If Not IsNothing(parentNode) Then
                    ' Headings carry their list id in Tag (set by
                    ' AddChildTreeNodeWithoutDuplication), so this check limits highlighting to
                    ' the list open in the editor.
                    If parentNode.Tag = CurrentListID Then
                        Dim folderType As String
                        Dim row As DataRow
                        folderType = parentNode.Text
                        ' Example: under "Stock Categories", selecting leaf "Tools" sets 1 on rows
                        ' whose Stock_Cat is "Tools" and 0 on every other non-null row.
                        If folderType = "Stock Categories" Then
                            For Each row In dtListBuilder.Rows
                                If Not IsDBNull(row("Stock_Cat")) Then
                                    If row("Stock_Cat").ToString = ffrmStockTake.TreeViewListBuilder.SelectedNode.Text Then
                                        row("Highlight_Row") = 1
                                    Else
                                        row("Highlight_Row") = 0
                                    End If
                                End If
                            Next
                        ElseIf folderType = "Sage Locations" Then
                            For Each row In dtListBuilder.Rows
                                If Not IsDBNull(row("SageLocation")) Then
                                    If row("SageLocation").ToString = ffrmStockTake.TreeViewListBuilder.SelectedNode.Text Then
                                        row("Highlight_Row") = 1
                                    Else
                                        row("Highlight_Row") = 0
                                    End If
                                End If
                            Next
                        ElseIf folderType = "Default Suppliers" Then
                            For Each row In dtListBuilder.Rows
                                If Not IsDBNull(row("Purchase_Ref")) Then
                                    If row("Purchase_Ref").ToString = ffrmStockTake.TreeViewListBuilder.SelectedNode.Text Then
                                        row("Highlight_Row") = 1
                                    Else
                                        row("Highlight_Row") = 0
                                    End If
                                End If
                            Next
                        ElseIf folderType = "Default Departments" Then
                            For Each row In dtListBuilder.Rows
                                If Not IsDBNull(row("Dept_Number")) Then
                                    If row("Dept_Number").ToString = ffrmStockTake.TreeViewListBuilder.SelectedNode.Text Then
                                        row("Highlight_Row") = 1
                                    Else
                                        row("Highlight_Row") = 0
                                    End If
                                End If
                            Next
                        End If

                    Else
                        ' just root nodes that have been selected - don't do anything!
                    End If

                Else
                    ' root node and group nodes that have been selected - don't do anything!
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a list through the properties dialog, prefilled as a Manager list sorted by stock
    ''' code with all products. On OK it picks the folder, maps the combos as
    ''' ShowStockListProperties does, saves, loads the preview for the new id and rebuilds the tree.
    ''' The New button is disabled while this runs and is re-enabled here on Cancel.
    ''' </summary>
    Public Sub NewStockList()
        Dim inStockListType As StockTakeListType
        Dim inExcludePastDays As Integer
        Dim inPerpetualModulus As Integer
        Dim inFirstSortOrder, inStockCodes As String
        Dim dtEdit As DataTable
        Dim cls_Stock_Take As New ClassSQL
        ffrmStockTake.btnStockTakeListNew.Enabled = False
        ' Starts at -1 and is replaced by the id that the properties write returns further down.
        CurrentListID = -1
        Dim myForm As New frmStockListProperties
        myForm.ResetListBoxes()
        ' The placeholder name is drawn italic and grey so it reads as a hint rather than a value.
        myForm.txtStockTakeEditListName.Text = "<Name of your new List>"
        myForm.txtStockTakeEditListName.Font = New Drawing.Font("Microsoft Sans Serif", 9.75, FontStyle.Italic)
        myForm.txtStockTakeEditListName.ForeColor = SystemColors.GrayText
        ' Index 2 is Manager in the type mapping below, and sort index 0 is STOCK_CODE.
        myForm.comboStockListType.SelectedIndex = 2
        myForm.comboStockListSortOrder.SelectedIndex = 0
        myForm.optAllProducts.Checked = True
        myForm.labCreatedDate.Text = ""
        myForm.labLastStockTakeDate.Text = ""
        myForm.labStockListID.Text = ""
        myForm.txtStockTakeEditListName.Focus()

        myForm.ShowDialog()
        If myForm.DialogResult = System.Windows.Forms.DialogResult.OK Then
            ' ok, insert data for list.. etc..........

            ' reset columns back to normal
            Me.ResetGridStockTakePreview()

            'get groupname for all stocklists for now as we don't prompt the user 
            'to specify the group yet
            Dim inGroupID As Integer
            ' Folder choice. With no folders, a "New Folder" group is created in the database. A
            ' selected folder (a child of "All Stock Lists" with a Tag) gives its own id, and any
            ' deeper selected node gives its parent's Tag. Example: a list node inside folder 3
            ' gives 3. Any exception is swallowed and leaves inGroupID at 0.
            Try
                If ffrmStockTake.TreeViewListBuilder.Nodes(0).Nodes.Count = 0 Then
                    inGroupID = cls_Stock_Take.WriteListBuilder(SQLAction.InsertGroup, -1, "New Folder")
                Else
                    If Not IsNothing(ffrmStockTake.TreeViewListBuilder.SelectedNode) Then

                        If Not IsNothing(ffrmStockTake.TreeViewListBuilder.SelectedNode.Parent) Then
                            If ffrmStockTake.TreeViewListBuilder.SelectedNode.Parent.Text = "All Stock Lists" And _
                                    Not IsNothing(ffrmStockTake.TreeViewListBuilder.SelectedNode.Tag) Then
                                inGroupID = CType(ffrmStockTake.TreeViewListBuilder.SelectedNode.Tag, Integer)
                            Else
                                inGroupID = CType(ffrmStockTake.TreeViewListBuilder.SelectedNode.Parent.Tag, Integer)
                            End If
                        Else
                            ' The first folder in the tree, which with Sorted on is the first by
                            ' name.
                            inGroupID = CType(ffrmStockTake.TreeViewListBuilder.Nodes(0).Nodes(0).Tag, Integer)
                        End If
                    Else
                        inGroupID = CType(ffrmStockTake.TreeViewListBuilder.Nodes(0).Nodes(0).Tag, Integer)
                    End If
                End If
            Catch ex As Exception
            End Try

            'show preview header
            ffrmStockTake.labStockTakePreviewHeader.Text = "Edit: " & myForm.txtStockTakeEditListName.Text

            ' The same index-to-sort-key mapping as in ShowStockListProperties.
            Select Case myForm.comboStockListSortOrder.SelectedIndex
                Case 0
                    inFirstSortOrder = "STOCK_CODE"
                Case 1
                    inFirstSortOrder = "SAGEDESC"
                Case 2
                    inFirstSortOrder = "SAGELOCATION"
                Case 3
                    inFirstSortOrder = "STOCK_CODE BY BIN"
            End Select

            ' The same type mapping as in ShowStockListProperties, except that Blind keeps
            ' _StockCodes here.
            Select Case myForm.comboStockListType.SelectedIndex
                Case 0
                    myForm._ListType = StockTakeListType.Empty
                    myForm._StockCodes = ""
                    inExcludePastDays = 0
                    inPerpetualModulus = -1
                Case 1
                    myForm._ListType = StockTakeListType.Blind
                    inExcludePastDays = 0
                    inPerpetualModulus = -1
                Case 2
                    myForm._ListType = StockTakeListType.Manager
                    inExcludePastDays = 0
                    inPerpetualModulus = -1
                Case 3
                    myForm._ListType = StockTakeListType.Perpetual
                    myForm._StockCodes = ""
                    inExcludePastDays = myForm.txtExcludePastDays.Value
                    If myForm.optPerpetualRandom.Checked = True Then
                        inPerpetualModulus = myForm.txtPerpetualRandom10.Value
                    Else
                        inPerpetualModulus = -1
                    End If
                Case 4
                    myForm._ListType = StockTakeListType.SN
                    inExcludePastDays = 0
                    inPerpetualModulus = -1
                Case 5
                    myForm._ListType = StockTakeListType.Batches
                    inExcludePastDays = 0
                    inPerpetualModulus = -1
            End Select


            ' Lays out the preview by picking mode. ALL and INDIVIDUAL collapse the checked-list
            ' panel and CATEGORIES shows it; only INDIVIDUAL shows the checkbox column. Any other
            ' value, including an empty string, changes nothing here.
            Select Case myForm._StockCodes
                Case "ALL"
                    ffrmStockTake.SplitContainerPreview.Panel1Collapsed = False
                    ffrmStockTake.SplitContainerPreview.Panel2Collapsed = True
                    Try
                        ffrmStockTake.gridStockTakePreview.Columns("colSelected").Visible = False
                    Catch ex As Exception

                    End Try
                Case "CATEGORIES"
                    ffrmStockTake.SplitContainerPreview.Panel1Collapsed = False
                    ffrmStockTake.SplitContainerPreview.Panel2Collapsed = False
                    Try
                        ffrmStockTake.gridStockTakePreview.Columns("colSelected").Visible = False
                    Catch ex As Exception

                    End Try

                Case "INDIVIDUAL"
                    ffrmStockTake.SplitContainerPreview.Panel1Collapsed = False
                    ffrmStockTake.SplitContainerPreview.Panel2Collapsed = True
                    Try
                        ffrmStockTake.gridStockTakePreview.Columns("colSelected").Visible = True
                    Catch ex As Exception

                    End Try

            End Select

            ' Empty and Perpetual lists hold no selection, so the caches are emptied and
            ' StockListSave writes empty selection sets.
            If myForm._ListType = StockTakeListType.Empty Or myForm._ListType = StockTakeListType.Perpetual Then
                dtListBuilder = Nothing
                dtDistinct_Stock_Cat = Nothing
                dtDistinct_Dept_Number = Nothing
                dtDistinct_Purchase_Ref = Nothing
                dtDistinct_SageLocation = Nothing
                StockListSave()
                ffrmStockTake.SplitContainerPreview.Panel2Collapsed = True

            End If
            ' The group id is passed here when creating a list; ShowStockListProperties leaves
            ' that slot empty.
            CurrentListID = cls_Stock_Take.WriteListBuilder(SQLAction.SaveStockListProperties, inGroupID, , CurrentListID, myForm.txtStockTakeEditListName.Text, myForm._ListType, inFirstSortOrder, myForm._StockCodes, inExcludePastDays, myForm.optAllBarcodesAreNonFixed.Checked, , , , , , , , , , , inPerpetualModulus)
            CurrentStockTakeListType = myForm._ListType

            ffrmStockTake.labStockTakePreviewHeader.Text = "Edit: " & myForm.txtStockTakeEditListName.Text
            ffrmStockTake.SplitContainerListBuilder.Panel2Collapsed = False
            ' Cleared so that PopulateCheckedLists below fetches the new list's distinct values
            ' instead of keeping earlier ones.
            dtDistinct_Stock_Cat = Nothing
            dtDistinct_Dept_Number = Nothing
            dtDistinct_Purchase_Ref = Nothing
            dtDistinct_SageLocation = Nothing

            ' Preview query by type. For Empty and Perpetual, dtListBuilder stays Nothing, so the
            ' grid below is unbound and shows no rows.
            Select Case myForm._ListType
                Case StockTakeListType.Blind, StockTakeListType.Manager
                    dtListBuilder = cls_Stock_Take.Fetch(SQLFetchTable.StockTakePreview, , , , CurrentListID)
                Case StockTakeListType.SN
                    dtListBuilder = cls_Stock_Take.Fetch(SQLFetchTable.StockTakeSerialsPreview, , , , CurrentListID)
                Case StockTakeListType.Empty, StockTakeListType.Perpetual
                    'do nothing - ie leave stocklist empty
                Case StockTakeListType.Batches
                    dtListBuilder = cls_Stock_Take.Fetch(SQLFetchTable.StockTakeBatchesPreview, , , , CurrentListID)

            End Select

            ffrmStockTake.gridStockTakePreview.DataSource = dtListBuilder 'view this screen enabled now

            ' The tree is rebuilt with the new list, and ReselectLastNode then selects it by the
            ' returned id.
            PopulateCheckedLists()

            'reload all stocklists
            PopulateTreeviewListBuilder()
            'work out what node needs to be selected now
            ReselectLastNode(CurrentListID)
        Else
            ' Re-enables New and collapses the editor panel, so the screen returns to how it was
            ' before the dialog.
            ffrmStockTake.btnStockTakeListNew.Enabled = True
            ffrmStockTake.SplitContainerListBuilder.Panel2Collapsed = True
            'cancel screen = do nothing
        End If

        myForm = Nothing
        cls_Stock_Take = Nothing
        dtEdit = Nothing
    End Sub


    ''' <summary>
    ''' Writes the current selections for CurrentListID. For stock codes and for each of the four
    ''' attributes, it first deletes the stored set and then inserts one row per selected entry, so
    ''' the database ends up matching the cached tables. A table that is Nothing only gets the
    ''' delete, which clears that selection. Any exception ends the save at that point without a
    ''' message and skips the rebuild.
    ''' </summary>
    Public Function StockListSave()
        Dim cls_Stock_Take As New ClassSQL
        Dim row As DataRow
        Try
            'set all to false first
            cls_Stock_Take.WriteListBuilder(SQLAction.DeleteStockCodes, , , CurrentListID)
            If Not IsNothing(dtListBuilder) Then
                For Each row In dtListBuilder.Rows
                    ' Only the value 1, a product ticked by itself, is saved as a stock code. Rows
                    ' marked 2 by the HighLight_Selected methods get in through their attribute
                    ' selections, which are saved below. Example: rows holding 1, 2 and 0 save one
                    ' code.
                    If row("Stock_Code_CheckBox") = 1 Then
                        cls_Stock_Take.WriteListBuilder(SQLAction.InsertStockCodes, , , CurrentListID, , , , CType(row("Stock_Code"), String))
                    End If
                Next
            End If

            'always save categories as these are just needed for the indications when 
            'chooseing a category - also gives better performance when all stock doesn't need
            'to be scanned
            cls_Stock_Take.WriteListBuilder(SQLAction.DeleteStockCat, , , CurrentListID)
            If Not IsNothing(dtDistinct_Stock_Cat) Then
                For Each row In dtDistinct_Stock_Cat.Rows
                    ' Selected is the 0/1 flag that PopulateCheckedLists copies from the checked
                    ' list. The value written is the row's Stock_Cat, not the displayed Category
                    ' text.
                    If row("Selected") = 1 Then
                        cls_Stock_Take.WriteListBuilder(SQLAction.InsertStockCat, , , CurrentListID, , , , , , , CType(row("Stock_Cat"), String))
                    End If
                Next
            End If
            cls_Stock_Take.WriteListBuilder(SQLAction.DeleteDeptNumber, , , CurrentListID)
            If Not IsNothing(dtDistinct_Dept_Number) Then
                For Each row In dtDistinct_Dept_Number.Rows
                    If row("Selected") = 1 Then
                        cls_Stock_Take.WriteListBuilder(SQLAction.InsertDeptNumber, , , CurrentListID, , , , , , , , CType(row("Dept_Number"), String))
                    End If
                Next
            End If

            cls_Stock_Take.WriteListBuilder(SQLAction.DeletePurchaseRef, , , CurrentListID)
            If Not IsNothing(dtDistinct_Purchase_Ref) Then
                For Each row In dtDistinct_Purchase_Ref.Rows
                    If row("Selected") = 1 Then
                        cls_Stock_Take.WriteListBuilder(SQLAction.InsertPurchaseRef, , , CurrentListID, , , , , , , , , , CType(row("Purchase_Ref"), String))
                    End If
                Next
            End If

            cls_Stock_Take.WriteListBuilder(SQLAction.DeleteSageLocation, , , CurrentListID)
            If Not IsNothing(dtDistinct_SageLocation) Then
                For Each row In dtDistinct_SageLocation.Rows
                    If row("Selected") = 1 Then
                        cls_Stock_Take.WriteListBuilder(SQLAction.InsertSageLocation, , , CurrentListID, , , , , , , , , CType(row("SageLocation"), String))
                    End If
                Next
            End If
            ' Runs after all writes, so the rebuilt tree shows the saved category, supplier,
            ' department and location leaves.
            PopulateTreeviewListBuilder()
            ReselectLastNode(CurrentListID)

        Catch ex As Exception
        End Try

        cls_Stock_Take = Nothing
    End Function

    ''' <summary>
    ''' Applies the tick or untick of one category to the preview rows of that category.
    ''' Stock_Code_CheckBox takes three values: 0 unticked, 1 ticked by itself, 2 included through
    ''' an attribute. Ticking sets the row's Selected_ThisList_Stock_Cat flag and lifts 0 to 2,
    ''' leaving 1 alone. Unticking clears the flag and drops 2 to 0 only when the other three flags
    ''' sum to 0. Example: a row flagged for both category and department stays at 2 after its
    ''' category is unticked.
    ''' </summary>
    Public Sub HighLight_Selected_StockCat(ByVal inCategory As String, ByVal isSelected As Boolean)
        Dim row As DataRow
        Cursor.Current = Cursors.WaitCursor

        For Each row In dtListBuilder.Rows
            If Not IsDBNull(row("Category")) Then
                If row("Category") = inCategory Then
                    If isSelected Then
                        row("Selected_ThisList_Stock_Cat") = 1
                        If row("Stock_Code_CheckBox") = 0 Then
                            row("Stock_Code_CheckBox") = 2
                        End If
                    Else
                        row("Selected_ThisList_Stock_Cat") = 0
                        ' The three other flags are added as numbers, so each must hold 0 or 1; a
                        ' DBNull flag makes the addition fail.
                        If row("Stock_Code_CheckBox") = 2 And row("Selected_ThisList_Purchase_Ref") + row("Selected_ThisList_Dept_Number") + row("Selected_ThisList_SageLocation") = 0 Then
                            row("Stock_Code_CheckBox") = 0
                        End If
                    End If
                End If
            End If
        Next
        ' Refresh repaints the grid so the changed checkbox values show at once.
        ffrmStockTake.gridStockTakePreview.Refresh()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same three-state rule as HighLight_Selected_StockCat, driven by the SageLocation column and
    ''' its Selected_ThisList_SageLocation flag.
    ''' </summary>
    Public Sub HighLight_Selected_SageLocation(ByVal inSageLocation As String, ByVal isSelected As Boolean)
        Dim row As DataRow
        Cursor.Current = Cursors.WaitCursor

        For Each row In dtListBuilder.Rows
            If Not IsDBNull(row("SageLocation")) Then
                If row("SageLocation") = inSageLocation Then
                    If isSelected Then
                        row("Selected_ThisList_SageLocation") = 1
                        If row("Stock_Code_CheckBox") = 0 Then
                            row("Stock_Code_CheckBox") = 2
                        End If
                    Else
                        row("Selected_ThisList_SageLocation") = 0
                        If row("Stock_Code_CheckBox") = 2 And row("Selected_ThisList_Purchase_Ref") + row("Selected_ThisList_Dept_Number") + row("Selected_ThisList_Stock_Cat") = 0 Then
                            row("Stock_Code_CheckBox") = 0
                        End If
                    End If
                End If
            End If
        Next
        ffrmStockTake.gridStockTakePreview.Refresh()

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same rule for departments: it matches the Department column and sets
    ''' Selected_ThisList_Dept_Number.
    ''' </summary>
    Public Sub HighLight_Selected_Dept_Number(ByVal inDepartment As String, ByVal isSelected As Boolean)
        Dim row As DataRow
        Cursor.Current = Cursors.WaitCursor

        For Each row In dtListBuilder.Rows
            If Not IsDBNull(row("Department")) Then
                If row("Department") = inDepartment Then
                    If isSelected Then
                        row("Selected_ThisList_Dept_Number") = 1
                        If row("Stock_Code_CheckBox") = 0 Then
                            row("Stock_Code_CheckBox") = 2
                        End If
                    Else
                        row("Selected_ThisList_Dept_Number") = 0
                        If row("Stock_Code_CheckBox") = 2 And row("Selected_ThisList_Purchase_Ref") + row("Selected_ThisList_SageLocation") + row("Selected_ThisList_Stock_Cat") = 0 Then
                            row("Stock_Code_CheckBox") = 0
                        End If
                    End If
                End If
            End If
        Next
        ffrmStockTake.gridStockTakePreview.Refresh()

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same rule for suppliers: it matches Purchase_Ref and sets Selected_ThisList_Purchase_Ref.
    ''' </summary>
    Public Sub HighLight_Selected_PurchaseRef(ByVal inPurchase_Ref As String, ByVal isSelected As Boolean)
        Dim row As DataRow
        Cursor.Current = Cursors.WaitCursor

        For Each row In dtListBuilder.Rows
            If Not IsDBNull(row("Purchase_Ref")) Then
                If row("Purchase_Ref") = inPurchase_Ref Then
                    If isSelected Then
                        row("Selected_ThisList_Purchase_Ref") = 1
                        If row("Stock_Code_CheckBox") = 0 Then
                            row("Stock_Code_CheckBox") = 2
                        End If
                    Else
                        row("Selected_ThisList_Purchase_Ref") = 0
                        If row("Stock_Code_CheckBox") = 2 And row("Selected_ThisList_Dept_Number") + row("Selected_ThisList_SageLocation") + row("Selected_ThisList_Stock_Cat") = 0 Then
                            row("Stock_Code_CheckBox") = 0
                        End If
                    End If
                End If
            End If
        Next
        ffrmStockTake.gridStockTakePreview.Refresh()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the replenishment dialog for the selected list and resets CurrentListID to -1
    ''' afterwards, as StockListBuilder_ListProperties does. The root is ignored.
    ''' </summary>
    Public Sub StockListBuilder_EditReplenishment(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        'get clicked node and check if list id has been selected
        If Not IsNothing(ffrmStockTake.TreeViewListBuilder.SelectedNode) Then
            If Not IsNothing(ffrmStockTake.TreeViewListBuilder.SelectedNode.Parent) Then
                CurrentListID = ffrmStockTake.TreeViewListBuilder.SelectedNode.Tag
                ShowReplenishmentProperties(CurrentListID)
                CurrentListID = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edits a list's replenishment settings; only Manager and Blind lists qualify, and other types
    ''' get a message. The dialog starts from defaults: max 100, min 0, 5 sold days, multiplier 1.5
    ''' in steps of 0.25 and no transit location. Stored values replace them when
    ''' IsReplenishmentList is "Y" in either case. On OK, each ticked option makes its own write. A
    ''' missing list row does nothing.
    ''' </summary>
    Private Sub ShowReplenishmentProperties(ByVal inListID As Integer)
        Dim myForm As New frmReplenishmentList
        Dim cls_Stock_Take As New ClassSQL
        Dim dtEdit As DataTable
        dtEdit = cls_Stock_Take.Fetch(SQLFetchTable.StockTakeList, , , , inListID)
        Dim TransitLocation As String
        If dtEdit.Rows.Count > 0 Then
            ' Also sets the shared CurrentStockTakeListType, so later code sees this list's type.
            CurrentStockTakeListType = [Enum].Parse(GetType(StockTakeListType), CType(dtEdit.Rows(0)("ListType"), String), True)
            Select Case CurrentStockTakeListType
                Case StockTakeListType.Manager, StockTakeListType.Blind
                    ' reset all to default settings    
                    myForm.optNone.Checked = True

                    myForm.txtMax.Value = 100
                    myForm.txtMin.Value = 0
                    myForm.txtSoldDays.Value = 5
                    myForm.txtSoldMultiplier.Value = 1.5
                    myForm.txtSoldMultiplier.DecimalPlaces = 2
                    myForm.txtSoldMultiplier.Increments = 0.25

                    myForm.txtTransitLocation.Text = ""
                    myForm.optTransitLocation.Checked = False

                    ' Each stored value replaces its default only when it is non-null; for
                    ' example, a stored Replenishment_Sold_Days of 0 overrides the default 5.
                    If Not IsDBNull(dtEdit.Rows(0)("IsReplenishmentList")) Then
                        If dtEdit.Rows(0)("IsReplenishmentList").ToString.ToUpper = "Y" Then
                            If Not IsDBNull(dtEdit.Rows(0)("Replenishment_Sold_Days")) Then
                                myForm.txtSoldDays.Value = dtEdit.Rows(0)("Replenishment_Sold_Days")
                            End If
                            If Not IsDBNull(dtEdit.Rows(0)("Replenishment_Sold_Multiplier")) Then
                                myForm.txtSoldMultiplier.Value = dtEdit.Rows(0)("Replenishment_Sold_Multiplier")
                            End If
                            If Not IsDBNull(dtEdit.Rows(0)("Replenishment_Min_Level")) Then
                                myForm.txtMin.Value = dtEdit.Rows(0)("Replenishment_Min_Level")
                            End If
                            If Not IsDBNull(dtEdit.Rows(0)("Replenishment_Max_Level")) Then
                                myForm.txtMax.Value = dtEdit.Rows(0)("Replenishment_Max_Level")
                            End If

                            ' Options are set in order: none, then history, then fixed. Stored
                            ' days above 0 tick history, then a min level above 0 ticks fixed, and
                            ' with both at 0 the none option set above stays.
                            If myForm.txtSoldDays.Value > 0 Then
                                myForm.optHistory.Checked = True
                            End If
                            If myForm.txtMin.Value > 0 Then
                                myForm.optFixed.Checked = True
                            End If

                            If Not IsDBNull(dtEdit.Rows(0)("Replenishment_Transit_Location")) Then
                                myForm.txtTransitLocation.Text = dtEdit.Rows(0)("Replenishment_Transit_Location")
                                myForm.optTransitLocation.Checked = True
                            End If

                        End If
                    End If

                    myForm.ShowDialog()

                    If myForm.DialogResult = System.Windows.Forms.DialogResult.OK Then
                        ' TransitLocation stays Nothing unless the transit option is ticked, so no
                        ' location is written otherwise.
                        If myForm.optTransitLocation.Checked Then
                            TransitLocation = myForm.txtTransitLocation.Text
                        End If
                        If myForm.optHistory.Checked Then
                            ' History mode stores the day count and multiplier and zeroes the min
                            ' and max levels; fixed mode below does the reverse.
                            cls_Stock_Take.WriteListBuilder(SQLAction.UpdateReplenishmentDetails, , , inListID, , , , , , , , , , , True, myForm.txtSoldDays.Value, myForm.txtSoldMultiplier.Value, 0, 0, TransitLocation)
                        End If
                        If myForm.optFixed.Checked Then
                            cls_Stock_Take.WriteListBuilder(SQLAction.UpdateReplenishmentDetails, , , inListID, , , , , , , , , , , True, 0, 0, myForm.txtMin.Value, myForm.txtMax.Value, TransitLocation)
                        End If
                        If myForm.optNone.Checked Then
                            ' Turning replenishment off zeroes every value and passes Nothing for
                            ' the transit location.
                            cls_Stock_Take.WriteListBuilder(SQLAction.UpdateReplenishmentDetails, , , inListID, , , , , , , , , , , False, 0, 0, 0, 0, Nothing)
                        End If
                    Else
                        'Do nothing, don't make any changes
                    End If
                Case Else
                    MessageBox.Show("Only Manager's and Blind StockList Types can be used for Replenishment.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End Select
        End If

        myForm = Nothing
        cls_Stock_Take = Nothing
        dtEdit = Nothing
    End Sub

End Class
