' Holds the program's shared state as module-level globals: database connections, settings read
' from an INI file and from the Settings tables, shared DataTables and views, the current
' selections and single instances of the forms. Helpers here read and apply that state.
' ReadINIfile, which needs DATAPATH set, fills CONNECTION_SQL, SCANNERCOMMPORT and
' SERVERIPADDRESS. GetTCSettings and GetSettings_Sage200 query over CONN to fill more globals and
' the settings form's controls, with the second passing its stored connection string through
' DecryptConnectionString. The remaining helpers open and close the main form's serial port,
' adjust DataGridView behaviour when running under Mono, convert database values, build report
' logon details and append diagnostics to a log under APPPATH.
Imports System.Data.SqlClient
Imports System.Threading
Imports System.ComponentModel
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO
Imports System.Data.SqlTypes
Imports System.Security.Cryptography
Imports System.Security
Imports Sage.Accounting.Systemwide


Module Module1

    ''' <summary>
    ''' Folder where ErrorHandler_GeneralException appends Errors.Log. The name is joined on with a
    ''' backslash, so the path is expected without a trailing separator.
    ''' </summary>
    Public APPPATH As String
    Friend UserPreferences As New UserPreferences
    ''' <summary>
    ''' Connection queried by GetTCSettings and GetSettings_Sage200. SqlDataAdapter.Fill opens a
    ''' closed connection for the query and closes it again, and leaves an already open one open.
    ''' </summary>
    Public CONN As SqlConnection
    Public CONN_SAGE200 As SqlConnection
    ''' <summary>
    ''' Starts at -1, before any stocktake has been started.
    ''' </summary>
    Public CurrentStockTakeID As Integer = -1   'This Variable changes when a stocktake is started or finished

    'Default Settings - Start
    Public CONNECTION_SQL As String
    ''' <summary>
    ''' Folder holding sage200.ini for ReadINIfile. Like APPPATH, it is joined with a backslash, and
    ''' it must be set before ReadINIfile runs.
    ''' </summary>
    Public DATAPATH As String
    Public SHAREDPATH As String
    Public SAGECOMPANY As String
    ''' <summary>
    ''' Set by GetTCSettings from the DecimalPlaces column. A value from 0 to 6 selects the pattern
    ''' stored in FormatColumn_DecPlaces.
    ''' </summary>
    Public QTYDECIMALPLACES As Integer
    ''' <summary>
    ''' Written by ReadINIfile from a TCPSERVER key in any section, and by GetTCSettings from a
    ''' non-null TCPServer column, so whichever runs later wins.
    ''' </summary>
    Public SERVERIPADDRESS As String
    ''' <summary>
    ''' Comes from the TCPPort column, or is 8558 when that column is null.
    ''' </summary>
    Public SERVERIPPORT As Integer
    ''' <summary>
    ''' A .NET custom numeric format: zeros are decimals that always show and # are optional ones,
    ''' six places in all.
    ''' </summary>
    Public FormatColumn_DecPlaces As String
    Public SQL_Print_Messages As String
    ''' <summary>
    ''' DNOTE_FILENAME, GRN_FILENAME and INVOICE_FILENAME are set by GetTCSettings only from
    ''' non-null columns. Otherwise they keep their previous value.
    ''' </summary>
    Public DNOTE_FILENAME As String
    Public GRN_FILENAME As String
    Public INVOICE_FILENAME As String
    Public CURRENTUSERID_LABELSPRINTER As String
    Public CURRENTUSERID_SOPMODE As String
    ''' <summary>
    ''' Becomes "Lot No" when the Lots_Label column is null.
    ''' </summary>
    Public LOTS_LABEL As String
    'Default Settings - End


    'Variables used with messages to the Scanner
    Public SendXMLMsg As String
    Public SendXMLMsgType As String

    'DataTables so everything gets referenced to the same DT
    Public dtTraceableItems As DataTable
    Public dtTraceableItemMovements As DataTable
    Public dtTransitLocations As DataTable
    Public dtProducts As DataTable
    Public dtBarcodes As DataTable
    Public dvProducts As DataView
    Public dtPacks As DataTable
    Public dtSerials As DataTable
    Public dtPriorityOrders As DataTable
    Public dtOrderRoutes As DataTable
    Public dtTaskScheduler As DataTable
    Public dtStockTakeHeaders As DataTable
    Public dtStockTakeItems As DataTable
    Public dvStockTake As DataView
    Public dtAllStockListProducts As DataTable
    Public dtStockTakeLocations As DataTable
    Public dvStockTakeLocations As DataView
    Public dtPrintQueue As DataTable
    Public dtTree As DataTable
    Public dtLocations As DataTable
    Public dvLocations As DataView
    Public dtLots As DataTable
    Public dvLots As DataView

    Public dtDistinct_Stock_Cat As DataTable
    Public dtDistinct_Dept_Number As DataTable
    Public dtDistinct_Purchase_Ref As DataTable
    Public dtDistinct_SageLocation As DataTable

    Public dtListBuilder As DataTable

    Public Settings As classSettings

    Public dtUsers As DataTable
    Public dtWarehouses As DataTable
    Public dtSalesReps As DataTable
    Public dtCrystalDefaultPrinters As DataTable

    Public TCVersion As String

    ''' <summary>
    ''' The three default labels are set only when their columns are non-null, so a null column
    ''' leaves the earlier value in place.
    ''' </summary>
    Public DEFAULT_BARCODE_LABEL As String
    Public DEFAULT_SHELF_LABEL As String
    Public DEFAULT_SERIAL_LABEL As String

    'Sage Connection String
    Public CONNECTIONSTRING_SAGE200 As String
    Public SageUser2 As String
    Public SagePassword2 As String

    ''' <summary>
    ''' A tree node that carries a list's ID and type beside its display text. Code handed the node
    ''' can cast it back to read both values.
    ''' </summary>
    Public Class NewStockTake_TreeNode
        Inherits System.Windows.Forms.TreeNode
        Public ListID As Integer
        Public ListType As String

        ''' <summary>
        ''' Stores the two values and then the display text. Nothing is checked, so any ID or type
        ''' is accepted.
        ''' </summary>
        Public Sub New(ByVal inText As String, ByVal inListID As Integer, ByVal inListType As String)
            ListID = inListID
            ListType = inListType
            Me.Text = inText
        End Sub
    End Class
    Public CurrentStock_Code As String   'This Variable changes when user selects another Product
    Public CurrentStock_Item_Desc As String   'This Variable changes when user selects another Product

    ''' <summary>
    ''' Starts at the first row, index 0.
    ''' </summary>
    Public CurrentProductsRowIndex As Integer = 0

    Public CurrentTaskID As String  'If the Tasks are being viewed by the Task Engine Run

    Public CurrentSerials_Stock_Code As String
    Public CurrentSerials_SerialMode As SerialMode
    Public CurrentSerials_AddReference As String
    Public StockTakeColumnsAddedTogether As Boolean
    ''' <summary>
    ''' GetTCSettings sets the three review percentages from their columns, or to 5, 10 and 20
    ''' respectively when a column is null.
    ''' </summary>
    Public StockTakeReview_FilterPercent1 As Double
    Public StockTakeReview_FilterPercent2 As Double
    Public StockTakeReview_FilterPercent3 As Double

    Public CurrentListID As Integer  'This Variable changes when user selects another List
    Public StockTakeShowSubTotal As Boolean

    Public OriginalLastCostPrice As Double

    Public CurrentStockTakeListType As StockTakeListType

    Public Const WELTALOR_APPID As String = "YOUR_APP_ID"
    ' Under Mono a few grid, menu and serial-port behaviours are met by the code (see README).
    Public ReadOnly RUNNINGUNDERMONO As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
    ''' <summary>
    ''' Integer fields start at 0. ReadINIfile changes this only when the INI value is numeric.
    ''' </summary>
    Public SCANNERCOMMPORT As Integer 'Serial Port number that the Scanner in connected to (eg. COM1 = 1)
    Public ScanMode As ScanMode


    Public TCPClientThread As classTCPclient

    Public EncryptedByteArray As Byte()

    Public CurrentOrderRouteID As Integer

    Public CurrentLocations_Stock_Code As String    'Set when 'Record-In-Sage' Button is clicked - used when record-in-sage has completed
    Public CurrentLocations_Qty_In_Sage As Double   'Set when 'Record-In-Sage' Button is clicked - used when record-in-sage has completed
    Public CurrentLocations_QtyPending_SageUpdate As Double 'Set when 'Record-In-Sage' Button is clicked - used when record-in-sage has completed
    Public CurrentLocations_TraceableItem_Mode As SerialMode
    Public CurrentLocations_HasSageTotal As Boolean

    Public ChangeLocation_StockCode As String
    Public ChangeLocation_SageLocation As String

    Public CurrentLots_Stock_Code As String

    Public Attribute_1_Label As String
    Public Attribute_4_Label As String
    Public Attribute_7_Label As String

    Public CURRENTUSERID As String
    Public CURRENTUSERID_ISADMIN As Boolean

    Public CurrentBackGroundTask As BackGroundTasks

    ''' <summary>
    ''' Single shared form instances. GetTCSettings writes into ffrmSettings' controls, and the
    ''' scanner helpers use ffrmMain.oSerialPort, so those forms must exist before those calls.
    ''' </summary>
    Public ffrmMain As frmMain
    Public ffrmBarcodes As frmBarcodes
    Public ffrmSerials As frmSerials
    Public ffrmOrdersToGo As frmOrdersToGo
    Public ffrmSettings As frmSettings
    Public ffrmStockTake As frmStockTake
    Public ffrmLocations As frmLocations
    Public ffrmReports As frmReports
    Public ffrmAddBarcode As frmAddBarcode
    Public ffrmEditSerial As frmEditSerial
    Public ffrmGetProducts As frmGetProducts
    Public ffrmLots As frmLots

    'Procedure writes General Exceptions to the Error.log
    Public Sub ErrorHandler_GeneralException(ByVal ex As Exception, ByVal InProcedureName As String)
        ' Builds a summary that starts with a line break, so that after the "==>" marker it begins
        ' on a fresh line. Each exception property is added only when it is not Nothing.
        Dim strError As String = ""
        strError = strError & vbCrLf & "Procedure Name: " & InProcedureName & vbCrLf

        If IsNothing(ex.Message) = False Then
            strError = strError & "Message: " & ex.Message.ToString & vbCrLf
        End If

        If IsNothing(ex.InnerException) = False Then
            ' InnerException.ToString gives the inner exception's type, message and stack trace,
            ' not just its message.
            strError = strError & "InnerException: " & ex.InnerException.ToString & vbCrLf
        End If

        If IsNothing(ex.Source) = False Then
            strError = strError & "Source: " & ex.Source.ToString & vbCrLf
        End If

        If IsNothing(ex.TargetSite) = False Then
            strError = strError & "TargetSite:" & ex.TargetSite.ToString & vbCrLf
        End If

        'Now append the string to the file creating the file if it does not exist
        Dim fs As IO.StreamWriter = Nothing
        ' File.AppendText below creates Errors.Log when it is absent and appends to it otherwise.
        Dim append_data As String = APPPATH & "\Errors.Log"

        Try
            fs = IO.File.AppendText(append_data)
            ' Every line starts with "FE," and the current time. The row of equals signs opens the
            ' block written by each call, so separate errors can be told apart in the log.
            fs.WriteLine("FE," & System.DateTime.Now & ", =========================================================================")
            ' Records the version as major.minor.build; the revision number is left out.
            fs.WriteLine("FE," & System.DateTime.Now & ", Exe Version=" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString)
            fs.WriteLine("FE," & System.DateTime.Now & ", OS Version: " & System.Environment.OSVersion.ToString)
            fs.WriteLine("FE," & System.DateTime.Now & ", Microsoft .NET Framework Version: " & System.Environment.Version.ToString)
            fs.WriteLine("FE," & System.DateTime.Now & ", Current Time Zone is: " & System.TimeZone.CurrentTimeZone.DaylightName)
            fs.WriteLine("FE," & System.DateTime.Now & ", Regional Settings: " & System.Globalization.RegionInfo.CurrentRegion.DisplayName)
            fs.WriteLine("FE," & System.DateTime.Now & ", Computer Name: " & System.Net.Dns.GetHostName)
            ' Logs the first address that the local host name resolves to. If the lookup throws,
            ' the Catch below ends the block early and the later lines are not written.
            fs.WriteLine("FE," & System.DateTime.Now & ", Local IP Address: " & System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList(0).ToString)

            'Get time since last PC reboot
            Dim SinceLastBoot As Double
            ' Environment.TickCount counts milliseconds since start-up, so dividing by 1000 and
            ' then 60 gives minutes. For example, 5,400,000 ms gives 5400 s, which is 90 minutes,
            ' rounded to a whole number below.
            SinceLastBoot = Environment.TickCount / 1000 / 60

            fs.WriteLine("FE," & System.DateTime.Now & ", Time since last PC Reboot:" & CType(Math.Round(SinceLastBoot, 0), String).ToString & " minutes")
            fs.WriteLine("FE," & System.DateTime.Now & ", General Exception Errror")
            fs.WriteLine("FE," & System.DateTime.Now & ", ==> " & strError)

        Catch ex2 As Exception
        Finally
            ' The writer is closed whether or not writing failed. Errors while logging are
            ' swallowed so that the handler raises nothing of its own.
            If fs IsNot Nothing Then fs.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads DATAPATH\sage200.ini line by line. Lines without "=" that start with "[" and end with
    ''' "]" change the current section, and lines with "=" are split at the first "=" into key and
    ''' value. CONNECTION_SQL is taken only inside [SAGE 200], while SCANNERCOMMPORT and TCPSERVER
    ''' are taken in any section, with later lines overwriting earlier ones. File.OpenText throws
    ''' when the file is missing, and that exception reaches the caller.
    ''' </summary>
    Public Sub ReadINIfile()
        Dim strFilename As String
        strFilename = DATAPATH & "\sage200.ini"

        'Open the file and read the contents    
        Dim myFile As IO.StreamReader = IO.File.OpenText(strFilename)
        Dim LineRead As String

        ' Starts as Nothing, so CONNECTION_SQL lines that come before any section header never
        ' match.
        Dim CurrentSection As String

        LineRead = myFile.ReadLine
        Do While LineRead IsNot Nothing

            Dim readposn As Integer
            ' InStr is 1-based and returns 0 when there is no "=". Only the first "=" splits the
            ' line, so any later ones stay in the value.
            readposn = InStr(LineRead, "=")
            If readposn > 0 Then

                ' The key is upper-cased but not trimmed, so "connection_sql=..." matches but
                ' "CONNECTION_SQL =..." does not. The section is compared with the header as
                ' stored: upper-cased and trimmed.
                If CurrentSection = "[SAGE 200]" And UCase(Mid(LineRead, 1, readposn - 1)) = "CONNECTION_SQL" Then
                    ' Asks Mid for one character more than remains after the "=". Mid stops at the
                    ' end of the string, so the value is the rest of the line.
                    CONNECTION_SQL = Mid(LineRead, readposn + 1, Len(LineRead) - (readposn) + 1)
                End If

                If UCase(Mid(LineRead, 1, readposn - 1)) = "SCANNERCOMMPORT" Then
                    ' A non-numeric value is skipped and the port keeps its earlier value. A
                    ' numeric one is converted from text to Integer on assignment.
                    If IsNumeric(Mid(LineRead, readposn + 1, Len(LineRead) - (readposn) + 1)) Then
                        SCANNERCOMMPORT = Mid(LineRead, readposn + 1, Len(LineRead) - (readposn) + 1)
                    End If
                End If

                If UCase(Mid(LineRead, 1, readposn - 1)) = "TCPSERVER" Then
                    ' Example: "TCPSERVER=abc" is 13 characters with "=" at 10, so Mid(line, 11,
                    ' 13 - 10 + 1) returns "abc".
                    SERVERIPADDRESS = Mid(LineRead, readposn + 1, Len(LineRead) - (readposn) + 1)
                End If
            Else
                ' Empty lines are skipped here because Substring(0, 1) would throw on them.
                If LineRead.Length > 0 Then
                    ' The first and last characters are checked on the untrimmed line, so a header
                    ' with spaces around it is not recognised. Trimming and upper-casing apply
                    ' only to the stored name.
                    If LineRead.Substring(0, 1) = "[" And LineRead.Substring(LineRead.Length - 1, 1) = "]" Then
                        CurrentSection = LineRead.ToUpper.Trim
                    End If
                End If
            End If

            LineRead = myFile.ReadLine
        Loop
        ' Closed only after the loop ends normally.
        myFile.Close()

    End Sub

    ''' <summary>
    ''' Builds Crystal Reports logon details from an ADO-style connection string. It splits the
    ''' string on ";" and each piece on "=", then maps Data Source, Database, UID or User ID, and
    ''' PWD or Password to ServerName, DatabaseName, UserID and Password. Unrecognised keys and
    ''' malformed pieces are ignored, so anything not found keeps ConnectionInfo's default.
    ''' </summary>
    Public Function ConnectCrystalReports(ByVal inConnectionString As String) As ConnectionInfo
        Dim ConnectionSettingsArr As String()
        Dim oConnListItems As String()
        Dim ConnListItem As String
        Dim connectionInfoItem As String
        Dim ci As New ConnectionInfo

        'Get individual Connection String settings
        ConnectionSettingsArr = inConnectionString.Split(";")

        'Split each setting by the equals sign.
        For Each ConnListItem In ConnectionSettingsArr
            ' A piece without "=" gives one element and is ignored. This includes the empty piece
            ' left after a trailing ";".
            oConnListItems = ConnListItem.Split("=")
            Select Case oConnListItems.Length
                Case 0 'no equals sign
                    'DONOTHING
                Case 1 'only one item before the equals
                    'DONOTHING

                Case 2  'a proper setting
                    ' The key is upper-cased but not trimmed, so "Data Source=srv; Database=db"
                    ' leaves the database unset, because " DATABASE" matches no case. Values are
                    ' taken exactly as written.
                    connectionInfoItem = oConnListItems(0).ToUpper
                    Select Case connectionInfoItem
                        Case "DATA SOURCE"
                            ci.ServerName = oConnListItems(1)
                        Case "DATABASE"
                            ci.DatabaseName = oConnListItems(1)
                        Case "UID", "USER ID"
                            ci.UserID = oConnListItems(1)
                        Case "PWD", "PASSWORD"
                            ci.Password = oConnListItems(1)
                    End Select

                ' A value containing "=" splits into three or more parts and the whole setting is
                ' dropped. For example, "Password=a=b" leaves Password unset.
                Case Is > 2 'has more than one equals sign
                    'DONOTHING
            End Select

            oConnListItems = Nothing
        Next

        Return ci
    End Function

    ''' <summary>
    ''' Loads the first Settings row with RecType 'TC' over CONN into globals and into ffrmSettings'
    ''' controls, then derives FormatColumn_DecPlaces. ffrmSettings must already exist. Later rows
    ''' are ignored, and when no row is found only the format step runs.
    ''' </summary>
    Public Sub GetTCSettings()
        Dim cmd As New SqlCommand
        Dim daSettings As SqlDataAdapter
        Dim dtSettings As DataTable

        Try
            dtSettings = New DataTable("settings")
            cmd = New SqlCommand
            cmd.Connection = CONN
            ' Every column named below must come back from this query. DataRow.Item throws
            ' ArgumentException for an unknown column, and the Catch then skips all the settings
            ' after it.
            cmd.CommandText = "SELECT * FROM Settings WHERE RecType = 'TC'"
            cmd.CommandType = CommandType.Text
            daSettings = New SqlDataAdapter(cmd)
            daSettings.Fill(dtSettings)

            If IsNothing(dtSettings) = False Then
                If dtSettings.Rows.Count > 0 Then
                    ' Raised while the controls are filled and lowered after the Try, so it is
                    ' lowered even when loading stops on an error.
                    ffrmSettings.IsLoading = True

                    'TCPServer
                    If IsDBNull(dtSettings.Rows(0).Item("TCPServer")) = False Then
                        SERVERIPADDRESS = dtSettings.Rows(0).Item("TCPServer").ToString
                    Else
                        ' This placeholder is replaced below when SERVERIPADDRESS already holds an
                        ' address, for example one from ReadINIfile.
                        ffrmSettings.txtTCPServerAddress.Text = "0.0.0.0"
                        'NO Source Server IP Address in settings !
                    End If

                    'TCPPort
                    If IsDBNull(dtSettings.Rows(0).Item("TCPPort")) = False Then
                        ' CInt throws on a non-numeric value, which ends loading through the
                        ' Catch.
                        SERVERIPPORT = CInt(dtSettings.Rows(0).Item("TCPPort"))
                    Else
                        SERVERIPPORT = CInt("8558")
                        'No Source Server Port in settings !
                    End If

                    'Shared Path
                    If IsDBNull(dtSettings.Rows(0).Item("SharedPath")) = False Then
                        SHAREDPATH = dtSettings.Rows(0).Item("SharedPath").ToString
                    End If

                    ' VB string comparison treats Nothing as "", so an address that was never set
                    ' also shows 0.0.0.0.
                    If SERVERIPADDRESS <> "" Then
                        ffrmSettings.txtTCPServerAddress.Text = SERVERIPADDRESS
                    Else
                        'Set the TCP Server Address to 0.0.0.0 as there is no value retrieved from the database
                        ffrmSettings.txtTCPServerAddress.Text = "0.0.0.0"
                    End If
                    ffrmSettings.txtTCPServerPort.Text = SERVERIPPORT.ToString
                    ffrmSettings.txtSharedPath.Text = SHAREDPATH

                    Dim ffsupport As New ClassSupport
                    ffsupport.PopulateDefaultBartenderFormats()
                    ffsupport = Nothing

                    'Sage Version
                    If IsDBNull(dtSettings.Rows(0).Item("SageVersion")) = False Then

                        ' Both "13" and "2007" select the "13 (2007)" entry. Any other value
                        ' selects the entry with its own text.
                        Select Case dtSettings.Rows(0).Item("SageVersion")
                            Case Is = "13", "2007"
                                ' Items.IndexOf returns -1 when no entry has that text, and
                                ' SelectedIndex -1 clears the selection. The same holds for every
                                ' IndexOf lookup below.
                                ffrmSettings.ComboSageVersion.SelectedIndex = ffrmSettings.ComboSageVersion.Items.IndexOf("13 (2007)")
                            Case Else
                                ffrmSettings.ComboSageVersion.SelectedIndex = ffrmSettings.ComboSageVersion.Items.IndexOf(dtSettings.Rows(0).Item("SageVersion").ToString)
                        End Select


                    End If

                    'Sage User 1
                    If IsDBNull(dtSettings.Rows(0).Item("SageUser1")) = False Then
                        ' A null user leaves the box empty rather than keeping old text. SageUser2
                        ' and SageUser3 follow the same rule.
                        ffrmSettings.txtSageUser1.Text = dtSettings.Rows(0).Item("SageUser1")
                    Else
                        ffrmSettings.txtSageUser1.Text = ""
                    End If

                    'Sage User 2
                    If IsDBNull(dtSettings.Rows(0).Item("SageUser2")) = False Then
                        ffrmSettings.txtSageUser2.Text = dtSettings.Rows(0).Item("SageUser2")
                    Else
                        ffrmSettings.txtSageUser2.Text = ""
                    End If

                    'Sage User 3
                    If IsDBNull(dtSettings.Rows(0).Item("SageUser3")) = False Then
                        ffrmSettings.txtSageUser3.Text = dtSettings.Rows(0).Item("SageUser3")
                    Else
                        ffrmSettings.txtSageUser3.Text = ""
                    End If

                    'Allow Negative Stock
                    If IsDBNull(dtSettings.Rows(0).Item("AllowNegativeStock")) = False Then
                        ffrmSettings.ComboAllowNegativeStock.SelectedIndex = ffrmSettings.ComboAllowNegativeStock.Items.IndexOf(dtSettings.Rows(0).Item("AllowNegativeStock").ToString)
                    End If

                    'Default Barcode 1
                    If IsDBNull(dtSettings.Rows(0).Item("DefaultBarcode1")) = False Then
                        ffrmSettings.ComboDefaultBarcode1.SelectedIndex = ffrmSettings.ComboDefaultBarcode1.Items.IndexOf(dtSettings.Rows(0).Item("DefaultBarcode1").ToString)
                    End If

                    'Default Barcode 2
                    If IsDBNull(dtSettings.Rows(0).Item("DefaultBarcode2")) = False Then
                        ffrmSettings.ComboDefaultBarcode2.SelectedIndex = ffrmSettings.ComboDefaultBarcode2.Items.IndexOf(dtSettings.Rows(0).Item("DefaultBarcode2").ToString)
                    End If

                    'Default Barcode Fixed 1
                    If IsDBNull(dtSettings.Rows(0).Item("DefaultBarcodeFixed1")) = False Then
                        ffrmSettings.ComboDefaultBarcodeFixed1.SelectedIndex = ffrmSettings.ComboDefaultBarcodeFixed1.Items.IndexOf(dtSettings.Rows(0).Item("DefaultBarcodeFixed1").ToString)
                    End If

                    'Default Barcode Fixed 2
                    If IsDBNull(dtSettings.Rows(0).Item("DefaultBarcodeFixed2")) = False Then
                        ffrmSettings.ComboDefaultBarcodeFixed2.SelectedIndex = ffrmSettings.ComboDefaultBarcodeFixed2.Items.IndexOf(dtSettings.Rows(0).Item("DefaultBarcodeFixed2").ToString)
                    End If

                    'Decimal Places
                    If IsDBNull(dtSettings.Rows(0).Item("DecimalPlaces")) = False Then
                        ffrmSettings.ComboDecimalPlaces.SelectedIndex = ffrmSettings.ComboDecimalPlaces.Items.IndexOf(dtSettings.Rows(0).Item("DecimalPlaces").ToString)
                    End If

                    'Credit Note Entry Screen
                    If IsDBNull(dtSettings.Rows(0).Item("CEShortOrFull")) = False Then
                        ffrmSettings.ComboCEShortOrFull.SelectedIndex = ffrmSettings.ComboCEShortOrFull.Items.IndexOf(dtSettings.Rows(0).Item("CEShortOrFull").ToString)
                    End If

                    'Qty Decimal Places
                    If IsDBNull(dtSettings.Rows(0).Item("DecimalPlaces")) = False Then
                        ' Val reads the leading number of the same DecimalPlaces value shown in
                        ' the combo above. The result drives the format selection after the Try.
                        QTYDECIMALPLACES = Val(dtSettings.Rows(0).Item("DecimalPlaces"))
                    End If

                    'Screen Refresh Rate
                    If IsDBNull(dtSettings.Rows(0).Item("TimerScreenRefresh")) = False Then
                        ffrmSettings.txtScreenRefresh.Text = dtSettings.Rows(0).Item("TimerScreenRefresh")
                    End If

                    'Default Barcode Label
                    If IsDBNull(dtSettings.Rows(0).Item("Default_Barcode_Label")) = False Then
                        ffrmSettings.Combo_Default_Barcode_Label.SelectedIndex = ffrmSettings.Combo_Default_Barcode_Label.Items.IndexOf(dtSettings.Rows(0).Item("Default_Barcode_Label").ToString)

                        ' The combo and the global come from the same value. A null column changes
                        ' neither.
                        DEFAULT_BARCODE_LABEL = dtSettings.Rows(0).Item("Default_Barcode_Label")
                    End If

                    'Default Shelf Label
                    If IsDBNull(dtSettings.Rows(0).Item("Default_Shelf_Label")) = False Then
                        ffrmSettings.Combo_Default_Shelf_Label.SelectedIndex = ffrmSettings.Combo_Default_Shelf_Label.Items.IndexOf(dtSettings.Rows(0).Item("Default_Shelf_Label").ToString)

                        DEFAULT_SHELF_LABEL = dtSettings.Rows(0).Item("Default_Shelf_Label")
                    End If

                    'Default Serial Label
                    If IsDBNull(dtSettings.Rows(0).Item("Default_Serial_Label")) = False Then
                        ffrmSettings.Combo_Default_Serial_Label.SelectedIndex = ffrmSettings.Combo_Default_Serial_Label.Items.IndexOf(dtSettings.Rows(0).Item("Default_Serial_Label").ToString)

                        DEFAULT_SERIAL_LABEL = dtSettings.Rows(0).Item("Default_Serial_Label")
                    End If

                    'Default Despatch Label
                    If IsDBNull(dtSettings.Rows(0).Item("Default_Despatch_Label")) = False Then
                        ffrmSettings.Combo_Default_Despatch_Label.SelectedIndex = ffrmSettings.Combo_Default_Despatch_Label.Items.IndexOf(dtSettings.Rows(0).Item("Default_Despatch_Label").ToString)
                    End If

                    'Shipping Label
                    If IsDBNull(dtSettings.Rows(0).Item("Shipping_Label")) = False Then
                        ffrmSettings.Combo_Shipping_Label.SelectedIndex = ffrmSettings.Combo_Shipping_Label.Items.IndexOf(dtSettings.Rows(0).Item("Shipping_Label").ToString)
                    End If

                    'Pallet Label
                    If IsDBNull(dtSettings.Rows(0).Item("Pallet_Label")) = False Then
                        ffrmSettings.Combo_Pallet_Label.SelectedIndex = ffrmSettings.Combo_Pallet_Label.Items.IndexOf(dtSettings.Rows(0).Item("Pallet_Label").ToString)
                    End If

                    'POP includes Non-Allocated Items
                    If IsDBNull(dtSettings.Rows(0).Item("POPIncludeNonAlloc")) = False Then
                        ffrmSettings.ComboPOPIncludeNonAlloc.SelectedIndex = ffrmSettings.ComboPOPIncludeNonAlloc.Items.IndexOf(dtSettings.Rows(0).Item("POPIncludeNonAlloc").ToString)
                    End If

                    'POP Quantity Validated
                    If IsDBNull(dtSettings.Rows(0).Item("POPQuantityValidated")) = False Then
                        ffrmSettings.ComboPOPQuantityValidated.SelectedIndex = ffrmSettings.ComboPOPQuantityValidated.Items.IndexOf(dtSettings.Rows(0).Item("POPQuantityValidated").ToString)
                    End If

                    'SOP Sort Order
                    If IsDBNull(dtSettings.Rows(0).Item("SOPSortOrder")) = False Then
                        ffrmSettings.ComboSOPSortOrder.SelectedIndex = ffrmSettings.ComboSOPSortOrder.Items.IndexOf(dtSettings.Rows(0).Item("SOPSortOrder").ToString)
                    End If

                    'DNote Filename
                    If IsDBNull(dtSettings.Rows(0).Item("DNote_Filename")) = False Then
                        ffrmSettings.txtDNote_Filename.Text = dtSettings.Rows(0).Item("DNote_Filename").ToString
                    End If

                    'DNote Number Of Copies
                    If IsDBNull(dtSettings.Rows(0).Item("DNote_NumberOfCopies")) = False Then
                        ffrmSettings.txtDNote_NumberOfCopies.Text = dtSettings.Rows(0).Item("DNote_NumberOfCopies").ToString
                    End If

                    'GRN Filename
                    If IsDBNull(dtSettings.Rows(0).Item("GRN_Filename")) = False Then
                        ffrmSettings.txtGRN_Filename.Text = dtSettings.Rows(0).Item("GRN_Filename").ToString
                    End If

                    'GRN Number Of Copies
                    If IsDBNull(dtSettings.Rows(0).Item("GRN_NumberOfCopies")) = False Then
                        ffrmSettings.txtGRN_NumberOfCopies.Text = dtSettings.Rows(0).Item("GRN_NumberOfCopies").ToString
                    End If

                    'Pick Lists Entry Sortorder
                    If IsDBNull(dtSettings.Rows(0).Item("POPFetch_SortOrder")) = False Then
                        ffrmSettings.ComboPOPFetchSortOrder.SelectedIndex = ffrmSettings.ComboPOPFetchSortOrder.Items.IndexOf(dtSettings.Rows(0).Item("POPFetch_SortOrder").ToString)
                    End If

                    'SOP AutoPrint Shipping Label
                    If IsDBNull(dtSettings.Rows(0).Item("SOPAutoPrintShippingLabel")) = False Then
                        ffrmSettings.ComboSOPAutoPrintShippingLabel.SelectedIndex = ffrmSettings.ComboSOPAutoPrintShippingLabel.Items.IndexOf(dtSettings.Rows(0).Item("SOPAutoPrintShippingLabel").ToString)
                    End If

                    'Serial - Concatanated Characters
                    If IsDBNull(dtSettings.Rows(0).Item("Serial_ConcatanatedChars")) = False Then
                        ' A non-null value fills, enables and ticks. Null clears, disables and
                        ' unticks, so the checkbox mirrors whether the column holds a value.
                        ffrmSettings.txtSerial_ConcatanatedChars.Text = dtSettings.Rows(0).Item("Serial_ConcatanatedChars").ToString
                        ffrmSettings.txtSerial_ConcatanatedChars.Enabled = True
                        ffrmSettings.CheckBox_SerialConcatanatedChars.Checked = True
                    Else
                        ffrmSettings.txtSerial_ConcatanatedChars.Text = ""
                        ffrmSettings.txtSerial_ConcatanatedChars.Enabled = False
                        ffrmSettings.CheckBox_SerialConcatanatedChars.Checked = False
                    End If

                    'Serial Format
                    If IsDBNull(dtSettings.Rows(0).Item("Serial_Format")) = False Then
                        ffrmSettings.txtSerialFormat.Text = dtSettings.Rows(0).Item("Serial_Format").ToString
                        ffrmSettings.txtSerialFormat.Enabled = True
                        ffrmSettings.CheckBox_SerialFormat.Checked = True
                    Else
                        ffrmSettings.txtSerialFormat.Text = ""
                        ffrmSettings.txtSerialFormat.Enabled = False
                        ffrmSettings.CheckBox_SerialFormat.Checked = False
                    End If

                    'Use BarTender (Local or Network)
                    If IsDBNull(dtSettings.Rows(0).Item("BarTenderInstalledLocal")) = False Then
                        ' Any non-null value ticks the box, whatever it contains. Null leaves it
                        ' as it was.
                        ffrmSettings.CheckBox_BarTenderInstalledLocal.Checked = True
                    End If

                    'StockTakeReview_FilterPercent1
                    If IsDBNull(dtSettings.Rows(0).Item("StockTakeReview_FilterPercent1")) = False Then
                        StockTakeReview_FilterPercent1 = dtSettings.Rows(0).Item("StockTakeReview_FilterPercent1")
                    Else
                        ' 5, 10 and 20 are the fallbacks for the three review filters.
                        StockTakeReview_FilterPercent1 = CType(5, Double)
                    End If

                    'StockTakeReview_FilterPercent2
                    If IsDBNull(dtSettings.Rows(0).Item("StockTakeReview_FilterPercent2")) = False Then
                        StockTakeReview_FilterPercent2 = dtSettings.Rows(0).Item("StockTakeReview_FilterPercent2")
                    Else
                        StockTakeReview_FilterPercent2 = CType(10, Double)
                    End If

                    'StockTakeReview_FilterPercent3
                    If IsDBNull(dtSettings.Rows(0).Item("StockTakeReview_FilterPercent3")) = False Then
                        StockTakeReview_FilterPercent3 = dtSettings.Rows(0).Item("StockTakeReview_FilterPercent3")
                    Else
                        StockTakeReview_FilterPercent3 = CType(20, Double)
                    End If

                    'Invoice_Filename
                    If IsDBNull(dtSettings.Rows(0).Item("Invoice_Filename")) = False Then
                        ffrmSettings.txtInvoice_Filename.Text = dtSettings.Rows(0).Item("Invoice_Filename").ToString
                    End If

                    'Invoice_NumberOfCopies
                    If IsDBNull(dtSettings.Rows(0).Item("Invoice_NumberOfCopies")) = False Then
                        ffrmSettings.txtInvoice_NumberOfCopies.Text = dtSettings.Rows(0).Item("Invoice_NumberOfCopies").ToString
                    End If

                    'Set Invoice Filename
                    If IsDBNull(dtSettings.Rows(0).Item("Invoice_Filename")) = False Then
                        ' The filename globals are set from the same columns as the text boxes
                        ' above, each only when non-null.
                        INVOICE_FILENAME = dtSettings.Rows(0).Item("Invoice_Filename")
                    End If

                    'Set DNote Filename
                    If IsDBNull(dtSettings.Rows(0).Item("DNote_Filename")) = False Then
                        DNOTE_FILENAME = dtSettings.Rows(0).Item("DNote_Filename")
                    End If

                    If IsDBNull(dtSettings.Rows(0).Item("GRN_Filename")) = False Then
                        GRN_FILENAME = dtSettings.Rows(0).Item("GRN_Filename")
                    End If

                    'Change Mode
                    ffrmSettings.ComboTapToSelect.SelectedIndex = 0
                    ' Index 0 is set first. The upper-cased value is then looked up, giving -1
                    ' when it is not listed.
                    If IsDBNull(dtSettings.Rows(0).Item("TapToSelect")) = False Then
                        ffrmSettings.ComboTapToSelect.SelectedIndex = ffrmSettings.ComboTapToSelect.Items.IndexOf(dtSettings.Rows(0).Item("TapToSelect").ToString.ToUpper)
                    End If

                    If IsDBNull(dtSettings.Rows(0).Item("VerifyDNote")) = False Then
                        ' Null gives index 0 and "DNOTE AND INVOICE" gives 2. Any other value
                        ' gives 1, so "DNOTE" selects 1.
                        Select Case dtSettings.Rows(0).Item("VerifyDNote").ToString.ToUpper
                            Case Is = "DNOTE AND INVOICE"
                                ffrmSettings.ComboSOPVerifyDNote.SelectedIndex = 2
                            Case Else
                                ffrmSettings.ComboSOPVerifyDNote.SelectedIndex = 1
                        End Select
                    Else

                        ffrmSettings.ComboSOPVerifyDNote.SelectedIndex = 0
                    End If


                    If IsDBNull(dtSettings.Rows(0).Item("PromptConsignmentRef")) = False Then
                        ' Only "Y", in either case, ticks the option. Other values and null leave
                        ' it untouched and never untick it. Every option below compared with "Y"
                        ' follows this rule.
                        If dtSettings.Rows(0).Item("PromptConsignmentRef").ToString.ToUpper = "Y" Then ffrmSettings.optPromptConsignmentRef.Checked = True
                    End If

                    If IsDBNull(dtSettings.Rows(0).Item("Attribute_1_Label")) = False Then
                        Attribute_1_Label = dtSettings.Rows(0).Item("Attribute_1_Label")
                    End If


                    If IsDBNull(dtSettings.Rows(0).Item("Lots_Label")) = False Then
                        LOTS_LABEL = dtSettings.Rows(0).Item("Lots_Label")
                    Else
                        ' Default name used when no lots label is stored.
                        LOTS_LABEL = "Lot No"
                    End If

                    'Sales Order Journey
                    If IsDBNull(dtSettings.Rows(0).Item("SOPJourney")) = False Then
                        ' Compared without upper-casing, so "verifybin" falls to index 0. A null
                        ' column leaves the combo unchanged.
                        Select Case dtSettings.Rows(0).Item("SOPJourney")
                            Case Is = "VERIFYBIN"
                                ffrmSettings.ComboSOPJourney.SelectedIndex = 1
                            Case Else
                                ffrmSettings.ComboSOPJourney.SelectedIndex = 0
                        End Select
                    End If

                    'Pick Order Journey
                    If IsDBNull(dtSettings.Rows(0).Item("POPJourney")) = False Then
                        ' "PROMPTBIN" gives 1 and "PUTAWAY" gives 2; any other non-null value
                        ' gives 0. The values are compared exactly as stored.
                        Select Case dtSettings.Rows(0).Item("POPJourney")
                            Case Is = "PROMPTBIN"
                                ffrmSettings.ComboPOPJourney.SelectedIndex = 1
                            Case Is = "PUTAWAY" 'This is for selecting the pick lists for Put-Aways
                                ffrmSettings.ComboPOPJourney.SelectedIndex = 2
                            Case Else
                                ffrmSettings.ComboPOPJourney.SelectedIndex = 0
                        End Select
                    End If

                    'Sales Order Tray
                    ffrmSettings.ComboSOPTray.SelectedIndex = 0
                    If IsDBNull(dtSettings.Rows(0).Item("SOP_Tray")) = False Then
                        ' Index 0 was set first. START, FINISH, USER and BOXSEQ give 1 to 4, and
                        ' any other value stays at 0.
                        Select Case dtSettings.Rows(0).Item("SOP_Tray").ToString.ToUpper
                            Case Is = "START"
                                ffrmSettings.ComboSOPTray.SelectedIndex = 1
                            Case Is = "FINISH"
                                ffrmSettings.ComboSOPTray.SelectedIndex = 2
                            Case Is = "USER"
                                ffrmSettings.ComboSOPTray.SelectedIndex = 3
                            Case Is = "BOXSEQ"
                                ffrmSettings.ComboSOPTray.SelectedIndex = 4
                        End Select
                    End If

                    'ShowSOPRemaining
                    If IsDBNull(dtSettings.Rows(0).Item("Show_SOP_Remaining")) = False Then
                        If dtSettings.Rows(0).Item("Show_SOP_Remaining").ToString.ToUpper = "Y" Then ffrmSettings.optShowSOPRemaining.Checked = True
                    End If

                    'PromptStockMovementRef
                    If IsDBNull(dtSettings.Rows(0).Item("PromptStockMovementRef")) = False Then
                        If dtSettings.Rows(0).Item("PromptStockMovementRef").ToString.ToUpper = "Y" Then ffrmSettings.optPromptStockMovementRef.Checked = True
                    End If

                    'PromptCourier
                    If IsDBNull(dtSettings.Rows(0).Item("PromptCourier")) = False Then
                        If dtSettings.Rows(0).Item("PromptCourier").ToString.ToUpper = "Y" Then ffrmSettings.optPromptCourier.Checked = True
                    End If

                    'PromptConsignmentBeforeSavingSOP
                    If IsDBNull(dtSettings.Rows(0).Item("PromptConsignmentBeforeSavingSOP")) = False Then
                        If dtSettings.Rows(0).Item("PromptConsignmentBeforeSavingSOP").ToString.ToUpper = "Y" Then ffrmSettings.optPromptConsignmentBeforeSavingSOP.Checked = True
                    End If

                    'POP Show Notes
                    If IsDBNull(dtSettings.Rows(0).Item("POP_ShowNotes")) = False Then
                        ffrmSettings.ComboPOPShowNotes.SelectedIndex = ffrmSettings.ComboPOPShowNotes.Items.IndexOf(dtSettings.Rows(0).Item("POP_ShowNotes").ToString)
                    End If

                    'SOP Show Notes
                    If IsDBNull(dtSettings.Rows(0).Item("SOP_ShowNotes")) = False Then
                        ffrmSettings.ComboSOPShowNotes.SelectedIndex = ffrmSettings.ComboSOPShowNotes.Items.IndexOf(dtSettings.Rows(0).Item("SOP_ShowNotes").ToString)
                    End If

                    'DespatchEmail_Use_Customers_Email
                    If IsDBNull(dtSettings.Rows(0).Item("DespatchEmail_Use_Customers_EMail")) = False Then
                        If dtSettings.Rows(0).Item("DespatchEmail_Use_Customers_EMail").ToString.ToUpper = "Y" Then ffrmSettings.optDespatchEmail_UseCustomersEmail.Checked = True
                    End If

                    'DespatchEmail_SalesReps_ToCcBcc
                    If IsDBNull(dtSettings.Rows(0).Item("DespatchEmail_SalesReps_ToCcBcc")) = False Then
                        ffrmSettings.comboDespatchEmail_SalesReps_ToCcBcc.SelectedIndex = ffrmSettings.comboDespatchEmail_SalesReps_ToCcBcc.Items.IndexOf(dtSettings.Rows(0).Item("DespatchEmail_SalesReps_ToCcBcc").ToString)
                    End If

                    'EmailAlert_SMTPserver
                    If IsDBNull(dtSettings.Rows(0).Item("EmailAlert_SMTPserver")) = False Then
                        ffrmSettings.txtSMTPServer.Text = dtSettings.Rows(0).Item("EmailAlert_SMTPserver")
                    End If

                    'EmailAlert_SMTPport
                    If IsDBNull(dtSettings.Rows(0).Item("EmailAlert_SMTPport")) = False Then
                        ffrmSettings.txtSMTPport.Value = (dtSettings.Rows(0).Item("EmailAlert_SMTPport"))
                    End If

                    'EmailAlert_SMTPusername
                    If IsDBNull(dtSettings.Rows(0).Item("EmailAlert_SMTPusername")) = False Then
                        ' A stored user name also ticks the logon option.
                        ffrmSettings.optSMTPLogon.Checked = True
                        ffrmSettings.txtSMTPUserName.Text = dtSettings.Rows(0).Item("EmailAlert_SMTPusername")
                    End If

                    'SufficientStockLevelsOnly
                    If IsDBNull(dtSettings.Rows(0).Item("SufficientStockLevelsOnly")) = False Then
                        ' Only the exact text "IGNORE EMPTY" gives 1; every other non-null value
                        ' gives 0.
                        Select Case dtSettings.Rows(0).Item("SufficientStockLevelsOnly")
                            Case Is = "IGNORE EMPTY"
                                ffrmSettings.ComboSufficientStockLevels.SelectedIndex = 1
                            Case Else
                                ffrmSettings.ComboSufficientStockLevels.SelectedIndex = 0
                        End Select
                    End If

                    'PromptConsignmentNumberOfParcels
                    If IsDBNull(dtSettings.Rows(0).Item("PromptConsignmentNumberOfParcels")) = False Then
                        ' Any non-null value ticks the option. Only a numeric one is also copied
                        ' into the default parcel count.
                        ffrmSettings.optPromptConsignmentNumberOfParcels.Checked = True
                        If IsNumeric(dtSettings.Rows(0).Item("PromptConsignmentNumberOfParcels")) Then
                            ffrmSettings.txtDefaultNumberOfParcels.Text = dtSettings.Rows(0).Item("PromptConsignmentNumberOfParcels")
                        End If
                    End If

                    'PromptConsignmentWeight
                    If IsDBNull(dtSettings.Rows(0).Item("PromptConsignmentWeight")) = False Then
                        If dtSettings.Rows(0).Item("PromptConsignmentWeight").ToString.ToUpper = "Y" Then ffrmSettings.optPromptConsignmentWeight.Checked = True
                    End If

                    'BOM_KitWithOrder_VerifyOnly
                    If IsDBNull(dtSettings.Rows(0).Item("BOM_KitWithOrder_VerifyOnly")) = False Then
                        If dtSettings.Rows(0).Item("BOM_KitWithOrder_VerifyOnly").ToString.ToUpper = "Y" Then ffrmSettings.optBOM_KitWithOrder_VerifyOnly.Checked = True
                    End If

                    'LockSOP
                    If IsDBNull(dtSettings.Rows(0).Item("LockSOP")) = False Then
                        If dtSettings.Rows(0).Item("LockSOP").ToString.ToUpper = "Y" Then ffrmSettings.optLockSOP.Checked = True
                    End If

                    'LockPOP
                    If IsDBNull(dtSettings.Rows(0).Item("LockPOP")) = False Then
                        If dtSettings.Rows(0).Item("LockPOP").ToString.ToUpper = "Y" Then ffrmSettings.optLockPOP.Checked = True
                    End If

                    'Make Final Assemblies Only
                    If IsDBNull(dtSettings.Rows(0).Item("BOM_Make_Final_Assemblies_Only")) = False Then
                        If dtSettings.Rows(0).Item("BOM_Make_Final_Assemblies_Only").ToString.ToUpper = "Y" Then ffrmSettings.optBOM_MakeFinalAssembliesOnly.Checked = True
                    End If

                    'HeldDespatch_UpdateInvoiceDate
                    If IsDBNull(dtSettings.Rows(0).Item("HeldDespatch_UpdateInvoiceDate")) = False Then
                        If dtSettings.Rows(0).Item("HeldDespatch_UpdateInvoiceDate").ToString.ToUpper = "Y" Then ffrmSettings.optHeldDespatch_UpdateInvoiceDate.Checked = True
                    End If

                    'SOP_PartDeliverRequiresPIN
                    If IsDBNull(dtSettings.Rows(0).Item("SOP_PartDeliverRequiresPIN")) = False Then
                        If dtSettings.Rows(0).Item("SOP_PartDeliverRequiresPIN").ToString.ToUpper = "Y" Then ffrmSettings.opt_PartDeliverRequiresPIN.Checked = True
                    End If

                    'SOP_UnAllocate_Remaining
                    If IsDBNull(dtSettings.Rows(0).Item("SOP_Unallocate_Remaining")) = False Then
                        If dtSettings.Rows(0).Item("SOP_Unallocate_Remaining").ToString.ToUpper = "Y" Then ffrmSettings.optSOPUnAllocateRemaining.Checked = True
                    End If

                    'POPAllowAddOrderLines
                    If IsDBNull(dtSettings.Rows(0).Item("POPAllowAddOrderLines")) = False Then
                        ffrmSettings.ComboPOPAllowAddOrderLines.SelectedIndex = ffrmSettings.ComboPOPAllowAddOrderLines.Items.IndexOf(dtSettings.Rows(0).Item("POPAllowAddOrderLines").ToString)
                    End If

                    'TraceableItem_QtyDefault_SOP
                    If IsDBNull(dtSettings.Rows(0).Item("TraceableItem_QtyDefault_SOP")) = False Then
                        ' "QTY_IN_STOCK" gives 1. Other non-null values leave the index as it was,
                        ' and null gives 0.
                        Select Case dtSettings.Rows(0).Item("TraceableItem_QtyDefault_SOP").ToString.ToUpper
                            Case Is = "QTY_IN_STOCK"
                                ffrmSettings.ComboTraceableItem_QtyDefault_SOP.SelectedIndex = 1
                            Case Else
                        End Select
                    Else
                        ffrmSettings.ComboTraceableItem_QtyDefault_SOP.SelectedIndex = 0
                    End If

                    'SOPBOM_Enabled
                    If IsDBNull(dtSettings.Rows(0).Item("SOPBOM_Enabled")) = False Then
                        If dtSettings.Rows(0).Item("SOPBOM_Enabled").ToString.ToUpper = "Y" Then ffrmSettings.optSOPBOM_Enabled.Checked = True
                    End If

                    'GDN_InvoiceWrite
                    If IsDBNull(dtSettings.Rows(0).Item("GDN_InvoiceWrite")) = False Then
                        ' "MEMO" gives 1. Other values and null leave the combo unchanged.
                        Select Case dtSettings.Rows(0).Item("GDN_InvoiceWrite").ToString.ToUpper
                            Case Is = "MEMO"
                                ffrmSettings.ComboGDN_InvoiceWrite.SelectedIndex = 1
                            Case Else
                        End Select
                    End If


                    'AlwaysHoldDespatchOnSOPsave
                    If IsDBNull(dtSettings.Rows(0).Item("AlwaysHoldDespatchOnSopSave")) = False Then
                        If dtSettings.Rows(0).Item("AlwaysHoldDespatchOnSopSave").ToString.ToUpper = "Y" Then ffrmSettings.opt_AlwaysHoldDespatchOnSOPsave.Checked = True
                    End If

                    'StockMovement_Permit_ZeroPriority
                    If IsDBNull(dtSettings.Rows(0).Item("StockMovement_Permit_ZeroPriority")) = False Then
                        If dtSettings.Rows(0).Item("StockMovement_Permit_ZeroPriority").ToString.ToUpper = "Y" Then ffrmSettings.optStockMovementPermitZeroPriority.Checked = True
                    End If

                    'NewLocations_DefaultPickingPriority
                    ffrmSettings.txtNewLocations_DefaultPickingPriority.Value = dtSettings.Rows(0).Item("NewLocations_DefaultPickingPriority")
                    ffrmSettings.txtNewLocations_DefaultPutAwayPriority.Value = dtSettings.Rows(0).Item("NewLocations_DefaultPutAwayPriority")

                    'PromptGRN
                    If IsDBNull(dtSettings.Rows(0).Item("PromptGRN")) = False Then
                        If dtSettings.Rows(0).Item("PromptGRN").ToString.ToUpper = "Y" Then ffrmSettings.optPromptGRN.Checked = True
                    End If

                    'POPItem_Qty_Input
                    If IsDBNull(dtSettings.Rows(0).Item("POPItem_Qty_Input")) = False Then
                        ' "PALLET" gives 1 and any other value gives 0. SOPItem_Qty_Input below
                        ' follows the same rule.
                        Select Case dtSettings.Rows(0).Item("POPItem_Qty_Input").ToString.ToUpper
                            Case Is = "PALLET"
                                ffrmSettings.ComboPOPItemQtyInput.SelectedIndex = 1
                            Case Else
                                ffrmSettings.ComboPOPItemQtyInput.SelectedIndex = 0
                        End Select
                    End If


                    'SOPItem_Qty_Input
                    If IsDBNull(dtSettings.Rows(0).Item("SOPItem_Qty_Input")) = False Then
                        Select Case dtSettings.Rows(0).Item("SOPItem_Qty_Input").ToString.ToUpper
                            Case Is = "PALLET"
                                ffrmSettings.ComboSOPItemQtyInput.SelectedIndex = 1
                            Case Else
                                ffrmSettings.ComboSOPItemQtyInput.SelectedIndex = 0
                        End Select
                    End If

                End If
            End If
        Catch ex As Exception
            ' After the message, the format step and lowering IsLoading still run.
            MessageBox.Show(ex.Message.ToString, "Settings Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        'Set the Column Formats 'representing Quantities when defined by the administrator as 
        'displaying 0 (No), 1 (One), 2(Two), 3(Three) Decimal Places 
        'REM SET-FORMATS-START
        Select Case QTYDECIMALPLACES
            ' Values outside 0 to 6 leave FormatColumn_DecPlaces as it was.
            Case 0
                ' Each pattern has QTYDECIMALPLACES mandatory zeros and # up to six places. For
                ' example, 3 gives "0.000###", which shows 2.5 as "2.500" and 2.1234567 as
                ' "2.123457".
                FormatColumn_DecPlaces = "0.######"
            Case 1
                FormatColumn_DecPlaces = "0.0#####"
            Case 2
                FormatColumn_DecPlaces = "0.00####"
            Case 3
                FormatColumn_DecPlaces = "0.000###"
            Case 4
                FormatColumn_DecPlaces = "0.0000##"
            Case 5
                FormatColumn_DecPlaces = "0.00000#"
            Case 6
                FormatColumn_DecPlaces = "0.000000"
        End Select
        'REM SET-FORMATS-END
        ffrmSettings.IsLoading = False
        daSettings = Nothing
        dtSettings = Nothing

    End Sub

    ''' <summary>
    ''' Reads the first Settings_Sage200 row with RecType 'TC' over CONN and decrypts its stored
    ''' connection string into CONNECTIONSTRING_SAGE200. Errors are shown in a message box and are
    ''' not rethrown.
    ''' </summary>
    Public Sub GetSettings_Sage200()
        Dim cmd As New SqlCommand
        Dim daSettings As SqlDataAdapter
        Dim dtSettings As DataTable

        Try
            dtSettings = New DataTable("Settings_Sage200")
            cmd = New SqlCommand
            cmd.Connection = CONN
            cmd.CommandText = "SELECT * FROM Settings_Sage200 WHERE RecType = 'TC'"
            cmd.CommandType = CommandType.Text
            daSettings = New SqlDataAdapter(cmd)
            daSettings.Fill(dtSettings)

            If IsNothing(dtSettings) = False Then
                If dtSettings.Rows.Count > 0 Then
                    'ConnectionString_Sage200
                    If IsDBNull(dtSettings.Rows(0).Item("ConnectionString_Sage200")) = False Then
                        CONNECTIONSTRING_SAGE200 = dtSettings.Rows(0).Item("ConnectionString_Sage200").ToString
                    End If
                    ' The result replaces the global. As DecryptConnectionString works, a string
                    ' without a lowercase pwd= or password= part ending in ";" comes back empty.
                    CONNECTIONSTRING_SAGE200 = DecryptConnectionString(CONNECTIONSTRING_SAGE200, "YOUR_DECRYPTION_KEY")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "GetSettings_Sage200 Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        daSettings = Nothing
        dtSettings = Nothing
    End Sub

    'Sets the Scanner Mode to 'ENABLED'
    Public Sub EnableScanner(ByVal inCOMPort As String)
        Try
            ' An open port is left as it is, so a new port number takes effect only after
            ' DisableScanner closes it.
            If ffrmMain.oSerialPort.IsOpen = False Then
                ' inCOMPort is the bare number, so "3" opens COM3, the same form as
                ' SCANNERCOMMPORT.
                ffrmMain.oSerialPort.PortName = "COM" & inCOMPort
                ffrmMain.oSerialPort.Parity = IO.Ports.Parity.None
                ffrmMain.oSerialPort.StopBits = IO.Ports.StopBits.One
                ffrmMain.oSerialPort.DataBits = 8
                ' 9600 baud, 8 data bits, no parity, one stop bit, no handshaking; the scanner
                ' must use the same settings.
                ffrmMain.oSerialPort.BaudRate = 9600
                ffrmMain.oSerialPort.Handshake = IO.Ports.Handshake.None
                ffrmMain.oSerialPort.Open()
            End If
        Catch ex As Exception
            ' The failure is reported but not rethrown, and the port stays closed.
            MessageBox.Show("COM Port failed to open for barcode scanner." & vbCrLf & "COM Port = COM" & inCOMPort, "Serial Port", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    'Sets the Scanner Mode to 'DISABLED'
    Public Sub DisableScanner()
        Try
            ' Clears the last scanned code shown, then closes the port. Any error is ignored.
            ffrmMain.lblLastBarcode.Text = ""
            ffrmMain.oSerialPort.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mono shows a grid's own menu on a right-click anywhere in it, and a column header's
    ''' ContextMenuStrip never. Called from a grid's MouseUp, after Mono has shown the grid's menu,
    ''' this shows the header's menu in its place, as .NET does.
    ''' </summary>
    Public Sub ShowColumnHeaderMenu(ByVal inGrid As DataGridView, ByVal e As MouseEventArgs)
        ' Hit-tests the click point, in grid coordinates, to find the part of the grid that was
        ' clicked.
        Dim hit As DataGridView.HitTestInfo = inGrid.HitTest(e.X, e.Y)
        ' Under .NET the condition is False, so the call does nothing there. Right clicks outside
        ' a column header are also left alone.
        If RUNNINGUNDERMONO And e.Button = MouseButtons.Right And hit.Type = DataGridViewHitTestType.ColumnHeader Then
            ' Closes the grid's own menu so that only the header's menu remains open.
            If inGrid.ContextMenuStrip IsNot Nothing Then inGrid.ContextMenuStrip.Close()
            ' The clicked column's header cell is expected to have a ContextMenuStrip. It is shown
            ' at the click point.
            inGrid.Columns(hit.ColumnIndex).HeaderCell.ContextMenuStrip.Show(inGrid, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Mono's tick box takes a bound 1 for neither ticked nor not: it shows no tick, its edit starts
    ''' unticked, a click always ticks and leaving the cell stores 0. Called from a grid's
    ''' CellFormatting and CellBeginEdit, this sets the box from the bound value under Mono before
    ''' it is painted or edited, as .NET sets it.
    ''' </summary>
    Public Sub TickFromValue(ByVal inGrid As DataGridView, ByVal inColumnIndex As Integer, ByVal inRowIndex As Integer)
        ' Row index -1 is the header row in grid events and is skipped. Under .NET the method does
        ' nothing.
        If inRowIndex > -1 AndAlso RUNNINGUNDERMONO Then
            ' TryCast gives Nothing for cells that are not check boxes, so such cells are simply
            ' skipped.
            Dim cell As DataGridViewCheckBoxCell = TryCast(inGrid(inColumnIndex, inRowIndex), DataGridViewCheckBoxCell)
            ' A cell already being edited is skipped so that the user's pending change is not
            ' overwritten.
            If Not IsNothing(cell) AndAlso Not cell.IsInEditMode Then
                ' A bound 0 gives an unticked box and any other number gives a ticked one, so 1
                ' ticks.
                cell.EditingCellFormattedValue = (cell.Value <> 0)
                ' Marks the editing value as changed so the grid takes it as the cell's current
                ' state.
                cell.EditingCellValueChanged = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mono's grid can't add rows to a bound list through its new row. Under Mono the sales reps'
    ''' and default printers' grids add none, and their table keeps a blank row in its place: this
    ''' ends the grid's pending edit and adds a blank row when none is left. Called once the grid
    ''' is bound, after a delete, and after each cell's edit has ended.
    ''' </summary>
    Public Sub KeepBlankRow(ByVal inGrid As DataGridView)
        If RUNNINGUNDERMONO Then
            ' The grid's DataSource must be a DataView, and blank rows are added to its Table.
            Dim dt As DataTable = CType(inGrid.DataSource, DataView).Table
            ' Turns off the grid's own new row so that the table's blank row is the only place to
            ' enter a new record.
            inGrid.AllowUserToAddRows = False
            ' Commits the row being edited into the table, so a key just typed counts in the check
            ' below.
            CType(inGrid.BindingContext(inGrid.DataSource, inGrid.DataMember), CurrencyManager).EndCurrentEdit()
            ' The table needs a primary key, and a blank row is one whose first key column is
            ' null. Example: the user fills the blank row's key, the commit stores it, no null-key
            ' row is left, and a new blank row is added. A row is added only when none is left, so
            ' at most one blank row is added per call.
            If dt.Select(dt.PrimaryKey(0).ColumnName & " IS NULL").Length = 0 Then dt.Rows.Add()
        End If
    End Sub

    ''' <summary>
    ''' A DBNull value becomes ""; anything else becomes its ToString, so 12 becomes "12".
    ''' </summary>
    Public Function ConvertToString(ByVal inValue As Object) As String
        'Converts a database value into a String, a DBNull value becomes an empty string
        If IsDBNull(inValue) = False Then
            Return inValue.ToString
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Nothing and DBNull give False. Only "Y" or "YES", in any case, give True, so "N", "TRUE" and
    ''' "1" all give False.
    ''' </summary>
    Public Function ConvertToBoolean(ByVal inDatabaseValue As Object) As Boolean
        Dim ReturnBoolValue As Boolean
        If IsNothing(inDatabaseValue) = False Then
            If IsDBNull(inDatabaseValue) = False Then
                'Can contain Y = True, N = False
                If inDatabaseValue.ToString.ToUpper = "Y" Or inDatabaseValue.ToString.ToUpper = "YES" Then
                    ReturnBoolValue = True
                End If
            End If
        End If
        Return ReturnBoolValue
    End Function

    ''' <summary>
    ''' Finds the password value after "pwd=" or "password=" and decodes it with inKey through
    ''' ClassDESCrypto.TripleDESDecode. The rest of the string is kept unchanged around it. Example:
    ''' "server=x;pwd=abc;db=y" finds "pwd=" at 9, so the value starts at 13 and ends before the ";"
    ''' at 16, giving "abc". The result is "server=x;pwd=", then the decoded text, then ";db=y".
    ''' </summary>
    Public Function DecryptConnectionString(ByVal inConnectionString As String, ByVal inKey As String) As String
        'Decrypts the password part of a Connection String

        Dim ClassDESCrypto As New ClassDESCrypto
        Dim XConnectionString As String
        Dim pwdsearch As Integer
        pwdsearch = -1

        XConnectionString = inConnectionString
        ' The result starts empty, so any path that does not reach the rebuild below returns "".
        DecryptConnectionString = ""

        'Search for the 'pwd=' or if 'password='
        If XConnectionString.IndexOf("pwd=") > -1 Then
            pwdsearch = XConnectionString.IndexOf("pwd=") + 4
        End If
        ' Checked second, so "password=" wins when both keys appear.
        If XConnectionString.IndexOf("password=") > -1 Then
            pwdsearch = XConnectionString.IndexOf("password=") + 9
        End If

        If pwdsearch > -1 Then
            ' The password must be followed by ";"; a password at the very end of the string gives
            ' an empty result.
            If XConnectionString.IndexOf(";", pwdsearch) > -1 Then
                Dim pwd = XConnectionString.Substring(pwdsearch, XConnectionString.IndexOf(";", pwdsearch) - pwdsearch)
                pwd = ClassDESCrypto.TripleDESDecode(pwd, inKey)
                ' Everything from the ";" onward is kept, so the later settings stay in their
                ' original order.
                DecryptConnectionString = XConnectionString.Substring(0, pwdsearch) & pwd & XConnectionString.Substring(XConnectionString.IndexOf(";", pwdsearch))
            End If
        End If
        ClassDESCrypto = Nothing
    End Function


    'Begin Public Delegate Declaration
    Public Delegate Sub StatusDelegateType(ByVal status As String)

    ''' <summary>
    ''' Holds a callback that receives status text. It is Nothing until something assigns it.
    ''' </summary>
    Public m_StatusDelegate As StatusDelegateType

End Module
