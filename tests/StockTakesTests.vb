Imports System.Windows.Forms
Imports System.IO

Public Class StockTakesTests

    ''' <summary>
    ''' Report files that Open creates as empty files under SHAREDPATH\Reports: one for the review,
    ''' one for the perpetual take and one for the batches take. The print test expects the review
    ''' file's name in the spool line.
    ''' </summary>
    Private Shared ReadOnly Reports As String() = {"Report Stock Take Review.rpt", "Report Perpetual Stock Take.rpt", "Report Stock Take Batches Review.rpt"}

    ''' <summary>The stock-take screen with a counter, ANNE, and the report files in SHAREDPATH.</summary>
    Private Sub Open()
        OpenStockTakeScreen()
        Q("INSERT INTO Users (UserID, PIN) VALUES ('ANNE', '1')")
        ' The process ID in the folder name gives each test process its own shared folder, so runs
        ' in parallel do not write into each other's report files.
        SHAREDPATH = Path.Combine(Path.GetTempPath(), "stocktakes" & Process.GetCurrentProcess.Id)
        Directory.CreateDirectory(Path.Combine(SHAREDPATH, "Reports"))
        For Each r As String In Reports
            ' The files are left empty. The tests only check the report window's title and the
            ' file name that reaches the spool, never what a report contains.
            File.WriteAllText(Path.Combine(SHAREDPATH, "Reports", r), "")
        Next
    End Sub

    ''' <summary>
    ''' Creates a header with ANNE as the counter and blank text for every other argument except the
    ''' last one, which is the count method. Bin and serial tests pass "BY LOCATION" there. Returns
    ''' the new StockTakeID.
    ''' </summary>
    Private Function NewStockTake(ByVal name As String, ByVal listID As Integer, Optional ByVal by As String = "") As Integer
        Return New ClassSQL().InsertNewStockTake(name, listID, "ANNE", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", by)
    End Function

    ''' <summary>ANNE's terminal counts the products and finishes, as the Core Server records it.</summary>
    Private Sub Counted(ByVal id As Integer, ByVal ParamArray counts() As Object)
        ' counts holds pairs of stock code then quantity, so Step 2 reads the code at i and the
        ' quantity at i+1. For example, ("SCREW-4X40", 150, "BOLT-M8", 200) updates two item rows,
        ' and Status 1 marks each of them as counted.
        For i As Integer = 0 To counts.Length - 1 Step 2
            Q("UPDATE StockTake_Items SET Qty_Actual_1 = " & counts(i + 1) & ", Status = 1 WHERE StockTakeID = " & id & " AND Stock_Code = '" & counts(i) & "'")
        Next
        ' Marking the header FINISHED is what the headers grid shows in StatusCol1, and every test
        ' runs it before opening a review.
        Q("UPDATE StockTakes SET Status_1 = 'FINISHED', FinishDateTime = GETDATE() WHERE StockTakeID = " & id)
    End Sub

    ''' <summary>Refreshes the headers and makes the stock take's row the current one.</summary>
    Private Sub SelectHeader(ByVal id As Integer)
        ' The refresh reloads the header rows from the database, so takes inserted straight by SQL
        ' become rows that can be found.
        Raise(ffrmStockTake, "btnStockTakeHeadersRefresh_Click")
        Dim grid As DataGridView = ffrmStockTake.gridStockTakeHeaders
        For Each r As DataGridViewRow In grid.Rows
            ' Rows are matched on the bound StockTakeID, and setting CurrentCell makes that row
            ' current, which is the row the ClassStockTake handlers act on. If no row matches, the
            ' current row stays as it was.
            If CInt(CType(r.DataBoundItem, DataRowView)("StockTakeID")) = id Then grid.CurrentCell = r.Cells("colName")
        Next
    End Sub

    ''' <summary>"Review" on the header row; the Core Server's GETSTOCKLEVELS reply closes its wait dialog.</summary>
    Private Sub Review(ByVal id As Integer)
        ' Select first, because StockListHeaders_Edit reviews whichever header row is current.
        SelectHeader(id)
        Answering(Sub() ffrmStockTake.ClassStockTake.StockListHeaders_Edit(Nothing, EventArgs.Empty),
                  Sub(f) If TypeOf f Is frmGetProducts Then ffrmMain.TCPResponse(New Object() {"<GETSTOCKLEVELS status=""complete"" />"}))
    End Sub

    ''' <summary>A count typed in a review grid's New Total cell, then Return.</summary>
    Private Sub TypeCount(ByVal grid As DataGridView, ByVal row As Integer, ByVal count As String)
        ' The column is colQtyReview in both review grids, so the bin review uses this too.
        grid.CurrentCell = grid("colQtyReview", row)
        ' BeginEdit(True) selects the cell's existing text, so the text set next replaces it
        ' instead of being appended.
        grid.BeginEdit(True)
        grid.EditingControl.Text = count
        ' EndEdit returns False if the grid refuses the value, and asserting on it stops the test
        ' there rather than at a later, less clear check.
        Assert.True(grid.EndEdit())
    End Sub

    Private Function ErpStock(ByVal code As String) As Double
        ' Totals QtyInStock over every bin that holds the item code, so a take is checked against
        ' the item's whole ERP stock rather than one bin.
        Return CDbl(Q("SELECT SUM(b.QtyInStock) FROM ERP_BinItem b JOIN ERP_StockItem i ON i.ItemID = b.ItemID WHERE i.Code = '" & code & "'"))
    End Function

    Private Function ItemStatus(ByVal id As Integer, ByVal code As String) As Integer
        ' Status values these tests expect: 1 once counted, 6 after a recount is saved, 7 once
        ' saved to the ERP.
        Return CInt(Q("SELECT Status FROM StockTake_Items WHERE StockTakeID = " & id & " AND Stock_Code = '" & code & "'"))
    End Function

    Private Function ShownReport() As Form
        ' Takes the most recently opened report window, or Nothing if none is open.
        Return Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) TypeOf f Is frmShowReport)
    End Function

    <Fact>
    Public Sub CreateCountReviewSaveToErpPrintAndDelete()
        Open()
        ' An INDIVIDUAL list names its stock codes, so the take will hold just these two items.
        NewList("Fixings", StockTakeListType.Manager, "INDIVIDUAL", "SCREW-4X40", "BOLT-M8")

        ' New: the list, a counter and a name.
        Answering(Sub() Raise(ffrmStockTake, "btnStockTakeNew_Click"),
                  Sub(f)
                      Dim n As frmStockTakeNew = CType(f, frmStockTakeNew)
                      n.TreeViewStockLists.SelectedNode = FindNode(n.TreeViewStockLists.Nodes, "Fixings")
                      n.txtStockTakeName.Text = "January count"
                      ' The counter is ticked through dtUsers, the table behind the dialog's user
                      ' grid, rather than by clicking the grid.
                      dtUsers.Select("UserID = 'ANNE'")(0)("Assign") = 1
                      n.btnOK.PerformClick()
                  End Sub)
        ' The new stock take is listed, and the counters' progress shows on refresh.
        Assert.Equal("January count", dtStockTakeHeaders.Rows(0)("StockTakeName"))
        ' Row 0 is this take's header because it is the only take created in this test.
        Dim id As Integer = CInt(dtStockTakeHeaders.Rows(0)("StockTakeID"))
        Counted(id, "SCREW-4X40", 150, "BOLT-M8", 200)
        SelectHeader(id)
        Assert.Equal("FINISHED", dtStockTakeHeaders.Rows(0)("StatusCol1"))

        ' Review against the ERP (SCREW-4X40 160, BOLT-M8 200), Select All, Update Sage, Save.
        Review(id)
        Assert.Same(ffrmStockTake.tabReview, ffrmStockTake.TabControl1.SelectedTab)
        ' Rows are listed BOLT-M8 first. SageAdjustment is the count minus ERP stock: 200 − 200 =
        ' 0 and 150 − 160 = −10.
        Assert.Equal("BOLT-M8 200 0 2 | SCREW-4X40 160 -10 1", String.Join(" | ", dvStockTake.Cast(Of DataRowView).Select(Function(r) r("Stock_Code") & " " & r("Qty_In_Stock_Sage") & " " & r("SageAdjustment") & " " & r("Status"))))
        ' Row 1 is SCREW-4X40, so a new total of 155 gives an adjustment of 155 − 160 = −5.
        TypeCount(ffrmStockTake.gridStockTakeReview, 1, "155")
        Assert.Equal(-5, CDbl(dvStockTake(1)("SageAdjustment")))
        Raise(ffrmStockTake, "btnStockTakeSelectAll_Click")
        Raise(ffrmStockTake, "btnStockTakeUpdate_Click")
        ' Only rows that are selected move to Pending Update, which is why Select All comes first.
        Assert.Equal("Pending Update Pending Update", String.Join(" ", dvStockTake.Cast(Of DataRowView).Select(Function(r) r("StatusDescription"))))
        Answering(Sub() Click(ffrmStockTake.btnStockTakeSave),
                  Sub(f)
                      Dim s As frmStockTakeSave = CType(f, frmStockTakeSave)
                      s.dtStockTakeDate.Value = Date.Today
                      s.btnOK.PerformClick()
                  End Sub)
        ' SCREW-4X40 drops from 160 to 155 and is booked as an ADJUSTMENT OUT of −5, while
        ' BOLT-M8, with an adjustment of 0, stays at 200.
        Assert.Equal(155, ErpStock("SCREW-4X40"))
        Assert.Equal(-5, CDbl(Q("SELECT SUM(Quantity) FROM ERP_StockMovement WHERE MovementType = 'ADJUSTMENT OUT' AND Reference = 'STOCK TAKE'")))
        Assert.Equal(200, ErpStock("BOLT-M8"))
        Assert.Equal("COMPLETE", Q("SELECT ReviewStatus FROM StockTakes WHERE StockTakeID = " & id))
        ' After the save, the item that needed no adjustment also carries status 7.
        Assert.Equal(7, ItemStatus(id, "BOLT-M8"))

        ' Preview and print the review report.
        SelectHeader(id)
        ffrmStockTake.ClassStockTake.StockListHeaders_PrintPreview(Nothing, EventArgs.Empty)
        Assert.Equal("Stock Take Review", ShownReport.Text)
        ShownReport.Close()
        ' The spool file comes from CRYSTAL_SPOOL, or a file in the temp folder if that is unset.
        ' Counting its lines first lets Skip(before) read only what this print adds.
        Dim spool As String = If(Environment.GetEnvironmentVariable("CRYSTAL_SPOOL"), Path.Combine(Path.GetTempPath(), "crystal-spool.txt"))
        Dim before As Integer = If(File.Exists(spool), File.ReadAllLines(spool).Length, 0)
        ' The print dialog offers the printer stand-in's one queue, Spool, that tests/run sets up.
        Answering(Sub() ffrmStockTake.ClassStockTake.StockListHeaders_Print(Nothing, EventArgs.Empty), Sub(f) f.DialogResult = DialogResult.OK)
        Assert.Contains("Sent to printer", Messages.Single)
        ' Single requires that exactly one line was appended, and that line begins with the report
        ' file and the queue name, separated by tabs.
        Assert.Contains("Report Stock Take Review.rpt" & vbTab & "Spool" & vbTab, File.ReadAllLines(spool).Skip(before).Single)

        ' Delete (confirmed, as the take has been reviewed).
        Answering(Sub() ffrmStockTake.ClassStockTake.StockListHeaders_Delete(Nothing, EventArgs.Empty))
        ' Exactly one message box was shown during the delete.
        Assert.Single(Messages)
        ' The header and its item rows are both removed.
        Assert.Equal(0, CInt(Q("SELECT COUNT(*) FROM StockTakes")) + CInt(Q("SELECT COUNT(*) FROM StockTake_Items")))
    End Sub

    <Fact>
    Public Sub NewStockTakeKeepsEachCounterTicked()
        Open()
        ' Two more users, so one take can have two counters and the next a different one.
        Q("INSERT INTO Users (UserID, PIN) VALUES ('BOB', '2'); INSERT INTO Users (UserID, PIN) VALUES ('CAROL', '3')")
        NewList("Fixings", StockTakeListType.Manager, "ALL")
        ' The counters ticked, then the list chosen; those ticked are saved, and only those.
        For Each counters In {"ANNE BOB", "CAROL"}
            Answering(Sub() Raise(ffrmStockTake, "btnStockTakeNew_Click"),
                      Sub(f)
                          Dim n As frmStockTakeNew = CType(f, frmStockTakeNew)
                          n.txtStockTakeName.Text = counters
                          For Each user In counters.Split(" "c)
                              ' Counters are ticked before the list is chosen, and choosing the
                              ' list afterwards must not undo the ticks.
                              ClickTick(n.gridAssignUsers, "colAssign", "colUserID", user)
                          Next
                          ' Focus is put on the tree, as a user's click would do, before its node
                          ' changes.
                          n.ActiveControl = n.TreeViewStockLists
                          n.TreeViewStockLists.SelectedNode = FindNode(n.TreeViewStockLists.Nodes, "Fixings")
                          n.btnOK.PerformClick()
                      End Sub)
            ' The three counter slots are joined and trimmed, so "ANNE BOB" proves the third slot
            ' is empty. "CAROL" proves that no one ticked in the first pass carried over into the
            ' second.
            Assert.Equal(counters, Q("SELECT RTRIM(UserID_1 + ' ' + ISNULL(UserID_2, '') + ' ' + ISNULL(UserID_3, '')) FROM StockTakes WHERE StockTakeName = '" & counters & "'"))
        Next
    End Sub

    <Fact>
    Public Sub EachReviewCancelledGoesBackToTheStockTakes()
        Open()
        Dim id As Integer = NewStockTake("Bins", NewList("Bolts", StockTakeListType.Manager, "INDIVIDUAL", "BOLT-M8"), "BY LOCATION")
        ' One counted bin row gives the bin review something to open.
        Q("INSERT INTO StockTake_Bins (StockTakeID, Stock_Code, LocationID, LotNo, Qty_Actual_1, Status) VALUES (" & id & ", 'BOLT-M8', 'A2', '', 190, 1)")
        Counted(id, "BOLT-M8", 190)
        Dim serials As Integer = NewStockTake("Serials", NewList("Serials", StockTakeListType.SN, "ALL"), "BY LOCATION")
        Q("UPDATE StockTakes SET Status_1 = 'FINISHED' WHERE StockTakeID = " & serials)
        ' Each entry pairs a way to open a review with that review's Cancel button: item review,
        ' bin review and serial review.
        Dim reviews = {New With {.Open = Sub() Review(id), .Cancel = ffrmStockTake.btnStockTakeCancel},
                       New With {.Open = Sub() ffrmStockTake.ClassStockTake.StockListHeaders_ReviewLocations(Nothing, EventArgs.Empty), .Cancel = ffrmStockTake.btnStockTakeLocationCancel},
                       New With {.Open = Sub() Review(serials), .Cancel = ffrmStockTake.btnSNCancel}}
        For Each r In reviews
            ' Selecting the bin take each time sets the row that ReviewLocations works on.
            ' Review(serials) selects its own take.
            SelectHeader(id)
            r.Open.Invoke()
            Click(r.Cancel)
            ' Whatever review was cancelled, the headers tab is shown again.
            Assert.Same(ffrmStockTake.tabStockTakeHeaders, ffrmStockTake.TabControl1.SelectedTab)
        Next
    End Sub

    <Fact>
    Public Sub DuplicateNameAndSecondPerpetualAreRefusedUntilFinished()
        Open()
        Dim listID As Integer = NewList("Fixings", StockTakeListType.Manager, "ALL")
        NewStockTake("Weekly", listID)
        NewList("Rolling", StockTakeListType.Perpetual, "")
        ' Fills in the new-take dialog for a list and a name.
        Dim create = Sub(list As String, name As String)
                         Answering(Sub() Raise(ffrmStockTake, "btnStockTakeNew_Click"),
                                   Sub(f)
                                       Dim n As frmStockTakeNew = CType(f, frmStockTakeNew)
                                       n.TreeViewStockLists.SelectedNode = FindNode(n.TreeViewStockLists.Nodes, list)
                                       n.txtStockTakeName.Text = name
                                       dtUsers.Select("UserID = 'ANNE'")(0)("Assign") = 1
                                       n.btnOK.PerformClick()
                                       ' If OK was refused, the dialog is still visible, so it is
                                       ' cancelled to close it.
                                       If n.Visible Then n.btnCancel.PerformClick()
                                   End Sub)
                     End Sub
        ' "Weekly" already names a take.
        create("Fixings", "Weekly")
        Assert.Contains("already in use", Messages.Single)
        create("Rolling", "Rolling 1")
        Assert.Empty(Messages)
        ' A second perpetual take is refused while the first is still open.
        create("Rolling", "Rolling 2")
        Assert.Contains("Only 1 perpetual", Messages.Single)

        ' Finish the perpetual stock take; then a new one may start, and the first one prints.
        Dim rolling1 As Integer = CInt(Q("SELECT StockTakeID FROM StockTakes WHERE StockTakeName = 'Rolling 1'"))
        SelectHeader(rolling1)
        ' Finishing sets the perpetual take to PART REVIEWED, and after that a new perpetual take
        ' is accepted.
        Answering(Sub() ffrmStockTake.ClassStockTake.StockListHeaders_PerpetualFinish(Nothing, EventArgs.Empty))
        Assert.Equal("PART REVIEWED", Q("SELECT ReviewStatus FROM StockTakes WHERE StockTakeID = " & rolling1))
        create("Rolling", "Rolling 2")
        ' Three takes: Weekly, Rolling 1 and the second Rolling 2.
        Assert.Equal(3, CInt(Q("SELECT COUNT(*) FROM StockTakes")))
        SelectHeader(rolling1)
        ffrmStockTake.ClassStockTake.StockListHeaders_PrintPreview(Nothing, EventArgs.Empty)
        Assert.Equal("Results from Perpetual Stock Take", ShownReport.Text)
        ShownReport.Close()
    End Sub

    <Fact>
    Public Sub SavingWithRecountsListsThemForANewStockTake()
        Open()
        Dim id As Integer = NewStockTake("March", NewList("Fixings", StockTakeListType.Manager, "INDIVIDUAL", "SCREW-4X40", "BOLT-M8"))
        Counted(id, "SCREW-4X40", 150, "BOLT-M8", 200)
        Review(id)
        ' Only SCREW-4X40 (row 1, after BOLT-M8) is left selected, so only it is marked for
        ' recount.
        ffrmStockTake.gridStockTakeReview.ClearSelection()
        ffrmStockTake.gridStockTakeReview.Rows(1).Selected = True ' SCREW-4X40, after BOLT-M8
        Raise(ffrmStockTake, "btnStockTakeRecount_Click")
        ' Saving with recounts opens the new-take dialog for the recount take, and ANNE is ticked
        ' as its counter.
        Answering(Sub() Raise(ffrmStockTake, "btnStockTakeSave_Click"),
                  Sub(f)
                      dtUsers.Select("UserID = 'ANNE'")(0)("Assign") = 1
                      CType(f, frmStockTakeNew).btnOK.PerformClick()
                  End Sub)
        Assert.Equal(6, ItemStatus(id, "SCREW-4X40"))
        Assert.Equal("PART REVIEWED", Q("SELECT ReviewStatus FROM StockTakes WHERE StockTakeID = " & id))
        ' The recount take is the newest header.
        Dim recount As Integer = CInt(Q("SELECT MAX(StockTakeID) FROM StockTakes"))
        ' The recount take uses a BLIND list in the Recounts group that holds only the recounted
        ' code.
        Assert.Equal("BLIND Recounts SCREW-4X40", Q("SELECT l.ListType + ' ' + g.GroupName + ' ' + s.Stock_Code FROM StockTakes h JOIN StockTakeLists l ON l.ListID = h.ListID JOIN StockTakeList_Groups g ON g.GroupID = l.GroupID JOIN StockTakeList_Stock_Code s ON s.ListID = l.ListID WHERE h.StockTakeID = " & recount))
        Assert.Equal(1, CInt(Q("SELECT COUNT(*) FROM StockTake_Items WHERE StockTakeID = " & recount)))
        ' SCREW-4X40 stays at 160 in the ERP, because a recounted item is not adjusted.
        Assert.Equal(160, ErpStock("SCREW-4X40"))
    End Sub

    <Fact>
    Public Sub ReviewWithNoRowsSelectedSavesNothing()
        Open()
        Dim id As Integer = NewStockTake("April", NewList("Fixings", StockTakeListType.Manager, "INDIVIDUAL", "SCREW-4X40"))
        Counted(id, "SCREW-4X40", 150)
        Review(id)
        ' With every row unselected, Update marks nothing, and Save then shows no dialog and no
        ' message.
        Raise(ffrmStockTake, "btnStockTakeUnSelectAll_Click")
        Raise(ffrmStockTake, "btnStockTakeUpdate_Click")
        Answering(Sub() Raise(ffrmStockTake, "btnStockTakeSave_Click"))
        Assert.Empty(Messages)
        Assert.Same(ffrmStockTake.tabStockTakeHeaders, ffrmStockTake.TabControl1.SelectedTab)
        ' The take is left as it was: no review status, the item still counted, and ERP stock
        ' untouched.
        Assert.Equal(DBNull.Value, Q("SELECT ReviewStatus FROM StockTakes WHERE StockTakeID = " & id))
        Assert.Equal(1, ItemStatus(id, "SCREW-4X40"))
        Assert.Equal(160, ErpStock("SCREW-4X40"))
    End Sub

    <Fact>
    Public Sub ReviewByBinSetsTheBinAndGoesOnToTheReview()
        Open()
        Dim id As Integer = NewStockTake("Bins", NewList("Bolts", StockTakeListType.Manager, "INDIVIDUAL", "BOLT-M8"), "BY LOCATION")
        ' The Stock row provides the bin's quantity on record, 200 at A2, which the bin review
        ' shows.
        Q("INSERT INTO Stock (Stock_Code, Warehouse, LocationID, LotNo, Qty_In_Stock) VALUES ('BOLT-M8', '', 'A2', '', 200)")
        Q("INSERT INTO StockTake_Bins (StockTakeID, Stock_Code, LocationID, LotNo, Qty_Actual_1, Status) VALUES (" & id & ", 'BOLT-M8', 'A2', '', 190, 1)")
        Counted(id, "BOLT-M8", 190)
        SelectHeader(id)
        ffrmStockTake.ClassStockTake.StockListHeaders_ReviewLocations(Nothing, EventArgs.Empty)
        Assert.Equal(200, CDbl(dvStockTakeLocations(0)("Qty_In_Stock_Bin")))
        TypeCount(ffrmStockTake.gridStockTakeLocations, 0, "190")
        Raise(ffrmStockTake, "btnStockTakeLocationSelectAll_Click")
        Raise(ffrmStockTake, "btnStockTakeLocationUpdate_Click")
        ' Saving the bins asks for stock levels again, so the same GETSTOCKLEVELS reply is fed in.
        Answering(Sub() Click(ffrmStockTake.btnStockTakeLocationSave),
                  Sub(f) If TypeOf f Is frmGetProducts Then ffrmMain.TCPResponse(New Object() {"<GETSTOCKLEVELS status=""complete"" />"}))
        Assert.Contains("review the Totals", Messages.Single)
        ' A2 now holds the counted 190, and the bin row moves to status 10.
        Assert.Equal(190, CDbl(Q("SELECT Qty_In_Stock FROM Stock WHERE Stock_Code = 'BOLT-M8' AND LocationID = 'A2'")))
        Assert.Equal(10, CInt(Q("SELECT Status FROM StockTake_Bins WHERE StockTakeID = " & id)))
        Assert.Equal("BINS REVIEWED", Q("SELECT ReviewStatus FROM StockTakes WHERE StockTakeID = " & id))
        ' After the bins are saved, the item review opens.
        Assert.Same(ffrmStockTake.tabReview, ffrmStockTake.TabControl1.SelectedTab)
    End Sub

    <Fact>
    Public Sub SerialNumberReviewSavesEachDecision()
        Open()
        Dim id As Integer = NewStockTake("Serials", NewList("Serials", StockTakeListType.SN, "ALL"), "BY LOCATION")
        ' Seven serials are listed for the take, and each one starts at status 0 unless the
        ' updates below change it.
        Assert.Equal(7, CInt(Q("SELECT COUNT(*) FROM StockTake_Serials WHERE StockTakeID = " & id)))
        Q("UPDATE StockTake_Serials SET Status = 1, ScannedLocationID = 'Unspecified' WHERE Serial_Number = 'DR18-0001'")
        Q("UPDATE StockTake_Serials SET Status = 2, ScannedLocationID = 'A1' WHERE Serial_Number = 'DR18-0004'")
        ' A serial outside the take's list, scanned at B1.
        Q("INSERT INTO StockTake_Serials (StockTakeID, Stock_Code, Serial_Number, ScannedLocationID, Status) VALUES (" & id & ", 'DRILL-18V', 'DR18-0099', 'B1', 5)")
        Q("UPDATE StockTakes SET Status_1 = 'FINISHED' WHERE StockTakeID = " & id)
        Review(id)
        Assert.Same(ffrmStockTake.TabSN, ffrmStockTake.TabControl1.SelectedTab)
        Raise(ffrmStockTake, "btnSNSelectAll_Click")
        Raise(ffrmStockTake, "btnSNUpdate_Click")
        Click(ffrmStockTake.btnSNSave)
        ' After the save, status 1 becomes 8, status 2 becomes 9 and status 5 becomes 10. The rows
        ' are filtered to Status > 0 and sorted by serial.
        Assert.Equal("DR18-0001 8 Unspecified | DR18-0004 9 A1 | DR18-0099 10 B1",
                     String.Join(" | ", New ClassSQL().Fetch(SQLFetchTable.StockTakeSerials, , , , , id).Select("Status > 0", "Serial_Number").Select(Function(r) r("Serial_Number") & " " & r("Status") & " " & r("ScannedLocationID"))))
        ' DR18-0004's location is taken from where it was scanned.
        Assert.Equal("A1", Q("SELECT LocationID FROM StockTake_Serials WHERE Serial_Number = 'DR18-0004'"))
        Assert.Equal("COMPLETE", Q("SELECT ReviewStatus FROM StockTakes WHERE StockTakeID = " & id))
        SelectHeader(id)
        ffrmStockTake.ClassStockTake.StockListHeaders_PrintPreview(Nothing, EventArgs.Empty)
        Assert.Equal("Results from 'Batches' Stock Take", ShownReport.Text)
        ShownReport.Close()
    End Sub

    <Fact>
    Public Sub StockTakeOfAnEmptyListBecomesAStockList()
        Open()
        Dim id As Integer = NewStockTake("Found items", NewList("Anything", StockTakeListType.Empty, ""))
        ' An item recorded during the count, although the list named none.
        Q("INSERT INTO StockTake_Items (StockTakeID, Stock_Code, Qty_Actual_1, Status) VALUES (" & id & ", 'TOOLKIT', 3, 1)")
        SelectHeader(id)
        ffrmStockTake.ClassStockTake.StockListHeaders_ConvertToStockList(Nothing, EventArgs.Empty)
        Dim list As TreeNode = ListNode("Found items")
        ' The list built from the take is filed under the Anything list's folder, and its node's
        ' Tag holds the new ListID.
        Assert.Same(ListNode("Folder Anything"), list.Parent)
        Assert.Equal("TOOLKIT", Q("SELECT Stock_Code FROM StockTakeList_Stock_Code WHERE ListID = " & CInt(list.Tag)))
    End Sub

    <Fact>
    Public Sub ListedStockTakesAreReadableAndEachOffersItsOwnActions()
        Open()
        NewStockTake("Serials", NewList("Serials", StockTakeListType.SN, "ALL"))
        NewStockTake("Rolling", NewList("Rolling", StockTakeListType.Perpetual, ""))
        Raise(ffrmStockTake, "btnStockTakeHeadersRefresh_Click")
        Dim grid As DataGridView = ffrmStockTake.gridStockTakeHeaders
        ' Ink checks that each of the first two rows draws something in the name column.
        Assert.True(Ink(grid, "colName", 0) > 0 AndAlso Ink(grid, "colName", 1) > 0)
        ' Each string is a take's name followed by the names of the menu items it should offer, in
        ' menu order.
        For Each take In {"Serials miDelete", "Rolling miDelete miFinish"}
            ' The row is found by its name, so the grid's sort order does not matter.
            RightClick(grid, "colName", grid.Rows.Cast(Of DataGridViewRow).First(Function(r) take.StartsWith(r.Cells("colName").Value & " ")).Index)
            ' Only available items count, so hidden items must not appear in the list.
            Assert.Equal(take, grid.CurrentRow.Cells("colName").Value & " " & String.Join(" ", grid.ContextMenuStrip.Items.Cast(Of ToolStripItem).Where(Function(i) i.Available).Select(Function(i) i.Name)))
            ' The menu is closed before the next right-click opens it again.
            grid.ContextMenuStrip.Close()
        Next
    End Sub

End Class
