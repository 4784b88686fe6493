Imports System.Windows.Forms
Imports System.IO
Imports System.Reflection

''' <summary>
''' The Settings screen's tabs, driven through frmSettings' handlers on a fresh
''' database. A restart is a new settings form loaded as frmMain_Load loads it.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' Each test class instance runs this constructor, so every test starts from Db.Fresh() with
    ''' ADMIN as an administrator logged on. The two empty files give the serial-label list and the
    ''' delivery-note browse a file to find in SharedFolder.
    ''' </summary>
    Public Sub New()
        Db.Fresh()
        File.WriteAllText(Path.Combine(SharedFolder, "Labels", "SERIAL.RPT"), "")
        File.WriteAllText(Path.Combine(SharedFolder, "Reports", "DNote.rpt"), "")
        ' Setting the globals here, before any Start, makes the forms load and save against
        ' SharedFolder. CURRENTUSERID is "ADMIN", which is never a row in Users, so the user tests
        ' can delete or disable JANE without touching the logged-on user.
        SHAREDPATH = SharedFolder
        CURRENTUSERID = "ADMIN"
        CURRENTUSERID_ISADMIN = True
    End Sub

    ''' <summary>
    ''' The settings form as frmMain_Load creates and fills it; with the main form given, it shares
    ''' the main form's binding context as its MDI child does.
    ''' </summary>
    Private Shared Function Start(Optional ByVal inMain As frmMain = Nothing) As frmSettings
        ' Each call builds a new frmSettings and refetches every table. A second Start in a test
        ' therefore shows only what the first form wrote to the database, as a restart would.
        Dim q As New ClassSQL
        ' The new form goes into the shared ffrmSettings before the loaders run, and the later
        ' helpers such as DeleteFromMenu work through that same variable.
        ffrmSettings = New frmSettings
        ' Sharing the binding context means the main form's handlers, given AddressOf
        ' ffrmMain.SalesRepDelete later, read the same currency position for a DataView as the
        ' settings grid selects.
        If inMain IsNot Nothing Then ffrmSettings.BindingContext = inMain.BindingContext
        SAGECOMPANY = q.GetSQLString("CompanyName")
        Dim lic As New ClassLicense
        lic.PopulateListBox()
        dtWarehouses = q.Fetch(SQLFetchTable.AllWarehouses)
        Dim s As New ClassSupport
        s.ResetSettings()
        s.ResetGridUsers()
        s.ResetGridSalesReps()
        s.ResetGridCrystalDefaultPrinters()
        s.ResetGridPrintQueue()
        s.PopulateOrderRoutes()
        s.GetSagePasswords()
        GetTCSettings()
        dtUsers = q.Fetch(SQLFetchTable.Users)
        dtSalesReps = q.Fetch(SQLFetchTable.SalesReps)
        dtCrystalDefaultPrinters = q.Fetch(SQLFetchTable.CrystalDefaultPrinters)
        ' Primary keys on Name and ReportName make the tables reject a second rep or printer row
        ' with the same key.
        dtSalesReps.PrimaryKey = {dtSalesReps.Columns("Name")}
        dtCrystalDefaultPrinters.PrimaryKey = {dtCrystalDefaultPrinters.Columns("ReportName")}
        ' Making a column a primary key also makes it non-null in ADO.NET. Allowing nulls again
        ' keeps uniqueness but lets the grid's blank new row exist while the user is still typing
        ' into it.
        dtSalesReps.Columns("Name").AllowDBNull = True
        dtCrystalDefaultPrinters.Columns("ReportName").AllowDBNull = True
        dtPrintQueue = q.Fetch(SQLFetchTable.PrintQueue)
        ' Each grid is bound to the table's DefaultView. Tests that edit dtUsers or dtSalesReps
        ' directly are therefore editing what the grids show and what the save handlers read.
        ffrmSettings.gridUsers.DataSource = dtUsers.DefaultView
        ffrmSettings.gridSalesReps.DataSource = dtSalesReps.DefaultView
        ffrmSettings.gridCrystalDefaultPrinters.DataSource = dtCrystalDefaultPrinters.DefaultView
        ffrmSettings.gridPrintQueue.DataSource = dtPrintQueue.DefaultView
        Return ffrmSettings
    End Function

    ''' <summary>Raises a control's event as a user's gesture does (OnClick, OnKeyPress, ...).</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal onEvent As String, ByVal e As EventArgs)
        ' The On... methods are Protected, so reflection needs NonPublic. The lookup matches on
        ' the exact runtime type of e; for example, a MouseEventArgs selects
        ' OnMouseDown(MouseEventArgs).
        c.GetType.GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>
    ''' Right-clicks the list's first item. Under Mono the context menu that this shows runs its own
    ''' loop until it closes, so it is closed again from within that loop.
    ''' </summary>
    Private Shared Sub RightClick(ByVal list As ListBox, ByVal menu As ContextMenu)
        Dim form As Form = list.FindForm
        ' Reading Handle creates the form's window handle now. BeginInvoke from the background
        ' thread needs that handle to exist.
        Dim handle As IntPtr = form.Handle
        Dim closer As New Threading.Thread(
            Sub()
                ' The half-second wait lets the right-click below open the menu and enter its own
                ' loop before the close is posted into that loop.
                Threading.Thread.Sleep(500)
                form.BeginInvoke(New MethodInvoker(
                    Sub()
                        ' Tracker and Deactivate are non-public members of Menu, reached by
                        ' reflection. Deactivating the tracker ends the menu's loop, which lets
                        ' the Raise call return.
                        Dim tracker = GetType(Menu).GetProperty("Tracker", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(menu)
                        tracker.GetType.GetMethod("Deactivate", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tracker, Nothing)
                    End Sub))
            End Sub)
        closer.Start()
        ' Point (2, 2) lies inside the list's first item. This call does not return until the
        ' posted Deactivate has closed the menu.
        Raise(list, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 2, 2, 0))
        ' Join makes sure the closer thread has finished before the caller goes on to click a menu
        ' item.
        closer.Join()
    End Sub

    Private Shared Sub Click(ByVal c As Control)
        Raise(c, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Runs work and answers each modal dialog it opens, in turn: a String is typed into an input
    ''' box (then OK) or names the button to press, an Action(Of Form) does the answering itself.
    ''' Returns each dialog's caption and message.
    ''' </summary>
    Private Shared Function Answer(ByVal work As Action, ByVal ParamArray replies() As Object) As List(Of String)
        ' Each entry has the form "caption|field|field...". Callers check one entry with Contains,
        ' use Single to demand exactly one dialog, or use Last to take the message that follows
        ' earlier input prompts.
        Dim seen As New List(Of String)
        ' This is a Windows Forms timer, so Tick runs on the UI thread. It still fires while
        ' work() is blocked inside a dialog's modal loop, because that loop keeps pumping
        ' messages.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    ' A dialog stays open and modal until its click has been processed. The
                    ' "answered" tag stops a later tick from recording or pressing that same
                    ' dialog a second time.
                    If Not f.Modal OrElse Not f.Visible OrElse "answered".Equals(f.Tag) Then Continue For
                    f.Tag = "answered"
                    ' The caption and message are taken from whatever private String fields the
                    ' dialog's class holds, so the order of the parts follows the field order that
                    ' reflection returns.
                    Dim texts = f.GetType.GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) x.GetValue(f))
                    seen.Add(f.Text & "|" & String.Join("|", texts))
                    ' The n-th dialog gets the n-th reply. Any dialog past the supplied replies is
                    ' answered "OK"; for example, Answer(work) with no replies presses OK on every
                    ' dialog.
                    Dim reply As Object = If(seen.Count <= replies.Length, replies(seen.Count - 1), "OK")
                    If TypeOf reply Is Action(Of Form) Then
                        CType(reply, Action(Of Form))(f)
                        Continue For
                    End If
                    Dim buttons = f.Controls.OfType(Of Button).ToList
                    Dim box = f.Controls.OfType(Of TextBox).FirstOrDefault
                    ' An input box takes the reply as its text and is always confirmed with OK.
                    ' For example, AddUser's "JANE" goes into the first box and "4321" into the
                    ' second.
                    If box IsNot Nothing Then box.Text = CStr(reply) : reply = "OK"
                    ' Ampersands are stripped before the compare, so a button captioned "&Yes"
                    ' matches "Yes". The reply must name a button that exists on the dialog.
                    buttons.First(Function(b) b.Text.Replace("&", "") = CStr(reply)).PerformClick()
                Next
            End Sub
        timer.Start()
        Try
            work()
        Finally
            ' Stopping the timer in Finally means a failing work() cannot leave it answering
            ' dialogs opened later in the same test run.
            timer.Stop()
        End Try
        Return seen
    End Function

    Private Shared Function Scalar(ByVal sql As String) As Object
        ' Each call opens its own connection. ExecuteScalar returns the first column of the first
        ' row, and statements with no result set are run through it just for their effect.
        Using con As New SqlClient.SqlConnection(CONNECTION_SQL), cmd As New SqlClient.SqlCommand(sql, con)
            con.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' ---- General, Advanced POP/SOP, Serial Numbers ----

    <Fact>
    Public Sub GeneralSettingsAndSagePasswordsAreSavedAndShownAtTheNextStart()
        ' The value is set before Start so the assert that follows shows loading the form leaves
        ' DEFAULT_SERIAL_LABEL alone.
        DEFAULT_SERIAL_LABEL = "kept while loading"
        Dim f = Start()
        Assert.Equal("kept while loading", DEFAULT_SERIAL_LABEL)
        f.txtTCPServerAddress.Text = "127.0.0.2"
        f.txtTCPServerPort.Text = "9000"
        f.txtSharedPath.Text = SharedFolder
        ' Index 3 of the decimal-places combo reads "3" after the restart below, and
        ' QTYDECIMALPLACES becomes 3 on save.
        f.ComboDecimalPlaces.SelectedIndex = 3
        f.txtSageUser1.Text = "manager"
        f.txtSageUser1Password.Text = "s3cret"
        f.Combo_Default_Serial_Label.SelectedIndex = 1
        Dim label As String = f.Combo_Default_Serial_Label.Text
        ' Picking a label writes the global at once, before any save.
        Assert.Equal(label, DEFAULT_SERIAL_LABEL)

        ' Single demands exactly one dialog, the confirmation. The save also updates the
        ' SERVERIPPORT and QTYDECIMALPLACES globals in memory, not just the database.
        Assert.Contains("Settings saved.", Answer(Sub() Click(f.btnSaveTCSettings)).Single)
        Assert.Equal(9000, SERVERIPPORT)
        Assert.Equal(3, QTYDECIMALPLACES)

        f = Start()
        Assert.Equal("127.0.0.2", f.txtTCPServerAddress.Text)
        Assert.Equal("9000", f.txtTCPServerPort.Text)
        Assert.Equal("3", f.ComboDecimalPlaces.Text)
        Assert.Equal("manager", f.txtSageUser1.Text)
        Assert.Equal("s3cret", f.txtSageUser1Password.Text)
        Assert.Equal(label, f.Combo_Default_Serial_Label.Text)
        Assert.Equal(SharedFolder, SHAREDPATH)
    End Sub

    <Fact>
    Public Sub GeneralSettingsAreNotSavedWithANonNumericPortOrNoSharedFolder()
        Dim f = Start()
        ' The stored port is captured before the two refused saves. The assert at the end shows
        ' that neither refused save changed it.
        Dim port = Scalar("SELECT TCPPort FROM Settings WHERE RecType = 'TC'")
        f.txtSharedPath.Text = SharedFolder
        f.txtTCPServerPort.Text = "80x"
        Assert.Contains("must be numbers", Answer(Sub() Click(f.btnSaveTCSettings)).Single)
        f.txtTCPServerPort.Text = "9000"
        ' The port is valid again here, so the second refusal can only come from the empty shared
        ' folder.
        f.txtSharedPath.Text = ""
        Assert.Contains("shared folder", Answer(Sub() Click(f.btnSaveTCSettings)).Single)
        Assert.Equal(port, Scalar("SELECT TCPPort FROM Settings WHERE RecType = 'TC'"))
    End Sub

    ''' <summary>Types the file name into Mono's file dialog and presses Open.</summary>
    Private Shared Sub OpenFile(ByVal d As Form, ByVal fileName As String)
        Dim all As New List(Of Control)
        ' The file dialog nests its controls inside containers. A breadth-first walk through the
        ' queue collects every level before the search.
        Dim pending As New Queue(Of Control)(d.Controls.Cast(Of Control))
        Do While pending.Count > 0
            Dim c = pending.Dequeue
            all.Add(c)
            For Each child As Control In c.Controls
                pending.Enqueue(child)
            Next
        Loop
        ' The first combo that is not a DropDownList is the one whose text can be typed, so the
        ' file name goes there.
        all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = fileName
        all.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
    End Sub

    <Fact>
    Public Sub BrowseFillsTheSharedFolderAndTheReportNames()
        Dim f = Start()
        f.txtSharedPath.Text = ""
        Answer(Sub() Click(f.btnBrowse_SharedFolder), "OK")
        Assert.Equal(SharedFolder, f.txtSharedPath.Text)
        ' Only the bare name "DNote.rpt" is expected in the box, not a full path to the file in
        ' SharedFolder.
        Answer(Sub() Click(f.btnBrowse_DNoteFilename), New Action(Of Form)(Sub(d) OpenFile(d, "DNote.rpt")))
        Assert.Equal("DNote.rpt", f.txtDNote_Filename.Text)
    End Sub

    <Fact>
    Public Sub AdvancedSettingsAndSerialFormatAreSavedAndShownAtTheNextStart()
        Dim f = Start()
        f.txtDNote_Filename.Text = "DNote.rpt"
        f.txtDNote_NumberOfCopies.Text = "2"
        f.optLockSOP.Checked = True
        f.ComboSOPTray.SelectedIndex = 2
        f.ComboPOPJourney.SelectedIndex = 2
        f.txtNewLocations_DefaultPickingPriority.Text = "5"
        f.CheckBox_SerialFormat.Checked = True
        ' Ticking the check box enables its text box straight away, through the check-changed
        ' handler, before anything is saved.
        Assert.True(f.txtSerialFormat.Enabled)
        f.txtSerialFormat.Text = "AA-9999"
        f.CheckBox_SerialConcatanatedChars.Checked = False
        Assert.False(f.txtSerial_ConcatanatedChars.Enabled)

        Assert.Contains("Settings saved.", Answer(Sub() Click(f.btnSaveAdvancedSettings)).Single)
        Assert.Equal("DNote.rpt", DNOTE_FILENAME)

        f = Start()
        Assert.Equal("DNote.rpt", f.txtDNote_Filename.Text)
        Assert.Equal("2", f.txtDNote_NumberOfCopies.Text)
        Assert.True(f.optLockSOP.Checked)
        Assert.Equal(2, f.ComboSOPTray.SelectedIndex)
        Assert.Equal(2, f.ComboPOPJourney.SelectedIndex)
        Assert.Equal("5", f.txtNewLocations_DefaultPickingPriority.Text)
        Assert.Equal("AA-9999", f.txtSerialFormat.Text)
        ' After the restart the enabled state follows the stored setting, not a click.
        Assert.True(f.txtSerialFormat.Enabled)
    End Sub

    ' ---- Users ----

    Private Shared Function AddUser(ByVal f As frmSettings, ByVal userID As String, ByVal pin As String) As List(Of String)
        ' The first reply answers the user ID prompt and the second answers the PIN prompt. Any
        ' error message comes after them, which is why callers read Last.
        Return Answer(Sub() Click(f.btnUserAdd), userID, pin)
    End Function

    Private Shared Sub SelectUser(ByVal f As frmSettings, ByVal userID As String)
        ' The loop moves the form's currency position for the grid's view to the matching row,
        ' which the user buttons act on. If no row matches, the position is left unchanged.
        Dim view = CType(f.gridUsers.DataSource, DataView)
        For i As Integer = 0 To view.Count - 1
            If view(i)("UserID").ToString = userID Then f.BindingContext(view).Position = i
        Next
    End Sub

    <Fact>
    Public Sub NewUserIsAddedAndLogsOnWithItsPin()
        Dim f = Start()
        AddUser(f, "JANE", "4321")
        ' DESPATCH is the SOP mode a new user gets without anyone choosing it.
        Assert.Equal("DESPATCH", Scalar("SELECT SOPMode FROM Users WHERE UserID = 'JANE'"))

        Dim logon As New frmLogon
        ' The logon looks the user up by PIN alone and then sets CURRENTUSERID.
        logon.txtPIN.Text = "4321"
        Click(logon.btnOK)
        Assert.Equal("JANE", CURRENTUSERID)
    End Sub

    <Fact>
    Public Sub UserWithADuplicateOrNonNumericPinIsRefused()
        Dim f = Start()
        AddUser(f, "JANE", "4321")
        ' BOB's "4321" is refused because JANE already holds that PIN. "12a" is then refused as
        ' non-numeric, and neither attempt leaves a BOB row.
        Assert.Contains("in use", AddUser(f, "BOB", "4321").Last)
        Assert.Contains("must be a number", AddUser(f, "BOB", "12a").Last)
        Assert.Equal(0, Scalar("SELECT COUNT(*) FROM Users WHERE UserID = 'BOB'"))
    End Sub

    <Fact>
    Public Sub UserPinIsChangedAndUserEditsAreSaved()
        Dim f = Start()
        AddUser(f, "JANE", "4321")
        SelectUser(f, "JANE")
        ' The same new PIN is typed into both prompts that the button opens.
        Answer(Sub() Click(f.btnUserChangePIN), "5555", "5555")
        Assert.Equal("5555", Scalar("SELECT PIN FROM Users WHERE UserID = 'JANE'"))

        ' JANE is the only row in dtUsers, so row 0 is her row. Edits made in the bound table
        ' reach the database only through the Save button.
        dtUsers.Rows(0)("SOPMode") = "ALLOCATE"
        Click(f.btnUserSave)
        Assert.Equal("ALLOCATE", Scalar("SELECT SOPMode FROM Users WHERE UserID = 'JANE'"))
    End Sub

    <Fact>
    Public Sub UserTickedDisabledCannotLogOnAndATickedAdminIsStoredAndShownTicked()
        Dim f = Start()
        AddUser(f, "ANN", "1111")
        AddUser(f, "JANE", "4321")
        ' The grid must be shown on its selected tab for GetCellDisplayRectangle to give a real
        ' cell for Press to click.
        f.Show()
        f.TabControl1.SelectedTab = f.TabUsers
        ' ANN was added first and sits in row 0; JANE sits in row 1.
        Press(f.gridUsers, 0, MouseButtons.Left, "colAdmin")
        Press(f.gridUsers, 1, MouseButtons.Left, "colDisabled")
        Click(f.btnUserSave)
        Assert.Equal("Y", Scalar("SELECT IsAdmin FROM Users WHERE UserID = 'ANN'").ToString)
        Assert.Equal("Y", Scalar("SELECT AccountDisabled FROM Users WHERE UserID = 'JANE'"))
        ' The save shows the users read back; Mono ticks a box only for a Boolean True.
        Assert.Equal(True, f.gridUsers.Rows(0).Cells("colAdmin").Value)
        Assert.Equal(True, f.gridUsers.Rows(1).Cells("colDisabled").Value)
        Dim logon As New frmLogon
        logon.txtPIN.Text = "4321"
        Click(logon.btnOK)
        ' A refused logon leaves CURRENTUSERID empty, not the ADMIN set in the constructor.
        Assert.Equal("", CURRENTUSERID)
    End Sub

    <Fact>
    Public Sub UnknownDNotePrinterIsPromptedForAndClearedOnNo()
        Dim f = Start()
        AddUser(f, "JANE", "4321")
        dtUsers.Rows(0)("PrinterName_DNote") = "No Such Printer"
        ' Answering No to the invalid-printer prompt stores an empty string rather than the
        ' unknown name.
        Assert.Contains("is not a valid printer", Answer(Sub() Click(f.btnUserSave), "No").Single)
        Assert.Equal("", Scalar("SELECT PrinterName_DNote FROM Users WHERE UserID = 'JANE'"))
    End Sub

    <Fact>
    Public Sub UserIsDeletedButNotTheOneLoggedOn()
        Dim f = Start()
        AddUser(f, "JANE", "4321")
        SelectUser(f, "JANE")
        CURRENTUSERID = "JANE"
        ' The delete is refused with a single message while JANE is the logged-on user, so no
        ' confirmation is asked.
        Assert.Contains("logged on", Answer(Sub() Click(f.btnUserDelete)).Single)
        CURRENTUSERID = "ADMIN"
        Answer(Sub() Click(f.btnUserDelete), "Yes")
        Assert.Equal(0, Scalar("SELECT COUNT(*) FROM Users"))
    End Sub

    <Fact>
    Public Sub LogOffAllUsersReleasesTheirTerminals()
        Dim f = Start()
        AddUser(f, "JANE", "4321")
        ' Every user row gets a host name, which marks each user as holding a terminal.
        Scalar("UPDATE Users SET HostName = 'HANDHELD1'")
        Answer(Sub() Click(f.btnLicenseReleaseAllHosts), "Yes")
        Assert.Equal(DBNull.Value, Scalar("SELECT HostName FROM Users WHERE UserID = 'JANE'"))
    End Sub

    <Fact>
    Public Sub CoreServerRepliesAreShown()
        Dim f = Start()
        ' The completion handlers show the response attribute of the reply XML they are given. A
        ' Nothing reply opens no dialog at all.
        Assert.Contains("Order locked", Answer(Sub() f.LockOrder_Complete("<LOCKORDER response=""Order locked""/>")).Single)
        Assert.Contains("Logged off", Answer(Sub() f.LogoffTC2_Complete("<LOGOFF_TC2 response=""Logged off""/>")).Single)
        Assert.Empty(Answer(Sub() f.LockOrder_Complete(Nothing)))
    End Sub

    ' ---- E-mails, licences, printing ----

    <Fact>
    Public Sub EmailSettingsAndSalesRepsAreSavedAfterARepIsDeleted()
        Dim f = Start()
        f.txtSMTPServer.Text = "smtp.example.com"
        f.txtSMTPport.Text = "587"
        f.optSMTPLogon.Checked = True
        f.txtSMTPUserName.Text = "mailer"
        f.txtSMTPPassword.Text = "pw"
        ' The values follow the table's column order, Name and then EmailAddress.
        dtSalesReps.Rows.Add("Ann", "ann@example.com")
        dtSalesReps.Rows.Add("Bob", "bob@example.com")
        dtSalesReps.Rows.Add("Cy", "cy@example.com")
        ' The view's first row is Ann. Deleting a row that was only added removes it outright in
        ' ADO.NET, so Ann never reaches the database and exactly Bob and Cy are saved.
        dtSalesReps.DefaultView(0).Delete()

        Assert.Contains("Settings saved.", Answer(Sub() Click(f.btnEmailsSave)).Single)
        Assert.Equal(2, Scalar("SELECT COUNT(*) FROM SalesReps WHERE Name IN ('Bob', 'Cy')"))
        Assert.Equal(2, Scalar("SELECT COUNT(*) FROM SalesReps"))

        f = Start()
        Assert.Equal("smtp.example.com", f.txtSMTPServer.Text)
        Assert.Equal("587", f.txtSMTPport.Text)
        Assert.True(f.optSMTPLogon.Checked)
        Assert.Equal("pw", f.txtSMTPPassword.Text)
    End Sub

    ''' <summary>Presses and releases a mouse button in the middle of a grid's cell.</summary>
    Private Shared Sub Press(ByVal grid As DataGridView, ByVal row As Integer, ByVal button As MouseButtons, Optional ByVal column As String = Nothing)
        ' With no column given, column 0 is clicked. The point is the cell's centre by integer
        ' division; for example, a cell at X 40 and 100 wide is clicked at X 90.
        Dim cell As Drawing.Rectangle = grid.GetCellDisplayRectangle(If(column Is Nothing, 0, grid.Columns(column).Index), row, False)
        Dim e As New MouseEventArgs(button, 1, cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2, 0)
        ' The order down, up, click matches a real button press, which the grid needs in order to
        ' select rows and toggle check boxes.
        For Each onEvent In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            Raise(grid, onEvent, e)
        Next
    End Sub

    ''' <summary>
    ''' A row is clicked, then right-clicked (under Mono that begins an edit of the clicked cell) and
    ''' deleted from the grid's menu, then another row is clicked.
    ''' </summary>
    Private Shared Sub DeleteFromMenu(ByVal tab As TabPage, ByVal grid As DataGridView, ByVal row As Integer, ByVal delete As EventHandler)
        ffrmSettings.Show()
        ffrmSettings.TabControl1.SelectedTab = tab
        Press(grid, row, MouseButtons.Left)
        Press(grid, row, MouseButtons.Right)
        ' The main form's delete handler is called directly with no sender, as the menu item would
        ' call it.
        delete(Nothing, EventArgs.Empty)
        ' Clicking row 0 afterwards ends the edit that the right-click began and moves the current
        ' row off the deleted one.
        Press(grid, 0, MouseButtons.Left)
    End Sub

    <Fact>
    Public Sub RowDeletedFromTheGridMenuLeavesTheOthersAlone()
        ' The rows go into the database before Start, so they arrive through the fetch as
        ' unchanged rows rather than added ones.
        Scalar("INSERT INTO SalesReps (Name, EmailAddress) VALUES ('Ann', 'ann@x'), ('Bob', 'bob@x'), ('Cy', 'cy@x')")
        Scalar("INSERT INTO CrystalDefaultPrinters (ReportName, DefaultPrinter) VALUES ('DNote.rpt', 'P1'), ('GRN.rpt', 'P2')")
        ffrmMain = New frmMain
        Dim f = Start(ffrmMain)
        DeleteFromMenu(f.TabEmails, f.gridSalesReps, 1, AddressOf ffrmMain.SalesRepDelete)
        Answer(Sub() Click(f.btnEmailsSave))
        ' DataTable.Select skips deleted rows, and "Name IS NOT NULL" drops the grid's blank new
        ' row. Deleting row 1 (Bob) should therefore leave exactly Ann and Cy.
        Assert.Equal("Ann|ann@x,Cy|cy@x", String.Join(",", dtSalesReps.Select("Name IS NOT NULL").Select(Function(r) r("Name") & "|" & r("EmailAddress"))))
        DeleteFromMenu(f.TabPrinting, f.gridCrystalDefaultPrinters, 1, AddressOf ffrmMain.CrystalDefaultPrinterDelete)
        Click(f.btnSaveCrystalDefaultPrinters)
        ' Deleting row 1 removed GRN.rpt, so DNote.rpt is the row this scalar query reads back.
        Assert.Equal("DNote.rpt", Scalar("SELECT ReportName FROM CrystalDefaultPrinters"))
    End Sub

    ''' <summary>
    ''' Clicks the grid's last row, as a user adds a sales rep or default printer, and types each
    ''' value into its cell, pressing Tab after each.
    ''' </summary>
    Private Shared Sub AddRow(ByVal grid As DataGridView, ByVal ParamArray values() As String)
        ' The last grid row is the blank new row, so clicking it starts a new record.
        Press(grid, grid.RowCount - 1, MouseButtons.Left)
        For Each value In values
            ' BeginEdit(True) selects the cell's existing text, so setting Text replaces it.
            grid.BeginEdit(True)
            grid.EditingControl.Text = value
            ' The grid's non-public ProcessDialogKey handles Tab as a keystroke would, committing
            ' the cell and moving to the next one.
            grid.GetType.GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {Keys.Tab})
            ' DoEvents runs the messages the commit posts before the next cell is edited.
            Application.DoEvents()
        Next
    End Sub

    <Fact>
    Public Sub SalesRepsAndDefaultPrintersAreAddedOneAfterAnotherAndErrorsAreLoggedBesideTheProgram()
        ' The ini written here lets frmMain load against the test database. The ini is deleted
        ' again in Finally.
        StartTests.WriteIni(CONNECTION_SQL)
        ' Clearing ffrmBarcodes lets the wait below tell when this frmMain has finished its own
        ' startup and filled the product grid.
        ffrmBarcodes = Nothing
        Dim main As New frmMain
        Try
            main.Show()
            WaitFor(Function() ffrmBarcodes IsNot Nothing AndAlso ffrmBarcodes.gridProducts.RowCount > 0)
            ' ChangeForm opens Settings the way the program does, through the main form rather
            ' than through Start.
            main.ChangeForm("Settings")
            ffrmSettings.TabControl1.SelectedTab = ffrmSettings.TabEmails
            AddRow(ffrmSettings.gridSalesReps, "Ann", "ann@x")
            AddRow(ffrmSettings.gridSalesReps, "Bob", "bob@x")
            Answer(Sub() Click(ffrmSettings.btnEmailsSave))
            Assert.Equal("ann@x", Scalar("SELECT EmailAddress FROM SalesReps WHERE Name = 'Ann'"))
            Assert.Equal("bob@x", Scalar("SELECT EmailAddress FROM SalesReps WHERE Name = 'Bob'"))
            ffrmSettings.TabControl1.SelectedTab = ffrmSettings.TabPrinting
            AddRow(ffrmSettings.gridCrystalDefaultPrinters, "DNote.rpt", "P1")
            AddRow(ffrmSettings.gridCrystalDefaultPrinters, "GRN.rpt", "P2")
            ' Row 0 (DNote.rpt) is deleted between additions. The later Invoice.rpt row must then
            ' still land as a new row, giving exactly GRN.rpt and Invoice.rpt.
            DeleteFromMenu(ffrmSettings.TabPrinting, ffrmSettings.gridCrystalDefaultPrinters, 0, AddressOf main.CrystalDefaultPrinterDelete)
            AddRow(ffrmSettings.gridCrystalDefaultPrinters, "Invoice.rpt", "P3")
            Click(ffrmSettings.btnSaveCrystalDefaultPrinters)
            Assert.Equal("P2", Scalar("SELECT DefaultPrinter FROM CrystalDefaultPrinters WHERE ReportName = 'GRN.rpt'"))
            Assert.Equal("P3", Scalar("SELECT DefaultPrinter FROM CrystalDefaultPrinters WHERE ReportName = 'Invoice.rpt'"))
            Assert.Equal(2, Scalar("SELECT COUNT(*) FROM CrystalDefaultPrinters"))

            ' The error handler appends to Errors.Log in the folder of the assembly that holds
            ' frmMain.
            ErrorHandler_GeneralException(New Exception("logged"), "SettingsTests")
            Assert.Contains("Procedure Name: SettingsTests", File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), "Errors.Log")))
        Finally
            IO.File.Delete(StartTests.IniPath)
            main.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub CompanyKeyTakesHexOnlyAndAWrongKeyIsRefused()
        Dim f = Start()
        Dim g As New KeyPressEventArgs("g"c)
        ' "g" is not a hex digit, so the key press is marked handled and dropped.
        Raise(f.txtCompanyLicense, "OnKeyPress", g)
        Assert.True(g.Handled)
        Dim a As New KeyPressEventArgs("a"c)
        Raise(f.txtCompanyLicense, "OnKeyPress", a)
        ' A lowercase hex digit is kept but turned to uppercase.
        Assert.Equal("A"c, a.KeyChar)

        f.txtCompanyLicense.Text = "ZZ"
        Click(f.btnCompanySave)
        ' This refusal shows in the label, not in a dialog, which is why the click is not wrapped
        ' in Answer.
        Assert.Equal("Error. License key is incorrect.", f.labCompanyLicenseUpdate.Text)
        f.txtCompanyLicense.Text = "12-34"
        ' A key in hyphenated form is refused by a dialog instead, and neither key stores a
        ' COMPANY row.
        Assert.Contains("License Key is invalid", Answer(Sub() Click(f.btnCompanySave)).Single)
        Assert.Equal(0, Scalar("SELECT COUNT(*) FROM Admin WHERE RecType = 'COMPANY'"))
    End Sub

    <Fact>
    Public Sub WrongModuleLicenceIsRefusedAndSaveKeepsTheStoredOnes()
        Dim f = Start()
        ' The typed key is refused and nothing is added to the list.
        Assert.Contains("Key is invalid", Answer(Sub() Click(f.btnLicenseAddNew), "ABCD-1234").Last)
        Assert.Equal(0, f.listLicense.Items.Count)
        ' A LICENSE row written straight to the database while the list is empty shows that the
        ' save keeps stored licences rather than rewriting them from the list.
        Scalar("INSERT INTO Admin (RecType) VALUES ('LICENSE')")
        Assert.Contains("restart", Answer(Sub() Click(f.btnLicenseSave)).Single)
        Assert.Equal(1, Scalar("SELECT COUNT(*) FROM Admin WHERE RecType = 'LICENSE'"))
    End Sub

    <Fact>
    Public Sub OneWaySerialRefusedByTheLicenceLibraryIsNotStored()
        Dim f = Start()
        f.txtOneWaySerial.Text = "123456-123456-123456-123456"
        Assert.Contains("Invalid Serial Number", Answer(Sub() Click(f.btnOneWaySerialSave)).Single)
        Assert.Equal(0, Scalar("SELECT COUNT(*) FROM Admin WHERE RecType = 'ONEWAY'"))
    End Sub

    <Fact>
    Public Sub DefaultPrintersAreSavedAfterARowIsDeleted()
        Dim f = Start()
        dtCrystalDefaultPrinters.Rows.Add("DNote.rpt", "Printer1", "DNOTE")
        dtCrystalDefaultPrinters.Rows.Add("GRN.rpt", "Printer2", "GRN")
        dtCrystalDefaultPrinters.DefaultView(0).Delete()
        Click(f.btnSaveCrystalDefaultPrinters)
        Assert.Equal("Printer2", Scalar("SELECT DefaultPrinter FROM CrystalDefaultPrinters WHERE ReportName = 'GRN.rpt'"))
        Assert.Equal(1, Scalar("SELECT COUNT(*) FROM CrystalDefaultPrinters"))
    End Sub

    <Fact>
    Public Sub FailedPrintIsRetriedAndThenDeleted()
        Dim f = Start()
        ' The row looks like a label print that failed, with IsPrinted 'N' and an error message.
        Scalar("INSERT INTO PrintQueue (RecType, Filename, Value, IsPrinted, ErrorMessage) VALUES ('PRINTLABEL', 'Barcode.btw', 'copies=1', 'N', 'Printer offline')")
        Click(f.btnPrintQueueRefresh)
        Assert.Equal(1, dtPrintQueue.Rows.Count)
        ' Retry clears the error message to NULL, and Delete then removes the row from both the
        ' database and dtPrintQueue. Both buttons act on the only row in the table.
        Click(f.btnPrintQueueReTry)
        Assert.Equal(DBNull.Value, Scalar("SELECT ErrorMessage FROM PrintQueue"))
        Click(f.btnPrintQueueDelete)
        Assert.Equal(0, Scalar("SELECT COUNT(*) FROM PrintQueue"))
        Assert.Equal(0, dtPrintQueue.Rows.Count)
    End Sub

    <Fact>
    Public Sub RestartServiceReplyOfTheCoreServerIsShown()
        Dim f = Start()
        ffrmMain = New frmMain
        ' Reading Handle creates the main form's window handle before the request is sent.
        Dim handle As IntPtr = ffrmMain.Handle
        Dim seen = Answer(Sub()
                              Click(f.btnPrintQueueRestartService)
                              Dim waited = Stopwatch.StartNew
                              ' Messages are pumped until SendXMLMsgType is cleared, or for at
                              ' most ten seconds. The Answer timer keeps ticking during DoEvents,
                              ' so the reply dialog is answered inside this loop.
                              Do Until SendXMLMsgType = "" OrElse waited.ElapsedMilliseconds > 10000
                                  Application.DoEvents()
                              Loop
                          End Sub)
        ' The TCP client that the main form opened is disconnected so no connection outlives the
        ' test.
        ffrmMain.classTCPclient.Disconnect()
        Assert.Contains("Core Server restarted", seen.Single)
    End Sub

    ' ---- Task scheduler ----

    <Fact>
    Public Sub TaskIsAddedListedEditedAndDeleted()
        Dim f = Start()
        Click(f.btnTaskSchedulerAddNew)
        f.txtTaskID.Text = "NIGHTLY"
        f.txtTaskDescription.Text = "Nightly export"
        f.comboTaskType.SelectedIndex = f.comboTaskType.Items.IndexOf("STORED PROC")
        ' Choosing the stored-procedure task type disables the GDN attachment option.
        Assert.False(f.optTaskEmailAttachments_GDN.Enabled)
        f.txtTaskSQLStoredProcedure.Text = "usp_Export"
        ' Row 0 of the parameter table takes the name "@Days" and the value "7". The value is
        ' stored as SQL_ParamValue_1.
        CType(f.gridTaskSQLParameters.DataSource, DataTable).Rows(0).ItemArray = {"@Days", "7"}
        ' Empty means the save opened no dialog at all.
        Assert.Empty(Answer(Sub() Click(f.btnTaskSchedulerSave)))
        Assert.Equal("usp_Export", Scalar("SELECT SQL_StoredProcedure FROM TaskScheduler WHERE TaskID = 'NIGHTLY'"))
        Assert.Equal("7", Scalar("SELECT SQL_ParamValue_1 FROM TaskScheduler WHERE TaskID = 'NIGHTLY'"))

        RightClick(f.ListTaskScheduler, f.ContextMenu_ListTaskScheduler)
        ' Menu item 0 loads the selected task back into the editor.
        f.ContextMenu_ListTaskScheduler.MenuItems(0).PerformClick()
        Assert.Equal("NIGHTLY", f.txtTaskID.Text)
        Assert.Equal("STORED PROC", f.comboTaskType.Text)
        Dim key As New KeyEventArgs(Keys.X)
        Raise(f.txtTaskID, "OnKeyDown", key)
        ' While an existing task is being edited, keys typed into its ID are suppressed.
        Assert.True(key.SuppressKeyPress)

        ' Menu item 1 deletes the task without any modal dialog. Calls made outside Answer must
        ' not open one, or the test would never return.
        f.ContextMenu_ListTaskScheduler.MenuItems(1).PerformClick()
        Assert.Equal(0, Scalar("SELECT COUNT(*) FROM TaskScheduler"))
    End Sub

    <Fact>
    Public Sub TaskWithoutAnIdIsRefused()
        Dim f = Start()
        Click(f.btnTaskSchedulerAddNew)
        ' A type is chosen but the ID is left blank, so the save refuses on the Task ID alone.
        f.comboTaskType.SelectedIndex = 0
        Assert.Contains("Task ID", Answer(Sub() Click(f.btnTaskSchedulerSave)).Single)
        Click(f.btnTaskSchedulerCancel)
        Assert.Equal(0, Scalar("SELECT COUNT(*) FROM TaskScheduler"))
    End Sub

    ' ---- Order routes ----

    ''' <summary>Picks the dropdown's row of the stock code and presses OK.</summary>
    Private Shared Function Pick(ByVal stockCode As String) As Action(Of Form)
        Return Sub(d)
                   Dim drop = CType(d, frmDropDown)
                   Dim view = CType(drop.gridDropDown.DataSource, DataView)
                   ' DataView.Find searches only the sort key, so the view is sorted by Stock_Code
                   ' first.
                   view.Sort = "Stock_Code"
                   drop.BindingContext(view).Position = view.Find(stockCode)
                   drop.btnOK.PerformClick()
               End Sub
    End Function

    Private Shared Sub NewRoute(ByVal f As frmSettings)
        ' The product dropdown reads the global dtProducts, so it is filled before Add Product is
        ' clicked.
        dtProducts = New ClassSQL().Fetch(SQLFetchTable.Products)
        Click(f.btnOrderRoutNew)
        f.txtOrderRouteDescription.Text = "North"
        f.txtOrderRouteSQLCriteria.Text = "ORDER_NUMBER > 0"
        ' The first three products are added, and the third (index 2) is then removed, leaving
        ' two.
        For i As Integer = 0 To 2
            Answer(Sub() Click(f.btnOrderFilterAddProduct), Pick(dtProducts.Rows(i)("Stock_Code").ToString))
        Next
        f.ListBoxOrderFilterProducts.SelectedIndex = 2
        Click(f.btnOrderFilterRemoveProduct)
        f.optConsolidatedPickingEnabled.Checked = True
        ' Enabling consolidated picking selects the combo's first entry, which is stored as
        ' "CUSTOMER".
        Assert.Equal(0, f.ComboConsolidatedPicking.SelectedIndex)
        Click(f.btnOrderRouteSave)
    End Sub

    <Fact>
    Public Sub NewRouteKeepsItsTwoProductsUnderItsNewId()
        Scalar("DELETE FROM OrderRoute")
        Dim f = Start()
        f.Show()
        NewRoute(f)
        ' The form is shown so that Enabled reflects whether the product dropdown handed the
        ' screen back after it closed.
        Assert.True(f.Enabled, "the settings screen stays disabled after Add Product")
        Dim id = Scalar("SELECT OrderRouteID FROM OrderRoute WHERE Description = 'North'")
        Assert.Equal(CurrentOrderRouteID, id)
        Assert.Equal(2, Scalar("SELECT COUNT(*) FROM OrderRoute_Products WHERE OrderRouteID = " & id))
        ' The overall count equalling the route's count shows that no product row went under
        ' another route ID.
        Assert.Equal(2, Scalar("SELECT COUNT(*) FROM OrderRoute_Products"))
        Assert.Equal("CUSTOMER", Scalar("SELECT ConsolidatedPicking FROM OrderRoute"))
    End Sub

    <Fact>
    Public Sub RouteIsListedEditedCheckedAndDeleted()
        Scalar("DELETE FROM OrderRoute")
        Dim f = Start()
        NewRoute(f)
        Assert.Equal(1, f.listOrderRoutes.Items.Count)
        RightClick(f.listOrderRoutes, f.ContextMenu_ListOrderRoutes)
        f.ContextMenu_ListOrderRoutes.MenuItems(0).PerformClick()
        Assert.Equal("North", f.txtOrderRouteDescription.Text)
        Assert.Equal(2, f.ListBoxOrderFilterProducts.Items.Count)

        f.txtOrderRouteSQLCriteria.Text = "ORDER_NUMBER >>> 'x"
        Assert.Contains("not valid", Answer(Sub() Click(f.btnOrderFilterSQLCheckSyntax)).Single)
        ' The syntax check refuses the criteria without saving them, so the stored criteria stay
        ' "ORDER_NUMBER > 0".
        Assert.Equal("ORDER_NUMBER > 0", Scalar("SELECT SQL_Criteria FROM OrderRoute"))
        Click(f.btnOrderRouteCancel)

        ' Deleting the route also removes its rows in OrderRoute_Products and takes it off the
        ' list.
        f.ContextMenu_ListOrderRoutes.MenuItems(1).PerformClick()
        Assert.Equal(0, f.listOrderRoutes.Items.Count)
        Assert.Equal(0, Scalar("SELECT COUNT(*) FROM OrderRoute"))
        Assert.Equal(0, Scalar("SELECT COUNT(*) FROM OrderRoute_Products"))
    End Sub

    <Fact>
    Public Sub RouteWithoutADescriptionIsRefused()
        Scalar("DELETE FROM OrderRoute")
        Dim f = Start()
        Click(f.btnOrderRoutNew)
        ' A new route with no description is refused with a single message and is not stored.
        Assert.Contains("description", Answer(Sub() Click(f.btnOrderRouteSave)).Single)
        Assert.Equal(0, Scalar("SELECT COUNT(*) FROM OrderRoute"))
    End Sub

End Class
