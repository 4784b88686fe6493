Imports System.Windows.Forms
Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the real program: its forms, its own process, a socat serial link and a local TCP server.
''' The tests share globals and the one ini at IniPath, hence the assembly attribute that stops
''' parallel runs.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' The program's data folder and ini as frmMain_Load names them.
    ''' </summary>
    Public Shared ReadOnly IniPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "/EvriZo/Core Server for Sage 200/sage200.ini"

    <Fact>
    Public Sub MainFormAndStockTakeScreenLoadTheirImages()
        Using f As New frmMain
            Assert.NotNull(f.Icon)
            Assert.NotNull(f.btnSettings.Image)
        End Using
        Using f As New frmStockTake
            Assert.NotNull(f.btnSNUpdate.Image)
        End Using
        ' A width of 16 shows the folder icon was decoded as an image, not merely found.
        Assert.Equal(16, Global.BarcodeAdmin_Sage200.My.Resources.Resources.image_folder_icon.Width)
    End Sub

    ''' <summary>
    ''' Under Mono a dialog left undisposed can throw in its finalizer, some time after it was used
    ''' (its owner's layout meets a font already finalized), which ends the whole program unless
    ''' its config keeps such a throw to the finalizer thread, as the test runner's does.
    ''' </summary>
    <Fact>
    Public Sub ProgramConfigKeepsADialogsFinalizerFromEndingIt()
        Dim config = XDocument.Load(GetType(frmMain).Assembly.Location & ".config")
        ' Each ?. yields Nothing when an element or attribute is missing, so a config without the
        ' setting fails the check instead of throwing.
        Assert.Equal("1", config.Root.Element("runtime")?.Element("legacyUnhandledExceptionPolicy")?.Attribute("enabled")?.Value)
    End Sub

    <Fact>
    Public Sub ProgramWithoutIniCreatesItsMainFormAndExitsQuietly()
        Dim kept As String = IniPath & ".test"
        ' With the ini moved aside the program starts as if never set up; the ".test" copy lets
        ' Finally put it back.
        If File.Exists(IniPath) Then File.Move(IniPath, kept)
        Try
            ' The program runs as a separate mono process so its exit code can be checked; the
            ' quotes keep a path with spaces as one argument.
            Dim p = Process.Start(New ProcessStartInfo("mono", """" & GetType(frmMain).Assembly.Location & """") With {.UseShellExecute = False})
            Assert.True(p.WaitForExit(60000), "the program did not exit")
            Assert.Equal(0, p.ExitCode)
        Finally
            If File.Exists(kept) Then File.Move(kept, IniPath)
        End Try
    End Sub


    <Fact>
    Public Sub ScanReachesTheOpenAddBarcodeDialog()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "scanner" & Process.GetCurrentProcess.Id)
        Directory.CreateDirectory(folder)
        ' socat joins two pseudo-terminals and links each into the folder: the program opens COM7,
        ' and bytes written to scanner arrive there unchanged, with no echo back.
        Dim scanner = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & folder & "/COM7 pty,raw,echo=0,link=" & folder & "/scanner") With {.UseShellExecute = False})
        Dim keep As String = Environment.CurrentDirectory
        Try
            Dim waited = Stopwatch.StartNew
            ' The links appear only after socat starts, so this polls for up to five seconds.
            Do Until File.Exists(folder & "/scanner") OrElse waited.ElapsedMilliseconds > 5000
                Threading.Thread.Sleep(50)
            Loop
            ' EnableScanner gets only the number 7, and the COM7 link lies in this folder, so the
            ' working directory moves here while the scanner runs.
            Environment.CurrentDirectory = folder
            ffrmMain = New frmMain
            Dim handle = ffrmMain.Handle
            ffrmAddBarcode = New frmAddBarcode
            Module1.ScanMode = Declarations.ScanMode.NewBarcode
            EnableScanner("7")
            Using port As New FileStream(folder & "/scanner", FileMode.Open, FileAccess.Write)
                ' Thirteen digits plus a carriage return make the 14 bytes; the return marks the
                ' end of the scan.
                port.Write(Text.Encoding.ASCII.GetBytes("5012345678900" & vbCr), 0, 14)
            End Using
            ' The scan is handled on another thread, hence the wait before asserting.
            WaitFor(Function() ffrmAddBarcode.txtNewBarcode.Text <> "")
            Assert.Equal("5012345678900", ffrmAddBarcode.txtNewBarcode.Text)
            Assert.Equal("Last barcode=5012345678900", ffrmMain.lblLastBarcode.Text)
        Finally
            DisableScanner()
            Environment.CurrentDirectory = keep
            scanner.Kill()
        End Try
    End Sub


    ''' <summary>
    ''' Writes sage200.ini as the start command does, the password encrypted by the program's own
    ''' ClassDESCrypto with the key frmMain names.
    ''' </summary>
    Friend Shared Sub WriteIni(ByVal inConnection As String)
        ' Takes everything after "password=" (nine characters), less trailing semicolons:
        ' "...;password=abc;" gives "abc". The key must be lowercase and the password must come
        ' last.
        Dim password As String = inConnection.Substring(inConnection.IndexOf("password=") + 9).TrimEnd(";"c)
        Dim encrypted As String = New ClassDESCrypto().TripleDESEncode(password, "<CONNECTION_KEY>")
        Directory.CreateDirectory(Path.GetDirectoryName(IniPath))
        File.WriteAllText(IniPath, "[SAGE 200]" & vbLf & "CONNECTION_SQL=" & inConnection.Replace(password, encrypted) & vbLf)
    End Sub

    <Fact>
    Public Sub StartReachesTheBarcodesScreenWithTheCoreServerVersion()
        WriteIni(Db.Fresh())
        ' Cleared so the wait below cannot pass on a barcodes screen left from an earlier test.
        ffrmBarcodes = Nothing
        Dim main As New frmMain
        Try
            main.Show()
            ' The server's version reply and the grid's rows both arrive after Show returns.
            WaitFor(Function() ffrmSettings.labSettingsTCversion.Text <> "" AndAlso ffrmBarcodes.gridProducts.RowCount > 0)
            Assert.Equal("Demo Company Ltd", SAGECOMPANY)
            Assert.True(CURRENTUSERID_ISADMIN)
            Assert.Equal("1.0.0", ffrmSettings.labSettingsTCversion.Text)
            Assert.True(ffrmBarcodes.gridProducts.RowCount > 0)
        Finally
            File.Delete(IniPath)
            main.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub CoreServerReplyThatComesInPiecesIsReadWhole()
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim address As String = SERVERIPADDRESS, port As Integer = SERVERIPPORT
        SERVERIPADDRESS = "127.0.0.1"
        SERVERIPPORT = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        ' The fake server reads the request, then sends the reply in two pieces 300 ms apart, so
        ' one read cannot get it all; its last read holds the connection until the client closes.
        Dim server = Threading.Tasks.Task.Run(Sub()
                                                  Using c As Net.Sockets.TcpClient = listener.AcceptTcpClient(), s As Net.Sockets.NetworkStream = c.GetStream()
                                                      s.Read(New Byte(1023) {}, 0, 1024)
                                                      For Each piece As String In {"<VER tcver", "sion=""1.0.0"" />"}
                                                          s.Write(Text.Encoding.ASCII.GetBytes(piece), 0, piece.Length)
                                                          Threading.Thread.Sleep(300)
                                                      Next
                                                      s.Read(New Byte(1023) {}, 0, 1024)
                                                  End Using
                                              End Sub)
        Dim client As New classTCPclient
        Try
            client.WriteMsg("<VER />")
            Assert.Equal("<VER tcversion=""1.0.0"" />", client.WaitForResponse())
        Finally
            client.Disconnect()
            server.Wait(5000)
            listener.Stop()
            SERVERIPADDRESS = address
            SERVERIPPORT = port
        End Try
    End Sub

    <Fact>
    Public Sub LogonTakesAKnownPinAndEndsAfterThreeWrongOnes()
        ' User ANNE, PIN 4321, admin, is written through the program's global CONN, which is
        ' closed again so later code opens its own.
        Db.Fresh()
        Dim sql As New ClassSQL
        sql.OpenSQLConnection()
        Using cmd As New SqlClient.SqlCommand("INSERT INTO Users (UserID, PIN, IsAdmin, AccountDisabled) VALUES (@UserID, @PIN, 'Y', 'N')", CONN)
            cmd.Parameters.AddWithValue("@UserID", "ANNE")
            cmd.Parameters.AddWithValue("@PIN", "4321")
            cmd.ExecuteNonQuery()
        End Using
        CONN.Close()

        Using logon As New frmLogon
            logon.Show()
            logon.txtPIN.Text = "4321"
            logon.btnOK.PerformClick()
            Assert.Equal("ANNE", CURRENTUSERID)
            Assert.True(CURRENTUSERID_ISADMIN)
        End Using
        Dim connection As String = CONNECTION_SQL
        Using logon As New frmLogon
            logon.Show()
            Try
                ' The number after the comma in a SQL Server connection string is the port; with 1
                ' the PIN check cannot connect.
                CONNECTION_SQL = connection.Replace(",14330", ",1")
                For attempt = 1 To 3
                    logon.txtPIN.Text = "4321"
                    logon.btnOK.PerformClick()
                Next
            Finally
                CONNECTION_SQL = connection
            End Try
            ' A check that cannot connect shows this message and does not end the logon after
            ' three tries; the next click, with the connection restored, logs ANNE on.
            Assert.Equal("Unable to check PIN number, please try again", logon.labLogonError.Text)
            logon.btnOK.PerformClick()
            Assert.Equal("ANNE", CURRENTUSERID)
        End Using
        Using logon As New frmLogon
            logon.Show()
            ' Three wrong PINs: the first two show the invalid message, the third clears the user
            ' and hides the logon.
            For attempt = 1 To 3
                logon.txtPIN.Text = "9999"
                logon.btnOK.PerformClick()
                If attempt < 3 Then Assert.Equal("Invalid PIN number", logon.labLogonError.Text)
            Next
            Assert.Equal("", CURRENTUSERID)
            Assert.False(logon.Visible)
        End Using
    End Sub
End Class
