Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The Batches screen through frmMain.ChangeForm, frmLots' handlers and menu,
''' ClassLots and its dialogs, on a fresh database with the demo batch items CABLE-2.5
''' (LOT-C2401 10, LOT-C2402 5) and SEALANT-CLR (LOT-S0901 48).
''' </summary>
Public Class LotsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this setup runs before every test. The globals
    ''' are reset before frmMain is created, and CurrentLots_Stock_Code starts empty, which is the
    ''' state the last test checks again after cancelling the picker.
    ''' </summary>
    Public Sub New()
        Db.Fresh()
        dtProducts = New ClassSQL().Fetch(SQLFetchTable.Products)
        Attribute_1_Label = "Supplier Batch"
        LOTS_LABEL = "Lot No"
        CurrentLots_Stock_Code = ""
        ffrmMain = New frmMain
        ' Reading Handle forces frmMain's window handle to be created even though the form is
        ' never shown. The value itself is not used.
        Dim handle = ffrmMain.Handle
        ' ffrmLots is cleared before ChangeForm("Lots"). Every helper below reads the screen
        ' through ffrmLots after that call, so the call is expected to set it.
        ffrmLots = Nothing
        ffrmMain.ChangeForm("Lots")
    End Sub

    ''' <summary>
    ''' Runs after each test. The global is cleared so that no later code reaches this test's
    ''' frmLots once the main form is disposed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ffrmLots = Nothing
        ffrmMain.Dispose()
    End Sub

    ''' <summary>
    ''' Runs work; when a dialog of type T opens meanwhile, act drives it (and must close it).
    ''' Should act fail, the dialog is cancelled, so nothing is left waiting for a click.
    ''' </summary>
    Private Shared Sub WithDialog(Of T As Form)(ByVal act As Action(Of T), ByVal work As Action)
        ' seen records whether the dialog ever appeared. failure carries an exception out of the
        ' Tick handler, because an exception raised inside a timer tick would surface in the
        ' message loop rather than in this method's caller.
        Dim seen As Boolean
        Dim failure As Exception = Nothing
        ' A WinForms timer ticks on the UI thread's message loop. That loop keeps running while
        ' work is blocked inside ShowDialog, so the handler can reach the modal dialog.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   ' Only a visible instance of T counts. The first tick after the
                                   ' dialog appears picks it up.
                                   Dim dialog As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                   If dialog Is Nothing Then Exit Sub
                                   ' The timer is stopped before act runs, so act is applied once.
                                   ' A second dialog of type T opened by the same work is not
                                   ' driven.
                                   timer.Stop()
                                   seen = True
                                   Try
                                       act(dialog)
                                   Catch ex As Exception
                                       failure = ex
                                   End Try
                                   ' If act left the dialog open, for example because an assertion
                                   ' inside it failed, cancelling closes it. ShowDialog then
                                   ' returns and work can finish instead of waiting for a click.
                                   If dialog.Visible Then
                                       dialog.DialogResult = DialogResult.Cancel
                                       dialog.Close()
                                   End If
                               End Sub
        timer.Start()
        Try
            ' work runs synchronously and returns only after the modal dialog it opened has
            ' closed.
            work()
        Finally
            ' The timer is disposed in Finally, so a failing work leaves no timer ticking into the
            ' next test.
            timer.Dispose()
        End Try
        ' This check comes before the seen check, so a failure inside act is reported with the
        ' dialog's type name rather than as "did not open".
        If failure IsNot Nothing Then Throw New Exception("in " & GetType(T).Name, failure)
        Assert.True(seen, GetType(T).Name & " did not open")
    End Sub

    ''' <summary>
    ''' The text is set first, and then the private KeyPress handler is invoked by reflection with
    ''' character 13 (Enter) and the text box as sender, just as pressing Enter would. If the
    ''' handler name does not match exactly, GetMethod returns Nothing and Invoke throws.
    ''' </summary>
    Private Shared Sub EnterStockCode(ByVal text As String)
        ffrmLots.txtLotsStockCode.Text = text
        GetType(frmLots).GetMethod("txtLotsStockCode_KeyPress", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(ffrmLots, New Object() {ffrmLots.txtLotsStockCode, New KeyPressEventArgs(ChrW(13))})
    End Sub

    ''' <summary>
    ''' The text must match the item's caption exactly, including the &amp; mnemonic marker, as in
    ''' "&amp;New Lot". First throws if no item matches.
    ''' </summary>
    Private Shared Sub Menu(ByVal text As String)
        ffrmLots.gridLots.ContextMenuStrip.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = text).PerformClick()
    End Sub

    ''' <summary>
    ''' Moving CurrentCell to the lot's row makes it the current lot. The tests depend on this to
    ''' fill lblActivityLotNo and the movements grid.
    ''' </summary>
    Private Shared Sub SelectLot(ByVal lotNo As String)
        Dim row As DataGridViewRow = ffrmLots.gridLots.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("colLotNo").Value) = lotNo)
        ffrmLots.gridLots.CurrentCell = row.Cells("colLotNo")
    End Sub

    Private Shared Function Lots() As String()
        ' The lot numbers are returned in grid order, so assertions against them also check the
        ' list's sort.
        Return ffrmLots.gridLots.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("colLotNo").Value)).ToArray()
    End Function

    Private Shared Function Lot(ByVal lotNo As String) As DataRow
        ' Looks the lot up in dtLots rather than in the grid, so stored values such as
        ' Qty_In_Stock and Attribute_4 can be checked. Single throws unless exactly one row
        ' matches.
        Return dtLots.Select("LotNo = '" & lotNo & "'").Single()
    End Function

    Private Shared Function Movements() As DataTable
        ' The cast throws if the movements grid is bound to anything other than a DataTable.
        Return CType(ffrmLots.gridLotActivity.DataSource, DataTable)
    End Function

    ''' <summary>
    ''' An empty stock code followed by Enter opens the picker. It lists only the two
    ''' batch-traceable products, in code order, and choosing one fills the code and lists that
    ''' product's lots.
    ''' </summary>
    <Fact>
    Public Sub PickerOffersBatchProductsAndListsTheChosenProductsLots()
        WithDialog(Of frmDropDown)(Sub(d)
                                       ' The CurrencyManager for the grid's source and member
                                       ' gives the rows in the order shown. Setting its Position
                                       ' moves the selection that OK then takes.
                                       Dim cm As CurrencyManager = d.BindingContext(d.gridDropDown.DataSource, d.gridDropDown.DataMember)
                                       Dim codes = CType(cm.List, DataView).Cast(Of DataRowView)().Select(Function(r) CStr(r("Stock_Code"))).ToList()
                                       Assert.Equal({"CABLE-2.5", "SEALANT-CLR"}, codes)
                                       cm.Position = codes.IndexOf("SEALANT-CLR")
                                       d.btnOK.PerformClick()
                                   End Sub, Sub() EnterStockCode(""))

        Assert.Equal("SEALANT-CLR", ffrmLots.txtLotsStockCode.Text)
        Assert.Equal({"LOT-S0901"}, Lots())
        Assert.Equal(48.0, CDbl(Lot("LOT-S0901")("Qty_In_Stock")))
        Assert.True(ffrmLots.gridLots.Columns("colAttribute1").Visible)
    End Sub

    <Fact>
    Public Sub EnteringALotShowsItsMovements()
        ' The code is typed in lower case, yet both CABLE-2.5 lots are listed, so the lookup does
        ' not depend on case.
        EnterStockCode("cable-2.5")
        Assert.Equal({"LOT-C2401", "LOT-C2402"}, Lots())

        SelectLot("LOT-C2402")

        ' LOT-C2402 has exactly one movement: PO-0104 from VOLT01 with 5 in, which matches its 5
        ' in stock.
        Assert.Equal("Movements of Lot LOT-C2402", ffrmLots.lblActivityLotNo.Text)
        Dim m As DataRow = Movements().Rows.Cast(Of DataRow)().Single()
        Assert.Equal("PO-0104", m("Reference"))
        Assert.Equal("VOLT01", m("Account_Ref"))
        Assert.Equal(5.0, CDbl(m("Qty_In")))
    End Sub

    <Fact>
    Public Sub NewLotWithOpeningBalanceShowsInTheListAndItsMovements()
        EnterStockCode("CABLE-2.5")

        ' The dialog stays open after each OK, so one session adds two lots. " lot-c2501 " is
        ' stored as LOT-C2501, trimmed and upper-cased. The second OK does not set txtOBal again,
        ' and LOT-C2502 is later left out of the in-stock list, so it received no balance.
        WithDialog(Of frmNewLot)(Sub(d)
                                     d.txtLotNo.Text = " lot-c2501 "
                                     d.txtOBal.Value = 12
                                     d.txtCostPrice.Value = 47.5
                                     d.btnOK.PerformClick()
                                     d.txtLotNo.Text = "LOT-C2502"
                                     d.btnOK.PerformClick()
                                     d.btnClose.PerformClick()
                                 End Sub, Sub() Menu("&New Lot"))

        Assert.Equal({"LOT-C2401", "LOT-C2402", "LOT-C2501", "LOT-C2502"}, Lots())
        Assert.Equal(12.0, CDbl(Lot("LOT-C2501")("Qty_In_Stock")))
        ' The cost typed as 47.5 is read back as a Decimal from Last_Cost_Price.
        Assert.Equal(47.5D, CDec(Lot("LOT-C2501")("Last_Cost_Price")))
        SelectLot("LOT-C2501")
        Dim m As DataRow = Movements().Rows.Cast(Of DataRow)().Single()
        ' The opening balance is booked as one movement with reference O/BAL and Qty_In 12.
        Assert.Equal("O/BAL", m("Reference"))
        Assert.Equal(12.0, CDbl(m("Qty_In")))

        ' The new lot without a balance is left out when only lots in stock are listed.
        ffrmLots.optInStockOnly.Checked = True
        Assert.Equal({"LOT-C2401", "LOT-C2402", "LOT-C2501"}, Lots())
    End Sub

    <Fact>
    Public Sub EditedAttributesShowInTheList()
        EnterStockCode("CABLE-2.5")
        SelectLot("LOT-C2402")

        WithDialog(Of frmEditAttributes)(Sub(d)
                                             d.txtAttribute_1.Text = "SB-77"
                                             d.txtAttribute_4.Value = #3/31/2027#
                                             d.btnOK.PerformClick()
                                         End Sub, Sub() Menu("Edit &Attributes"))

        ' Rows(1) relies on the list order LOT-C2401, LOT-C2402, which is confirmed by the next
        ' assertion.
        Dim row As DataGridViewRow = ffrmLots.gridLots.Rows(1)
        Assert.Equal("LOT-C2402", row.Cells("colLotNo").Value)
        Assert.Equal("SB-77", row.Cells("colAttribute1").Value)
        ' Attribute_4 is checked in dtLots rather than in the grid.
        Assert.Equal(#3/31/2027#, CDate(Lot("LOT-C2402")("Attribute_4")))
    End Sub

    <Fact>
    Public Sub RenamedLotShowsInTheListWithItsMovements()
        EnterStockCode("CABLE-2.5")
        SelectLot("LOT-C2401")

        WithDialog(Of frmEditSerial)(Sub(d)
                                         ' The serial-number editor is reused here, opened in its
                                         ' "LOTNO" mode.
                                         Assert.Equal("LOTNO", d.mode)
                                         d.txtSN.Text = "LOT-C2401A"
                                         d.btnOK.PerformClick()
                                     End Sub, Sub() Menu("&Edit Lot No"))

        Assert.Equal({"LOT-C2401A", "LOT-C2402"}, Lots())
        SelectLot("LOT-C2401A")
        ' The renamed lot keeps its history: its first movement is still PO-0104.
        Assert.Equal("PO-0104", Movements().Rows(0)("Reference"))
    End Sub

    <Fact>
    Public Sub DuplicateLotNumberIsNeitherAddedNorRenamedOnto()
        EnterStockCode("CABLE-2.5")

        ' The same new number twice in one dialog: the second adds no lot and books no balance.
        WithDialog(Of frmNewLot)(Sub(d)
                                     d.txtLotNo.Text = "LOT-C2503"
                                     d.txtOBal.Value = 4
                                     d.btnOK.PerformClick()
                                     d.txtLotNo.Text = "LOT-C2503"
                                     d.txtOBal.Value = 6
                                     d.btnOK.PerformClick()
                                     d.btnClose.PerformClick()
                                 End Sub, Sub() Menu("&New Lot"))
        ' The stored quantity is 4, not 6 or 10, so the repeated number booked nothing further.
        Assert.Equal(4.0, CDbl(Lot("LOT-C2503")("Qty_In_Stock")))

        ' Renaming a lot onto another lot's number changes neither.
        SelectLot("LOT-C2401")
        ' Renaming LOT-C2401 onto LOT-C2402 is refused. Both keep their names and their quantities
        ' of 10 and 5.
        WithDialog(Of frmEditSerial)(Sub(d)
                                         d.txtSN.Text = "LOT-C2402"
                                         d.btnOK.PerformClick()
                                     End Sub, Sub() Menu("&Edit Lot No"))
        Assert.Equal({"LOT-C2401", "LOT-C2402", "LOT-C2503"}, Lots())
        Assert.Equal(10.0, CDbl(Lot("LOT-C2401")("Qty_In_Stock")))
        Assert.Equal(5.0, CDbl(Lot("LOT-C2402")("Qty_In_Stock")))
    End Sub

    <Fact>
    Public Sub EmptyLotNumberIsNotWritten()
        EnterStockCode("CABLE-2.5")

        WithDialog(Of frmNewLot)(Sub(d)
                                     d.txtLotNo.Text = "   "
                                     d.txtOBal.Value = 3
                                     d.btnOK.PerformClick()
                                     ' An all-blank lot number does not close the dialog. Close is
                                     ' then used, and no third lot appears.
                                     Assert.True(d.Visible)
                                     d.btnClose.PerformClick()
                                 End Sub, Sub() Menu("&New Lot"))

        Assert.Equal({"LOT-C2401", "LOT-C2402"}, Lots())
    End Sub

    <Fact>
    Public Sub ProductThatIsNotBatchTraceableOpensThePickerInstead()
        ' BOLT-M8 is not offered by the picker. Cancelling leaves no current stock code and an
        ' empty lot list.
        WithDialog(Of frmDropDown)(Sub(d)
                                       Dim cm As CurrencyManager = d.BindingContext(d.gridDropDown.DataSource, d.gridDropDown.DataMember)
                                       Assert.DoesNotContain(CType(cm.List, DataView).Cast(Of DataRowView)(), Function(r) CStr(r("Stock_Code")) = "BOLT-M8")
                                       d.btnCancel.PerformClick()
                                   End Sub, Sub() EnterStockCode("BOLT-M8"))

        Assert.Equal("", CurrentLots_Stock_Code)
        Assert.Empty(Lots())
    End Sub

End Class
