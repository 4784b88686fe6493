Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The Serials screen on a fresh database, driven through frmSerials, ClassSerials
''' and their dialogs; the ERP is the SDK stand-in on the same database.
''' </summary>
Public Class SerialsTests

    Public Sub New()
        Db.Fresh()
        ' Exposes CONNECTIONSTRING_SAGE200 to code that reads SAGE200_SQL from the environment.
        Environment.SetEnvironmentVariable("SAGE200_SQL", CONNECTIONSTRING_SAGE200)
        SAGECOMPANY = New ClassSQL().GetSQLString("CompanyName")
        SageUser2 = "TC2"
        SERVERIPADDRESS = "127.0.0.1"
        ' If() falls back to "8558" only when the variable is unset (Nothing). A variable that is
        ' set but empty would make CInt throw.
        SERVERIPPORT = CInt(If(Environment.GetEnvironmentVariable("TESTS_CORE_PORT"), "8558"))
        ' Settings is rebuilt from SettingDefaults.Values before any form is created. The test
        ' that hides colNotes checks the value written here through GetInt("GridSerials_Notes").
        Settings = New classSettings(SettingDefaults.Values)
        ffrmMain = New frmMain
        ' Reading Handle creates frmMain's window handle without showing the form.
        Dim handle = ffrmMain.Handle
        dtProducts = New ClassSQL().Fetch(SQLFetchTable.Products)
        ' ffrmSerials is cleared before ChangeForm("Serials"). The helpers below reach the screen
        ' only through ffrmSerials after that call.
        ffrmSerials = Nothing
        ffrmMain.ChangeForm("Serials")
    End Sub

    <Fact>
    Public Sub SerialProductListsItsSerialsWithTotalsAndSearch()
        ShowSerials("DRILL-18V")
        ' DRILL-18V has 6 serials, but both totals read 5. DR18-0006 is out on SO-1002, and the
        ' return-to-stock test later shows its In_Stock changing to 1.
        Assert.Equal(6, ffrmSerials.gridSerials.Rows.Count)
        Assert.Equal("IN + OUT", ffrmSerials.labSerial_Mode.Text)
        Assert.Equal("Box damaged", Cell("DR18-0003", "colNotes"))
        Assert.Equal("SO-1002", Cell("DR18-0006", "colSOP"))
        Assert.Equal("Sparks Contractors", Cell("DR18-0006", "colSOPAccountName"))
        Assert.Equal("5", ffrmSerials.labSerialsTotalQtySage.Text)
        Assert.Equal("5", ffrmSerials.labSerialsTotalQtyStock.Text)

        ffrmSerials.txtSearchSerialNumber.Text = "0004"
        Handler(ffrmSerials, "btnSearchSerialNumber_Click", EventArgs.Empty)
        ' The selected cells' row indexes are compared with Row's DefaultView index, which works
        ' because the grid is bound to dtSerials.
        Assert.Contains(Row("DR18-0004"), ffrmSerials.gridSerials.SelectedCells.Cast(Of DataGridViewCell).Select(Function(c) c.RowIndex))
    End Sub

    <Fact>
    Public Sub AddedSerialsTypedOrScannedAreBookedWithTheirReference()
        ShowSerials("DRILL-18V")
        ' OnDialog arms its timer before the handler that opens the dialog is invoked, so the
        ' order of these two calls matters.
        OnDialog(Of frmAddSerial)(Sub(f)
                                      f.txtQty.Value = 2
                                      f.txtRef.Text = "PO-9"
                                      f.btnOK.PerformClick()
                                  End Sub)
        Handler(ffrmSerials, "btnSerialAdd_Click", EventArgs.Empty)
        ' New serials are added with the placeholder "<<Serial>>", and Row finds the first of
        ' them.
        Dim i As Integer = Row("<<Serial>>")
        Assert.Equal("Ref In: PO-9", dtSerials.DefaultView(i)("SupplierName"))

        Dim grid As DataGridView = ffrmSerials.gridSerials
        grid.CurrentCell = grid.Item("colSN", i)
        grid.BeginEdit(True)
        grid.EditingControl.Text = "DR18-0100"
        ' Typing DR18-0100 over the placeholder and ending the edit books it, and the Sage total
        ' goes from 5 to 6. The wait on SendXMLMsgType comes before the total is read.
        Assert.True(grid.EndEdit())
        WaitFor(Function() SendXMLMsgType = "")
        Assert.Equal("6", ffrmSerials.labSerialsTotalQtySage.Text)
        ' A scan is simulated through frmMain's private SearchBarcode. DR18-0101 fills the second
        ' placeholder, and the total reaches 7.
        ffrmMain.GetType.GetMethod("SearchBarcode", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ffrmMain, {"DR18-0101"})
        WaitFor(Function() SendXMLMsgType = "")
        Assert.Equal("7", ffrmSerials.labSerialsTotalQtySage.Text)

        Handler(ffrmSerials, "btnSerialRefresh_Click", EventArgs.Empty)
        ' A refresh reloads through BackgroundWorker1 and rebinds the grid. All three conditions
        ' must hold before the 8 rows (6 existing plus 2 added) are counted.
        WaitFor(Function() Not ffrmMain.BackgroundWorker1.IsBusy AndAlso grid.DataSource Is dtSerials AndAlso SendXMLMsgType = "")
        Assert.Equal(8, grid.Rows.Count)
        Assert.Equal("1", dtSerials.DefaultView(Row("DR18-0100"))("In_Stock").ToString)
        Assert.Equal("Unspecified", Cell("DR18-0100", "colLocationID"))
        Assert.Equal("PO-9", Cell("DR18-0100", "colPOP"))
        Assert.Equal("PO-9", Cell("DR18-0101", "colPOP"))
    End Sub

    <Fact>
    Public Sub RenameAndNotesShowAfterRefresh()
        ShowSerials("DRILL-18V")
        Current("DR18-0001")
        OnDialog(Of frmEditSerial)(Sub(f)
                                       f.txtSN.Text = "DR18-0001A"
                                       f.btnOK.PerformClick()
                                   End Sub)
        ' The ClassSerials menu actions are called directly with a Nothing sender. They act on the
        ' serial made current by Current.
        Call New ClassSerials().Serials_EditSN(Nothing, EventArgs.Empty)

        Current("DR18-0002")
        OnDialog(Of frmAddNote)(Sub(f)
                                    f.txtNote.Text = "Scratched"
                                    f.btnOK.PerformClick()
                                End Sub)
        Call New ClassSerials().Serials_EditNote(Nothing, EventArgs.Empty)

        Dim i As Integer = Row("DR18-0004")
        dtSerials.DefaultView(i)("Notes") = "Demo unit"
        ' An edit in the grid is simulated by writing the note into the DataView and then invoking
        ' the CellEndEdit handler for that cell's column and row.
        Handler(ffrmSerials, "gridSerials_CellEndEdit", New DataGridViewCellEventArgs(ffrmSerials.gridSerials.Columns("colNotes").Index, i))

        ' Reloading the product proves all three changes were stored and not only shown in the
        ' grid.
        ShowSerials("DRILL-18V")
        Assert.Equal(-1, Row("DR18-0001"))
        Assert.NotEqual(-1, Row("DR18-0001A"))
        Assert.Equal("Scratched", Cell("DR18-0002", "colNotes"))
        Assert.Equal("Demo unit", Cell("DR18-0004", "colNotes"))
    End Sub

    <Fact>
    Public Sub MenuEditsChangeTheColumnsTheGridShows()
        ShowSerials("DRILL-18V")
        Current("DR18-0005")
        OnDialog(Of frmSerialCorrection)(Sub(f)
                                             f.txtRef.Text = "SO-9"
                                             f.btnOK.PerformClick()
                                         End Sub)
        Call New ClassSerials().Serials_BookOut(Nothing, EventArgs.Empty)
        ' Booking out DR18-0005 with reference SO-9 shows "Ref Out: SO-9" in the customer column.
        Assert.Equal("Ref Out: SO-9", Cell("DR18-0005", "colSOPAccountName"))

        Current("DR18-0006")
        OnDialog(Of frmSerialCorrection)(Sub(f) f.btnOK.PerformClick())
        Call New ClassSerials().Serials_ReturnInStock(Nothing, EventArgs.Empty)
        Assert.Equal("", Cell("DR18-0006", "colSOPAccountName"))
        ' Returning DR18-0006 to stock clears its customer and sets In_Stock to 1.
        Assert.Equal("1", dtSerials.DefaultView(Row("DR18-0006"))("In_Stock").ToString)

        Current("DR18-0003")
        OnDialog(Of frmSerialCorrection)(Sub(f)
                                             f.txtLocation.Text = " a2 "
                                             f.btnOK.PerformClick()
                                         End Sub)
        Call New ClassSerials().Serials_EditLocation(Nothing, EventArgs.Empty)
        ' The location " a2 " is stored trimmed and upper-cased as A2.
        Assert.Equal("A2", Cell("DR18-0003", "colLocationID"))

        ' Invokes the handler for an edit of colHold on DR18-0003. There is no assertion, so the
        ' test only requires the handler to complete without throwing.
        Handler(ffrmSerials, "gridSerials_CellEndEdit", New DataGridViewCellEventArgs(ffrmSerials.gridSerials.Columns("colHold").Index, Row("DR18-0003")))
    End Sub

    <Fact>
    Public Sub PrintSendsTheSerialListToTheRenderersSpool()
        ' A blank file stands at the path where PrintReport looks for the report under SHAREDPATH.
        SHAREDPATH = Path.Combine(Path.GetTempPath(), "serials-shared")
        Directory.CreateDirectory(SHAREDPATH & "/Reports")
        File.WriteAllText(SHAREDPATH & "/Reports/Report Serial Numbers.rpt", "")
        Dim spool As String = Path.GetTempFileName()
        ' CRYSTAL_SPOOL names the file the print is written to, which is then read back below.
        Environment.SetEnvironmentVariable("CRYSTAL_SPOOL", spool)
        CurrentSerials_Stock_Code = "DRILL-18V"
        Dim params() As SqlClient.SqlParameter = {New SqlClient.SqlParameter("@Stock_Code", CurrentSerials_Stock_Code), New SqlClient.SqlParameter("@LowerDate", "1990-01-01"),
            New SqlClient.SqlParameter("@UpperDate", "2049-12-31"), New SqlClient.SqlParameter("@Serial_Number_From", DBNull.Value), New SqlClient.SqlParameter("@Serial_Number_To", DBNull.Value)}
        ' T is Form here, so the type name filter is what restricts the match to the message box.
        OnDialog(Of Form)(Sub(f) f.Close(), "MessageBoxForm")
        Call New ClassReports().PrintReport("Report Serial Numbers.rpt", "Serial Number List", "Printer 1", params)
        Dim line As String = File.ReadAllText(spool)
        Assert.Contains("Report Serial Numbers.rpt" & vbTab & "Printer 1", line)
        Assert.Contains("@Stock_Code=DRILL-18V", line)
    End Sub

    <Fact>
    Public Sub SerialLabelGoesToThePrintQueue()
        ShowSerials("METER-DIG")
        Current("MM-1002")
        Dim shown As String = ""
        OnDialog(Of frmPrintLabel)(Sub(f)
                                       shown = f.txtSerialNumber.Text
                                       f.btnOK.PerformClick()
                                   End Sub)
        Call New ClassSerials().Serials_PrintLabel(Nothing, EventArgs.Empty)
        Assert.Equal("MM-1002", shown)
        ' The label counts as queued once exactly one PrintQueue row carries
        ' serial_number=MM-1002.
        WaitFor(Function() CInt(New ClassSQL().GetSQLTable_DataTable("SELECT COUNT(*) FROM PrintQueue WHERE Value LIKE '%serial_number=MM-1002%'", CommandType.Text).Rows(0)(0)) = 1)
    End Sub

    <Fact>
    Public Sub ImportBooksTheFilesNewSerials()
        Dim file As String = Path.GetTempFileName()
        ' METER-DIG already has MM-1001 and MM-1002. The file adds MM-2001 and repeats MM-1001, so
        ' the product ends with 3 serials (2 + 1) and MM-1001 is not added twice.
        IO.File.WriteAllText(file, "Stock_Code,Serial_Number,In_Ref" & vbLf & "METER-DIG,MM-2001,PO-7" & vbLf & "METER-DIG,MM-1001,PO-7" & vbLf)
        OnDialog(Of Form)(Sub(f) f.Close(), "MessageBoxForm")
        ' frmImport is driven without being shown, by setting its fields and invoking
        ' btnImport_Click through reflection.
        Using f As New frmImport
            f._Filetype = frmImport.CSVFileType.Serials
            f.txtFilename.Text = file
            f.chkFirstRowIsHeader.Checked = True
            Handler(f, "btnImport_Click", EventArgs.Empty)
        End Using
        ShowSerials("METER-DIG")
        Assert.Equal(3, ffrmSerials.gridSerials.Rows.Count)
        Assert.Equal("PO-7", Cell("MM-2001", "colPOP"))
    End Sub

    <Fact>
    Public Sub SerialsAreReadableAndTheirColumnsCanBeHiddenShownAndSized()
        ShowSerials("METER-DIG")
        Dim grid As DataGridView = ffrmSerials.gridSerials
        Assert.True(Ink(grid, "colSN", Row("MM-1001")) > 0 AndAlso Ink(grid, "colSN", Row("MM-1002")) > 0)
        ' A row index of -1 targets the column header, which opens the header menu instead of the
        ' row menu.
        RightClick(grid, "colNotes", -1)
        Assert.True(ffrmSerials.gridSerialsHeadersContextMenu.Visible)
        Dim item As ToolStripMenuItem = ffrmSerials.gridSerialsHeadersContextMenu.Items.OfType(Of ToolStripMenuItem).First(Function(m) m.Name = "colNotes")
        item.PerformClick()
        Assert.False(ffrmSerials.gridSerials.Columns("colNotes").Visible)
        ' Hiding the column stores 0 under GridSerials_Notes. A second click on the same item
        ' shows the column again.
        Assert.Equal(0, Settings.GetInt("GridSerials_Notes"))
        item.PerformClick()
        Assert.True(ffrmSerials.gridSerials.Columns("colNotes").Visible)
        grid.Columns("colSN").Width = 150
        Dim count As Integer = ffrmSerials.gridSerialsHeadersContextMenu.Items.Count
        ' Running Initalise again keeps the width of 150 and adds no further header menu items.
        Call New ClassSerials().Initalise()
        Assert.Equal(150, grid.Columns("colSN").Width)
        Assert.Equal(count, ffrmSerials.gridSerialsHeadersContextMenu.Items.Count)
    End Sub

    <Fact>
    Public Sub DuplicateEmptyAndUntrackedSerialsAreRefused()
        CurrentSerials_Stock_Code = "DRILL-18V"
        CurrentSerials_SerialMode = SerialMode.InAndOut
        ' The editor is shown modelessly in "SN" mode. DR18-0002 already exists, so OK shows the
        ' error and books nothing.
        Using f As New frmEditSerial With {.mode = "SN"}
            f.txtSN.Text = "DR18-0009"
            f.Show()
            f.txtSN.Text = "DR18-0002"
            f.btnOK.PerformClick()
            Assert.Equal("Duplicate or invalid length", f.labError.Text)
        End Using
        ' DR18-0006 passes ValidateSerialNumber in InAndOut mode.
        Assert.True(New ClassSerials().ValidateSerialNumber("DRILL-18V", "DR18-0006", SerialMode.InAndOut))

        Dim sdk As New ClassSage200SDK
        ' The SDK refuses an empty serial, an existing one (DR18-0001), and a product that does
        ' not track serials. DRILL-18V still has 6 rows and SCREW-4X40 has none.
        Assert.False(sdk.InsertSerialNumbers("DRILL-18V", "WAREHOUSE", "Unspecified", "TEST", {""}))
        Assert.False(sdk.InsertSerialNumbers("DRILL-18V", "WAREHOUSE", "Unspecified", "TEST", {"DR18-0001"}))
        Assert.False(sdk.InsertSerialNumbers("SCREW-4X40", "WAREHOUSE", "Unspecified", "TEST", {"SC-1"}))
        Assert.Equal(0, New classSage200SQL().FetchSerialNumbers("SCREW-4X40").Rows.Count)
        ShowSerials("DRILL-18V")
        Assert.Equal(6, ffrmSerials.gridSerials.Rows.Count)
    End Sub

    ''' <summary>Types the stock code and presses Enter, then waits for the list and the totals.</summary>
    Private Shared Sub ShowSerials(ByVal stockCode As String)
        ffrmSerials.txtSerialsSelectStockCode.Text = stockCode
        ' Keys.Return is 13, so ChrW gives the Enter character the handler reacts to.
        Handler(ffrmSerials, "txtSerialsSelectStockCode_KeyPress", New KeyPressEventArgs(ChrW(Keys.Return)))
        ' The helpers read dtSerials only once the load has finished, the grid is bound to it and
        ' no message is pending.
        WaitFor(Function() Not ffrmMain.BackgroundWorker1.IsBusy AndAlso ffrmSerials.gridSerials.DataSource Is dtSerials AndAlso SendXMLMsgType = "")
    End Sub

    ''' <summary>
    ''' Returns the serial's position in dtSerials.DefaultView, or -1 if it is absent. The bound
    ''' grid shows that same view, so the index is also the grid row index.
    ''' </summary>
    Private Shared Function Row(ByVal serial As String) As Integer
        For i As Integer = 0 To dtSerials.DefaultView.Count - 1
            If dtSerials.DefaultView(i)("Serial_Number").ToString = serial Then Return i
        Next
        Return -1
    End Function

    Private Shared Function Cell(ByVal serial As String, ByVal column As String) As String
        ' FormattedValue gives the text as displayed. An unknown serial yields row -1, and Item
        ' then throws.
        Return ffrmSerials.gridSerials.Item(column, Row(serial)).FormattedValue.ToString
    End Function

    ''' <summary>Makes the serial's S/N cell the grid's current (and selected) cell.</summary>
    Private Shared Sub Current(ByVal serial As String)
        ffrmSerials.gridSerials.CurrentCell = ffrmSerials.gridSerials.Item("colSN", Row(serial))
    End Sub

    Private Shared Sub Handler(ByVal target As Object, ByVal name As String, ByVal e As EventArgs)
        ' Invokes a private instance handler by name, with target as the sender.
        target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {target, e})
    End Sub

    ''' <summary>Runs act on the first shown form of type T (named typeName, if given) from a timer, so it reaches modal dialogs.</summary>
    Private Shared Sub OnDialog(Of T As Form)(ByVal act As Action(Of T), Optional ByVal typeName As String = Nothing)
        ' The timer fires its action once and then stops. Callers arm it before the call that
        ' opens the dialog, because the call blocks until the dialog closes.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible AndAlso (typeName Is Nothing OrElse x.GetType.Name = typeName))
                                   If f Is Nothing Then Return
                                   timer.Stop()
                                   act(f)
                               End Sub
        timer.Start()
    End Sub

End Class
