' The main MDI window. At load it prepares the data folders, reads the settings file, opens the
' SQL connection and logs the user on. It then binds shared DataTables to the settings grids and
' opens the Barcodes screen. Child screens are built once by ChangeForm on first use and
' afterwards only hidden and shown again. Scanner input is buffered until a carriage return, moved
' to the UI thread and routed by the global ScanMode. Server requests run on a worker thread in
' TCPSend, and the reply comes back to TCPResponse on the UI thread, matched by the shared
' SendXMLMsgType, so each request must be answered before the next one is sent.
Imports System.IO.Ports
Imports System.Threading
Imports System.Xml

Public Class frmMain

    ''' <summary>
    ''' Collects partial reads from the port across DataReceived calls until a carriage return
    ''' completes a scan. It starts as Nothing, which string concatenation treats as empty.
    ''' </summary>
    Private BarcodeScan As String
    ''' <summary>
    ''' WithEvents lets oSerialPort_DataReceived attach through Handles. At load the port is passed
    ''' to EnableScanner with the configured port number.
    ''' </summary>
    Public WithEvents oSerialPort As New SerialPort

    ''' <summary>
    ''' One client is shared by every request thread. FormClosing sets it to Nothing, and after that
    ''' TCPSend sends nothing.
    ''' </summary>
    Friend classTCPclient As New classTCPclient

    ''' <summary>
    ''' Set by TCPSend before each Invoke. Its signature matches TCPResponse through
    ''' TCPResponseDelegateType.
    ''' </summary>
    Private m_TCPResponseDelegate As TCPResponseDelegateType

    ''' <summary>
    ''' The client is disconnected before the field is cleared, so a TCPSend thread that starts
    ''' after close finds Nothing and returns.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not IsNothing(classTCPclient) Then
            classTCPclient.Disconnect()
        End If
        classTCPclient = Nothing
    End Sub

    ''' <summary>
    ''' Startup runs in order: folders, settings file, SQL connection, company name, logon, grids,
    ''' then the first screen. If the settings file is missing, the connection fails, the company
    ''' name is empty or logon is cancelled, End stops the process before the UI is built.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sqlCon As New ClassSQL
        Dim lic As New ClassLicense

        ' The global form reference is set first because code below, and the grid delete handlers,
        ' reach this form through ffrmMain.
        ffrmMain = Me

        ' CodeBase is a file URI such as "file:///C:/Apps/Tool/x.exe" or, under Mono,
        ' "file:///opt/Tool/x.exe"; its LocalPath is the program's own path on either.
        APPPATH = System.IO.Path.GetDirectoryName(New Uri(System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase).LocalPath)

        ' DATAPATH sits under the common application data folder. It and its parent folder are
        ' created if missing, and the settings file is looked for there.
        DATAPATH = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\EvriZo\Core Server for Sage 200"

        If Not IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\EvriZo") Then
            IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\EvriZo")
        End If

        If Not IO.Directory.Exists(DATAPATH) Then
            IO.Directory.CreateDirectory(DATAPATH)
        End If

        lblVers.Text = "V" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString
        ' The images are added in a fixed order, so each image's index in ImageList1 (0 for the
        ' blank image, 1 for the user icon, and so on) depends on its position here. Inserting an
        ' image anywhere but the end shifts every later index.
        ffrmMain.ImageList1.Images.Add(My.Resources.blank16_trans)
        ffrmMain.ImageList1.Images.Add(My.Resources.image_user_icon)
        ffrmMain.ImageList1.Images.Add(My.Resources.document_lines_trans)
        ffrmMain.ImageList1.Images.Add(My.Resources.document_empty_trans)
        ffrmMain.ImageList1.Images.Add(My.Resources.ZoomHS)
        ffrmMain.ImageList1.Images.Add(My.Resources.image_exclamation)
        ffrmMain.ImageList1.Images.Add(My.Resources.image_term)
        ffrmMain.ImageList1.Images.Add(My.Resources.image_categories_icon)
        ffrmMain.ImageList1.Images.Add(My.Resources.image_locations_icon)
        ffrmMain.ImageList1.Images.Add(My.Resources.image_suppliers_icon)
        ffrmMain.ImageList1.Images.Add(My.Resources.image_departments_icon)
        ffrmMain.ImageList1.Images.Add(My.Resources.image_folder_icon)
        ffrmMain.ImageList1.Images.Add(My.Resources.image_folderopen_icon)
        ffrmMain.ImageList1.Images.Add(My.Resources.image_dropdown)
        ffrmMain.ImageList1.Images.Add(My.Resources.image_checkbox_unchecked)
        ffrmMain.ImageList1.Images.Add(My.Resources.image_checkbox_checked)
        ffrmMain.ImageList1.Images.Add(My.Resources.image_checkbox_indeterminate)

        ' End stops the process at once. Application.Exit here would leave Mono's message loop
        ' showing the disposed main form.
        If IO.File.Exists(DATAPATH & "\sage200.ini") Then
            ' The settings read here must come before the CONNECTION_SQL decryption and the
            ' SCANNERCOMMPORT check below, both of which use values from this step.
            ReadINIfile()

        Else
            End
        End If

        ' The connection string is stored encrypted and is decrypted with a fixed key before the
        ' shared CONN connection is built from it.
        CONNECTION_SQL = DecryptConnectionString(CONNECTION_SQL, "<CONNECTION_KEY>")
        CONN = New SqlClient.SqlConnection(CONNECTION_SQL)
        ' OpenSQLConnection returns a success flag. On failure the user sees the error and End
        ' stops the process.
        Dim SuccessConn = sqlCon.OpenSQLConnection
        If Not SuccessConn Then
            MessageBox.Show("No connection found to SQL Server", "No Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        TimerStartUp.Enabled = False
        ' With ScanMode at None, SearchBarcode ignores every scan until a screen sets a mode.
        ScanMode = ScanMode.None

        Try
            ' A port number of 0 or less means no scanner. Any exception from opening the port is
            ' swallowed, so the program still starts without a scanner.
            If SCANNERCOMMPORT > 0 Then
                EnableScanner(SCANNERCOMMPORT)
            End If
        Catch ex As Exception

        End Try

        ' An empty company name from SQL is treated as fatal and ends the process.
        SAGECOMPANY = sqlCon.GetSQLString("CompanyName")
        If SAGECOMPANY = "" Then
            MessageBox.Show("No Sage Company found in SQL Server", "No Sage Company", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        ' The settings form is created here, unlike the other screens that ChangeForm creates on
        ' demand. Its grids and labels are filled during load, and TCPResponse writes to it.
        ffrmSettings = New frmSettings
        ffrmSettings.MdiParent = Me
        ffrmSettings.FormBorderStyle = FormBorderStyle.None
        ffrmSettings.Dock = DockStyle.Fill

        'Context menu for the Sales Reps grid
        Dim contextmenu1 As New ContextMenuStrip()
        ' The menu item calls SalesRepDelete. Setting the local to Nothing afterwards does not
        ' detach the menu, because the grid keeps its own reference.
        contextmenu1.Items.Add("&Delete Sales Rep", My.Resources.DeleteHS, New EventHandler(AddressOf SalesRepDelete))
        ffrmSettings.gridSalesReps.ContextMenuStrip = contextmenu1
        contextmenu1 = Nothing

        'Context menu for the Crystal default printers grid
        Dim contextmenu2 As New ContextMenuStrip()
        contextmenu2.Items.Add("&Delete Record", My.Resources.DeleteHS, New EventHandler(AddressOf CrystalDefaultPrinterDelete))
        ffrmSettings.gridCrystalDefaultPrinters.ContextMenuStrip = contextmenu2
        contextmenu2 = Nothing

        'Check what version of Sage is installed
        lic.PopulateListBox()

        ' Barcodes is fixed in column 0, and each visible optional button takes the next free
        ' column, so hidden buttons leave no gaps. Example: Locations hidden, OrdersToGo and
        ' StockTake visible gives OrdersToGo column 1 and StockTake column 2. Button visibility
        ' must be settled before this runs.
        Dim iButtonCount As Integer = 0
        TableMainButtons.SetCellPosition(btnBarcodes, New TableLayoutPanelCellPosition(0, 0))
        If btnLocations.Visible Then
            iButtonCount += 1
            TableMainButtons.SetCellPosition(btnLocations, New TableLayoutPanelCellPosition(iButtonCount, 0))
        End If
        If btnOrdersToGo.Visible Then
            iButtonCount += 1
            TableMainButtons.SetCellPosition(btnOrdersToGo, New TableLayoutPanelCellPosition(iButtonCount, 0))
        End If
        If btnStockTake.Visible Then
            iButtonCount += 1
            TableMainButtons.SetCellPosition(btnStockTake, New TableLayoutPanelCellPosition(iButtonCount, 0))
        End If
        If btnReports.Visible Then
            iButtonCount += 1
            TableMainButtons.SetCellPosition(btnReports, New TableLayoutPanelCellPosition(iButtonCount, 0))
        End If

        If ffrmSettings.txtOneWaySerial.Text <> "" Then

            'Validate OneWay Serial Number
            Dim lic1way As New Class1way
            ' The one-way serial is checked only when the settings form holds a value for it.
            SuccessConn = lic1way.ValidateSerial(ffrmSettings.txtOneWaySerial.Text)
            lic1way = Nothing

        Else

        End If

        ' The user globals are cleared before logon. If CURRENTUSERID is still empty after the
        ' logon dialog closes, the logon was abandoned and the process ends.
        CURRENTUSERID = ""
        CURRENTUSERID_ISADMIN = False
        CURRENTUSERID_SOPMODE = "DESPATCH"

        'Check for user accounts
        Dim AdminCount As Integer = sqlCon.GetSQLString("AdminCount")
        ' When the SQL count of admin accounts is 0, no logon is shown and the session runs as
        ' admin, taking the admin label printer.
        If AdminCount > 0 Then
            'Show Logon Screen
            Dim FF As New frmLogon
            FF.ShowDialog()
            FF = Nothing
            If CURRENTUSERID = "" Then
                End
            End If
        Else
            'Log straight on as Admin
            CURRENTUSERID_ISADMIN = True
            CURRENTUSERID_LABELSPRINTER = sqlCon.GetSQLString("Admin Label Printer")
        End If

        ' The settings object is built from the SettingDefaults values.
        Settings = New classSettings(SettingDefaults.Values)

        'Use functions instead of Sage's Business Logic for the Transit locations
        dtTransitLocations = sqlCon.Fetch(SQLFetchTable.TransitLocations)


        'Used in the Stock Take Settings Tab
        dtWarehouses = sqlCon.Fetch(SQLFetchTable.AllWarehouses)

        ' The settings and every settings grid are reset for all users. Order routes and the
        ' stored passwords are loaded only for an admin session.
        Dim cSupport As New ClassSupport
        cSupport.ResetSettings()
        cSupport.ResetGridUsers()
        cSupport.ResetGridSalesReps()
        cSupport.ResetGridCrystalDefaultPrinters()
        cSupport.ResetGridPrintQueue()

        If CURRENTUSERID_ISADMIN Then
            cSupport.PopulateOrderRoutes()
            cSupport.GetSagePasswords()
        Else
        End If

        cSupport = Nothing

        GetTCSettings()

        GetSettings_Sage200()

        If CURRENTUSERID_ISADMIN Then
        End If

        ' These tables are shared globals, bound below through their DefaultView, so grid edits
        ' change the tables themselves.
        dtUsers = sqlCon.Fetch(SQLFetchTable.Users)
        dtSalesReps = sqlCon.Fetch(SQLFetchTable.SalesReps)
        dtCrystalDefaultPrinters = sqlCon.Fetch(SQLFetchTable.CrystalDefaultPrinters)
        ' The keys let rows be found by Name and ReportName, and adding a second row with the same
        ' key raises a ConstraintException. Under Mono the grids keep a blank row in place of their
        ' new row (KeepBlankRow), so the keys take one blank; the writes skip blank rows.
        dtSalesReps.PrimaryKey = {dtSalesReps.Columns("Name")}
        dtCrystalDefaultPrinters.PrimaryKey = {dtCrystalDefaultPrinters.Columns("ReportName")}
        ' Setting PrimaryKey turns AllowDBNull off for the key column. It is turned back on
        ' afterwards, in this order, so the single blank row can exist.
        dtSalesReps.Columns("Name").AllowDBNull = True
        dtCrystalDefaultPrinters.Columns("ReportName").AllowDBNull = True
        dtPrintQueue = sqlCon.Fetch(SQLFetchTable.PrintQueue)

        ffrmSettings.gridUsers.DataSource = dtUsers.DefaultView
        ffrmSettings.gridSalesReps.DataSource = dtSalesReps.DefaultView
        ffrmSettings.gridCrystalDefaultPrinters.DataSource = dtCrystalDefaultPrinters.DefaultView
        ' KeepBlankRow runs after binding because it works on the bound grid.
        KeepBlankRow(ffrmSettings.gridSalesReps)
        KeepBlankRow(ffrmSettings.gridCrystalDefaultPrinters)
        ffrmSettings.gridPrintQueue.DataSource = dtPrintQueue.DefaultView
        ffrmSettings.ProgressBarRestartService.Visible = False
        ffrmSettings.lblRestartProgress.Text = ""

        lblLastBarcode.Text = ""
        lblVersion.Text = "V" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString

        ' The type and message go into shared fields before the thread starts, because TCPSend
        ' reads them there. The VER reply fills the version label on the settings form.
        SendXMLMsgType = "VER"
        SendXMLMsg = "<VER></VER>"
        Dim tcp2 As New System.Threading.Thread(AddressOf TCPSend)
        tcp2.Start()

        ' Resets the status bar and cursor to idle after the load work above.
        HideSQLBusy()

        sqlCon = Nothing
        lic = Nothing

        ' Opening Barcodes first creates that screen and starts the product load on
        ' BackgroundWorker1.
        ChangeForm("Barcodes")

        'Open Sage passwords
        SageUser2 = "TC2"
        SagePassword2 = "<SAGE_PASSWORD>"

    End Sub

    ''' <summary>
    ''' The BindingContext lookup for the grid's DataSource and DataMember returns the same
    ''' CurrencyManager the grid uses, so Position is the grid's current row. Because the list is
    ''' the DefaultView, Position indexes the view's sorted and filtered order, not the table.
    ''' Delete marks the row Deleted, or removes it outright if it was only added, and it drops out
    ''' of the view.
    ''' </summary>
    Public Sub SalesRepDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cmCurrent As CurrencyManager
        Dim dvCurrent As DataView

        cmCurrent = CType(ffrmMain.BindingContext(ffrmSettings.gridSalesReps.DataSource, ffrmSettings.gridSalesReps.DataMember), CurrencyManager)
        dvCurrent = CType(cmCurrent.List, DataView)

        ' Position is -1 when the grid has no current row, and nothing is deleted then. Under Mono
        ' the right-click began an edit of the row's cell: it is cancelled and the grid leaves the
        ' row first, so that the edit is not written onto the next row and no stale cell is left.
        If (cmCurrent.Position > -1) Then
            ffrmSettings.gridSalesReps.CancelEdit()
            ffrmSettings.gridSalesReps.CurrentCell = Nothing
            dvCurrent.Item(cmCurrent.Position).Delete()
            ' Restores the blank row after the delete, which may have taken it out of the view.
            KeepBlankRow(ffrmSettings.gridSalesReps)
        End If
    End Sub

    ''' <summary>
    ''' Same steps as SalesRepDelete for the report printers grid, whose table is keyed on
    ''' ReportName.
    ''' </summary>
    Public Sub CrystalDefaultPrinterDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cmCurrent As CurrencyManager
        Dim dvCurrent As DataView

        cmCurrent = CType(ffrmMain.BindingContext(ffrmSettings.gridCrystalDefaultPrinters.DataSource, ffrmSettings.gridCrystalDefaultPrinters.DataMember), CurrencyManager)
        dvCurrent = CType(cmCurrent.List, DataView)

        If (cmCurrent.Position > -1) Then
            ffrmSettings.gridCrystalDefaultPrinters.CancelEdit()
            ffrmSettings.gridCrystalDefaultPrinters.CurrentCell = Nothing
            dvCurrent.Item(cmCurrent.Position).Delete()
            KeepBlankRow(ffrmSettings.gridCrystalDefaultPrinters)
        End If
    End Sub

    ''' <summary>
    ''' First hides every child screen that exists, is visible and is not the target. Then it clears
    ''' all button backgrounds and creates the target on its first visit before showing it. Screens
    ''' are never disposed here, so their state persists between visits. Example: ChangeForm("Lots")
    ''' from Barcodes hides ffrmBarcodes, builds ffrmLots once and shows it.
    ''' </summary>
    Public Sub ChangeForm(ByVal inFormName As String)

        If Not IsNothing(ffrmBarcodes) Then
            If ffrmBarcodes.Visible = True And Not inFormName = "Barcodes" Then ffrmBarcodes.Hide()
        End If
        If Not IsNothing(ffrmSerials) Then
            If ffrmSerials.Visible = True And Not inFormName = "Serials" Then ffrmSerials.Hide()
        End If
        If Not IsNothing(ffrmOrdersToGo) Then
            If ffrmOrdersToGo.Visible = True And Not inFormName = "OrdersToGo" Then ffrmOrdersToGo.Hide()
        End If
        If Not IsNothing(ffrmStockTake) Then
            If ffrmStockTake.Visible = True And Not inFormName = "StockTake" Then ffrmStockTake.Hide()
        End If
        If Not IsNothing(ffrmLocations) Then
            If ffrmLocations.Visible = True And Not inFormName = "Locations" Then ffrmLocations.Hide()
        End If
        If Not IsNothing(ffrmLots) Then
            If ffrmLots.Visible = True And Not inFormName = "Lots" Then ffrmLots.Hide()
        End If
        If Not IsNothing(ffrmSerials) Then
            If ffrmSerials.Visible = True And Not inFormName = "Serials" Then ffrmSerials.Hide()
        End If
        If Not IsNothing(ffrmReports) Then
            If ffrmReports.Visible = True And Not inFormName = "Reports" Then ffrmReports.Hide()
        End If
        If Not IsNothing(ffrmSettings) Then
            If ffrmSettings.Visible = True And Not inFormName = "Settings" Then ffrmSettings.Hide()
        End If

        ' Every button background is cleared, and this method sets none back.
        btnBarcodes.BackgroundImage = Nothing
        btnSerialNumbers.BackgroundImage = Nothing
        btnOrdersToGo.BackgroundImage = Nothing
        btnStockTake.BackgroundImage = Nothing
        btnLocations.BackgroundImage = Nothing
        btnReports.BackgroundImage = Nothing
        btnSettings.BackgroundImage = Nothing


        'Create New Form
        Select Case inFormName
            ' On first creation the busy marquee is shown and products load on BackgroundWorker1,
            ' and RunWorkerCompleted hides the marquee again. RunWorkerAsync throws if the worker
            ' is still busy, and the catch below reports that. The scan mode is set on every
            ' visit, not only the first.
            Case "Barcodes"

                Try
                    If IsNothing(ffrmBarcodes) Then
                        ffrmBarcodes = New frmBarcodes
                        ffrmBarcodes.MdiParent = Me
                        ffrmBarcodes.FormBorderStyle = FormBorderStyle.None
                        ffrmBarcodes.Dock = DockStyle.Fill

                        ShowSQLBusy()
                        Dim [myClass] As New ClassBarcodes
                        [myClass].Initialise()
                        [myClass] = Nothing

                        CurrentBackGroundTask = BackGroundTasks.GetProducts
                        BackgroundWorker1.RunWorkerAsync()
                    End If
                    ffrmBarcodes.Show()

                    ScanMode = ScanMode.SearchProducts
                Catch ex As Exception
                    ErrorHandler_GeneralException(ex, "ChangeForm, Changing to:" & inFormName)
                End Try

            ' Only this case and Barcodes set ScanMode. The other screens keep whatever mode was
            ' last set.
            Case "Serials"
                Try
                    If IsNothing(ffrmSerials) Then
                        ffrmSerials = New frmSerials
                        ffrmSerials.MdiParent = Me
                        ffrmSerials.FormBorderStyle = FormBorderStyle.None
                        ffrmSerials.Dock = DockStyle.Fill

                        Dim [myClass] As New ClassSerials
                        [myClass].Initalise()
                        [myClass] = Nothing
                    End If
                    ffrmSerials.Show()

                    ScanMode = ScanMode.SearchSerials
                Catch ex As Exception
                    ErrorHandler_GeneralException(ex, "ChangeForm, Changing to:" & inFormName)
                End Try

            Case "OrdersToGo"
                Try
                    If IsNothing(ffrmOrdersToGo) Then
                        ffrmOrdersToGo = New frmOrdersToGo
                        ffrmOrdersToGo.MdiParent = Me
                        ffrmOrdersToGo.FormBorderStyle = FormBorderStyle.None
                        ffrmOrdersToGo.Dock = DockStyle.Fill

                        Dim [myClass] As New ClassSOPOrders
                        [myClass].Initialise()
                        [myClass] = Nothing
                    End If
                    ffrmOrdersToGo.Show()
                Catch ex As Exception
                    ErrorHandler_GeneralException(ex, "ChangeForm, Changing to:" & inFormName)
                End Try

            Case "Locations"
                Try
                    If IsNothing(ffrmLocations) Then
                        ffrmLocations = New frmLocations
                        ffrmLocations.MdiParent = Me
                        ffrmLocations.FormBorderStyle = FormBorderStyle.None
                        ffrmLocations.Dock = DockStyle.Fill

                        Dim [myClass] As New ClassMultipleLocations
                        [myClass].Initialise()
                        [myClass] = Nothing
                    End If
                    ffrmLocations.Show()
                    ' Focus is given after Show because a control can take focus only once it is
                    ' visible.
                    ffrmLocations.txtLocationsStockCode.Focus()
                Catch ex As Exception
                    ErrorHandler_GeneralException(ex, "ChangeForm, Changing to:" & inFormName)
                End Try

            Case "Lots"
                Try
                    If IsNothing(ffrmLots) Then
                        ffrmLots = New frmLots
                        ffrmLots.MdiParent = Me
                        ffrmLots.FormBorderStyle = FormBorderStyle.None
                        ffrmLots.Dock = DockStyle.Fill

                        Dim [myClass] As New ClassLots
                        [myClass].Initialise()
                        [myClass] = Nothing
                    End If
                    ffrmLots.Show()
                    ffrmLots.txtLotsStockCode.Focus()
                Catch ex As Exception
                    ErrorHandler_GeneralException(ex, "ChangeForm, Changing to:" & inFormName)
                End Try

            Case "StockTake"
                Try
                    If IsNothing(ffrmStockTake) Then
                        ffrmStockTake = New frmStockTake
                        ffrmStockTake.MdiParent = Me
                        ffrmStockTake.FormBorderStyle = FormBorderStyle.None
                        ffrmStockTake.Dock = DockStyle.Fill
                        ' The review tab is removed only at creation, which happens once, so later
                        ' visits find it already gone.
                        ffrmStockTake.TabControl1.Controls.Remove(ffrmStockTake.tabReview)

                        ffrmStockTake.btnStockTakeListNew.Enabled = True

                        Dim [myClass] As New ClassStockTake
                        [myClass].Initialise()
                        [myClass] = Nothing

                        Dim myClass2 As New ClassListBuilder
                        myClass2.PopulateTreeviewListBuilder()
                        myClass2 = Nothing

                    End If
                    ffrmStockTake.Show()
                Catch ex As Exception
                    ErrorHandler_GeneralException(ex, "ChangeForm, Changing to:" & inFormName)
                End Try

            ' The settings form already exists from load, so it needs no creation step or error
            ' handling.
            Case "Settings"
                ffrmSettings.Show()

            Case "Reports"
                Try
                    If IsNothing(ffrmReports) Then
                        ffrmReports = New frmReports
                        ffrmReports.MdiParent = Me
                        ffrmReports.FormBorderStyle = FormBorderStyle.None
                        ffrmReports.Dock = DockStyle.Fill

                        Dim [myClass] As New ClassReports
                        [myClass].InitialiseReportsTree()
                        [myClass] = Nothing

                    End If

                    ffrmReports.Show()
                Catch ex As Exception
                    ErrorHandler_GeneralException(ex, "ChangeForm, Changing to:" & inFormName)
                End Try
        End Select

    End Sub

    ''' <summary>
    ''' "BUSY" starts a marquee and a wait cursor, and "IDLE" returns to block style at 0 with the
    ''' default cursor. Any other string changes nothing.
    ''' </summary>
    Public Sub UpdateStatus(ByVal inStatus As String)
        Select Case inStatus
            Case "BUSY"
                lblSearching.Text = "Searching..."
                StatusProgressBar1.Style = ProgressBarStyle.Marquee
                StatusProgressBar1.MarqueeAnimationSpeed = 100
                Cursor.Current = Cursors.WaitCursor

            Case "IDLE"
                lblSearching.Text = ""
                StatusProgressBar1.Style = ProgressBarStyle.Blocks
                StatusProgressBar1.Value = 0
                Cursor.Current = Cursors.Default
        End Select
    End Sub

    Public Sub ShowSQLBusy()
        UpdateStatus("BUSY")
    End Sub

    Public Sub HideSQLBusy()
        UpdateStatus("IDLE")
    End Sub

    Private Sub btnBarcodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarcodes.Click
        ChangeForm("Barcodes")
    End Sub

    Private Sub btnSOPOrders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrdersToGo.Click
        ChangeForm("OrdersToGo")
    End Sub

    Private Sub btnLocations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocations.Click
        ChangeForm("Locations")
    End Sub

    Private Sub btnStockTake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockTake.Click
        ChangeForm("StockTake")
    End Sub

    Private Sub btnInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub btnSerialNumbers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSerialNumbers.Click
        ChangeForm("Serials")
    End Sub

    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        ChangeForm("Settings")
    End Sub

    Private Sub btnReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReports.Click
        ChangeForm("Reports")
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread and only fills global DataTables, leaving all control updates
    ''' to RunWorkerCompleted. CurrentBackGroundTask must be set before RunWorkerAsync, and
    ''' GetSerials reads CurrentSerials_Stock_Code.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim sqlCon As New ClassSQL
        Dim sageSQL As New classSage200SQL

        Select Case CurrentBackGroundTask
            Case BackGroundTasks.GetProducts
                dtProducts = sqlCon.Fetch(SQLFetchTable.Products)

            Case BackGroundTasks.GetSerials
                dtSerials = sageSQL.FetchSerialNumbers(CurrentSerials_Stock_Code)

        End Select

        sqlCon = Nothing
        sageSQL = Nothing
    End Sub

    ''' <summary>
    ''' Raised on the UI thread when the worker was started from it. The populate step runs only if
    ''' its screen has been created.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        HideSQLBusy()
        Select Case CurrentBackGroundTask

            Case BackGroundTasks.GetProducts
                If Not IsNothing(ffrmBarcodes) Then
                    Dim [myClass] As New ClassBarcodes
                    [myClass].PopulateProducts()
                    [myClass] = Nothing
                End If

            Case BackGroundTasks.GetSerials
                If Not IsNothing(ffrmSerials) Then
                    Dim [myClass] As New ClassSerials
                    [myClass].ShowSerials()
                    [myClass] = Nothing
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Mono's SerialPort reads the scanner but never raises DataReceived, so there this timer
    ''' raises it whenever bytes are waiting.
    ''' </summary>
    Private WithEvents ScannerPoll As New System.Windows.Forms.Timer With {.Interval = 100, .Enabled = RUNNINGUNDERMONO}
    ''' <summary>
    ''' Runs on the UI thread every 100 ms and passes Nothing for the event args, which the handler
    ''' does not read. Its Invoke call then runs on the same thread, synchronously.
    ''' </summary>
    Private Sub ScannerPoll_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScannerPoll.Tick
        If oSerialPort.IsOpen AndAlso oSerialPort.BytesToRead > 0 Then oSerialPort_DataReceived(oSerialPort, Nothing)
    End Sub

    ''' <summary>
    ''' On Windows this event is raised on a secondary thread, which is why SearchBarcode is reached
    ''' through Invoke. Example: reads "50123" and then "45" followed by CR and LF build "5012345",
    ''' plus the line end, and the string sent is "5012345". A lone LF arriving after the CR is kept
    ''' and stripped with the next scan.
    ''' </summary>
    Private Sub oSerialPort_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles oSerialPort.DataReceived
        '----------------------------------------------------------------------------
        ' Handle an incoming scan from the scanner
        '----------------------------------------------------------------------------
        Try
            BarcodeScan = BarcodeScan & oSerialPort.ReadExisting()

            If BarcodeScan.IndexOf(Chr(13)) > -1 Then
                BarcodeScan = BarcodeScan.Replace(Chr(10), "")
                BarcodeScan = BarcodeScan.Replace(Chr(13), "")

                Dim delReceiveScan As New delegateMainThread(AddressOf SearchBarcode)
                Me.Invoke(delReceiveScan, BarcodeScan)
                delReceiveScan = Nothing

                BarcodeScan = ""
            End If

        Catch ex As Exception
            ' Clearing the buffer and the port's input after an error keeps a broken partial scan
            ' from joining the next one.
            BarcodeScan = ""
            oSerialPort.DiscardInBuffer()
        End Try
    End Sub
    '-----------------------------------------------------------------------------
    ' Barcode has been read correctly, update the appropriate screen
    '-----------------------------------------------------------------------------
    Public Delegate Sub delegateMainThread(ByVal text As String)
    ''' <summary>
    ''' Runs on the UI thread. Empty input, or a ScanMode of None, is ignored. The two entry
    ''' dialogs, which must be open when their mode is set, get the code with normal colour and
    ''' font, and the caret moves to the end. Product and placeholder scans go to their classes.
    ''' </summary>
    Private Sub SearchBarcode(ByVal inBarcode As String)
        If inBarcode <> "" And ScanMode <> ScanMode.None Then
            lblLastBarcode.Text = "Last barcode=" & inBarcode
            Select Case ScanMode
                Case ScanMode.AddBarcodes
                    ffrmAddBarcode.txtNewBarcode.Text = inBarcode
                    ffrmAddBarcode.txtNewBarcode.ForeColor = SystemColors.ControlText
                    ffrmAddBarcode.txtNewBarcode.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular)
                    'keep the cursor lit up
                    ffrmAddBarcode.txtNewBarcode.SelectionStart = ffrmAddBarcode.txtNewBarcode.TextLength
                Case ScanMode.EditSerial
                    ffrmEditSerial.txtSN.Text = inBarcode
                    ffrmEditSerial.txtSN.ForeColor = SystemColors.ControlText
                    ffrmEditSerial.txtSN.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular)
                    'keep the cursor lit up
                    ffrmEditSerial.txtSN.SelectionStart = ffrmEditSerial.txtSN.TextLength
                Case ScanMode.SearchProducts
                    Dim [myClass] As New ClassBarcodes
                    [myClass].SearchBarcode(inBarcode)
                    [myClass] = Nothing
                Case ScanMode.SearchSerials
                    ffrmSerials.txtSearchSerialNumber.Text = inBarcode
                Case ScanMode.AddSerialPlaceholder
                    Dim [myClass] As New ClassSerials
                    [myClass].Placeholder_Replace(inBarcode)
                    [myClass] = Nothing
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Runs on its own thread. The reply from WaitForResponse replaces WriteMsg's return value. The
    ''' outer Object array is Invoke's parameter list and the inner one is TCPResponse's single
    ''' arguments() parameter, so arguments(0) is the reply string, or Nothing for an empty reply or
    ''' "ERROR". Invoke blocks this thread until TCPResponse returns. When the client is Nothing, no
    ''' reply handler runs.
    ''' </summary>
    Public Sub TCPSend()
        Dim ReturnXML As String

        If Not IsNothing(classTCPclient) Then
            ReturnXML = classTCPclient.WriteMsg(SendXMLMsg)

            ReturnXML = classTCPclient.WaitForResponse()

            m_TCPResponseDelegate = New TCPResponseDelegateType(AddressOf TCPResponse)

            If ReturnXML <> "" And ReturnXML <> "ERROR" Then
                Try
                    Me.Invoke(m_TCPResponseDelegate, New Object() {New Object() {ReturnXML}})
                Catch ex As Exception

                End Try
            Else
                Me.Invoke(m_TCPResponseDelegate, New Object() {New Object() {Nothing}})
            End If

            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Sends one request to the Core Server on its own thread, as the VER request is sent at
    ''' start; TCPResponse dispatches the reply on inMsgType.
    ''' </summary>
    Public Sub TCPSendRequest(ByVal inMsgType As String, ByVal inXMLMsg As String)
        ' Both fields are written before the thread starts, because TCPSend and TCPResponse read
        ' them rather than parameters.
        SendXMLMsgType = inMsgType
        SendXMLMsg = inXMLMsg
        Dim tcp As New System.Threading.Thread(AddressOf TCPSend)
        tcp.Start()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. The request type is copied and cleared first, so the dispatch uses
    ''' the type of the request being answered. arguments(0) holds the reply XML or Nothing. For
    ''' RESTARTSERVICE and VER, the attribute is read from the document's first node, "response" and
    ''' "tcversion" respectively, and any parse failure is swallowed.
    ''' </summary>
    Public Sub TCPResponse(ByVal arguments() As Object)
        Dim doc As XmlDocument
        Dim node As XmlNode
        Dim RESP As String

        Dim CurrentSendXMLMsgType As String = SendXMLMsgType

        SendXMLMsgType = ""

        doc = New XmlDocument

        HideSQLBusy()

        Select Case CurrentSendXMLMsgType

            ' The product table is reloaded only when the wait form is still open. If it was
            ' closed already, nothing is fetched.
            Case "GETPRODUCTS"
                If Not IsNothing(ffrmGetProducts) Then
                    ffrmGetProducts.Close()
                    ffrmGetProducts = Nothing

                    CurrentBackGroundTask = BackGroundTasks.GetProducts
                    BackgroundWorker1.RunWorkerAsync()

                End If

            Case "GETSTOCKLEVELS"
                If Not IsNothing(ffrmGetProducts) Then
                    ffrmGetProducts.Close()
                    ffrmGetProducts = Nothing
                End If
            Case "STOCKTAKESAVE"

            Case "GETSERIALSTOTALS"
                Dim [myClass] As New ClassSerials
                [myClass].ProcessCompleted_GetSerialsTotals(arguments(0))
                [myClass] = Nothing

            Case "GETLOCATIONSTOTALS"
                Dim [myClass] As New ClassMultipleLocations
                [myClass].PopulateLocations()
                [myClass].ProcessCompleted_GetLocationsTotals(arguments(0))
                [myClass] = Nothing

            Case "GETSTOCKTRANS"
                If Not IsNothing(ffrmGetProducts) Then
                    ffrmGetProducts.Close()
                End If
                ' Reloads the product named by CurrentLocations_Stock_Code after its stock
                ' transactions arrive.
                Dim [myClass] As New ClassMultipleLocations
                [myClass].PopulateProduct(CurrentLocations_Stock_Code)
                [myClass].ShowDiffImage()
                [myClass] = Nothing

            Case "LOGOFF_TC2"
                ffrmSettings.LogoffTC2_Complete(arguments(0))

            ' VB Select Case does not fall through, so PRINTLABEL does nothing and only LOCKORDER
            ' and UNLOCKORDER reach LockOrder_Complete, which receives the raw reply or Nothing.
            Case "PRINTLABEL"
            Case "LOCKORDER", "UNLOCKORDER"
                ffrmSettings.LockOrder_Complete(arguments(0))

            Case "RESTARTSERVICE"

                If Not IsNothing(arguments(0)) Then

                    Try
                        doc.LoadXml(arguments(0))
                        RESP = doc.FirstChild.Attributes("response").Value
                        MessageBox.Show(RESP, "Restart Windows Service", MessageBoxButtons.OK, MessageBoxIcon.None)

                    Catch ex As Exception

                    End Try
                End If

                ffrmSettings.ProgressBarRestartService.Visible = False

            Case "VER"

                If Not IsNothing(arguments(0)) Then

                    Try
                        doc.LoadXml(arguments(0))
                        node = doc.FirstChild
                        TCVersion = node.Attributes("tcversion").Value
                        ffrmSettings.labSettingsTCversion.Text = TCVersion

                    Catch ex As Exception

                    End Try
                End If

            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' FormClosed handler for the wait form. It removes itself with the same AddressOf it was added
    ''' with, then clears the global so the TCPResponse checks find no form.
    ''' </summary>
    Public Sub ffrmGetProductsClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        RemoveHandler ffrmGetProducts.FormClosed, AddressOf ffrmGetProductsClosed
        ffrmGetProducts = Nothing
    End Sub

    ''' <summary>
    ''' Matches TCPResponse's signature so Control.Invoke can call it with the reply wrapped in an
    ''' array.
    ''' </summary>
    Private Delegate Sub TCPResponseDelegateType(ByVal arguments() As Object)

    Private Sub btnLots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLots.Click
        ChangeForm("Lots")
    End Sub
End Class
