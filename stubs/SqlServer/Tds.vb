' Stand-in for Microsoft SQL Server: the TDS protocol on one client connection, as
' System.Data.SqlClient speaks it: pre-login (no encryption), login, SQL batches, RPC calls,
' result sets, row counts, return status, output parameters, errors, PRINT messages and
' transactions.
Imports System.IO
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text

''' <summary>
''' Serves one client connection in the TDS format that SqlClient uses. Run reads each message,
''' which ReadMsg joins from its packets, and dispatches it by type. Handlers write tokens into Buf
''' through W, and Send splits Buf into packets. Statements run through the Session that Login
''' creates. A DONE token from ISink.Done waits in Pend, so that a later token can set its
''' more-results bit.
''' </summary>
Public Class TdsConn
    Implements ISink
    ReadOnly Cl As TcpClient, St As NetworkStream, Cfg As Settings
    Dim PacketSize As Integer = 4096, Sess As Session, Pend As Byte(), TranId As Long
    ReadOnly Buf As New MemoryStream
    ReadOnly W As BinaryWriter
    Shared ReadOnly Coll As Byte() = {&H9, &H4, &HD0, &H0, &H34}   ' SQL_Latin1_General_CP1_CI_AS
    Shared ReadOnly Ansi As Encoding = Encoding.GetEncoding(1252)
    Shared ReadOnly Uni As Encoding = Encoding.Unicode
    Shared ReadOnly Day0 As New DateTime(1900, 1, 1)

    Sub New(c As TcpClient, cfg As Settings)
        Cl = c : St = c.GetStream() : Me.Cfg = cfg : W = New BinaryWriter(Buf)
    End Sub

    Sub Trace(s As String)
        If Cfg.Trace Then Console.Error.WriteLine("[tds " & Cl.Client.RemoteEndPoint.ToString() & "] " & s)
    End Sub

    Sub Run()
        Try
            Do
                Dim ty As Byte, stt As Byte
                Dim d = ReadMsg(ty, stt)
                If d Is Nothing Then Exit Do
                If Sess IsNot Nothing Then
                    Sess.Ensure()
                    If (stt And &H18) <> 0 Then Sess.Reset()
                End If
                Select Case ty
                    Case &H12 : PreLogin()
                    Case &H10 : If Not Login(d) Then Exit Do
                    Case &H1 : Batch(d)
                    Case &H3 : Rpc(d)
                    Case &H6 : DoneTok(&HFD, &H20, 0, 0) : Send()
                    Case &HE : TranMgr(d)
                    ' Bulk load and every other type not listed is refused with error 50000, while
                    ' SQL Server accepts bulk load messages.
                    Case Else
                        Message(True, New TErr(50000, "TDS message type " & ty & " is not supported by this server."))
                        Finish()
                End Select
            Loop
        Catch ex As Exception
            Trace("closed: " & ex.Message)
        Finally
            If Sess IsNot Nothing Then Sess.Dispose()
            Cl.Close()
        End Try
    End Sub

    Function ReadFull(b As Byte(), n As Integer) As Boolean
        Dim o = 0
        While o < n
            Dim k = St.Read(b, o, n - o)
            If k <= 0 Then Return False
            o += k
        End While
        Return True
    End Function

    Function ReadMsg(ByRef ty As Byte, ByRef stt As Byte) As Byte()
        Dim ms As New MemoryStream, h(7) As Byte, first = True
        Do
            If Not ReadFull(h, 8) Then Return Nothing
            If first Then ty = h(0) : stt = h(1) : first = False
            Dim d(h(2) * 256 + h(3) - 9) As Byte
            If Not ReadFull(d, d.Length) Then Return Nothing
            ms.Write(d, 0, d.Length)
        Loop Until (h(1) And 1) = 1
        Return ms.ToArray()
    End Function

    ' Sends what Buf holds as packets of type 4 (tabular result).
    Sub Send()
        Dim d = Buf.ToArray(), o = 0, id As Byte = 1
        Buf.SetLength(0)
        Do
            Dim n = Math.Min(PacketSize - 8, d.Length - o), last = o + n >= d.Length
            Dim p(n + 7) As Byte
            p(0) = 4 : p(1) = If(last, 1, 0) : p(2) = CByte((n + 8) >> 8) : p(3) = CByte((n + 8) And 255) : p(5) = 51 : p(6) = id
            Array.Copy(d, o, p, 8, n)
            St.Write(p, 0, p.Length)
            o += n : id = CByte((id + 1) Mod 256)
        Loop Until o >= d.Length
    End Sub

    Sub B(x As Integer)
        W.Write(CByte(x And 255))
    End Sub
    Sub U16(x As Integer)
        W.Write(CUShort(x And &HFFFF))
    End Sub
    Sub BVar(s As String)
        B(s.Length) : W.Write(Uni.GetBytes(s))
    End Sub
    Sub USVar(s As String)
        U16(s.Length) : W.Write(Uni.GetBytes(s))
    End Sub

    ' ---------- pre-login and login ----------

    Sub PreLogin()
        Dim opts = {New Byte() {0, 6}, New Byte() {1, 1}, New Byte() {2, 1}, New Byte() {3, 0}, New Byte() {4, 1}}
        Dim off = opts.Length * 5 + 1
        For Each o In opts
            B(o(0)) : B(off >> 8) : B(off) : B(0) : B(o(1)) : off += o(1)
        Next
        B(&HFF)
        ' Answers that encryption is not supported, so a client cannot get TLS here, unlike SQL
        ' Server, which can encrypt the connection when asked.
        W.Write(New Byte() {15, 0, 7, 208, 0, 0}) : B(2) : B(0) : B(0)   ' version, encryption not supported, instance ok, no MARS
        Send()
    End Sub

    Function Login(d As Byte()) As Boolean
        Dim Str = Function(off As Integer) Uni.GetString(d, BitConverter.ToUInt16(d, off), BitConverter.ToUInt16(d, off + 2) * 2)
        Dim ps = BitConverter.ToInt32(d, 8)
        If ps >= 512 Then PacketSize = Math.Min(ps, 32767)
        Dim user = Str(40), db = Str(68)
        Dim pw = d.Skip(BitConverter.ToUInt16(d, 44)).Take(BitConverter.ToUInt16(d, 46) * 2).Select(Function(x)
                                                                                                          Dim y = x Xor &HA5
                                                                                                          Return CByte(((y << 4) And &HF0) Or (y >> 4))
                                                                                                      End Function).ToArray()
        If db = "" Then db = Cfg.Database
        Trace("login user=" & user & " db=" & db & " tds=" & BitConverter.ToUInt32(d, 4).ToString("X"))
        ' Checks one configured password and ignores which user is logging in, whereas SQL Server
        ' checks the password of the named login.
        If Uni.GetString(pw) <> Cfg.Password Then Return LoginFailed(New TErr(18456, "Login failed for user '" & user & "'.", 14))
        Try
            Sess = New Session(Cfg.PgConn, db, Me)
        Catch ex As Npgsql.PostgresException When ex.SqlState = "3D000"
            Return LoginFailed(New TErr(4060, "Cannot open database """ & db & """ requested by the login. The login failed.", 11))
        Catch ex As Exception
            ' Adds the exception's own text to error 18456, unlike SQL Server, which gives the
            ' client only the generic login-failed message.
            Return LoginFailed(New TErr(18456, "Login failed for user '" & user & "'. " & ex.Message, 14))
        End Try
        EnvChange(1, db, "master")
        B(&HE3) : U16(3 + Coll.Length) : B(7) : B(Coll.Length) : W.Write(Coll) : B(0)
        EnvChange(2, "us_english", "")
        Dim prog = "Microsoft SQL Server"
        B(&HAD) : U16(10 + prog.Length * 2) : B(1) : W.Write(New Byte() {&H74, 0, 0, 4}) : BVar(prog) : W.Write(New Byte() {15, 0, 7, 208})
        EnvChange(4, PacketSize.ToString(), "4096")
        DoneTok(&HFD, 0, 0, 0)
        Send()
        Return True
    End Function

    Function LoginFailed(e As TErr) As Boolean
        Message(True, e) : DoneTok(&HFD, 2, 0, 0) : Send()
        Return False
    End Function

    Sub EnvChange(type As Integer, nv As String, ov As String)
        B(&HE3) : U16(3 + 2 * (nv.Length + ov.Length)) : B(type) : BVar(nv) : BVar(ov)
    End Sub

    ' ---------- requests ----------

    Sub Batch(d As Byte())
        Dim hl = BitConverter.ToInt32(d, 0), text = Uni.GetString(d, hl, d.Length - hl)
        Trace("batch: " & text)
        Try
            Sess.RunBatch(text, New Frame)
        Catch ex As Exception
            Fail(ex, &HFD)
        End Try
        Finish()
    End Sub

    Sub Fail(ex As Exception, kind As Byte)
        Dim e = Session.ToTErr(ex)
        Trace("error " & e.Number & ": " & e.Message)
        Message(True, e)
        Sess.Level = 0 : Sess.TryDepth = 0
        ' Any error rolls back an open transaction and sets the count to zero, unlike SQL Server,
        ' where most statement errors leave the transaction open unless XACT_ABORT is on or the
        ' error is severe.
        If Sess.Tx IsNot Nothing Then
            Try
                Sess.Tx.Rollback()
            Catch
            End Try
            Sess.Tx = Nothing : Sess.TranCount = 0
            TranEnv(10, 0, TranId)
        End If
        DoneTok(kind, 2, 0, 0)
    End Sub

    ' A transaction manager request (SqlConnection.BeginTransaction, Commit, Rollback) runs as its
    ' T-SQL statement and answers with the change that tells SqlClient the transaction's descriptor.
    Sub TranMgr(d As Byte())
        Dim req = BitConverter.ToUInt16(d, BitConverter.ToInt32(d, 0))
        Trace("transaction request " & req)
        Try
            Select Case req
                Case 5 : Sess.RunBatch("BEGIN TRANSACTION", New Frame) : TranId += 1 : TranEnv(8, TranId, 0)
                Case 7 : Sess.RunBatch("COMMIT TRANSACTION", New Frame) : TranEnv(9, 0, TranId)
                Case 8 : Sess.RunBatch("ROLLBACK TRANSACTION", New Frame) : TranEnv(10, 0, TranId)
                Case Else : Throw New TErr(50000, "Transaction request " & req & " is not supported by this server.")
            End Select
            DoneTok(&HFD, 0, 0, 0)
        Catch ex As Exception
            Fail(ex, &HFD)
        End Try
        Finish()
    End Sub

    ' The environment change for a transaction begun (8), committed (9) or rolled back (10); 0 stands for no descriptor.
    Sub TranEnv(type As Integer, nv As Long, ov As Long)
        Dim nl = If(nv = 0, 0, 8), ol = If(ov = 0, 0, 8)
        B(&HE3) : U16(3 + nl + ol) : B(type)
        B(nl) : If nl > 0 Then W.Write(nv)
        B(ol) : If ol > 0 Then W.Write(ov)
    End Sub

    Sub Rpc(d As Byte())
        Dim r As New BinaryReader(New MemoryStream(d))
        r.BaseStream.Position = BitConverter.ToInt32(d, 0)
        While r.BaseStream.Position < d.Length
            Dim nl = r.ReadUInt16(), name As String
            If nl = &HFFFF Then
                Dim id = r.ReadUInt16()
                name = If(id = 10, "sp_executesql", "sp_procid " & id)
            Else
                name = Uni.GetString(r.ReadBytes(nl * 2))
            End If
            r.ReadUInt16()
            Dim args As New List(Of Arg)
            While r.BaseStream.Position < d.Length
                If d(CInt(r.BaseStream.Position)) = &H80 OrElse d(CInt(r.BaseStream.Position)) = &HFF Then r.ReadByte() : Exit While
                Dim pn = Uni.GetString(r.ReadBytes(r.ReadByte() * 2)), stt = r.ReadByte(), t As TType = Nothing
                Dim v = ReadValue(r, t)
                args.Add(New Arg With {.Name = pn, .Value = v, .T = t, .Loose = TypeOf v Is String OrElse TypeOf v Is DBNull, .IsOut = (stt And 1) <> 0})
            End While
            Dim toks = Lexer.Lex(name)
            name = toks.Last(Function(x) x.IsName()).V
            Trace("rpc " & name & "(" & String.Join(", ", args.Select(Function(a) a.Name & "=" & Convert.ToString(a.Value))) & ")")
            Try
                Dim status = Sess.CallProc(name, args)
                ReturnStatus(status)
                For Each a In args
                    If a.IsOut Then ReturnValue(a.Ordinal, a.Name, a.T, a.Value)
                Next
                DoneTok(&HFE, 0, 0, 0)
            Catch ex As Exception
                Fail(ex, &HFE)
            End Try
        End While
        Finish()
    End Sub

    Function ReadPlp(r As BinaryReader) As Byte()
        If r.ReadUInt64() = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = r.ReadUInt32()
            If n = 0 Then Exit Do
            ms.Write(r.ReadBytes(CInt(n)), 0, CInt(n))
        Loop
        Return ms.ToArray()
    End Function

    Shared Function DecimalOf(mag As Byte(), s As Integer, neg As Boolean) As Decimal
        Dim b(11) As Byte
        Array.Copy(mag, b, Math.Min(12, mag.Length))
        Return New Decimal(BitConverter.ToInt32(b, 0), BitConverter.ToInt32(b, 4), BitConverter.ToInt32(b, 8), neg, CByte(s))
    End Function

    Shared Function DateOf(r As BinaryReader, len As Integer) As DateTime
        If len = 4 Then Return Day0.AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16())
        Return Day0.AddDays(r.ReadInt32()).AddMilliseconds(Math.Round(r.ReadUInt32() * 10 / 3.0))
    End Function

    ' One RPC parameter: TYPE_INFO and value. t gets its T-SQL type.
    Function ReadValue(r As BinaryReader, ByRef t As TType) As Object
        Dim ty = r.ReadByte()
        Select Case ty
            Case &H1F : t = New TType("nvarchar", -1) : Return DBNull.Value
            Case &H30 : t = New TType("tinyint") : Return r.ReadByte()
            Case &H32 : t = New TType("bit") : Return r.ReadByte() <> 0
            Case &H34 : t = New TType("smallint") : Return r.ReadInt16()
            Case &H38 : t = New TType("int") : Return r.ReadInt32()
            Case &H7F : t = New TType("bigint") : Return r.ReadInt64()
            Case &H3B : t = New TType("real") : Return r.ReadSingle()
            Case &H3E : t = New TType("float") : Return r.ReadDouble()
            Case &H3D : t = New TType("datetime") : Return DateOf(r, 8)
            Case &H3A : t = New TType("smalldatetime") : Return DateOf(r, 4)
            Case &H3C : t = New TType("money") : Return CDec((CLng(r.ReadInt32()) << 32) Or r.ReadUInt32()) / 10000D
            Case &H7A : t = New TType("smallmoney") : Return r.ReadInt32() / 10000D
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                Dim ml = r.ReadByte(), l = r.ReadByte()
                Select Case ty
                    Case &H26 : t = New TType(If(ml = 1, "tinyint", If(ml = 2, "smallint", If(ml = 4, "int", "bigint"))))
                    Case &H68 : t = New TType("bit")
                    Case &H6D : t = New TType(If(ml = 4, "real", "float"))
                    Case &H6E : t = New TType(If(ml = 4, "smallmoney", "money"))
                    Case &H6F : t = New TType(If(ml = 4, "smalldatetime", "datetime"))
                    Case Else : t = New TType("uniqueidentifier")
                End Select
                If l = 0 Then Return DBNull.Value
                Select Case ty
                    Case &H26 : Return If(l = 1, CObj(r.ReadByte()), If(l = 2, CObj(r.ReadInt16()), If(l = 4, CObj(r.ReadInt32()), CObj(r.ReadInt64()))))
                    Case &H68 : Return r.ReadByte() <> 0
                    Case &H6D : Return If(l = 4, CObj(r.ReadSingle()), CObj(r.ReadDouble()))
                    Case &H6E : Return If(l = 4, r.ReadInt32() / 10000D, CDec((CLng(r.ReadInt32()) << 32) Or r.ReadUInt32()) / 10000D)
                    Case &H6F : Return DateOf(r, l)
                    Case Else : Return New Guid(r.ReadBytes(16))
                End Select
            Case &H6A, &H6C
                r.ReadByte()
                Dim p = r.ReadByte(), s = r.ReadByte(), l = r.ReadByte()
                t = New TType("decimal", 0, p, s)
                If l = 0 Then Return DBNull.Value
                Dim sign = r.ReadByte()
                Return DecimalOf(r.ReadBytes(l - 1), s, sign = 0)
            Case &H28
                t = New TType("date")
                If r.ReadByte() = 0 Then Return DBNull.Value
                Dim b3 = r.ReadBytes(3)
                Return New DateTime(1, 1, 1).AddDays(b3(0) Or (b3(1) << 8) Or (b3(2) << 16))
            Case &H29, &H2A, &H2B
                Dim sc = r.ReadByte(), l = r.ReadByte()
                t = New TType(If(ty = &H29, "time", If(ty = &H2A, "datetime2", "datetimeoffset")))
                If l = 0 Then Return DBNull.Value
                Dim tl = If(sc <= 2, 3, If(sc <= 4, 4, 5)), tb = r.ReadBytes(tl), units = 0L
                For q = tl - 1 To 0 Step -1 : units = (units << 8) Or tb(q) : Next
                Dim tod = TimeSpan.FromTicks(units * CLng(Math.Pow(10, 7 - sc)))
                If ty = &H29 Then Return tod
                Dim b3 = r.ReadBytes(3)
                Dim dt = New DateTime(1, 1, 1).AddDays(b3(0) Or (b3(1) << 8) Or (b3(2) << 16)).Add(tod)
                If ty = &H2B Then dt = dt.AddMinutes(r.ReadInt16())
                Return dt
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF
                Dim ml As Integer = r.ReadUInt16()
                If ty = &HA7 OrElse ty = &HAF OrElse ty = &HE7 OrElse ty = &HEF Then r.ReadBytes(5)
                Dim nm = Select1(ty, {&HA5, "varbinary", &HAD, "binary", &HA7, "varchar", &HAF, "char", &HE7, "nvarchar", &HEF, "nchar"})
                t = New TType(nm, If(ml = &HFFFF, -1, If(ty >= &HE7, ml \ 2, ml)))
                Dim bytes As Byte()
                If ml = &HFFFF Then
                    bytes = ReadPlp(r)
                Else
                    Dim l = r.ReadUInt16()
                    bytes = If(l = &HFFFF, Nothing, r.ReadBytes(l))
                End If
                If bytes Is Nothing Then Return DBNull.Value
                If ty = &HA5 OrElse ty = &HAD Then Return bytes
                Return If(ty >= &HE7, Uni, Ansi).GetString(bytes)
            Case &H22, &H23, &H63
                r.ReadInt32()
                If ty <> &H22 Then r.ReadBytes(5)
                t = New TType(If(ty = &H22, "image", If(ty = &H23, "text", "ntext")))
                Dim l = r.ReadInt32()
                If l < 0 Then Return DBNull.Value
                Dim bytes = r.ReadBytes(l)
                Return If(ty = &H22, CObj(bytes), If(ty = &H63, Uni, Ansi).GetString(bytes))
            Case &HF1
                If r.ReadByte() = 1 Then r.ReadBytes(r.ReadByte() * 2) : r.ReadBytes(r.ReadByte() * 2) : r.ReadBytes(r.ReadUInt16() * 2)
                t = New TType("xml")
                Dim bytes = ReadPlp(r)
                Return If(bytes Is Nothing, DBNull.Value, CObj(Uni.GetString(bytes)))
        End Select
        Throw New TErr(8016, "The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect: data type 0x" & ty.ToString("X2") & " is not supported by this server.")
    End Function

    Shared Function Select1(k As Integer, pairs As Object(), Optional def As String = "nvarchar") As String
        For q = 0 To pairs.Length - 2 Step 2
            If CInt(pairs(q)) = k Then Return CStr(pairs(q + 1))
        Next
        Return def
    End Function

    ' ---------- results ----------

    Sub DoneTok(kind As Byte, status As Integer, cur As Integer, count As Long)
        B(kind) : U16(status) : U16(cur) : W.Write(count)
    End Sub

    Sub FlushPend()
        If Pend Is Nothing Then Return
        Pend(1) = CByte(Pend(1) Or 1)   ' DONE_MORE
        W.Write(Pend) : Pend = Nothing
    End Sub

    Sub Finish()
        If Pend IsNot Nothing Then
            W.Write(Pend) : Pend = Nothing
        ElseIf Buf.Length = 0 Then
            DoneTok(&HFD, 0, 0, 0)
        End If
        Send()
    End Sub

    Public Sub Done(kind As Byte, status As Integer, curCmd As Integer, count As Long) Implements ISink.Done
        FlushPend()
        Dim p(12) As Byte
        p(0) = kind : p(1) = CByte(status And 255) : p(2) = CByte(status >> 8) : p(3) = CByte(curCmd And 255) : p(4) = CByte(curCmd >> 8)
        Array.Copy(BitConverter.GetBytes(count), 0, p, 5, 8)
        Pend = p
    End Sub

    Public Sub Message(isError As Boolean, e As TErr) Implements ISink.Message
        FlushPend()
        Dim srv = "SQLSTANDIN", pr = If(e.Proc, "")
        B(If(isError, &HAA, &HAB))
        U16(4 + 1 + 1 + 2 + e.Message.Length * 2 + 1 + srv.Length * 2 + 1 + pr.Length * 2 + 4)
        W.Write(e.Number) : B(e.State) : B(e.Cls) : USVar(e.Message) : BVar(srv) : BVar(pr) : W.Write(1)
    End Sub

    Public Sub ReturnStatus(v As Integer) Implements ISink.ReturnStatus
        FlushPend()
        B(&H79) : W.Write(v)
    End Sub

    Public Sub ReturnValue(ordinal As Integer, name As String, t As TType, v As Object) Implements ISink.ReturnValue
        FlushPend()
        B(&HAC) : U16(ordinal) : BVar(name) : B(1) : W.Write(0) : U16(1)
        TypeInfo(t) : Value(t, v)
    End Sub

    Public Sub Result(cols As List(Of Col), rows As List(Of Object())) Implements ISink.Result
        FlushPend()
        B(&H81) : U16(cols.Count)
        For Each c In cols
            W.Write(0) : U16(1) : TypeInfo(c.T) : BVar(c.Name)
        Next
        For Each r In rows
            B(&HD1)
            For i = 0 To cols.Count - 1 : Value(cols(i).T, r(i)) : Next
        Next
    End Sub

    Shared Function IntLen(n As String) As Integer
        Return If(n = "tinyint", 1, If(n = "smallint", 2, If(n = "bigint", 8, 4)))
    End Function

    Shared Function Plp(t As TType) As Boolean
        Select Case t.Name
            Case "varchar", "varbinary" : Return t.N <= 0 OrElse t.N > 8000
            Case "nvarchar" : Return t.N <= 0 OrElse t.N > 4000
            Case "char", "nchar", "binary", "text", "ntext", "image", "timestamp" : Return False
        End Select
        Return True
    End Function

    Sub TypeInfo(t As TType)
        Select Case t.Name
            Case "int", "bigint", "smallint", "tinyint" : B(&H26) : B(IntLen(t.Name))
            Case "bit" : B(&H68) : B(1)
            Case "decimal", "numeric" : B(If(t.Name = "decimal", &H6A, &H6C)) : B(17) : B(Math.Max(t.P, t.S)) : B(t.S)
            Case "money" : B(&H6E) : B(8)
            Case "smallmoney" : B(&H6E) : B(4)
            Case "float" : B(&H6D) : B(8)
            Case "real" : B(&H6D) : B(4)
            ' datetime2, smalldatetime and datetimeoffset all go out as 8-byte datetime. Values
            ' therefore keep only 1/300-second precision and lose their offset, unlike SQL Server,
            ' which sends each in its own type.
            Case "datetime", "datetime2", "smalldatetime", "datetimeoffset" : B(&H6F) : B(8)
            Case "date" : B(&H28)
            ' time is always described with scale 7 and sent as 5 bytes, whereas SQL Server
            ' reports the scale the column was declared with.
            Case "time" : B(&H29) : B(7)
            Case "uniqueidentifier" : B(&H24) : B(16)
            Case "char" : B(&HAF) : U16(Math.Max(t.N, 1)) : W.Write(Coll)
            Case "nchar" : B(&HEF) : U16(2 * Math.Max(t.N, 1)) : W.Write(Coll)
            Case "varchar" : B(&HA7) : U16(If(Plp(t), &HFFFF, t.N)) : W.Write(Coll)
            Case "binary" : B(&HAD) : U16(Math.Max(t.N, 1))
            Case "timestamp" : B(&HAD) : U16(8)
            Case "varbinary" : B(&HA5) : U16(If(Plp(t), &HFFFF, t.N))
            Case "text", "ntext", "image"
                B(If(t.Name = "text", &H23, If(t.Name = "ntext", &H63, &H22))) : W.Write(&H7FFFFFFF)
                If t.Name <> "image" Then W.Write(Coll)
                B(1) : USVar("t")
            Case Else : B(&HE7) : U16(If(Plp(t), &HFFFF, 2 * t.N)) : W.Write(Coll)
        End Select
    End Sub

    Shared Function Txt(v As Object) As String
        If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff")
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        If TypeOf v Is Byte() Then Return BitConverter.ToString(CType(v, Byte())).Replace("-", "")
        Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
    End Function

    Shared Function ToDate(v As Object) As DateTime
        If TypeOf v Is DateTimeOffset Then Return CType(v, DateTimeOffset).DateTime
        If TypeOf v Is DateTime Then Return CDate(v)
        If TypeOf v Is DateOnly Then Return CType(v, DateOnly).ToDateTime(TimeOnly.MinValue)
        Return DateTime.Parse(Txt(v), Globalization.CultureInfo.InvariantCulture)
    End Function

    Sub Value(t As TType, v As Object)
        Dim nul = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case t.Name
            Case "int", "bigint", "smallint", "tinyint"
                If nul Then B(0) : Return
                Dim n = IntLen(t.Name)
                B(n)
                Select Case n
                    Case 1 : W.Write(Convert.ToByte(v))
                    Case 2 : W.Write(Convert.ToInt16(v))
                    Case 4 : W.Write(Convert.ToInt32(v))
                    Case Else : W.Write(Convert.ToInt64(v))
                End Select
            Case "bit"
                If nul Then B(0) Else B(1) : B(If(TypeOf v Is Boolean, If(CBool(v), 1, 0), If(Convert.ToDecimal(v) <> 0, 1, 0)))
            Case "decimal", "numeric"
                If nul Then B(0) : Return
                Dim d = Math.Round(Convert.ToDecimal(v), Math.Min(t.S, 28)), bits = Decimal.GetBits(d)
                Dim mant = New BigInteger(New Decimal(bits(0), bits(1), bits(2), False, 0)) * BigInteger.Pow(10, t.S - ((bits(3) >> 16) And 255))
                Dim mb(15) As Byte, raw = mant.ToByteArray()
                Array.Copy(raw, mb, Math.Min(16, raw.Length))
                B(17) : B(If(d < 0, 0, 1)) : W.Write(mb)
            Case "money", "smallmoney"
                If nul Then B(0) : Return
                Dim x = CLng(Math.Round(Convert.ToDecimal(v) * 10000D))
                If t.Name = "smallmoney" Then B(4) : W.Write(CInt(x)) Else B(8) : W.Write(CInt(x >> 32)) : W.Write(CUInt(x And &HFFFFFFFFL))
            Case "float" : If nul Then B(0) Else B(8) : W.Write(Convert.ToDouble(v))
            Case "real" : If nul Then B(0) Else B(4) : W.Write(Convert.ToSingle(v))
            Case "datetime", "datetime2", "smalldatetime", "datetimeoffset"
                If nul Then B(0) : Return
                Dim d = ToDate(v), days = (d.Date - Day0).Days, ticks = CLng(Math.Round((d - d.Date).Ticks / 10000000.0 * 300))
                If ticks >= 25920000 Then days += 1 : ticks = 0
                B(8) : W.Write(days) : W.Write(CUInt(ticks))
            Case "date"
                If nul Then B(0) : Return
                Dim days = (ToDate(v).Date - New DateTime(1, 1, 1)).Days
                B(3) : B(days) : B(days >> 8) : B(days >> 16)
            Case "time"
                If nul Then B(0) : Return
                Dim tok = If(TypeOf v Is TimeSpan, CType(v, TimeSpan).Ticks, ToDate(v).TimeOfDay.Ticks)
                B(5) : W.Write(BitConverter.GetBytes(tok), 0, 5)
            Case "uniqueidentifier"
                If nul Then B(0) Else B(16) : W.Write(If(TypeOf v Is Guid, CType(v, Guid), Guid.Parse(Txt(v))).ToByteArray())
            Case "text", "ntext", "image"
                If nul Then B(0) : Return
                Dim bytes = If(t.Name = "image", If(TypeOf v Is Byte(), CType(v, Byte()), Encoding.UTF8.GetBytes(Txt(v))), If(t.Name = "text", Ansi, Uni).GetBytes(Txt(v)))
                B(16) : W.Write(New Byte(23) {}) : W.Write(bytes.Length) : W.Write(bytes)
            Case Else
                Dim bytes As Byte() = Nothing
                If Not nul Then
                    Select Case t.Name
                        Case "binary", "varbinary", "timestamp" : bytes = If(TypeOf v Is Byte(), CType(v, Byte()), Encoding.UTF8.GetBytes(Txt(v)))
                        Case "char", "varchar" : bytes = Ansi.GetBytes(Txt(v))
                        Case Else : bytes = Uni.GetBytes(Txt(v))
                    End Select
                End If
                If Plp(t) Then
                    If nul Then W.Write(ULong.MaxValue) : Return
                    W.Write(CULng(bytes.Length))
                    If bytes.Length > 0 Then W.Write(bytes.Length) : W.Write(bytes)
                    W.Write(0)
                ElseIf nul Then
                    U16(&HFFFF)
                Else
                    U16(bytes.Length) : W.Write(bytes)
                End If
        End Select
    End Sub
End Class
