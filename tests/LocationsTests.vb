Imports System.Windows.Forms

''' <summary>
''' The Locations screen as the program joins it: frmMain's Locations form and
''' ClassMultipleLocations, the Core Server's GETLOCATIONSTOTALS reply, frmDropDown, frmEditSerial
''' and frmStockCorrection, on a fresh database. Modal dialogs (and MessageBoxes) are answered by
''' a timer in the order the test queues the answers; any other dialog is cancelled.
''' </summary>
Public Class LocationsTests
    Implements IDisposable

    ''' <summary>
    ''' The title of each modal form the clock saw, in order, message boxes included. A dialog still
    ''' open after its answer is recorded and answered again on the next tick.
    ''' </summary>
    Private ReadOnly Dialogs As New List(Of String)
    ''' <summary>
    ''' Answers go out first-in first-out to whichever modal form is visible, whatever its type, so
    ''' they must be queued in the order the dialogs appear.
    ''' </summary>
    Private ReadOnly Answers As New Queue(Of Action(Of Form))
    Private WithEvents Clock As New Timer With {.Interval = 100}
    Private ReadOnly SQL As New ClassSQL

    Public Sub New()
        ' Started before loading, so dialogs shown during setup get cancelled rather than blocking
        ' it.
        Clock.Start()
        Db.Fresh()
        ffrmMain = New frmMain
        Dim handle = ffrmMain.Handle
        ffrmSettings = New frmSettings
        ' Loads the settings from the fresh database. Any message it shows is cancelled by the
        ' clock and cleared from Dialogs below.
        GetTCSettings()
        ' TROLLEY1 becomes a transit location; the products and transit tables are then loaded
        ' into the globals the Locations form reads.
        SQL.WriteStock(SQLAction.AddTransitLocation, "", "TROLLEY1")
        dtProducts = SQL.Fetch(SQLFetchTable.Products)
        dtTransitLocations = SQL.Fetch(SQLFetchTable.TransitLocations)
        ffrmMain.ChangeForm("Locations")
        ' Messages the settings load shows on this database are answered here and not counted.
        Dialogs.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Stop()
        ffrmMain.classTCPclient.Disconnect()
        ' The module variable is cleared so it does not keep pointing at the disposed form.
        ffrmLocations.Dispose()
        ffrmLocations = Nothing
        ffrmMain.Dispose()
    End Sub

    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Modal AndAlso f.Visible Then
                Dialogs.Add(f.Text)
                ' An unanswered dialog gets Cancel; setting DialogResult closes a form shown with
                ' ShowDialog.
                If Answers.Count > 0 Then Answers.Dequeue()(f) Else f.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    Private Sub Answer(ByVal ParamArray steps() As Action(Of Form))
        For Each s In steps
            Answers.Enqueue(s)
        Next
    End Sub

    Private Shared Function NewBin(ByVal name As String) As Action(Of Form)
        Return Sub(f)
                   ' An implicit conversion, so this throws if a different kind of dialog receives
                   ' this answer.
                   Dim d As frmEditSerial = f
                   d.txtSN.Text = name
                   d.btnOK.PerformClick()
               End Sub
    End Function

    Private Shared Function Quantity(ByVal qty As Double, Optional ByVal toRow As String = Nothing) As Action(Of Form)
        Return Sub(f)
                   Dim d As frmStockCorrection = f
                   d.txtQty.Text = qty.ToString
                   If toRow IsNot Nothing Then
                       ' The destination row is chosen by LocationID. If no row matches, the
                       ' grid's current row stays as it was.
                       For Each r As DataGridViewRow In d.gridLocationTo.Rows
                           If CStr(r.Cells("colLocationID").Value) = toRow Then d.gridLocationTo.CurrentCell = r.Cells(0)
                       Next
                   End If
                   d.btnOK.PerformClick()
               End Sub
    End Function

    Private Shared Function Reply(ByVal result As DialogResult) As Action(Of Form)
        ' Closes a modal form, such as a message box, with the given result.
        Return Sub(f) f.DialogResult = result
    End Function

    ''' <summary>Runs the frmLocations handler of a control's event, as the control raises it.</summary>
    Private Shared Sub Raise(ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        ' The handler is found by name among private instance methods and called with sender
        ' Nothing.
        GetType(frmLocations).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ffrmLocations, {Nothing, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>Runs a Locations action and waits for the Core Server's totals to be shown.</summary>
    Private Sub AwaitTotals(ByVal action As Action)
        ' Clearing the label first means the wait below ends only on totals from this action, not
        ' on old text.
        ffrmLocations.labTotalQtySage.Text = ""
        action()
        WaitFor(Function() ffrmLocations.labTotalQtySage.Text <> "")
    End Sub

    Private Sub Open(ByVal stockCode As String)
        AwaitTotals(Sub()
                        ffrmLocations.txtLocationsStockCode.Text = stockCode
                        ' Enter (Chr 13) in the stock code box starts the lookup.
                        Raise("txtLocationsStockCode_KeyPress", New KeyPressEventArgs(Chr(13)))
                    End Sub)
    End Sub

    ''' <summary>Makes the grid row of a bin current, as a click on it does.</summary>
    Private Sub SelectBin(ByVal locationID As String)
        ' Setting Position on the grid source's CurrencyManager moves the current row, as a click
        ' would.
        Dim cm As CurrencyManager = ffrmMain.BindingContext(ffrmLocations.gridLocations.DataSource, ffrmLocations.gridLocations.DataMember)
        Dim dv As DataView = cm.List
        For i = 0 To dv.Count - 1
            If CStr(dv(i)("LocationID")) = locationID Then cm.Position = i
        Next
        ' If no row matched, Position stays where it was and this assert fails.
        Assert.Equal(locationID, CStr(dv(cm.Position)("LocationID")))
    End Sub

    Private Shared Function Bins() As Dictionary(Of String, Double)
        ' ToDictionary throws if two rows share a LocationID.
        Return dtLocations.Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r("LocationID")), Function(r) CDbl(r("Qty_In_Stock")))
    End Function

    Private Shared Function History() As String()
        Dim dt As DataTable = ffrmLocations.gridActivity.DataSource
        ' Each history line is "Type Reference In/Out". An empty reference leaves two spaces, as
        ' in "ZI  5/0".
        Return dt.DefaultView.Cast(Of DataRowView).Select(Function(r) String.Join(" ", r("Type"), r("Reference"), r("Qty_In") & "/" & r("Qty_Out"))).ToArray
    End Function

    ' A product typed in shows the ERP's totals; a new bin, a correction in and
    ' one out show in its bins and history after Refresh.
    <Fact>
    Public Sub NewBinAndCorrectionsShowInBinsAndHistory()
        Open("SCREW-4X40")
        Assert.Equal("A1", ffrmLocations.labSageLocation.Text)
        Assert.Equal(160, CDbl(ffrmLocations.labTotalQtySage.Text))
        Assert.Equal(160, Bins()("Unspecified"))

        ' Queued before raising the handler, because the handler blocks in ShowDialog until the
        ' clock answers.
        Answer(NewBin("B7"))
        Raise("btnNewLocation_Click")
        SelectBin("B7")
        Answer(Quantity(5))
        Raise("btnStockIn_Click")
        SelectBin("B7")
        Answer(Quantity(1))
        Raise("btnStockOut_Click")

        AwaitTotals(Sub() Raise("btnRefresh_Click"))
        Assert.Equal({"New Location", "Correction In", "Correction Out"}, Dialogs)
        Assert.Equal(4, Bins()("B7"))
        ' The asserts fit Unspecified being the ERP total less what the bins hold: 160 − 4 = 156.
        Assert.Equal(156, Bins()("Unspecified"))
        ' Creating B7 already records a ZI line with 0/0.
        Assert.Equal({"ZI  0/0", "ZI  5/0", "ZO  0/1"}, History())
    End Sub

    ' A movement into a transit location, then one larger than the bin holds, which warns
    ' and on No moves nothing.
    <Fact>
    Public Sub MovementIntoTransitAndBelowZeroWarning()
        SQL.WriteStock(SQLAction.StockCorrectionIn, "BOLT-M8", "A2", "", 10, "ZI", 0, 0, "")
        Open("BOLT-M8")
        SelectBin("A2")
        Answer(Quantity(4, "TROLLEY1"))
        Raise("btnStockMovement_Click")
        ' 10 − 4 = 6 left in A2.
        Assert.Equal(6, Bins()("A2"))
        Assert.Equal(4, Bins()("TROLLEY1"))
        Assert.Equal("Y", dtLocations.Select("LocationID = 'TROLLEY1'")(0)("IsTransitLocation"))
        Assert.Contains("MO TRANSFER 0/4", History())

        SelectBin("A2")
        ' 9 is more than the 6 left in A2, so a Warning follows, answered No.
        Answer(Quantity(9, "TROLLEY1"), Reply(DialogResult.No))
        Raise("btnStockMovement_Click")
        Assert.Equal({"Stock Movement", "Stock Movement", "Warning"}, Dialogs)
        Assert.Equal(6, Bins()("A2"))
        Assert.Equal(4, Bins()("TROLLEY1"))
    End Sub

    ' From the product prompt: the priorities and the replenishment bin.
    <Fact>
    Public Sub PrioritiesAndReplenishmentBinAreSaved()
        SQL.WriteStock(SQLAction.StockCorrectionIn, "BOLT-M8", "A2", "", 3, "ZI", 0, 0, "")
        SQL.WriteStock(SQLAction.StockCorrectionIn, "BOLT-M8", "B1", "", 3, "ZI", 0, 0, "")
        ' Searching "BOLT" opens frmDropDown, and OK takes its current row, BOLT-M8.
        Answer(Sub(f) CType(f, frmDropDown).btnOK.PerformClick())
        AwaitTotals(Sub()
                        ffrmLocations.txtLocationsStockCode.Text = "BOLT"
                        Raise("btnSearchProducts_Click")
                    End Sub)
        Assert.Equal("BOLT-M8", CurrentLocations_Stock_Code)

        ' The priorities are changed in the loaded table; Save writes them, and B1, with picking
        ' priority 1, becomes FirstPickingLocation.
        dtLocations.Select("LocationID = 'B1'")(0)("PickingPriority") = 1
        dtLocations.Select("LocationID = 'A2'")(0)("PutAwayPriority") = 2
        AwaitTotals(Sub() Raise("btnSave_Click"))
        Assert.Equal(1, dtLocations.Select("LocationID = 'B1'")(0)("PickingPriority"))
        Assert.Equal(2, dtLocations.Select("LocationID = 'A2'")(0)("PutAwayPriority"))
        Assert.Equal("B1", SQL.GetSQLTable_DataTable("SELECT FirstPickingLocation FROM Products WHERE Stock_Code = 'BOLT-M8'", CommandType.Text).Rows(0)(0))

        SelectBin("B1")
        ' Marks the current bin as the replenishment bin. PopulateLocations reloads from the
        ' database to check what was stored.
        Raise("Button2_Click")
        Dim c As New ClassMultipleLocations
        c.PopulateLocations()
        Assert.Equal("Y", dtLocations.Select("LocationID = 'B1'")(0)("IsReplenishmentLocation"))
        Assert.Equal("N", dtLocations.Select("LocationID = 'A2'")(0)("IsReplenishmentLocation"))
        Assert.Equal({"Select Stock Code"}, Dialogs)
    End Sub

    ' An empty bin is deleted; one that still holds stock is refused.
    <Fact>
    Public Sub OnlyAnEmptyBinIsDeleted()
        SQL.WriteStock(SQLAction.StockCorrectionIn, "BOLT-M8", "A2", "", 0, "", 0, 0, "")
        SQL.WriteStock(SQLAction.StockCorrectionIn, "BOLT-M8", "B1", "", 2, "ZI", 0, 0, "")
        Open("BOLT-M8")
        SelectBin("A2")
        ' An empty bin is deleted without any dialog; Dialogs later holds only the refusal for B1.
        Raise("btnDeleteLocation_Click")
        Assert.False(Bins().ContainsKey("A2"))

        SelectBin("B1")
        Raise("btnDeleteLocation_Click")
        Assert.Equal({"Delete Bin"}, Dialogs)
        Dim c As New ClassMultipleLocations
        c.PopulateLocations()
        Assert.Equal(2, Bins()("B1"))
    End Sub

    ' A new bin named like a transit location is refused.
    <Fact>
    Public Sub NewBinNamedLikeATransitLocationIsRefused()
        Open("BOLT-M8")
        Answer(NewBin("TROLLEY1"))
        Raise("btnNewLocation_Click")
        Assert.Equal({"New Location", "New Location"}, Dialogs)
        ' No bin named TROLLEY1 was created.
        Assert.Equal(0, SQL.Fetch(SQLFetchTable.SearchLocation, "", -1, "", -1, -1, "TROLLEY1").Rows.Count)
    End Sub

    ' Find what a bin holds and jump to the product; a transit location's contents.
    <Fact>
    Public Sub BinSearchAndTransitLocationShowTheirContents()
        SQL.WriteStock(SQLAction.StockCorrectionIn, "TOOLKIT", "A1", "", 4, "ZI", 0, 0, "")
        ' Moves 1 of the 4 into TROLLEY1, leaving 3 in A1.
        SQL.WriteStock(SQLAction.StockMovement, "TOOLKIT", "A1", "TROLLEY1", 1, "TRANSFER", 0, 0, "")

        ffrmLocations.txtLocationSearch.Text = "A1"
        Raise("Button1_Click")
        Dim found As DataTable = ffrmLocations.gridSearch.DataSource
        Assert.Equal("TOOLKIT", found.Rows(0)("Stock_Code"))
        Assert.Equal(3, CDbl(found.Rows(0)("Qty_In_Stock")))
        ffrmLocations.gridSearch.CurrentCell = ffrmLocations.gridSearch.Item("colCode", 0)
        ' Item 0 of the search menu opens the found product and switches to the products tab.
        AwaitTotals(Sub() ffrmLocations.cmSearch.Items(0).PerformClick())
        Assert.Equal("TOOLKIT", CurrentLocations_Stock_Code)
        Assert.Same(ffrmLocations.TabProducts, ffrmLocations.TabControl1.SelectedTab)

        ffrmLocations.TabControl1.SelectedTab = ffrmLocations.TabTransits
        ' The handler is raised directly after the tab changes, and it loads the transit
        ' location's contents.
        Raise("TabControl1_SelectedIndexChanged")
        Dim held As DataTable = ffrmLocations.gridTransitLocations.DataSource
        Assert.Equal("TOOLKIT", held.Rows(0)("Stock_Code"))
        Assert.Equal(1, CDbl(held.Rows(0)("Qty_In_Stock")))
    End Sub

End Class
