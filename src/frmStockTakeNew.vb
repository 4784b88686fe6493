''' <summary>
''' The form creates a new stock take from three inputs: a name, a stock list picked in a
''' three-level tree (root, grouping, list), and up to a set number of users ticked in a grid, each
''' with a note. Load fetches the users into dtUsers, adds the Assign and UserNotes columns, and
''' binds the table to the grid that ResetGridAssignUsers lays out. PopulateTreeview fills the tree.
''' Selecting a list sets selectedListType and maxnumberofusers, which the grid click handler and
''' btnOK_Click then read. In recounts mode, selecting in the tree is blocked, and OK instead builds
''' a new list from the not-counted items in dtStockTakeItems. The dialog returns OK only when
''' InsertNewStockTake gives back a positive ID.
''' </summary>
Public Class frmStockTakeNew
    ''' <summary>
    ''' When True, BeforeSelect cancels every tree selection and btnOK_Click skips the list checks,
    ''' building a fresh "Recounts" group and list instead; it must be set before the user presses
    ''' OK.
    ''' </summary>
    Public ThisIsRecountsList As Boolean

    Private Sub frmStockTakeNew_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' The form's own KeyPress sees keys typed into its child controls only when KeyPreview is
        ' enabled; Escape closes the dialog the same way as btnCancel.
        If e.KeyChar = Chr(27) Then 'Escape key pressed
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub
    Private Sub frmStockTakeNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim cSQL As ClassSQL = New ClassSQL
        Dim NewUserColumn As DataColumn
        Dim NewNoteColumn As DataColumn

        ' Three is the limit for ordinary lists; AfterSelect raises it to 9 for a perpetual list
        ' and lowers it back to 3 for any other type.
        maxnumberofusers = 3

        ' dtUsers is form-wide state: the grid binds to it, the click handler sums its Assign
        ' column, and btnOK_Click reads the ticked rows from it.
        dtUsers = cSQL.Fetch(SQLFetchTable.Users, "", -1, "", -1, -1, "", "", "")
        ' The grid is laid out before DataSource is set, so AutoGenerateColumns is already False
        ' when binding happens and only the three defined columns appear.
        ResetGridAssignUsers()
        dtUsers.DefaultView.AllowDelete = False
        dtUsers.DefaultView.AllowEdit = True
        dtUsers.DefaultView.AllowNew = False

        ' GroupBoxSubTotal stays hidden until a second user is ticked; optCompare is the default,
        ' which makes btnOK_Click send "" rather than "Y" for several users.
        optTotals.Checked = True
        GroupBoxSubTotal.Visible = False
        optCompare.Checked = True

        ' The columns are added only when the fetch did not return them. Assign is Int32 with a
        ' default of 0 to match the check box TrueValue 1 and FalseValue 0 and the "Assign = 1"
        ' tests elsewhere.
        If dtUsers.Columns.Contains("Assign") = False Then
            NewUserColumn = New DataColumn("Assign")
            NewUserColumn.DataType = System.Type.GetType("System.Int32")
            NewUserColumn.DefaultValue = 0
            dtUsers.Columns.Add(NewUserColumn)
            NewUserColumn = Nothing
        End If
        ' Because UserNotes is non-null with a default of "", the CStr calls in btnOK_Click always
        ' get a string for rows added here.
        If dtUsers.Columns.Contains("UserNotes") = False Then
            NewNoteColumn = New DataColumn("UserNotes")
            NewNoteColumn.DataType = System.Type.GetType("System.String")
            NewNoteColumn.DefaultValue = ""
            NewNoteColumn.AllowDBNull = False
            dtUsers.Columns.Add(NewNoteColumn)
            NewNoteColumn = Nothing
        End If

        ' Binding comes after both columns exist, so the DataPropertyName values "Assign" and
        ' "UserNotes" find their columns.
        gridAssignUsers.DataSource = dtUsers

        cSQL = Nothing
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim cSQL As ClassSQL = New ClassSQL
        Dim NewStockTakeID As Integer
        Dim NewListID As Integer
        Dim NewRecountsListID As Integer
        Dim NewStockTakeBy As String
        Dim MultipleStockTakeBy As String
        Dim dr As DataRow
        Dim UserCount As Integer
        Dim BlindList As StockTakeListType
        Dim User1 As String = ""
        Dim User2 As String = ""
        Dim User3 As String = ""
        Dim User4 As String = ""
        Dim User5 As String = ""
        Dim User6 As String = ""
        Dim User7 As String = ""
        Dim User8 As String = ""
        Dim User9 As String = ""
        Dim User1Note As String = ""
        Dim User2Note As String = ""
        Dim User3Note As String = ""
        Dim User4Note As String = ""
        Dim User5Note As String = ""
        Dim User6Note As String = ""
        Dim User7Note As String = ""
        Dim User8Note As String = ""
        Dim User9Note As String = ""

        ' The name is trimmed first, so a name made only of spaces fails the empty check below.
        txtStockTakeName.Text = txtStockTakeName.Text.Trim

        ' The grey placeholder that KeyUp writes into an empty box counts as no name.
        If txtStockTakeName.Text = "" Or txtStockTakeName.Text = "<New Stock Take>" Then
            MessageBox.Show("Please provide this new Stock Take with a brief description.", "New Stock Take", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The query result is read as a number of existing uses of this name; any value above zero
        ' rejects it before anything is written.
        If CInt(cSQL.GetSQLString("Sage200_ValidateStockTakeName", "", "", -1, "", "", txtStockTakeName.Text, "")) > 0 Then
            MessageBox.Show("The name/description of this new stock take is already in use.", "New Stock Take", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        'first add up how many users have been assigned to this stock list
        For Each dr In dtUsers.Rows
            ' Ticked rows fill the slots in table order. For example, with rows 2 and 5 ticked,
            ' User1 is row 2's UserID, User2 is row 5's, and UserCount ends at 2. A count above 9
            ' is never stored, and the limit check below stops the save anyway.
            If dr("Assign") = 1 Then
                UserCount += 1
                Select Case UserCount
                    Case 1
                        User1 = CStr(dr("UserID"))
                        User1Note = CStr(dr("UserNotes"))
                    Case 2
                        User2 = CStr(dr("UserID"))
                        User2Note = CStr(dr("UserNotes"))
                    Case 3
                        User3 = CStr(dr("UserID"))
                        User3Note = CStr(dr("UserNotes"))
                    Case 4
                        User4 = CStr(dr("UserID"))
                        User4Note = CStr(dr("UserNotes"))
                    Case 5
                        User5 = CStr(dr("UserID"))
                        User5Note = CStr(dr("UserNotes"))
                    Case 6
                        User6 = CStr(dr("UserID"))
                        User6Note = CStr(dr("UserNotes"))
                    Case 7
                        User7 = CStr(dr("UserID"))
                        User7Note = CStr(dr("UserNotes"))
                    Case 8
                        User8 = CStr(dr("UserID"))
                        User8Note = CStr(dr("UserNotes"))
                    Case 9
                        User9 = CStr(dr("UserID"))
                        User9Note = CStr(dr("UserNotes"))
                End Select
            End If
        Next
        If UserCount < 1 Then
            MessageBox.Show("Please assign a user to undertake this Stock Take.", "New Stock-Take", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' maxnumberofusers is only ever 3 or 9 here, so at most the nine slots above reach
        ' InsertNewStockTake.
        If UserCount > maxnumberofusers Then
            MessageBox.Show("A maximum of " & maxnumberofusers.ToString & " users may be assigned to this Stock Take.", "New Stock-Take", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' A usable selection must be a list node, two levels below the root. The three checks
        ' reject no selection, the root and a grouping, since only list nodes carry a real ListID.
        If ThisIsRecountsList = False Then
            If IsNothing(TreeViewStockLists.SelectedNode) = True Then
                MessageBox.Show("Please select a Stock-List.", "New Stock-Take", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            If IsNothing(TreeViewStockLists.SelectedNode.Parent) = True Then
                MessageBox.Show("Please select a Stock-List.", "New Stock-Take", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            If IsNothing(TreeViewStockLists.SelectedNode.Parent.Parent) = True Then
                MessageBox.Show("Please select a Stock-List.", "New Stock-Take", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If

        ' This perpetual check runs before any list or recount rows are written, so a rejection
        ' leaves nothing behind.
        If selectedListType = StockTakeListType.Perpetual Then
            If CInt(cSQL.GetSQLString("Sage200_ValidateNewPerpetualStockTake", "", "", -1, "", "", "", "")) > 0 Then
                MessageBox.Show("Only 1 perpetual stock-take may active at any time.", "New Stock-Take", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If

        ' If neither option is checked, BlindList keeps the enum's default value.
        If ThisIsRecountsList = True Then
            If optBlindList.Checked = True Then BlindList = StockTakeListType.Blind
            If optManagersList.Checked = True Then BlindList = StockTakeListType.Manager
            'create a new list
            NewRecountsListID = cSQL.WriteListBuilder(SQLAction.InsertGroup, -1, "Recounts", -1, "", StockTakeListType.Manager, "", "", -1, False, "", "", "", "", False, 0, 0.0, 0, 0, "", -1) 'insert the group
            ' The group must be inserted first, because its returned ID is passed to the
            ' list-properties insert; the ID that call returns is the list the new stock take
            ' points at.
            NewListID = cSQL.WriteListBuilder(SQLAction.SaveStockListProperties, NewRecountsListID, Nothing, -1, txtStockTakeName.Text, BlindList, "STOCK_CODE", "INDIVIDUAL", 0, False, "", "", "", "", False, 0, 0.0, 0, 0, "", -1) 'insert the list
            'add all the 'not counted' products from the existing stock-take into the new list
            For Each dr In dtStockTakeItems.Rows
                ' Only items whose Status is NotCounted are copied into the recount list, each
                ' starting as NotStarted under its Stock_Code.
                If dr("Status") = StockTakeReviewStatus.NotCounted Then
                    cSQL.WriteStockTake(SQLAction.SaveRecounts, NewListID, 0, StockTakeReviewStatus.NotStarted, CStr(dr("Stock_Code")), -1.0, 0.0, -1, "", StockTakeStatusPO.None, Date.MinValue, "", -1, "", "", 0.0)
                End If
            Next
        Else
            ' The cast holds because every node PopulateTreeview adds is a NewStockTake_TreeNode,
            ' and the depth checks above ensure this one is a list.
            NewListID = CType(TreeViewStockLists.SelectedNode, NewStockTake_TreeNode).ListID
        End If

        ' "Y" (sum the counts) is sent only when more than one user is ticked, the list is not
        ' perpetual and optSum is checked; every other path sends "".
        If UserCount > 1 Then
            If selectedListType <> StockTakeListType.Perpetual Then
                If optCompare.Checked = True Then MultipleStockTakeBy = ""
                If optSum.Checked = True Then MultipleStockTakeBy = "Y"
            Else
                MultipleStockTakeBy = ""
            End If
        Else
            MultipleStockTakeBy = ""
        End If

        ' The location options count only while GroupBoxMultipleLocations is shown. Otherwise
        ' serial-number lists are always counted "BY LOCATION" and other types send "".
        If GroupBoxMultipleLocations.Visible = True Then
            If optByLocation.Checked = True Then NewStockTakeBy = "BY LOCATION"
            If optByProduct.Checked = True Then NewStockTakeBy = "BY PRODUCT"
            If optByProductBatch.Checked = True Then NewStockTakeBy = "BY BATCH"
        Else
            If selectedListType = StockTakeListType.SN Then
                NewStockTakeBy = "BY LOCATION"
            Else
                NewStockTakeBy = ""
            End If
        End If

        ' Unused user and note slots go through as "", so one call covers one to nine users.
        NewStockTakeID = cSQL.InsertNewStockTake(txtStockTakeName.Text, NewListID, _
            User1, User2, User3, User4, User5, User6, User7, User8, User9, _
            User1Note, User2Note, User3Note, User4Note, User5Note, User6Note, User7Note, User8Note, User9Note, _
            MultipleStockTakeBy, NewStockTakeBy _
            )
        ' A zero or negative return leaves the dialog open so the user can try again.
        If NewStockTakeID > 0 Then 'i.e. if there is a new StockTakeID (i.e. not an error code)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
            'OK to proceed
        Else
            MessageBox.Show("Error with Save.", "New Stock-Take", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If


        cSQL = Nothing



    End Sub
    ''' <summary>
    ''' Lays out three bound columns: tick box, read-only user ID and editable notes. The header
    ''' style is bold white on the highlight colour.
    ''' </summary>
    Public Sub ResetGridAssignUsers()
        Dim DefaultGridColorAndFont As DataGridViewCellStyle = New DataGridViewCellStyle
        DefaultGridColorAndFont.BackColor = SystemColors.Highlight
        DefaultGridColorAndFont.ForeColor = SystemColors.HighlightText
        DefaultGridColorAndFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)

        Dim AssignCol As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
        Dim UserCol As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim NotesCol As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn


        AssignCol.Name = "colAssign"
        UserCol.Name = "colUserID"
        NotesCol.Name = "colNotes"

        AssignCol.HeaderText = ""
        UserCol.HeaderText = "User"
        NotesCol.HeaderText = "Location/Notes"

        AssignCol.DataPropertyName = "Assign"
        UserCol.DataPropertyName = "UserID"
        NotesCol.DataPropertyName = "UserNotes"

        AssignCol.DisplayIndex = 1
        UserCol.DisplayIndex = 2
        NotesCol.DisplayIndex = 3

        AssignCol.Width = 35
        UserCol.Width = 70
        NotesCol.Width = 110

        AssignCol.ReadOnly = False
        UserCol.ReadOnly = True
        NotesCol.ReadOnly = False

        AssignCol.Visible = True
        UserCol.Visible = True
        NotesCol.Visible = True

        AssignCol.ThreeState = False

        ' These values map the tick box onto the Int32 Assign column, so a tick stores 1 and an
        ' untick stores 0.
        AssignCol.TrueValue = 1
        AssignCol.FalseValue = 0

        With gridAssignUsers
            .AllowDrop = False 'cannot drag columns or rows to re-order
            .AllowUserToAddRows = False 'as the events here cause problems when combining binding to a DataView
            .AllowUserToDeleteRows = False 'as the events here cause problems when combining binding to a DataView
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            ' EditOnEnter puts the cell into edit mode as soon as it is entered, so one click on a
            ' tick box toggles it.
            .EditMode = DataGridViewEditMode.EditOnEnter
            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
            .AutoGenerateColumns = False 'This is very important, as we want to specify the width and format of the columns
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = DefaultGridColorAndFont
            .RowHeadersVisible = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 22

            ' Clearing first means calling this again rebuilds the three columns instead of adding
            ' duplicates.
            .Columns.Clear()

            .Columns.Add(AssignCol)
            .Columns.Add(UserCol)
            .Columns.Add(NotesCol)

        End With

    End Sub
    ''' <summary>
    ''' Builds the tree in two passes: grouping folders first, then each list under its grouping's
    ''' folder. A map of GroupID to folder node links the two passes.
    ''' </summary>
    Public Sub PopulateTreeview()

        Dim LastMasterListID As Integer
        Dim Parent_TreeNode As NewStockTake_TreeNode
        Dim cStockTake As ClassStockTake = New ClassStockTake
        Dim cSQL As ClassSQL = New ClassSQL
        Dim dr As DataRow
        Dim ThisDataTable As DataTable
        Dim NewStockListNode As NewStockTake_TreeNode
        Dim NewListGroupingNode As NewStockTake_TreeNode
        Dim NewGroupingName As String
        Dim NewGroupID As Integer
        Dim GroupingNodes As New System.Collections.Generic.Dictionary(Of Integer, NewStockTake_TreeNode)

        ' BeginUpdate holds off repainting while nodes are added; EndUpdate at the end releases
        ' it.
        TreeViewStockLists.BeginUpdate()
        TreeViewStockLists.Nodes.Clear()
        TreeViewStockLists.ImageList = ffrmMain.ImageList1

        'first add the 'All Stock Lists' top node
        Parent_TreeNode = New NewStockTake_TreeNode("All Stock Lists", -1, "FOLDER")
        ' Folder and list nodes use fixed indexes into ffrmMain.ImageList1 for the normal and
        ' selected pictures.
        Parent_TreeNode.ImageIndex = 11
        Parent_TreeNode.SelectedImageIndex = 12
        TreeViewStockLists.Nodes.Add(Parent_TreeNode)

        ' A null GroupID is filed under 0 and a null name becomes "Other Stock-Lists". Two IDs
        ' with the same name both map to one shared folder node.
        ThisDataTable = cSQL.Fetch(SQLFetchTable.StockListBuilder_GroupNames, "", -1, "", -1, -1, "", "", "")
        If ThisDataTable.Rows.Count > 0 Then
            For Each dr In ThisDataTable.Rows
                If IsDBNull(dr("GroupID")) = False Then
                    NewGroupID = CInt(dr("GroupID"))
                Else
                    NewGroupID = 0
                End If
                If IsDBNull(dr("GroupName")) = False Then
                    NewGroupingName = CStr(dr("GroupName"))
                Else
                    NewGroupingName = "Other Stock-Lists"
                End If
                GroupingNodes(NewGroupID) = AddGroupingTreeNodeWithoutDuplication(NewGroupingName, NewGroupID)
            Next
        End If

        ThisDataTable = cSQL.Fetch(SQLFetchTable.StockListBuilder, "", -1, "", -1, -1, "", "", "")
        If ThisDataTable.Rows.Count > 0 Then

            For Each dr In ThisDataTable.Rows
                If IsDBNull(dr("ListID")) = False Then
                    ' A list without a GroupID belongs to the grouping stored under 0, as in the
                    ' grouping pass above.
                    If IsDBNull(dr("GroupID")) = False Then
                        NewGroupID = CInt(dr("GroupID"))
                    Else
                        NewGroupID = 0
                    End If
                    ' A list whose GroupID was not seen in the grouping pass goes into the "Other
                    ' Stock-Lists" folder, and that folder is cached under the list's GroupID so
                    ' later lists of the same group find it at once.
                    If GroupingNodes.TryGetValue(NewGroupID, NewListGroupingNode) = False Then
                        'no grouping exists for this list, so it joins the shared folder
                        NewListGroupingNode = AddGroupingTreeNodeWithoutDuplication("Other Stock-Lists", 0)
                        GroupingNodes(NewGroupID) = NewListGroupingNode
                    End If
                    ' Only the previous row's ListID is remembered, and it starts at 0. So rows 5,
                    ' 5, 7 give two list nodes, while 5, 7, 5 give three.
                    If dr("ListID") = LastMasterListID Then
                        'do nothing, repeated?
                    Else
                        ' The ListType text is kept on the node for AfterSelect to parse into
                        ' StockTakeListType, so it must name a member of that enum, ignoring case.
                        NewStockListNode = New NewStockTake_TreeNode(CStr(dr("ListName")), CInt(dr("ListID")), CStr(dr("ListType")))
                        NewStockListNode.ImageIndex = 14
                        NewStockListNode.SelectedImageIndex = 15
                        NewStockListNode.ForeColor = Color.Blue
                        NewStockListNode.Collapse()

                        LastMasterListID = CInt(dr("ListID"))
                        NewListGroupingNode.Nodes.Add(NewStockListNode)
                        NewListGroupingNode.Expand()
                    End If
                End If
            Next

        End If

        ' Sorted orders sibling nodes alphabetically by text. Selecting TopNode, the root, is
        ' cancelled by BeforeSelect, so the tree starts with no selection unless recounts mode is
        ' off and something else selects a list.
        TreeViewStockLists.Nodes(0).Expand()
        TreeViewStockLists.HideSelection = False
        TreeViewStockLists.Sorted = True
        TreeViewStockLists.SelectedNode = TreeViewStockLists.TopNode
        TreeViewStockLists.LabelEdit = False 'prevent editing functionality (only sets once)
        TreeViewStockLists.EndUpdate() 'release lock allowing paint to occur

        cSQL = Nothing
    End Sub
    ''' <summary>
    ''' Groupings are matched by name, not by GroupID. Two groups with the same name share one node,
    ''' which keeps the first GroupID as its Tag. Returns the grouping's node, found or added.
    ''' </summary>
    Friend Function AddGroupingTreeNodeWithoutDuplication(ByVal inListGrouping As String, ByVal inGroupID As Integer) As NewStockTake_TreeNode

        'This function checks that a new Grouping (ListType) hasn't been added already, and only adds it if it hasn't been before
        Dim GroupingFoundInTree As Boolean
        Dim TreeNodeTopLevel As NewStockTake_TreeNode
        Dim TreeNodeSubLevel As NewStockTake_TreeNode
        Dim TreeNodeSearch As NewStockTake_TreeNode
        ' Only the root's direct children are searched, so a name match is found only among
        ' grouping folders, never among lists.
        TreeNodeTopLevel = TreeViewStockLists.Nodes.Item(0)
        For Each TreeNodeSearch In TreeNodeTopLevel.Nodes
            If TreeNodeSearch.Text = inListGrouping Then
                GroupingFoundInTree = True
                TreeNodeSubLevel = TreeNodeSearch
                Exit For
            End If
        Next
        If GroupingFoundInTree = False Then
            ' New folders carry ListID -1 and type "FOLDER"; they never reach AfterSelect, because
            ' BeforeSelect cancels selection of any child of the root.
            TreeNodeSubLevel = New NewStockTake_TreeNode(inListGrouping, -1, "FOLDER")
            TreeNodeSubLevel.Tag = inGroupID
            TreeNodeSubLevel.ImageIndex = 11
            TreeNodeSubLevel.SelectedImageIndex = 12
            TreeNodeSubLevel.Expand()
            TreeNodeTopLevel.Nodes.Add(TreeNodeSubLevel)
        End If
        ' The whole root is expanded after every call, so each grouping stays open as lists are
        ' added to it.
        TreeNodeTopLevel.ExpandAll()
        Return TreeNodeSubLevel

    End Function
    Private Sub gridAssignUsers_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles gridAssignUsers.CellContentClick
        Dim AssignCheckbox As DataGridViewCheckBoxCell
        Dim CurrentlyAssignedUsers As Integer
        Dim polcm As CurrencyManager

        ' The currency manager's Position is taken as the clicked row, because a click in
        ' CellSelect mode makes that row current before this event fires; the notes are written
        ' through its DataView.
        polcm = CType(BindingContext(gridAssignUsers.DataSource, gridAssignUsers.DataMember), CurrencyManager)
        Dim my_view As DataView
        my_view = CType(polcm.List, DataView)

        If e.RowIndex > -1 Then

            Select Case gridAssignUsers.Columns(e.ColumnIndex).Name
                Case "colAssign"

                    AssignCheckbox = CType(gridAssignUsers("colAssign", e.RowIndex), DataGridViewCheckBoxCell)
                    'need to exclude SubTotal box if more than 2 checked
                    Try
                        ' Summing Assign over dtUsers counts the ticked rows. With no rows,
                        ' Compute returns DBNull and CInt throws, so the catch treats that as zero
                        ' ticked.
                        CurrentlyAssignedUsers = CInt(dtUsers.Compute("sum(Assign)", ""))
                    Catch ex As Exception
                        CurrentlyAssignedUsers = 0
                    End Try

                    ' EditedFormattedValue is the box's new state from this click. For example,
                    ' with the limit at 3 and the table already summing to 3, a new tick is turned
                    ' back to unticked.
                    If CBool(AssignCheckbox.EditedFormattedValue) = True Then
                        If CurrentlyAssignedUsers >= maxnumberofusers Then
                            AssignCheckbox.EditingCellFormattedValue = False
                        ElseIf CurrentlyAssignedUsers >= 1 Then

                            ' The sub-total options appear once another user is already ticked,
                            ' but never for a perpetual list.
                            If selectedListType <> StockTakeListType.Perpetual Then
                                GroupBoxSubTotal.Visible = True
                            End If

                        End If

                    Else
                        ' On an untick the count is reduced by one. For example, a sum of 2
                        ' becomes 1, which is below 2, so the sub-total options are hidden.
                        If CurrentlyAssignedUsers - 1 < 2 Then
                            If selectedListType <> StockTakeListType.Perpetual Then
                                GroupBoxSubTotal.Visible = False
                            End If

                        End If
                    End If
                    ' A ticked user's note starts as their UserID and an unticked user's note is
                    ' cleared, so OK always sends a note for each assigned user.
                    If CBool(AssignCheckbox.EditedFormattedValue) = True Then
                        my_view(polcm.Position)("UserNotes") = my_view(polcm.Position)("UserID")
                    Else
                        my_view(polcm.Position)("UserNotes") = ""
                    End If
                    ' The row is repainted so the changed note shows straight away.
                    gridAssignUsers.InvalidateRow(e.RowIndex)

            End Select

        End If
    End Sub
    ''' <summary>
    ''' The parameter is typed Object so one handler can serve both CellFormatting and
    ''' CellBeginEdit; ColumnIndex and RowIndex are then resolved late-bound on whichever argument
    ''' type arrives.
    ''' </summary>
    Private Sub gridAssignUsers_TickFromValue(ByVal sender As Object, ByVal e As Object) _
        Handles gridAssignUsers.CellFormatting, gridAssignUsers.CellBeginEdit
        TickFromValue(gridAssignUsers, e.ColumnIndex, e.RowIndex)
    End Sub
    Private Sub gridAssignUsers_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles gridAssignUsers.CellContentDoubleClick
        ' A double click runs the same code as a single click, so a quick second click still goes
        ' through the limit and note logic.
        Call gridAssignUsers_CellContentClick(sender, e) 'so allows one cell to handle clicks and double clicks
    End Sub
    Private Sub TreeViewStockLists_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) _
        Handles TreeViewStockLists.AfterSelect
        Dim dr As DataRow
        Dim AssignedCount As Integer

        ' Enum.Parse ignores case here, and it throws if the node's ListType text names no member
        ' of StockTakeListType.
        selectedListType = CType(System.Enum.Parse(GetType(StockTakeListType), CType(e.Node, NewStockTake_TreeNode).ListType, True), StockTakeListType)

        ' A perpetual list allows 9 users and ticks every row with an empty note. Sub-totals and
        ' the by-location and by-product choices are switched off, leaving totals.
        If selectedListType = StockTakeListType.Perpetual Then
            maxnumberofusers = 9
            GroupBoxSubTotal.Visible = False

            For Each dr In dtUsers.Rows
                dr("Assign") = 1
                dr("UserNotes") = ""
            Next
            optTotals.Checked = True
            optByLocation.Enabled = False
            optByProduct.Enabled = False
        Else
            ' A non-perpetual list allows 3 users. If more than 3 are ticked, for example all nine
            ' left over from a perpetual list, every tick and note is cleared rather than trimmed;
            ' two or three ticks are kept.
            maxnumberofusers = 3

            ' The ticked rows are counted in a view of their own: a filter on the grid's view made
            ' Mono's grid edit the current tick box again and store it on another user's row.
            AssignedCount = New DataView(dtUsers, "Assign = 1", "", DataViewRowState.CurrentRows).Count
            If AssignedCount > 3 Then
                GroupBoxSubTotal.Visible = False
                For Each dr In dtUsers.Rows
                    dr("Assign") = 0
                    dr("UserNotes") = ""
                Next
            End If

            ' Each list type enables its allowed counting options and checks one of them.
            ' btnOK_Click reads these options only while GroupBoxMultipleLocations is visible.
            Select Case selectedListType
                Case StockTakeListType.Batch
                    optTotals.Enabled = False
                    optByLocation.Enabled = False
                    optByProduct.Enabled = False
                    optByProductBatch.Enabled = True
                    optByProductBatch.Checked = True
                Case StockTakeListType.Stock
                    optTotals.Enabled = True
                    optByLocation.Enabled = False
                    optByProduct.Enabled = False
                    optByProductBatch.Enabled = False
                    optTotals.Checked = True
                Case StockTakeListType.SN
                    optTotals.Enabled = False
                    optByLocation.Enabled = True
                    optByProduct.Enabled = False
                    optByProductBatch.Enabled = False
                    optByLocation.Checked = True
                Case Else
                    optTotals.Enabled = True
                    optByLocation.Enabled = True
                    optByProduct.Enabled = True
                    optByProductBatch.Enabled = False
                    optTotals.Checked = True
            End Select
        End If

    End Sub
    ''' <summary>
    ''' The root and grouping folders can never be selected, so only list nodes become the
    ''' selection. In recounts mode nothing can be selected, because the list is built from
    ''' dtStockTakeItems. Any exception is swallowed, and the selection then goes ahead unless
    ''' Cancel was already set.
    ''' </summary>
    Private Sub TreeViewStockLists_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) _
        Handles TreeViewStockLists.BeforeSelect
        Try
            If ThisIsRecountsList = True Then e.Cancel = True
            If e.Node Is TreeViewStockLists.Nodes(0) Or e.Node.Parent Is TreeViewStockLists.Nodes(0) Then
                e.Cancel = True
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub txtStockTakeName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtStockTakeName.KeyDown
        ' KeyDown fires before the key's character is inserted, so the placeholder is cleared
        ' first and the typed character becomes the start of the name.
        If txtStockTakeName.Text = "<New Stock Take>" Then
            txtStockTakeName.Text = ""
            txtStockTakeName.ForeColor = SystemColors.ControlText
            txtStockTakeName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        End If
    End Sub
    Private Sub txtStockTakeName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtStockTakeName.KeyUp
        ' An emptied box shows the placeholder again in grey italics, except on a Tab key-up;
        ' btnOK_Click treats that placeholder as no name.
        If txtStockTakeName.Text = "" And Not e.KeyCode = Keys.Tab Then
            txtStockTakeName.Text = "<New Stock Take>"
            txtStockTakeName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic)
            txtStockTakeName.ForeColor = SystemColors.GrayText
        End If
    End Sub
    Dim ResettingAllTreeViewCheckBoxes As Boolean
    ''' <summary>
    ''' Shared by Load, AfterSelect, the tick-box handler and btnOK_Click; it is 3 or 9 depending on
    ''' the selected list type.
    ''' </summary>
    Dim maxnumberofusers As Integer
    ''' <summary>
    ''' Set only by AfterSelect; in recounts mode the tree cannot be selected, so AfterSelect does
    ''' not change it there.
    ''' </summary>
    Dim selectedListType As StockTakeListType

End Class
