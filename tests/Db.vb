Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Fresh databases for the tests: the SQL Server stand-in's loader creates one from the program's
''' scripts (src/Database, in name order) and the ERP's (stubs/Sage200/Sage200.sql), and the
''' program's connection globals are pointed at it, as frmMain_Load and GetSettings_Sage200 set them.
''' </summary>
Public Module Db

    Public ReadOnly Root As String = FindRoot()

    Private Function FindRoot() As String
        Dim folder As String = Path.GetDirectoryName(GetType(Db).Assembly.Location)
        Do Until File.Exists(Path.Combine(folder, "BarcodeAdmin.sln"))
            folder = Path.GetDirectoryName(folder)
        Loop
        Return folder
    End Function

    ''' <summary>
    ''' The shared folder as the start command lays it out; the tests that read a report or label
    ''' template put its blank placeholder there.
    ''' </summary>
    Public ReadOnly SharedFolder As String = MakeSharedFolder()

    Private Function MakeSharedFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "barcodeadmin-tests-shared")
        For Each subFolder In {"Reports", "Labels", "BarTender/Printer001/Formats"}
            Directory.CreateDirectory(Path.Combine(folder, subFolder))
        Next
        Return folder
    End Function

    ''' <summary>
    ''' Pumps the test thread's messages (Invoke, timers, the background worker's completion) until
    ''' done holds, for 20 seconds at most.
    ''' </summary>
    Public Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim waited = Stopwatch.StartNew
        Do Until done() OrElse waited.ElapsedMilliseconds > 20000
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Assert.True(done(), "timed out")
    End Sub

    ''' <summary>
    ''' A right-click on a grid's cell (row -1: its column header) through the grid's own handling of
    ''' the mouse's messages, the menus it opens left open.
    ''' </summary>
    Public Sub RightClick(ByVal grid As DataGridView, ByVal column As String, ByVal row As Integer)
        Dim r As Rectangle = grid.GetCellDisplayRectangle(grid.Columns(column).Index, row, False)
        Dim at As New IntPtr(r.X + r.Width \ 2 Or (r.Y + r.Height \ 2) << 16)
        Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        wndProc.Invoke(grid, {Message.Create(grid.Handle, &H204, New IntPtr(2), at)}) ' WM_RBUTTONDOWN
        wndProc.Invoke(grid, {Message.Create(grid.Handle, &H205, IntPtr.Zero, at)}) ' WM_RBUTTONUP
    End Sub

    ''' <summary>The pixels of a cell, as its grid paints it, that differ from the cell's background.</summary>
    Public Function Ink(ByVal grid As DataGridView, ByVal column As String, ByVal row As Integer) As Integer
        Dim r As Rectangle = grid.GetCellDisplayRectangle(grid.Columns(column).Index, row, False)
        Using b As New Bitmap(grid.Width, grid.Height)
            grid.DrawToBitmap(b, New Rectangle(Point.Empty, grid.Size))
            Return (From x In Enumerable.Range(r.X + 2, r.Width - 4), y In Enumerable.Range(r.Y + 2, r.Height - 4) Where b.GetPixel(x, y) <> b.GetPixel(r.X + 1, r.Y + 1)).Count
        End Using
    End Function

    Public Function ConnectionString(ByVal inDatabase As String) As String
        Return "Data Source=127.0.0.1,14330;Initial Catalog=" & inDatabase & ";User ID=sa;password=Sql1234!;"
    End Function

    ''' <summary>
    ''' The database is the run's own (TESTS_DB), and its settings point at the run's Core Server
    ''' stand-in (TESTS_CORE_PORT); tests/run sets both.
    ''' </summary>
    Public Function Fresh() As String
        Dim inDatabase As String = If(Environment.GetEnvironmentVariable("TESTS_DB"), "BarcodeAdminTests")
        Dim scripts As New List(Of String)(Directory.GetFiles(Path.Combine(Root, "src/Database"), "*.sql").OrderBy(Function(f) f))
        scripts.Add(Path.Combine(Root, "stubs/Sage200/Sage200.sql"))
        Dim info As New ProcessStartInfo("dotnet", "stubs/SqlServer/bin/Release/net10.0/SqlServer.dll --load " & inDatabase & " " & String.Join(" ", scripts.Select(Function(f) """" & f & """"))) With {.UseShellExecute = False, .WorkingDirectory = Root, .RedirectStandardError = True, .RedirectStandardOutput = True}
        SqlClient.SqlConnection.ClearAllPools()
        Using loader = Process.Start(info)
            Dim errors As String = loader.StandardError.ReadToEnd()
            loader.WaitForExit()
            If loader.ExitCode <> 0 Then Throw New Exception("loading the database failed: " & errors)
        End Using
        CONNECTION_SQL = ConnectionString(inDatabase)
        CONN = New SqlClient.SqlConnection(CONNECTION_SQL)
        CONNECTIONSTRING_SAGE200 = CONNECTION_SQL
        CONN.Open()
        Using cmd As New SqlClient.SqlCommand("UPDATE Settings_Sage200 SET ConnectionString_Sage200 = @ConnectionString WHERE RecType = 'TC'", CONN)
            cmd.Parameters.AddWithValue("@ConnectionString", CONNECTION_SQL.Replace("Sql1234!", New ClassDESCrypto().TripleDESEncode("Sql1234!", "YOUR_DECRYPTION_KEY")))
            cmd.ExecuteNonQuery()
        End Using
        Using cmd As New SqlClient.SqlCommand("UPDATE Settings SET TCPPort = @Port, SharedPath = @SharedPath WHERE RecType = 'TC'", CONN)
            cmd.Parameters.AddWithValue("@Port", CInt(If(Environment.GetEnvironmentVariable("TESTS_CORE_PORT"), "8558")))
            cmd.Parameters.AddWithValue("@SharedPath", SharedFolder)
            cmd.ExecuteNonQuery()
        End Using
        CONN.Close()
        Return CONNECTION_SQL
    End Function

End Module
