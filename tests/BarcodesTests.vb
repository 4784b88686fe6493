Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The Barcodes screen's jobs on the demo data, through ClassBarcodes and the screen's
''' dialogs as the program joins them. Dialogs that the code opens modally are driven from a timer
''' as a user would drive them; message boxes are closed by it and their texts kept.
''' </summary>
Public Class BarcodesTests
    Implements IDisposable

    ''' <summary>
    ''' Queue of (dialog type, action) pairs in the order the test expects the dialogs. Driver_Tick
    ''' only ever looks at the first entry, so a step for a later dialog waits until the earlier
    ''' ones have run. Checked asserts the queue is empty after each press.
    ''' </summary>
    Private ReadOnly Steps As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    ''' <summary>
    ''' The text of each message box Driver_Tick closed, in the order they appeared. Tests compare
    ''' the whole list, so an unexpected box fails them.
    ''' </summary>
    Private ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' Exceptions thrown inside a step. The step runs from a posted callback, so its exception
    ''' cannot reach the test directly; Checked rethrows the first one instead.
    ''' </summary>
    Private ReadOnly Failures As New List(Of Exception)
    ''' <summary>
    ''' Because it is declared WithEvents, Handles Driver.Tick binds the handler. It only ticks
    ''' while this thread pumps messages, such as inside a dialog's ShowDialog loop or in WaitFor.
    ''' </summary>
    Private WithEvents Driver As New Timer With {.Interval = 50}

    Public Sub New()
        ' Installs a Windows Forms context on the test thread, so BackgroundWorker completions and
        ' posted calls come back to this thread and run when it pumps messages.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        ' Reloads the database from its scripts, so each test starts from the same demo data. The
        ' constructor runs once per test.
        Db.Fresh()
        ' A folder unique to this process. The empty BOX.RPT written below makes exactly one label
        ' template, which Box relies on through Single.
        DATAPATH = Path.Combine(Path.GetTempPath(), "barcodes" & Process.GetCurrentProcess.Id)
        SHAREDPATH = DATAPATH
        Directory.CreateDirectory(DATAPATH & "/Labels")
        File.WriteAllText(DATAPATH & "/Labels/BOX.RPT", "")
        ' Removing saved preferences makes the classSettings below start from SettingDefaults
        ' rather than from widths and visibility an earlier test stored; the 441 width checks
        ' depend on this.
        File.Delete(DATAPATH & "/user preferences.xml")
        Settings = New classSettings(SettingDefaults.Values)
        QTYDECIMALPLACES = 2
        ' Read back from the Settings row that Db.Fresh just pointed at the run's server, so
        ' frmMain's TCP client connects there.
        SERVERIPADDRESS = Scalar("SELECT TCPServer FROM Settings")
        SERVERIPPORT = Scalar("SELECT TCPPort FROM Settings")
        ffrmMain = New frmMain
        ' Reading Handle creates the window without showing it; BeginInvoke and the worker's
        ' completion need a created handle.
        Dim handle As IntPtr = ffrmMain.Handle
        ' These module-level form variables outlive each test instance, so they are reset before
        ' the screen is opened again.
        ffrmBarcodes = Nothing
        ffrmLocations = Nothing
        ffrmSerials = Nothing
        ' Started before ChangeForm, because opening the screen may show dialogs that must be
        ' closed for it to return.
        Driver.Start()
        ffrmMain.ChangeForm("Barcodes")
        ' Waits for the background products load to finish and fill the grid. The tests then
        ' assume 8 products with the first one current.
        WaitFor(Function() Not ffrmMain.BackgroundWorker1.IsBusy AndAlso ffrmBarcodes.gridProducts.RowCount > 0)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Waits until the worker is idle and no XML message is pending (an empty SendXMLMsgType),
        ' so nothing completes against forms that are about to be disposed.
        WaitFor(Function() Not ffrmMain.BackgroundWorker1.IsBusy AndAlso SendXMLMsgType = "")
        Driver.Stop()
        ffrmMain.classTCPclient.Disconnect()
        ffrmMain.Dispose()
    End Sub

    ''' <summary>Queues what to do in the next open form of type T, once it is shown.</summary>
    Private Sub InDialog(Of T As Form)(ByVal act As Action(Of T))
        ' Wraps the typed action as an Action(Of Form) that casts back to T. Driver_Tick matches
        ' the key with Is on the exact type, so a form derived from T does not take the step.
        Steps.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) act(DirectCast(f, T))))
    End Sub

    ''' <summary>
    ''' Closes message boxes, keeping their text, and starts the next step in its dialog. A step
    ''' runs after the tick (Mono's timer does not tick again inside its own handler), and one that
    ''' fails closes its dialog so the code under test goes on.
    ''' </summary>
    Private Sub Driver_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Driver.Tick
        ' ToList takes a snapshot, because Close removes forms from OpenForms while the loop runs.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            ' Under Mono a dialog's finalizer lays out its owner, which by then may be gone.
            GC.SuppressFinalize(f)
            ' The message box's form is matched by type name, and its text is read from a private
            ' field through reflection.
            If f.GetType.Name = "MessageBoxForm" Then
                Messages.Add(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                f.Close()
            ElseIf f.Visible AndAlso Steps.Count > 0 AndAlso Steps(0).Key Is f.GetType Then
                Dim act As Action(Of Form) = Steps(0).Value
                ' The step is removed before it is posted, so the next tick cannot start it a
                ' second time while the posted call is still pending.
                Steps.RemoveAt(0)
                ' BeginInvoke queues the step to run inside the dialog's own modal loop once this
                ' handler returns; the step itself can then open further dialogs.
                f.BeginInvoke(Sub()
                                  Try
                                      act(f)
                                  Catch ex As Exception
                                      Failures.Add(ex)
                                      ' Closing the dialog ends its ShowDialog, so the Press that
                                      ' opened it returns and Checked can report the failure.
                                      f.Close()
                                  End Try
                              End Sub)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A click on a control of the screen (its MDI parent is never shown here, so PerformClick
    ''' would not click), then every queued step must have run and passed.
    ''' </summary>
    Private Sub Press(ByVal c As Control)
        ' Invoking the protected OnClick raises Click synchronously. Any modal dialogs it opens
        ' are driven by the timer before this call returns.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        Checked()
    End Sub

    Private Sub Checked()
        ' Only the first failure is rethrown, wrapped as the inner exception.
        If Failures.Count > 0 Then Throw New Exception("in a dialog", Failures(0))
        ' A step still queued here means a dialog the test expected was never opened.
        Assert.Empty(Steps)
    End Sub

    Private Shared Function RowOf(ByVal dv As DataView, ByVal stockCode As String) As Integer
        ' Returns the row's index in the view's current order, or -1 if no row matches. The = on
        ' an Object compares late-bound.
        Return dv.Cast(Of DataRowView).ToList.FindIndex(Function(r) r("Stock_Code") = stockCode)
    End Function

    Private Shared Function Scalar(ByVal sql As String) As Object
        Dim dt As DataTable = New ClassSQL().GetSQLTable_DataTable(sql, CommandType.Text)
        ' Returning Nothing for no rows lets tests assert that a row was deleted with Assert.Null.
        If dt.Rows.Count = 0 Then Return Nothing
        Return dt.Rows(0)(0)
    End Function

    ''' <summary>The template BOX.RPT as the program's label lists name it.</summary>
    Private Shared Function Box() As String
        ' Single throws unless the program lists exactly one template; the constructor's BOX.RPT
        ' provides it.
        Return New ClassSupport().GetAllBartenderFiles(False, False).Single
    End Function

    Private Sub SelectProduct(ByVal stockCode As String)
        ffrmBarcodes.txtProductSearch.Text = stockCode
        Press(ffrmBarcodes.btnSearchProducts)
    End Sub

    <Fact>
    Public Sub ProductsLoadAndRefreshWithTheSelectedProductsBarcodes()
        ' A non-zero Ink for each of the 8 rows shows each stock code is actually painted, not
        ' only bound.
        Assert.Equal(8, ffrmBarcodes.gridProducts.RowCount)
        Assert.DoesNotContain(0, Enumerable.Range(0, 8).Select(Function(i) Ink(ffrmBarcodes.gridProducts, "colStockCode", i)))
        Assert.Equal("BOLT-M8", CurrentStock_Code)

        Dim objSQL As New ClassSQL
        ' Written straight to the database behind the screen's back, so only Refresh's background
        ' reload can bring it into dtProducts.
        objSQL.WriteBarcodes(SQLAction.Insert, "B1", "CABLE-2.5", 1, "Y", "DRUM", "U")
        Press(ffrmBarcodes.btnRefresh)
        ' BarcodesExist counts a product's barcodes; the wait ends when CABLE-2.5's reloaded row
        ' shows its one barcode.
        WaitFor(Function() Not ffrmMain.BackgroundWorker1.IsBusy AndAlso dtProducts.Select("Stock_Code = 'CABLE-2.5'")(0)("BarcodesExist") = 1)

        ' Moving the current cell makes CABLE-2.5 the current product, which loads its barcodes
        ' into dtBarcodes and their unit DRUM into the colUoS choices.
        ffrmBarcodes.gridProducts.CurrentCell = ffrmBarcodes.gridProducts.Item(0, RowOf(dvProducts, "CABLE-2.5"))
        Assert.Equal("CABLE-2.5", CurrentStock_Code)
        Assert.Equal("B1", dtBarcodes.Rows(0)("Barcode"))
        Assert.True(DirectCast(ffrmBarcodes.gridBarcodes.Columns("colUoS"), DataGridViewComboBoxColumn).Items.Contains("DRUM"))
    End Sub

    <Fact>
    Public Sub SearchFindsProductsByTextAndByScannedBarcode()
        ' The lower-case text still narrows the view to the single product SEALANT-CLR.
        SelectProduct("sealant")
        Assert.Equal(1, dvProducts.Count)
        Assert.Equal("SEALANT-CLR", CurrentStock_Code)

        Dim cBarcodes As New ClassBarcodes
        ' A scanned barcode puts the owning product's stock code in the search box and makes that
        ' product current.
        cBarcodes.SearchBarcode("5012345000059")
        Assert.Equal("DRILL-18V", ffrmBarcodes.txtProductSearch.Text)
        Assert.Equal("DRILL-18V", CurrentStock_Code)

        ' A barcode no product holds leaves the search box as it was.
        cBarcodes.SearchBarcode("0000000000000")
        Assert.Equal("DRILL-18V", ffrmBarcodes.txtProductSearch.Text)
    End Sub

    <Fact>
    Public Sub AddBarcodeWithCheckDigitFixedFlagAndUnitOfStorage()
        ' X1 gives BOLT-M8 an existing barcode with unit BOX; the dialog is expected to preselect
        ' BOX, as asserted inside the step.
        Call New ClassSQL().WriteBarcodes(SQLAction.Insert, "X1", "BOLT-M8", 1, "Y", "BOX", "U")
        SelectProduct("BOLT-M8")
        InDialog(Of frmAddBarcode)(Sub(f)
                                       Assert.Equal("BOX", f.ComboUnitOfStorage.Text)
                                       ' Twelve digits; the check-digit button appends the EAN-13
                                       ' digit. Weights 1,3,1,3… give 5+0+1+6+3+12+5+0+0+0+1+9 =
                                       ' 42, and (10 − 2) mod 10 = 8, hence 5012345000138.
                                       f.txtNewBarcode.Text = "501234500013"
                                       f.btnAddCheckDigit.PerformClick()
                                       f.txtNewQty_Default.Text = "10"
                                       ' Index 1 of ComboFixed is stored as Qty_Set "N", as
                                       ' asserted below.
                                       f.ComboFixed.SelectedIndex = 1
                                       f.btnOK.PerformClick()
                                   End Sub)
        Press(ffrmBarcodes.btnBarcodeAdd)

        Dim row As DataRow = dtBarcodes.Select("Barcode = '5012345000138'")(0)
        Assert.Equal("N", row("Qty_Set"))
        Assert.Equal(10.0, row("Qty_Default"))
        Assert.Equal("BOX", row("Unit_Of_Storage"))
        Assert.Equal("BOLT-M8", Scalar("SELECT Stock_Code FROM Barcodes WHERE Barcode = '5012345000138'"))
    End Sub

    <Fact>
    Public Sub AddBarcodeRefusesAnEmptyOrAssignedBarcode()
        ' X1 belongs to TOOLKIT, so offering it for BOLT-M8 must be refused as a duplicate.
        Call New ClassSQL().WriteBarcodes(SQLAction.Insert, "X1", "TOOLKIT", 1, "Y", "", "U")
        SelectProduct("BOLT-M8")
        InDialog(Of frmAddBarcode)(Sub(f)
                                       ' The first OK has an empty barcode, the second one X1.
                                       ' Each OK shows a message box and leaves the dialog open,
                                       ' which the Visible assert confirms.
                                       f.btnOK.PerformClick()
                                       f.txtNewBarcode.Text = "X1"
                                       f.btnOK.PerformClick()
                                       Assert.True(f.Visible)
                                       f.btnCancel.PerformClick()
                                   End Sub)
        Press(ffrmBarcodes.btnBarcodeAdd)

        ' The two message texts, in the order the two OKs raised them.
        Assert.Equal({"Error. Barcode missing!", "Duplication. This Barcode is already assigned to the product TOOLKIT"}, Messages)
        Assert.Equal(0, dtBarcodes.Rows.Count)
        Assert.Equal("TOOLKIT", Scalar("SELECT Stock_Code FROM Barcodes WHERE Barcode = 'X1'"))
    End Sub

    <Fact>
    Public Sub CheckDigitButtonReplacesABadCheckDigit()
        Dim cBarcodes As New ClassBarcodes
        ' A wrong thirteenth digit is replaced by the computed one, 8. For EAN-8, 1234567 weighted
        ' 3,1,3… sums to 3+2+9+4+15+6+21 = 60, so the check digit is 0.
        Assert.Equal("5012345000138", cBarcodes.AddEAN13CheckDigit("5012345000131"))
        Assert.Equal("12345670", cBarcodes.AddEAN8CheckDigit("12345679"))
        ' Input containing a non-digit comes back unchanged.
        Assert.Equal("50123X500013", cBarcodes.AddEAN13CheckDigit("50123X500013"))
    End Sub

    <Fact>
    Public Sub EditedBarcodesAreSavedAndUserBarcodesDeleted()
        Dim objSQL As New ClassSQL
        objSQL.WriteBarcodes(SQLAction.Insert, "E1", "BOLT-M8", 1, "Y", "", "U")
        objSQL.WriteBarcodes(SQLAction.Insert, "E2", "BOLT-M8", 1, "Y", "", "U")
        SelectProduct("BOLT-M8")

        ' Edits the loaded row in memory and sets FlagChanged to "Y". Selecting the product again
        ' below writes the flagged row to the database before reloading.
        Dim row As DataRow = dtBarcodes.Select("Barcode = 'E1'")(0)
        row("Qty_Default") = 12
        row("Qty_Set") = "N"
        row("Unit_Of_Storage") = "CASE"
        row("FlagChanged") = "Y"
        SelectProduct("BOLT-M8")
        Assert.Equal("N", Scalar("SELECT Qty_Set FROM Barcodes WHERE Barcode = 'E1'"))
        Assert.Equal(12.0, Scalar("SELECT Qty_Default FROM Barcodes WHERE Barcode = 'E1'"))
        Assert.Equal("CASE", Scalar("SELECT Unit_Of_Storage FROM Barcodes WHERE Barcode = 'E1'"))

        ' With the second row current, item 1 of the barcodes menu deletes it. Both rows were
        ' written with "U" as the last field.
        ffrmBarcodes.gridBarcodes.CurrentCell = ffrmBarcodes.gridBarcodes.Item(0, 1)
        ffrmBarcodes.gridBarcodes.ContextMenuStrip.Items(1).PerformClick()
        Checked()
        Assert.Equal(1, dtBarcodes.Rows.Count)
        Assert.Null(Scalar("SELECT Barcode FROM Barcodes WHERE Barcode = 'E2'"))
    End Sub

    <Fact>
    Public Sub PrintLabelsQueueTheRequestAndKeepTheBarcodesTemplate()
        Call New ClassSQL().WriteBarcodes(SQLAction.Insert, "P1", "BOLT-M8", 1, "Y", "", "U")
        SelectProduct("BOLT-M8")
        InDialog(Of frmPrintLabel)(Sub(f)
                                       Assert.True(f.optBarcodeLabel.Checked)
                                       ' The chosen template is stored as the barcode's
                                       ' Barcode_Label once the label is printed.
                                       f.ComboFormatFileName.SelectedItem = Box()
                                       f.txtCopies.Value = 2
                                       f.btnOK.PerformClick()
                                   End Sub)
        Press(ffrmBarcodes.btnPrintLabel)
        ' Printing adds a PrintQueue row and sends an XML message; the wait covers both the row
        ' and the send.
        WaitFor(Function() Scalar("SELECT COUNT(*) FROM PrintQueue") = 1 AndAlso SendXMLMsgType = "")
        Assert.Equal(Box(), Scalar("SELECT Barcode_Label FROM Barcodes WHERE Barcode = 'P1'"))
        ' Copies, stock code and barcode are held in one Value string.
        Assert.Equal("copies=2; stock_code=BOLT-M8; barcode=P1", Scalar("SELECT Value FROM PrintQueue"))

        InDialog(Of frmPrintLabel)(Sub(f)
                                       Assert.True(f.optShelfLabel.Checked)
                                       f.ComboFormatFileName.SelectedItem = Box()
                                       f.btnOK.PerformClick()
                                   End Sub)
        ' Item 1 of the products menu is Print Shelf Label, which opens the same dialog with the
        ' shelf option set.
        ffrmBarcodes.gridProducts.ContextMenuStrip.Items(1).PerformClick()
        Checked()
        WaitFor(Function() SendXMLMsgType = "")
        ' The shelf request's Filename is the chosen template too.
        Assert.Equal(Box(), New ClassSQL().Fetch(SQLFetchTable.PrintQueue).Rows(0)("Filename"))
        ' The shelf request is queue row 2 and carries no barcode; its copy count is 1 because
        ' txtCopies was left unchanged.
        Assert.Equal("copies=1; stock_code=BOLT-M8", Scalar("SELECT Value FROM PrintQueue WHERE ID = 2"))
    End Sub

    <Fact>
    Public Sub ProductPropertiesAndPurchasePacksAreSavedAndKept()
        SelectProduct("SEALANT-CLR")
        ' btnPackAdd opens frmDropDown modally inside this step. The timer keeps ticking in that
        ' loop and runs the next queued step, so the pack row exists when the assert after
        ' PerformClick runs.
        InDialog(Of frmProductAdmin)(Sub(f)
                                         f.ComboShelf_Label.SelectedItem = Box()
                                         f.optSerialsEnabled.Checked = True
                                         f.ComboSerial_ScanMode.SelectedItem = "IN ONLY"
                                         f.btnPackAdd.PerformClick()
                                         Assert.Equal("SCREW-4X40", f.gridPacks.Rows(0).Cells(0).Value)
                                         f.btnOK.PerformClick()
                                     End Sub)
        InDialog(Of frmDropDown)(Sub(f)
                                     ' Picks SCREW-4X40 by finding its row in the drop-down's data
                                     ' source.
                                     f.gridDropDown.CurrentCell = f.gridDropDown.Item(0, RowOf(f.gridDropDown.DataSource, "SCREW-4X40"))
                                     f.btnOK.PerformClick()
                                 End Sub)
        Press(ffrmBarcodes.btnProperties)

        Assert.Equal(Box(), Scalar("SELECT Shelf_Label FROM Products WHERE Stock_Code = 'SEALANT-CLR'"))
        Assert.Equal("IN ONLY", Scalar("SELECT Serial_ScanMode FROM Products WHERE Stock_Code = 'SEALANT-CLR'"))
        ' Only the product that now has a purchase pack is marked "Yes" as an outer pack; others
        ' stay empty.
        Assert.Equal("Yes", dtProducts.Select("Stock_Code = 'SEALANT-CLR'")(0)("OuterPack"))
        Assert.Equal("", dtProducts.Select("Stock_Code = 'BOLT-M8'")(0)("OuterPack"))

        ' Reopening the dialog shows the saved template and one pack. Saving again must neither
        ' duplicate the pack nor drop the scan mode.
        InDialog(Of frmProductAdmin)(Sub(f)
                                         Assert.Equal(Box(), f.ComboShelf_Label.Text)
                                         Assert.Equal(1, f.gridPacks.RowCount)
                                         f.btnOK.PerformClick()
                                     End Sub)
        Press(ffrmBarcodes.btnProperties)
        Assert.Equal("SCREW-4X40", Scalar("SELECT Inner_Stock_Code FROM PACKS WHERE Outer_Stock_Code = 'SEALANT-CLR'"))
        Assert.Equal("IN ONLY", Scalar("SELECT Serial_ScanMode FROM Products WHERE Stock_Code = 'SEALANT-CLR'"))
    End Sub

    <Fact>
    Public Sub RetrieveFromSageReloadsTheProducts()
        ' The barcode's last field is "S" here. Retrieving products reloads the counts, so
        ' TOOLKIT's count becomes 1.
        Call New ClassSQL().WriteBarcodes(SQLAction.Insert, "R1", "TOOLKIT", 1, "Y", "", "S")
        ' Starting the retrieval closes frmGetProducts, and ffrmGetProducts is then Nothing.
        InDialog(Of frmGetProducts)(Sub(f) f.btnStartStop.PerformClick())
        Press(ffrmBarcodes.btnBarcodesRetreive)
        Assert.Null(ffrmGetProducts)
        WaitFor(Function() Not ffrmMain.BackgroundWorker1.IsBusy AndAlso dtProducts.Select("Stock_Code = 'TOOLKIT'")(0)("BarcodesExist") = 1)
    End Sub

    <Fact>
    Public Sub ImportFileAddsItsBarcodesButNotOneAnotherProductHolds()
        ' I3 is already held by TOOLKIT, so the file's I3 line for BOLT-M8 must not move it.
        Call New ClassSQL().WriteBarcodes(SQLAction.Insert, "I3", "TOOLKIT", 1, "Y", "", "U")
        Dim csv As String = DATAPATH & "/import.csv"
        ' Two lines are fully quoted with quantity, fixed flag and unit, one gives only barcode
        ' and a lower-case stock code, and I3 clashes. I2 still lands on BOLT-M8, as asserted
        ' below.
        File.WriteAllLines(csv, {"""I1"",""BOLT-M8"",6,""N"",""BOX""", "I2,bolt-m8", "I3,BOLT-M8", """I4"",""BOLT-M8"",2,""Y"",""EACH"""})
        InDialog(Of frmImport)(Sub(f)
                                   f.txtFilename.Text = csv
                                   f.btnImport.PerformClick()
                                   f.btnClose.PerformClick()
                               End Sub)
        Press(ffrmBarcodes.btnImport)

        ' Of four lines read, three are imported; the other counters stay at 0.
        Assert.Equal("Number of records read: 4" & vbNewLine & "Number of records imported: 3" & vbNewLine _
            & "Number of duplicate barcodes rejected: 0" & vbNewLine & "Number of non-duplicate records failed to import: 0", Messages.Single)
        ' BOLT-M8 ends with three barcodes: I1, I2 and I4.
        WaitFor(Function() Not ffrmMain.BackgroundWorker1.IsBusy AndAlso dtProducts.Select("Stock_Code = 'BOLT-M8'")(0)("BarcodesExist") = 3)
        Assert.Equal(6.0, Scalar("SELECT Qty_Default FROM Barcodes WHERE Barcode = 'I1' AND Qty_Set = 'N' AND Unit_Of_Storage = 'BOX'"))
        Assert.Equal("BOLT-M8", Scalar("SELECT Stock_Code FROM Barcodes WHERE Barcode = 'I2'"))
        Assert.Equal("Y", Scalar("SELECT Qty_Set FROM Barcodes WHERE Barcode = 'I4'"))
        Assert.Equal(3, dtBarcodes.Rows.Count)
    End Sub

    <Fact>
    Public Sub ProductsMenuJumpsToTheProductsBinsAndSerialNumbers()
        SelectProduct("DRILL-18V")
        Dim menu As ContextMenuStrip = ffrmBarcodes.gridProducts.ContextMenuStrip
        ' The menu's fixed order; items 1, 2 and 3 are used by index in these tests.
        Assert.Equal({"&Edit Properties", "&Print Shelf Label", "&Locations", "&Serial Numbers", "&Refresh"}, menu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))

        ' Each item opens its screen on the current product, which sets that screen's current
        ' stock code.
        menu.Items(2).PerformClick()
        Checked()
        Assert.Equal("DRILL-18V", CurrentLocations_Stock_Code)
        menu.Items(3).PerformClick()
        Checked()
        Assert.Equal("DRILL-18V", CurrentSerials_Stock_Code)
    End Sub

    <Fact>
    Public Sub ProductsGridColumnsFollowTheUsersChoice()
        Dim grid As DataGridView = ffrmBarcodes.gridProducts
        Assert.True(grid.Columns("colDesc").Visible)
        ' 441 is the default width, because the constructor removed saved preferences.
        Assert.Equal(441, grid.Columns("colDesc").Width)
        Assert.False(grid.Columns("colBarcodeLabel").Visible)

        ' A right-click on a header (row -1) opens the header menu instead of the grid's own menu.
        RightClick(grid, "colUnit", -1)
        Assert.True(ffrmBarcodes.gridProductsHeadersContextMenu.Visible)
        Assert.False(grid.ContextMenuStrip.Visible)
        Dim menu As ToolStripItemCollection = ffrmBarcodes.gridProductsHeadersContextMenu.Items
        ' Each header menu item is named after its column and toggles that column. A hidden column
        ' is stored in the settings as width 0.
        DirectCast(menu("colDesc"), ToolStripMenuItem).PerformClick()
        Assert.False(grid.Columns("colDesc").Visible)
        Assert.Equal(0, Settings.GetInt("GridProducts_Product_Description"))
        DirectCast(menu("colBarcodeLabel"), ToolStripMenuItem).PerformClick()
        Assert.True(grid.Columns("colBarcodeLabel").Visible)

        ' A width change is saved at once; a new classSettings reads it back from the preferences
        ' file.
        grid.Columns("colBarcodeLabel").Width = 150
        Assert.Equal(150, New classSettings(SettingDefaults.Values).GetInt("GridProducts_Barcode_Label"))

        Dim count As Integer = menu.Count
        ' The last item restores the defaults without adding menu items, and colDesc returns to
        ' 441.
        menu.OfType(Of ToolStripMenuItem).Last().PerformClick()
        Assert.Equal(count, menu.Count)
        Assert.Equal(441, grid.Columns("colDesc").Width)
    End Sub

End Class
