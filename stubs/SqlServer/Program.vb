' Stand-in for Microsoft SQL Server: a console program that listens on a loopback port and
' speaks TDS to System.Data.SqlClient, handing the work on to PostgreSQL.
'   SqlServer                          serve (settings: sqlserver.conf beside the program, SQLSERVER_<KEY> variables)
'   SqlServer --load DATABASE FILE...  create DATABASE afresh and run the T-SQL script files in it (batches split by GO)
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Npgsql

Public Class Settings
    ''' <summary>
    ''' By default the program listens only on the loopback address at port 14330. SQL Server's
    ''' usual port is 1433.
    ''' </summary>
    Public Port As Integer = 14330, Address As String = "127.0.0.1", Password As String = "", Database As String = "BarcodeAdmin"
    Public PgHost As String = "127.0.0.1", PgPort As String = "5432", PgUser As String = "sqlstandin", PgPassword As String = "", Trace As Boolean

    ReadOnly Property PgConn As String
        Get
            Return "Host=" & PgHost & ";Port=" & PgPort & ";Username=" & PgUser & ";Password=" & PgPassword & ";Timeout=15"
        End Get
    End Property

    Shared Function Load() As Settings
        Dim s As New Settings, kv As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim file = If(Environment.GetEnvironmentVariable("SQLSERVER_SETTINGS"), Path.Combine(AppContext.BaseDirectory, "sqlserver.conf"))
        If IO.File.Exists(file) Then
            For Each line In IO.File.ReadAllLines(file)
                Dim l = line.Trim()
                If l = "" OrElse l.StartsWith("#") OrElse Not l.Contains("=") Then Continue For
                kv(l.Substring(0, l.IndexOf("="c)).Trim()) = l.Substring(l.IndexOf("="c) + 1).Trim()
            Next
        End If
        For Each k In {"Port", "Address", "Password", "Database", "PgHost", "PgPort", "PgUser", "PgPassword", "Trace"}
            Dim ev = Environment.GetEnvironmentVariable("SQLSERVER_" & k.ToUpperInvariant())
            If ev IsNot Nothing Then kv(k) = ev
        Next
        Dim g = Function(k As String, d As String) If(kv.ContainsKey(k), kv(k), d)
        s.Port = CInt(g("Port", "14330")) : s.Address = g("Address", s.Address) : s.Password = g("Password", "")
        s.Database = g("Database", s.Database) : s.PgHost = g("PgHost", s.PgHost) : s.PgPort = g("PgPort", s.PgPort)
        s.PgUser = g("PgUser", s.PgUser) : s.PgPassword = g("PgPassword", "") : s.Trace = g("Trace", "0") = "1"
        Return s
    End Function
End Class

' Where --load sends what the scripts print.
Public Class ConsoleSink
    Implements ISink
    Public Sub Result(cols As List(Of Col), rows As List(Of Object())) Implements ISink.Result
    End Sub
    Public Sub Done(kind As Byte, status As Integer, curCmd As Integer, count As Long) Implements ISink.Done
    End Sub
    Public Sub Message(isError As Boolean, e As TErr) Implements ISink.Message
        If isError Then Console.Error.WriteLine("Msg " & e.Number & ": " & e.Message) Else Console.WriteLine(e.Message)
    End Sub
    Public Sub ReturnStatus(v As Integer) Implements ISink.ReturnStatus
    End Sub
    Public Sub ReturnValue(ordinal As Integer, name As String, t As TType, v As Object) Implements ISink.ReturnValue
    End Sub
End Class

Module Program
    Function Main(args As String()) As Integer
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Dim cfg = Settings.Load()
        Session.TraceSql = cfg.Trace
        If args.Length >= 2 AndAlso args(0) = "--load" Then Return LoadScripts(cfg, args(1), args.Skip(2).ToArray())
        Dim l As New TcpListener(IPAddress.Parse(cfg.Address), cfg.Port)
        l.Start()
        Console.WriteLine("SQL Server stand-in listening on " & cfg.Address & ":" & cfg.Port & " (PostgreSQL " & cfg.PgHost & ":" & cfg.PgPort & ")")
        Do
            Dim c = l.AcceptTcpClient()
            c.NoDelay = True
            Dim t As New Thread(Sub() Call New TdsConn(c, cfg).Run()) With {.IsBackground = True}
            t.Start()
        Loop
    End Function

    Function LoadScripts(cfg As Settings, db As String, files As String()) As Integer
        Using admin As New NpgsqlConnection(cfg.PgConn & ";Database=postgres;Pooling=false")
            admin.Open()
            For Each sql In {"DROP DATABASE IF EXISTS " & Tr.Ident(db) & " WITH (FORCE)", "CREATE DATABASE " & Tr.Ident(db)}
                Using c As New NpgsqlCommand(sql, admin) : c.ExecuteNonQuery() : End Using
            Next
        End Using
        Dim errors = 0
        Using s As New Session(cfg.PgConn, db, New ConsoleSink)
            For Each f In files
                Dim k = 0
                For Each batch In Lexer.SplitGo(File.ReadAllText(f))
                    k += 1
                    Try
                        s.RunBatch(batch, New Frame)
                    Catch ex As Exception
                        Dim e = Session.ToTErr(ex)
                        Console.Error.WriteLine(f & ", batch " & k & ": Msg " & e.Number & ": " & e.Message)
                        errors += 1
                        s.Level = 0 : s.TryDepth = 0
                        ' After a failed batch, any open transaction is rolled back here. SQL
                        ' Server, with XACT_ABORT OFF, keeps the transaction open after most
                        ' statement errors.
                        If s.Tx IsNot Nothing Then s.Tx.Rollback() : s.Tx = Nothing : s.TranCount = 0
                    End Try
                Next
            Next
        End Using
        Console.WriteLine("Loaded " & files.Length & " script(s) into " & db & If(errors > 0, " with " & errors & " failed batch(es)", ""))
        Return If(errors > 0, 1, 0)
    End Function
End Module
