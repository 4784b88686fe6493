' Stand-in for Microsoft SQL Server: one client session. It runs T-SQL batches and stored
' procedures statement by statement (variables, IF/ELSE, WHILE, TRY/CATCH, EXEC, RETURN, PRINT,
' dynamic SQL) and hands each statement, translated, to PostgreSQL, where all data lives.
' Stored procedures are kept as their CREATE PROCEDURE text in the PostgreSQL table tsql_procs.
Imports System.Collections.Concurrent
Imports System.Globalization
Imports Npgsql
Imports NpgsqlTypes

' Where results, counts, messages and return values go (the TDS connection, or the console when loading scripts).
Public Interface ISink
    Sub Result(cols As List(Of Col), rows As List(Of Object()))
    Sub Done(kind As Byte, status As Integer, curCmd As Integer, count As Long)
    Sub Message(isError As Boolean, e As TErr)
    Sub ReturnStatus(v As Integer)
    Sub ReturnValue(ordinal As Integer, name As String, t As TType, v As Object)
End Interface

Public Class Col
    Public Name As String, T As TType
End Class

Public Class SVar
    Public Name As String, T As TType, Value As Object = DBNull.Value
    Public Loose As Boolean   ' a client's value: strings go to PostgreSQL untyped, as literals do
End Class

Public Class Frame
    Public Vars As New Dictionary(Of String, SVar)(StringComparer.OrdinalIgnoreCase)
    Public Proc As String = ""
    Public ScopeId As Object = DBNull.Value
    Public Temps As New List(Of String)
    Public TableVars As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public Caught As TErr
    Public Ret As Integer
    Public Toks As List(Of Tok)
    Public Src As String
End Class

Public Class Arg
    Public Name As String, Value As Object = DBNull.Value, T As TType, Loose As Boolean
    Public IsOut As Boolean, IsDefault As Boolean, Target As SVar, Ordinal As Integer
End Class

Public Class ProcParam
    Public Name As String, T As TType, DefA As Integer = -1, DefB As Integer, Out As Boolean
End Class

Public Class ProcDef
    Public Name As String, Params As New List(Of ProcParam), Toks As List(Of Tok), Body As List(Of Node)

    ' CREATE/ALTER PROCEDURE name [(] @p type [= default] [OUTPUT], ... [)] [WITH ...] AS body
    Shared Function Parse(src As String) As ProcDef
        Dim d As New ProcDef, t = Lexer.Lex(src), i = 0
        d.Toks = t
        While i < t.Count AndAlso t(i).U <> "PROC" AndAlso t(i).U <> "PROCEDURE" : i += 1 : End While
        i += 1
        ' Only the last part of a dotted name is kept, so procedures with the same name in
        ' different schemas share one entry in tsql_procs. SQL Server keeps such procedures apart
        ' by schema.
        d.Name = t(i).V : i += 1
        While i + 1 < t.Count AndAlso t(i).K = TK.Dot
            If t(i + 1).K = TK.Dot Then i += 1
            d.Name = t(i + 1).V : i += 2
        End While
        Dim dp = 0, asI = -1
        For q = i To t.Count - 1
            If t(q).K = TK.LP Then dp += 1
            If t(q).K = TK.RP Then dp -= 1
            If dp = 0 AndAlso t(q).U = "AS" AndAlso t(q - 1).K <> TK.Var AndAlso t(q - 1).U <> "EXECUTE" AndAlso t(q - 1).U <> "EXEC" Then asI = q : Exit For
        Next
        If asI < 0 Then Throw New TErr(156, "Incorrect syntax: AS expected in CREATE PROCEDURE.")
        Dim tr As New Tr(Nothing, Nothing, t), pa = i, pe = asI
        If t(i).K = TK.LP Then pa = i + 1 : pe = tr.Match(i)
        Dim w = tr.Find(pa, pe, "WITH")
        If w >= 0 Then pe = w
        For Each it In tr.Split(pa, pe)
            Dim x = it(0), y = it(1), p = x + 1
            If t(x).K <> TK.Var Then Throw New TErr(102, "Incorrect syntax near '" & t(x).T & "'.")
            If t(p).U = "AS" Then p += 1
            Dim pp As New ProcParam With {.Name = t(x).V, .T = TType.Parse(t, p)}
            If pp.T.N = 0 AndAlso {"char", "varchar", "nchar", "nvarchar", "binary", "varbinary"}.Contains(pp.T.Name) Then pp.T.N = 1
            If p < y AndAlso t(p).T = "=" Then
                p += 1 : pp.DefA = p
                While p < y AndAlso Not {"OUT", "OUTPUT", "READONLY"}.Contains(t(p).U) : p += 1 : End While
                pp.DefB = p
            End If
            If p < y AndAlso (t(p).U = "OUT" OrElse t(p).U = "OUTPUT") Then pp.Out = True
            d.Params.Add(pp)
        Next
        d.Body = New Parser(t).ParseAll(asI + 1, t.Count)
        Return d
    End Function
End Class

Public Enum Flow
    Normal
    Break
    Cont
    Ret
End Enum

Public Class Session
    Implements IDisposable
    Public Pg As NpgsqlConnection, Tx As NpgsqlTransaction, TranCount As Integer
    Public Sink As ISink, Db As String
    Public NoCount As Boolean, RowCount As Long, Identity As Object = DBNull.Value, Level As Integer, TryDepth As Integer
    Dim names As Dictionary(Of String, String)
    ReadOnly meta As New Dictionary(Of UInteger, Dictionary(Of Integer, TType))
    ReadOnly idCols As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Shared ReadOnly Procs As New ConcurrentDictionary(Of String, ProcDef)
    Shared ReadOnly CitextOids As New ConcurrentDictionary(Of String, Long)
    Shared TvCount As Integer
    Public Shared TraceSql As Boolean
    Public LastSql As String
    Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Public Const Support = "
CREATE EXTENSION IF NOT EXISTS citext;
CREATE TABLE IF NOT EXISTS tsql_procs (name citext PRIMARY KEY, body text NOT NULL);
CREATE TABLE IF NOT EXISTS tsql_names (lname text PRIMARY KEY, name text NOT NULL);
DO $$ BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = '+' AND oprleft = 'text'::regtype AND oprright = 'text'::regtype) THEN
    CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);
  END IF;
  IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = '+' AND oprleft = 'timestamp'::regtype AND oprright = 'integer'::regtype) THEN
    CREATE FUNCTION tsql_adddays(timestamp, integer) RETURNS timestamp LANGUAGE sql IMMUTABLE AS 'SELECT $1 + $2 * INTERVAL ''1 day''';
    CREATE FUNCTION tsql_subdays(timestamp, integer) RETURNS timestamp LANGUAGE sql IMMUTABLE AS 'SELECT $1 - $2 * INTERVAL ''1 day''';
    CREATE OPERATOR + (LEFTARG = timestamp, RIGHTARG = integer, FUNCTION = tsql_adddays);
    CREATE OPERATOR - (LEFTARG = timestamp, RIGHTARG = integer, FUNCTION = tsql_subdays);
  END IF;
END $$;
CREATE OR REPLACE FUNCTION tsql_object_id(n text, t text DEFAULT NULL) RETURNS integer LANGUAGE sql STABLE AS $$
  SELECT COALESCE((SELECT c.oid::integer FROM pg_class c WHERE c.oid = to_regclass(quote_ident(k)) AND c.relkind IN ('r', 'v', 'p')),
                  (SELECT hashtext(lower(p.name)) & 2147483647 FROM tsql_procs p WHERE p.name = k))
  FROM (SELECT CASE WHEN left(y, 1) = '#' THEN y ELSE lower(y) END AS k
        FROM (SELECT regexp_replace(regexp_replace(n, '^.*\.', ''), '[\[\]""]', '', 'g') AS y) z) x $$;
CREATE SCHEMA IF NOT EXISTS sys;
CREATE OR REPLACE VIEW sys.objects AS
  SELECT c.relname::citext AS name, c.oid::integer AS object_id, (CASE c.relkind WHEN 'v' THEN 'V' ELSE 'U' END)::citext AS type, 1 AS schema_id
  FROM pg_class c WHERE c.relnamespace = 'public'::regnamespace AND c.relkind IN ('r', 'v', 'p') AND c.relname NOT LIKE 'tsql\_%'
  UNION ALL SELECT p.name, hashtext(lower(p.name)) & 2147483647, 'P'::citext, 1 FROM public.tsql_procs p;
CREATE OR REPLACE VIEW sys.tables AS SELECT * FROM sys.objects WHERE type = 'U';
CREATE OR REPLACE VIEW sys.views AS SELECT * FROM sys.objects WHERE type = 'V';
CREATE OR REPLACE VIEW sys.procedures AS SELECT * FROM sys.objects WHERE type = 'P';
"

    ReadOnly ConnStr As String

    Sub New(connStr As String, db As String, sink As ISink)
        Me.Db = db : Me.Sink = sink : Me.ConnStr = connStr
        Connect()
    End Sub

    Sub Connect()
        Pg = New NpgsqlConnection(ConnStr & ";Database=" & Db.ToLowerInvariant() & ";Pooling=false")
        Pg.Open()
        Dim fresh = CBool(Scalar("SELECT to_regclass('tsql_procs') IS NULL"))
        If fresh Then Exec(Support)
        ' Npgsql keeps the types it loaded per database name: a database made afresh has new type numbers.
        Dim oid = CLng(Scalar("SELECT to_regtype('citext')::oid"))
        If fresh OrElse CitextOids.GetOrAdd(Db.ToLowerInvariant(), oid) <> oid Then Pg.ReloadTypes()
        CitextOids(Db.ToLowerInvariant()) = oid
        Invalidate()
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Pg.Dispose()
    End Sub

    ' ---------- PostgreSQL helpers ----------

    Function NewCmd(sql As String, ps As IEnumerable(Of NpgsqlParameter)) As NpgsqlCommand
        Dim c As New NpgsqlCommand(sql, Pg, Tx)
        LastSql = sql
        If TraceSql Then Console.Error.WriteLine("  pg: " & sql)
        If ps IsNot Nothing Then
            For Each p In ps : c.Parameters.Add(p) : Next
        End If
        Return c
    End Function

    Function Loose(vals() As Object) As List(Of NpgsqlParameter)
        Return vals.Select(Function(v) MakeParam(v, Nothing, True)).ToList()
    End Function

    Function Exec(sql As String, ParamArray vals() As Object) As Integer
        Using c = NewCmd(sql, Loose(vals))
            Return c.ExecuteNonQuery()
        End Using
    End Function

    Function Scalar(sql As String, ParamArray vals() As Object) As Object
        Using c = NewCmd(sql, Loose(vals))
            Return c.ExecuteScalar()
        End Using
    End Function

    Function Row(sql As String, ps As List(Of NpgsqlParameter)) As Object()
        Using c = NewCmd(sql, ps), rd = c.ExecuteReader()
            If Not rd.Read() Then Return Nothing
            Dim r(rd.FieldCount - 1) As Object
            For i = 0 To r.Length - 1 : r(i) = rd.GetValue(i) : Next
            Return r
        End Using
    End Function

    Shared Function MakeParam(v As Object, t As TType, isLoose As Boolean) As NpgsqlParameter
        Dim p As New NpgsqlParameter
        If v Is Nothing Then v = DBNull.Value
        If isLoose OrElse t Is Nothing Then
            If TypeOf v Is String OrElse TypeOf v Is DBNull Then p.NpgsqlDbType = NpgsqlDbType.Unknown : p.Value = v : Return p
            t = TType.OfValue(v)
        End If
        p.NpgsqlDbType = t.NpgType()
        p.Value = If(TypeOf v Is DBNull, v, Norm(v, p.NpgsqlDbType))
        Return p
    End Function

    ' A value as the .NET type that Npgsql writes for a PostgreSQL type.
    Shared Function Norm(v As Object, t As NpgsqlDbType) As Object
        If TypeOf v Is DateTimeOffset Then v = CType(v, DateTimeOffset).DateTime
        Select Case t
            Case NpgsqlDbType.Integer : Return Convert.ToInt32(v, Inv)
            Case NpgsqlDbType.Smallint : Return Convert.ToInt16(v, Inv)
            Case NpgsqlDbType.Bigint : Return Convert.ToInt64(v, Inv)
            Case NpgsqlDbType.Numeric : Return Convert.ToDecimal(v, Inv)
            Case NpgsqlDbType.Double : Return Convert.ToDouble(v, Inv)
            Case NpgsqlDbType.Real : Return Convert.ToSingle(v, Inv)
            Case NpgsqlDbType.Timestamp, NpgsqlDbType.Date
                Return DateTime.SpecifyKind(If(TypeOf v Is DateTime, CDate(v), DateTime.Parse(v.ToString(), Inv)), DateTimeKind.Unspecified)
            Case NpgsqlDbType.Time : Return If(TypeOf v Is DateTime, CDate(v).TimeOfDay, If(TypeOf v Is TimeSpan, v, TimeSpan.Parse(v.ToString(), Inv)))
            Case NpgsqlDbType.Bytea : Return If(TypeOf v Is Byte(), v, Text.Encoding.UTF8.GetBytes(v.ToString()))
            Case NpgsqlDbType.Uuid : Return If(TypeOf v Is Guid, v, Guid.Parse(v.ToString()))
            Case NpgsqlDbType.Citext : Return If(TypeOf v Is DateTime, CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", Inv), Convert.ToString(v, Inv))
        End Select
        Return v
    End Function

    ' Turns a PostgreSQL (or any) exception into SQL Server's error number and text.
    Shared Function ToTErr(ex As Exception) As TErr
        If TypeOf ex Is TErr Then Return CType(ex, TErr)
        Dim pe = TryCast(ex, PostgresException)
        If pe Is Nothing Then Return New TErr(50000, ex.Message)
        Dim m = pe.MessageText
        Select Case pe.SqlState
            Case "23505" : Return New TErr(2627, "Violation of PRIMARY KEY or UNIQUE KEY constraint '" & pe.ConstraintName & "'. Cannot insert duplicate key in object 'dbo." & pe.TableName & "'. " & pe.Detail, 14)
            Case "23502" : Return New TErr(515, "Cannot insert the value NULL into column '" & pe.ColumnName & "', table '" & pe.TableName & "'; column does not allow nulls.")
            Case "23503" : Return New TErr(547, "The statement conflicted with the FOREIGN KEY constraint """ & pe.ConstraintName & """. " & m)
            Case "23514"
                If If(pe.ConstraintName, "").StartsWith("tsqllen_") Then Return New TErr(8152, "String or binary data would be truncated.")
                Return New TErr(547, "The statement conflicted with the CHECK constraint """ & pe.ConstraintName & """. " & m)
            Case "42P01" : Return New TErr(208, "Invalid object name '" & Quoted(m) & "'.")
            Case "42703" : Return New TErr(207, "Invalid column name '" & Quoted(m) & "'.")
            Case "42P07" : Return New TErr(2714, "There is already an object named that in the database: " & m)
            Case "22012" : Return New TErr(8134, "Divide by zero error encountered.")
            Case "22P02", "22007", "22008", "22003", "42804" : Return New TErr(245, "Conversion failed: " & m)
            Case "21000" : Return New TErr(512, "Subquery returned more than 1 value. This is not permitted when the subquery follows =, !=, <, <= , >, >= or when the subquery is used as an expression.")
            Case "42601" : Return New TErr(102, "Incorrect syntax: " & m, 15)
            Case "40P01" : Return New TErr(1205, "Transaction was deadlocked: " & m, 13)
            Case "25P02" : Return New TErr(3930, "The current transaction cannot be committed and cannot support operations that write to the log file. Roll back the transaction.")
        End Select
        Return New TErr(50000, m)
    End Function

    Shared Function Quoted(m As String) As String
        Dim x = Text.RegularExpressions.Regex.Match(m, """([^""]+)""")
        Return If(x.Success, x.Groups(1).Value, m)
    End Function

    ' ---------- names and types of result columns ----------

    Sub Invalidate()
        meta.Clear() : idCols.Clear() : names = Nothing
    End Sub

    ' The column's name as the CREATE TABLE / CREATE VIEW wrote it.
    Function Display(n As String) As String
        If n = "?column?" Then Return ""
        If n <> n.ToLowerInvariant() Then Return n
        If names Is Nothing Then
            names = New Dictionary(Of String, String)
            Using c = NewCmd("SELECT lname, name FROM tsql_names", Nothing), rd = c.ExecuteReader()
                While rd.Read() : names(rd.GetString(0)) = rd.GetString(1) : End While
            End Using
        End If
        Dim r As String = Nothing
        Return If(names.TryGetValue(n, r), r, n)
    End Function

    ' The T-SQL type that CREATE TABLE gave a column (kept as the column's comment).
    Function ColType(oid As UInteger, attnum As Integer) As TType
        Dim m As Dictionary(Of Integer, TType) = Nothing
        If Not meta.TryGetValue(oid, m) Then
            m = New Dictionary(Of Integer, TType)
            Dim p As New NpgsqlParameter With {.NpgsqlDbType = NpgsqlDbType.Oid, .Value = oid}
            Using c = NewCmd("SELECT attnum, col_description(attrelid, attnum) FROM pg_attribute WHERE attrelid = $1 AND attnum > 0", {p}), rd = c.ExecuteReader()
                While rd.Read()
                    If rd.IsDBNull(1) Then Continue While
                    Try
                        m(rd.GetInt16(0)) = TType.Parse(Lexer.Lex(rd.GetString(1)), 0)
                    Catch
                    End Try
                End While
            End Using
            meta(oid) = m
        End If
        Dim t As TType = Nothing
        Return If(m.TryGetValue(attnum, t), t, Nothing)
    End Function

    Shared Function PgToT(c As Npgsql.Schema.NpgsqlDbColumn) As TType
        Dim n = c.DataTypeName.ToLowerInvariant()
        Select Case True
            Case n.StartsWith("integer") : Return New TType("int")
            Case n.StartsWith("bigint") : Return New TType("bigint")
            Case n.StartsWith("smallint") : Return New TType("smallint")
            Case n.StartsWith("numeric")
                If c.NumericPrecision.HasValue AndAlso c.NumericPrecision.Value > 0 Then Return New TType("decimal", 0, c.NumericPrecision.Value, If(c.NumericScale, 0))
                Return New TType("decimal", 0, 38, -1)
            Case n.StartsWith("double") : Return New TType("float")
            Case n.StartsWith("real") : Return New TType("real")
            Case n.StartsWith("boolean") : Return New TType("bit")
            Case n.StartsWith("timestamp") : Return New TType("datetime")
            Case n = "date" : Return New TType("date")
            Case n.StartsWith("time") : Return New TType("time")
            Case n.StartsWith("bytea") : Return New TType("varbinary", -1)
            Case n = "uuid" : Return New TType("uniqueidentifier")
        End Select
        Return New TType("nvarchar", -1)
    End Function

    Function IdentityColumn(table As String) As String
        Dim r As String = Nothing
        If Not idCols.TryGetValue(table, r) Then
            r = CStr(If(Scalar("SELECT attname::text FROM pg_attribute WHERE attrelid = to_regclass($1) AND attidentity <> '' AND attnum > 0", Tr.Ident(table)), ""))
            idCols(table) = r
        End If
        Return If(r = "", Nothing, r)
    End Function

    ' ---------- variables ----------

    Function Lookup(f As Frame, name As String) As SVar
        Dim v As SVar = Nothing
        If f Is Nothing OrElse Not f.Vars.TryGetValue(name, v) Then Throw New TErr(137, "Must declare the scalar variable """ & name & """.", 15)
        Return v
    End Function

    Function TableVar(f As Frame, name As String) As String
        Dim r As String = Nothing
        Return If(f IsNot Nothing AndAlso f.TableVars.TryGetValue(name, r), r, Nothing)
    End Function

    Sub DropTemps(names As IEnumerable(Of String))
        For Each tt In names
            Try
                Exec("DROP TABLE IF EXISTS " & Tr.Ident(tt))
            Catch
            End Try
        Next
    End Sub

    Function Resolve(f As Frame, name As String) As NpgsqlParameter
        Dim c = f?.Caught
        Select Case name.ToLowerInvariant()
            Case "@@rowcount" : Return MakeParam(CInt(RowCount), New TType("int"), False)
            Case "@@identity" : Return MakeParam(Identity, New TType("decimal", 0, 38, 0), False)
            Case "scope_identity()" : Return MakeParam(f.ScopeId, New TType("decimal", 0, 38, 0), False)
            Case "@@error" : Return MakeParam(If(c Is Nothing, 0, c.Number), New TType("int"), False)
            Case "@@trancount" : Return MakeParam(TranCount, New TType("int"), False)
            ' @@SPID is 51 for every session here, whereas SQL Server gives each connection its
            ' own id.
            Case "@@spid" : Return MakeParam(51, New TType("int"), False)
            Case "@@nestlevel" : Return MakeParam(Level, New TType("int"), False)
            ' @@PROCID is -1 even inside a procedure, where SQL Server gives the procedure's
            ' object id. @@FETCH_STATUS is fixed at -1, since cursors are refused here.
            Case "@@fetch_status", "@@procid" : Return MakeParam(-1, New TType("int"), False)
            ' @@DATEFIRST is fixed at 7 because SET DATEFIRST is ignored here. SQL Server changes
            ' it through SET DATEFIRST and SET LANGUAGE.
            Case "@@datefirst" : Return MakeParam(7, New TType("int"), False)
            ' @@VERSION is a fixed text here, not SQL Server's version string.
            Case "@@version" : Return MakeParam("Microsoft SQL Server stand-in on PostgreSQL", New TType("nvarchar", -1), False)
            Case "@@servername" : Return MakeParam(Environment.MachineName, New TType("nvarchar", -1), False)
            Case "@@language" : Return MakeParam("us_english", New TType("nvarchar", -1), False)
            Case "error_message()" : Return MakeParam(If(c Is Nothing, Nothing, c.Message), New TType("nvarchar", -1), False)
            Case "error_number()" : Return MakeParam(If(c Is Nothing, Nothing, CObj(c.Number)), New TType("int"), False)
            Case "error_severity()" : Return MakeParam(If(c Is Nothing, Nothing, CObj(CInt(c.Cls))), New TType("int"), False)
            Case "error_state()" : Return MakeParam(If(c Is Nothing, Nothing, CObj(CInt(c.State))), New TType("int"), False)
            ' ERROR_LINE() is 0 in a CATCH block here, where SQL Server gives the line on which
            ' the error was raised.
            Case "error_line()" : Return MakeParam(If(c Is Nothing, Nothing, CObj(0)), New TType("int"), False)
            Case "error_procedure()" : Return MakeParam(If(c Is Nothing, Nothing, c.Proc), New TType("nvarchar", -1), False)
            ' XACT_STATE() is only ever 0 or 1 here. SQL Server gives -1 for a transaction that
            ' can no longer be committed.
            Case "xact_state()" : Return MakeParam(If(Tx Is Nothing, 0, 1), New TType("int"), False)
            Case "db_name()" : Return MakeParam(Db, New TType("nvarchar", -1), False)
        End Select
        Dim v = Lookup(f, name)
        Return MakeParam(v.Value, v.T, v.Loose)
    End Function

    Function Eval(f As Frame, a As Integer, b As Integer, ty As TType) As Object
        If b = a + 1 AndAlso f.Toks(a).K = TK.Var AndAlso ty Is Nothing Then Return Lookup(f, f.Toks(a).V).Value
        Dim tr As New Tr(Me, f, f.Toks)
        Dim ex = tr.Range(a, b)
        Dim r = Row("SELECT " & If(ty Is Nothing, ex, Tr.CastTo(ex, ty, 30)), tr.Ps)
        Return If(r Is Nothing, DBNull.Value, r(0))
    End Function

    Function Cond(f As Frame, a As Integer, b As Integer) As Boolean
        Dim tr As New Tr(Me, f, f.Toks)
        Dim r = Row("SELECT CASE WHEN " & tr.Range(a, b) & " THEN 1 ELSE 0 END", tr.Ps)
        Return CInt(r(0)) = 1
    End Function

    ' ---------- execution ----------

    Sub RunBatch(text As String, f As Frame)
        Dim toks = Lexer.Lex(text)
        f.Toks = toks : f.Src = text
        Try
            For Each n In New Parser(toks).ParseAll(0, toks.Count)
                If ExecNode(n, f) = Flow.Ret Then Exit For
            Next
        Finally
            DropTemps(f.TableVars.Values)
        End Try
    End Sub

    Function ExecNode(n As Node, f As Frame) As Flow
        Select Case n.Kind
            Case "block"
                For Each k In n.Kids
                    Dim r = ExecNode(k, f)
                    If r <> Flow.Normal Then Return r
                Next
            Case "if"
                If Cond(f, n.A, n.B) Then Return ExecNode(n.Kids(0), f)
                If n.Kids.Count > 1 Then Return ExecNode(n.Kids(1), f)
            Case "while"
                While Cond(f, n.A, n.B)
                    Dim r = ExecNode(n.Kids(0), f)
                    If r = Flow.Break Then Exit While
                    If r = Flow.Ret Then Return r
                End While
            Case "try"
                Dim e As TErr
                TryDepth += 1
                Try
                    Return ExecNode(n.Kids(0), f)
                Catch ex As Exception
                    e = ToTErr(ex)
                    If e.Cls >= 20 Then Throw
                Finally
                    TryDepth -= 1
                End Try
                Dim saved = f.Caught
                f.Caught = e
                Try
                    Return ExecNode(n.Kids(1), f)
                Finally
                    f.Caught = saved
                End Try
            Case Else
                Return Stmt(n.A, n.B, f)
        End Select
        Return Flow.Normal
    End Function

    Function Stmt(a As Integer, b As Integer, f As Frame) As Flow
        Dim t = f.Toks, head = t(a).U
        Try
            Select Case head
                Case "DECLARE" : DeclareVars(a, b, f)
                Case "SET" : SetStmt(a, b, f)
                Case "SELECT"
                    Dim j = a + 1
                    If t(j).U = "DISTINCT" OrElse t(j).U = "ALL" Then j += 1
                    If t(j).U = "TOP" Then j = If(t(j + 1).K = TK.LP, New Tr(Nothing, Nothing, t).Match(j + 1) + 1, j + 2)
                    If t(j).K = TK.Var AndAlso j + 1 < b AndAlso t(j + 1).K = TK.Op AndAlso t(j + 1).T.EndsWith("=") Then AssignSelect(a, b, f) Else Query(a, b, f)
                Case "INSERT", "UPDATE", "DELETE", "WITH", "TRUNCATE", "MERGE" : Query(a, b, f)
                Case "CREATE", "ALTER", "DROP" : Ddl(a, b, f)
                Case "RETURN"
                    If b > a + 1 Then
                        Dim v = Eval(f, a + 1, b, New TType("int"))
                        f.Ret = If(TypeOf v Is DBNull, 0, CInt(v))
                    End If
                    Return Flow.Ret
                Case "BREAK" : Return Flow.Break
                Case "CONTINUE" : Return Flow.Cont
                Case "PRINT"
                    Dim v = Eval(f, a + 1, b, New TType("nvarchar", -1))
                    Sink.Message(False, New TErr(0, If(TypeOf v Is DBNull, "", CStr(v)), 0))
                Case "RAISERROR" : RaisError(a, b, f)
                Case "THROW"
                    If b = a + 1 Then
                        If f.Caught Is Nothing Then Throw New TErr(10704, "To rethrow an error, a THROW statement must be used inside a CATCH block.")
                        Throw f.Caught
                    End If
                    Dim tr As New Tr(Me, f, t), ar = tr.Split(a + 1, b)
                    Throw New TErr(CInt(Eval(f, ar(0)(0), ar(0)(1), New TType("int"))), CStr(Eval(f, ar(1)(0), ar(1)(1), New TType("nvarchar", -1))), 16, CByte(Eval(f, ar(2)(0), ar(2)(1), New TType("int"))))
                Case "EXEC", "EXECUTE" : ExecStmt(a, b, f)
                Case "BEGIN"
                    If Tx Is Nothing Then Tx = Pg.BeginTransaction()
                    TranCount += 1
                Case "COMMIT"
                    If TranCount = 0 Then Throw New TErr(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
                    TranCount -= 1
                    If TranCount = 0 Then Tx.Commit() : Tx = Nothing
                Case "ROLLBACK"
                    If Tx Is Nothing Then Throw New TErr(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
                    ' Every ROLLBACK undoes the whole transaction and sets @@TRANCOUNT to 0, even
                    ' when it names a savepoint. SQL Server rolls back only to the named savepoint
                    ' and leaves the count unchanged.
                    Tx.Rollback() : Tx = Nothing : TranCount = 0
                ' SAVE TRANSACTION, USE and the permission statements are accepted and do nothing
                ' here. No savepoint is made, the current database does not change and no
                ' permission is altered, unlike SQL Server.
                Case "SAVE", "USE", "GRANT", "DENY", "REVOKE"
                Case Else
                    If b = a + 2 AndAlso t(a + 1).T = ":" Then Return Flow.Normal
                    ' A lone label is skipped, but GOTO and any other statement not listed above
                    ' raise error 156 here. SQL Server would run them.
                    Throw New TErr(156, "Incorrect syntax near '" & t(a).T & "' (not supported by this server).", 15)
            End Select
        Catch e As TErr When e.Proc = "" AndAlso f.Proc <> ""
            e.Proc = f.Proc
            Throw
        Catch e As PostgresException When {"42601", "42883", "42P18", "42725", "42P08", "42804"}.Contains(e.SqlState)
            ' a statement that this server translated into something PostgreSQL does not take
            Dim te = ToTErr(e)
            Throw New TErr(te.Number, te.Message & " [PostgreSQL: " & LastSql & "]") With {.Proc = f.Proc}
        End Try
        Return Flow.Normal
    End Function

    Sub DeclareVars(a As Integer, b As Integer, f As Frame)
        Dim t = f.Toks
        For Each it In New Tr(Nothing, Nothing, t).Split(a + 1, b)
            Dim x = it(0), p = x + 1
            If t(x).K <> TK.Var Then Throw New TErr(102, "Incorrect syntax near '" & t(x).T & "'.", 15)
            If t(p).U = "AS" Then p += 1
            ' DECLARE CURSOR raises an error here, while SQL Server supports cursors.
            If t(p).U = "CURSOR" Then Throw New TErr(156, "Cursors are not supported by this server.")
            If t(p).U = "TABLE" Then
                ' a table variable is a temporary table that lives as long as its batch or procedure
                Dim nm = "#tv" & Threading.Interlocked.Increment(TvCount) & "_" & t(x).V.Substring(1)
                Dim syn As New List(Of Tok) From {New Tok(TK.Word, "CREATE", "CREATE", 0), New Tok(TK.Word, "TABLE", "TABLE", 0), New Tok(TK.Word, nm, nm, 0)}
                syn.AddRange(t.Skip(p + 1).Take(it(1) - p - 1))
                Dim tr As New Tr(Me, f, syn)
                ' The backing table is created inside any open PostgreSQL transaction, so a
                ' ROLLBACK discards the rows written to it. If the table was declared in that
                ' transaction, the ROLLBACK removes the table as well. SQL Server table variables
                ' keep their rows through a rollback.
                Exec(tr.CreateTable(0, syn.Count))
                If tr.Comments.Count > 0 Then Exec(String.Join(";", tr.Comments.Select(Function(c) "COMMENT ON COLUMN " & Tr.Ident(nm) & "." & Tr.Ident(c.Key) & " IS " & Tr.Lit(c.Value))))
                f.TableVars(t(x).V) = nm
                Continue For
            End If
            Dim ty = TType.Parse(t, p)
            If ty.N = 0 AndAlso {"char", "varchar", "nchar", "nvarchar", "binary", "varbinary"}.Contains(ty.Name) Then ty.N = 1
            If f.Vars.ContainsKey(t(x).V) Then Throw New TErr(134, "The variable name '" & t(x).V & "' has already been declared. Variable names must be unique within a query batch or stored procedure.", 15)
            Dim v As New SVar With {.Name = t(x).V, .T = ty}
            If p < it(1) AndAlso t(p).T = "=" Then v.Value = Eval(f, p + 1, it(1), ty)
            f.Vars(v.Name) = v
        Next
    End Sub

    Sub SetStmt(a As Integer, b As Integer, f As Frame)
        Dim t = f.Toks
        If t(a + 1).K = TK.Var Then
            Dim v = Lookup(f, t(a + 1).V), op = t(a + 2).T
            If op = "=" Then
                v.Value = Eval(f, a + 3, b, v.T)
            Else
                Dim tr As New Tr(Me, f, t)
                Dim ex = tr.Param(v.Name) & " " & op.Substring(0, 1) & " (" & tr.Range(a + 3, b) & ")"
                v.Value = Row("SELECT " & Tr.CastTo(ex, v.T, 30), tr.Ps)(0)
            End If
            Return
        End If
        ' Only NOCOUNT and DATEFORMAT take effect here. Any other SET option, such as XACT_ABORT,
        ' ANSI_NULLS, DATEFIRST or TRANSACTION ISOLATION LEVEL, is silently ignored, whereas SQL
        ' Server applies it.
        Select Case t(a + 1).U
            Case "NOCOUNT" : NoCount = t(a + 2).U = "ON"
            ' Only the first letter picks the order, so ydm is read as YMD, dym as DMY and myd as
            ' MDY. SQL Server keeps all six orders apart.
            Case "DATEFORMAT" : Exec("SET DateStyle = 'ISO, " & If(t(a + 2).V.ToUpperInvariant().StartsWith("D"), "DMY", If(t(a + 2).V.ToUpperInvariant().StartsWith("Y"), "YMD", "MDY")) & "'")
        End Select
    End Sub

    Function CurCmd(head As String) As Integer
        Return If(head = "INSERT", &HC3, If(head = "DELETE", &HC4, If(head = "UPDATE", &HC5, If(head = "SELECT", &HC1, 0))))
    End Function

    Sub Done(cur As Integer, count As Long)
        RowCount = Math.Max(count, 0)
        Sink.Done(If(Level > 0, &HFF, &HFD), If(NoCount OrElse count < 0, 0, &H10), cur, Math.Max(count, 0))
    End Sub

    Function Query(a As Integer, b As Integer, f As Frame) As Tr
        Dim tr As New Tr(Me, f, f.Toks)
        Dim sql = tr.Statement(a, b)
        If sql <> "" Then RunSql(sql, tr.Ps, CurCmd(f.Toks(a).U), tr.IdCol, f, tr.Emitted)
        If tr.TempInto IsNot Nothing AndAlso Level > 0 Then f.Temps.Add(tr.TempInto)
        Return tr
    End Function

    Sub RunSql(sql As String, ps As List(Of NpgsqlParameter), cur As Integer, idCol As Boolean, f As Frame, Optional named As HashSet(Of String) = Nothing)
        Dim sc As IList(Of Npgsql.Schema.NpgsqlDbColumn) = Nothing, rows As New List(Of Object()), n = -1L
        Using cmd = NewCmd(sql, ps), rd = cmd.ExecuteReader()
            If idCol Then
                Dim last As Object = Nothing
                n = 0
                While rd.Read() : n += 1 : last = rd.GetValue(0) : End While
                If n > 0 Then Identity = Convert.ToDecimal(last) : f.ScopeId = Identity
            ElseIf rd.FieldCount > 0 Then
                sc = rd.GetColumnSchema()
                While rd.Read()
                    Dim r(sc.Count - 1) As Object
                    For i = 0 To r.Length - 1 : r(i) = If(rd.IsDBNull(i), DBNull.Value, rd.GetValue(i)) : Next
                    rows.Add(r)
                End While
            Else
                n = rd.RecordsAffected
            End If
        End Using
        If sc Is Nothing Then Done(cur, n) Else SendRows(sc, rows, named) : Done(&HC1, rows.Count)
    End Sub

    ' Result columns take the T-SQL type of the table column they come from, else one from PostgreSQL's type.
    Function Columns(sc As IList(Of Npgsql.Schema.NpgsqlDbColumn), Optional named As HashSet(Of String) = Nothing) As List(Of Col)
        Dim cols As New List(Of Col)
        For Each c In sc
            Dim t As TType = Nothing
            If c.TableOID <> 0 AndAlso c.ColumnAttributeNumber.HasValue Then t = ColType(c.TableOID, c.ColumnAttributeNumber.Value)
            If t Is Nothing Then t = PgToT(c)
            cols.Add(New Col With {.Name = If(named IsNot Nothing AndAlso named.Contains(c.ColumnName), c.ColumnName, Display(c.ColumnName)), .T = t})
        Next
        Return cols
    End Function

    Sub SendRows(sc As IList(Of Npgsql.Schema.NpgsqlDbColumn), rows As List(Of Object()), named As HashSet(Of String))
        Dim cols = Columns(sc, named)
        For i = 0 To cols.Count - 1
            If cols(i).T.S = -1 Then
                Dim k = i
                cols(i).T.S = Math.Min(28, rows.Select(Function(r) If(TypeOf r(k) Is Decimal, (Decimal.GetBits(CDec(r(k)))(3) >> 16) And &HFF, 0)).DefaultIfEmpty(0).Max())
            End If
        Next
        Sink.Result(cols, rows)
    End Sub

    Sub AssignSelect(a As Integer, b As Integer, f As Frame)
        Dim tr As New Tr(Me, f, f.Toks), vars As New List(Of SVar)
        Dim sql = tr.AssignSelect(a, b, vars), n = 0L
        Using cmd = NewCmd(sql, tr.Ps), rd = cmd.ExecuteReader()
            While rd.Read()
                n += 1
                For i = 0 To vars.Count - 1 : vars(i).Value = rd.GetValue(i) : Next
            End While
        End Using
        RowCount = n
    End Sub

    Sub Ddl(a As Integer, b As Integer, f As Frame)
        Dim t = f.Toks, head = t(a).U, k = a + 1, orAlter = False
        If t(k).U = "OR" Then k += 2 : orAlter = True
        Select Case t(k).U
            Case "PROC", "PROCEDURE"
                If head = "DROP" Then
                    Dim j = k + 1, ifx = t(j).U = "IF"
                    If ifx Then j += 2
                    For Each it In New Tr(Nothing, Nothing, t).Split(j, b)
                        Dim nm = t(it(1) - 1).V
                        If Exec("DELETE FROM tsql_procs WHERE name = $1", nm) = 0 AndAlso Not ifx Then Throw New TErr(3701, "Cannot drop the procedure '" & nm & "', because it does not exist or you do not have permission.", 11)
                    Next
                    Return
                End If
                Dim src = f.Src.Substring(t(a).P), d = ProcDef.Parse(src)
                If orAlter Then
                    Exec("INSERT INTO tsql_procs (name, body) VALUES ($1, $2) ON CONFLICT (name) DO UPDATE SET body = EXCLUDED.body", d.Name, src)
                ElseIf head = "ALTER" Then
                    If Exec("UPDATE tsql_procs SET body = $2 WHERE name = $1", d.Name, src) = 0 Then Throw New TErr(208, "Invalid object name '" & d.Name & "'.")
                ElseIf CBool(Scalar("SELECT tsql_object_id($1) IS NOT NULL", d.Name)) Then
                    Throw New TErr(2714, "There is already an object named '" & d.Name & "' in the database.")
                Else
                    Exec("INSERT INTO tsql_procs (name, body) VALUES ($1, $2)", d.Name, src)
                End If
                Done(0, -1)
            Case "VIEW"
                If head = "DROP" Then Query(a, b, f) : Exit Select
                Dim tr As New Tr(Me, f, t), j = tr.SkipSchema(k + 1), nm = t(j).V, cols = ""
                j += 1
                If t(j).K = TK.LP Then
                    Dim e = tr.Match(j)
                    cols = " (" & tr.Range(j + 1, e) & ")" : j = e + 1
                End If
                If t(j).U = "WITH" Then j += 2
                tr.CollectNames = True
                Dim sel = tr.Range(j + 1, b)
                If head = "CREATE" AndAlso Not orAlter Then
                    Exec("CREATE VIEW " & Tr.Ident(nm) & cols & " AS " & sel)
                Else
                    Exec("DROP VIEW IF EXISTS " & Tr.Ident(nm))
                    Exec("CREATE VIEW " & Tr.Ident(nm) & cols & " AS " & sel)
                End If
                ' the view's columns take the T-SQL types of the table columns they show
                Dim com As New Text.StringBuilder, sc As IList(Of Npgsql.Schema.NpgsqlDbColumn)
                Using cmd = NewCmd(sel, Nothing), rd = cmd.ExecuteReader(Data.CommandBehavior.SchemaOnly)
                    sc = rd.GetColumnSchema()
                End Using
                Dim vc = Columns(sc)
                For i = 0 To sc.Count - 1
                    If sc(i).TableOID <> 0 Then com.Append("COMMENT ON COLUMN " & Tr.Ident(nm) & "." & Tr.Q(sc(i).ColumnName) & " IS " & Tr.Lit(vc(i).T.ToString()) & ";")
                Next
                If com.Length > 0 AndAlso cols = "" Then Exec(com.ToString())
                tr.Names.Add(nm)
                SaveNames(tr.Names)
                Done(0, -1)
            Case "FUNCTION", "TRIGGER", "TYPE"
                ' User-defined functions, triggers and types are refused here, though SQL Server
                ' supports all three.
                Throw New TErr(156, head & " " & t(k).U & " is not supported by this server.")
            Case Else
                Dim tr = Query(a, b, f)
                If tr.Comments.Count > 0 Then Exec(String.Join(";", tr.Comments.Select(Function(c) "COMMENT ON COLUMN " & Tr.Ident(tr.Table) & "." & Tr.Ident(c.Key) & " IS " & Tr.Lit(c.Value))))
                If head = "CREATE" AndAlso t(k).U = "TABLE" Then
                    If tr.Table.StartsWith("#") AndAlso Level > 0 Then f.Temps.Add(tr.Table)
                    SaveNames(tr.Names)
                ElseIf head = "ALTER" Then
                    SaveNames(tr.Names)
                End If
        End Select
        Invalidate()
    End Sub

    Sub SaveNames(l As List(Of String))
        Dim p As New NpgsqlParameter With {.NpgsqlDbType = NpgsqlDbType.Array Or NpgsqlDbType.Text, .Value = l.ToArray()}
        Using c = NewCmd("INSERT INTO tsql_names SELECT lower(n), n FROM unnest($1) n ON CONFLICT DO NOTHING", {p})
            c.ExecuteNonQuery()
        End Using
    End Sub

    Sub RaisError(a As Integer, b As Integer, f As Frame)
        Dim t = f.Toks, tr As New Tr(Me, f, t), j = a + 1, e = b
        If t(j).K = TK.LP Then e = tr.Match(j) : j += 1
        Dim ar = tr.Split(j, e), vals As New List(Of Object)
        For Each x In ar : vals.Add(Eval(f, x(0), x(1), Nothing)) : Next
        Dim msg = Convert.ToString(vals(0), Inv), q = 3
        msg = Text.RegularExpressions.Regex.Replace(msg, "%[-+ 0#]*\d*(\.\d+)?(l|h)?[sdiuxXo%]", Function(m)
                                                                                                   If m.Value = "%%" Then Return "%"
                                                                                                   q += 1
                                                                                                   Return If(q - 1 < vals.Count, Convert.ToString(vals(q - 1), Inv), "(null)")
                                                                                               End Function)
        ' A numeric first argument becomes the error number, and its digits become the message
        ' text. No message is looked up in sys.messages, as SQL Server would do.
        Dim sev = CByte(Convert.ToInt32(vals(1))), er As New TErr(If(TypeOf vals(0) Is String, 50000, Convert.ToInt32(vals(0))), msg, sev, CByte(Convert.ToInt32(vals(2))))
        er.Proc = f.Proc
        If sev <= 10 Then Sink.Message(False, er) : Return
        If TryDepth > 0 Then Throw er
        Sink.Message(True, er)
        Sink.Done(If(Level > 0, &HFF, &HFD), 2, 0, 0)
    End Sub

    Sub ExecStmt(a As Integer, b As Integer, f As Frame)
        Dim t = f.Toks, tr As New Tr(Me, f, t), j = a + 1
        If t(j).K = TK.LP Then
            Dim e = tr.Match(j), s = Eval(f, j + 1, e, New TType("nvarchar", -1))
            Level += 1
            Try
                RunBatch(CStr(s), New Frame With {.Proc = f.Proc})
            Finally
                Level -= 1
            End Try
            Return
        End If
        Dim rc As SVar = Nothing, name As String
        If t(j).K = TK.Var AndAlso t(j + 1).T = "=" Then rc = Lookup(f, t(j).V) : j += 2
        If t(j).K = TK.Var Then
            name = CStr(Lookup(f, t(j).V).Value) : j += 1
        Else
            name = t(j).V : j += 1
            While j < b AndAlso t(j).K = TK.Dot
                If t(j + 1).K = TK.Dot Then j += 1
                name = t(j + 1).V : j += 2
            End While
        End If
        Dim args As New List(Of Arg), exprs As New List(Of String), exArgs As New List(Of Arg)
        For Each it In tr.Split(j, b)
            Dim x = it(0), y = it(1), ar As New Arg
            If t(x).K = TK.Var AndAlso x + 1 < y AndAlso t(x + 1).T = "=" Then ar.Name = t(x).V : x += 2
            If y - 1 > x AndAlso (t(y - 1).U = "OUT" OrElse t(y - 1).U = "OUTPUT") Then ar.IsOut = True : y -= 1
            If y = x + 1 AndAlso t(x).U = "DEFAULT" Then
                ar.IsDefault = True
            ElseIf y = x + 1 AndAlso t(x).K = TK.Var Then
                Dim v = Lookup(f, t(x).V)
                ar.Value = v.Value : ar.T = v.T : ar.Loose = v.Loose
                If ar.IsOut Then ar.Target = v
            Else
                exprs.Add(tr.Range(x, y)) : exArgs.Add(ar)
            End If
            args.Add(ar)
        Next
        If exprs.Count > 0 Then
            Dim r = Row("SELECT " & String.Join(", ", exprs), tr.Ps)
            For i = 0 To exArgs.Count - 1
                exArgs(i).Value = r(i) : exArgs(i).Loose = TypeOf r(i) Is String OrElse TypeOf r(i) Is DBNull
                exArgs(i).T = TType.OfValue(r(i))
            Next
        End If
        Dim st = CallProc(name, args)
        If rc IsNot Nothing Then rc.Value = st
        For Each ar In args
            If ar.Target IsNot Nothing Then ar.Target.Value = ar.Value
        Next
    End Sub

    Shared Function Bare(n As String) As String
        Return If(n, "").TrimStart("@"c)
    End Function

    ' Runs a stored procedure; output arguments get their values, the RETURN status is returned.
    Function CallProc(name As String, args As List(Of Arg)) As Integer
        Dim ln = name.ToLowerInvariant()
        If ln = "sp_executesql" Then Return ExecSql(args)
        If ln.StartsWith("sp_procedure_params_") Then ParamsRowset(args) : Return 0
        If ln = "sp_reset_connection" Then Return 0
        Dim body = Scalar("SELECT body FROM tsql_procs WHERE name = $1", name)
        If body Is Nothing OrElse TypeOf body Is DBNull Then Throw New TErr(2812, "Could not find stored procedure '" & name & "'.")
        Dim d = Procs.GetOrAdd(CStr(body), Function(s) ProcDef.Parse(s))
        Dim fr As New Frame With {.Proc = d.Name, .Toks = d.Toks, .Src = CStr(body)}
        Dim src(d.Params.Count - 1) As Arg, pos = 0
        For Each ar In args
            Dim i = If(String.IsNullOrEmpty(ar.Name), pos, d.Params.FindIndex(Function(p) Bare(p.Name).Equals(Bare(ar.Name), StringComparison.OrdinalIgnoreCase)))
            If String.IsNullOrEmpty(ar.Name) AndAlso i >= d.Params.Count Then Throw New TErr(8144, "Procedure or function " & d.Name & " has too many arguments specified.")
            If i < 0 Then Throw New TErr(8145, ar.Name & " is not a parameter for procedure " & d.Name & ".", 16, 2)
            If ar.IsOut AndAlso Not d.Params(i).Out Then Throw New TErr(8162, "The formal parameter """ & d.Params(i).Name & """ was not declared as an OUTPUT parameter, but the actual parameter passed in requested output.")
            pos += 1
            ar.Ordinal = i + 1 : ar.Name = d.Params(i).Name : ar.T = d.Params(i).T
            If Not ar.IsDefault Then src(i) = ar
        Next
        Dim tr As New Tr(Me, fr, d.Toks), ex As New List(Of String)
        For i = 0 To d.Params.Count - 1
            Dim p = d.Params(i), v As String
            If src(i) IsNot Nothing Then
                v = tr.ValueParam(src(i).Value, src(i).T, src(i).Loose OrElse TypeOf src(i).Value Is String)
            ElseIf p.DefA >= 0 Then
                v = tr.Range(p.DefA, p.DefB)
            Else
                Throw New TErr(201, "Procedure or function '" & d.Name & "' expects parameter '" & p.Name & "', which was not supplied.", 16, 4)
            End If
            ex.Add(Tr.CastTo(v, p.T, 30))
        Next
        If ex.Count > 0 Then
            Dim r = Row("SELECT " & String.Join(", ", ex), tr.Ps)
            For i = 0 To d.Params.Count - 1
                fr.Vars(d.Params(i).Name) = New SVar With {.Name = d.Params(i).Name, .T = d.Params(i).T, .Value = r(i)}
            Next
        End If
        If Level >= 32 Then Throw New TErr(217, "Maximum stored procedure, function, trigger, or view nesting level exceeded (limit 32).")
        Dim saveNc = NoCount
        Level += 1
        Try
            For Each n In d.Body
                If ExecNode(n, fr) = Flow.Ret Then Exit For
            Next
        Finally
            Level -= 1 : NoCount = saveNc
            DropTemps(fr.Temps.Concat(fr.TableVars.Values))
        End Try
        For Each ar In args
            If ar.IsOut Then ar.Value = fr.Vars(ar.Name).Value
        Next
        Return fr.Ret
    End Function

    ' sp_executesql @stmt [, N'@a int, @b varchar(10) OUTPUT' [, @a = ..., @b = ... OUTPUT]]
    Function ExecSql(args As List(Of Arg)) As Integer
        If args.Count = 0 OrElse TypeOf args(0).Value Is DBNull Then Throw New TErr(214, "Procedure expects parameter '@statement' of type 'ntext/nchar/nvarchar'.")
        Dim fr As New Frame, decl As New List(Of SVar), outs As New List(Of Boolean)
        If args.Count > 1 AndAlso Not TypeOf args(1).Value Is DBNull AndAlso CStr(args(1).Value).Trim() <> "" Then
            Dim t = Lexer.Lex(CStr(args(1).Value))
            For Each it In New Tr(Nothing, Nothing, t).Split(0, t.Count)
                Dim p = it(0) + 1
                If t(p).U = "AS" Then p += 1
                Dim v As New SVar With {.Name = t(it(0)).V, .T = TType.Parse(t, p)}
                decl.Add(v) : outs.Add(p < it(1) AndAlso (t(p).U = "OUT" OrElse t(p).U = "OUTPUT"))
                fr.Vars(v.Name) = v
            Next
        End If
        For i = 2 To args.Count - 1
            Dim ar = args(i), k = If(String.IsNullOrEmpty(ar.Name), i - 2, decl.FindIndex(Function(v) Bare(v.Name).Equals(Bare(ar.Name), StringComparison.OrdinalIgnoreCase)))
            If k < 0 OrElse k >= decl.Count Then Throw New TErr(8145, ar.Name & " is not a parameter for procedure sp_executesql.")
            ar.Ordinal = i + 1 : ar.Name = decl(k).Name : ar.T = decl(k).T
            If ar.IsOut AndAlso Not outs(k) Then Throw New TErr(8162, "The formal parameter """ & decl(k).Name & """ was not declared as an OUTPUT parameter, but the actual parameter passed in requested output.")
            If Not ar.IsDefault Then decl(k).Value = ar.Value : decl(k).Loose = ar.Loose
        Next
        Dim saveNc = NoCount
        Level += 1
        Try
            RunBatch(CStr(args(0).Value), fr)
        Finally
            Level -= 1 : NoCount = saveNc
        End Try
        For Each ar In args.Skip(2)
            If ar.IsOut Then ar.Value = fr.Vars(ar.Name).Value
        Next
        Return 0
    End Function

    ' What SqlCommandBuilder.DeriveParameters asks for: the procedure's parameters, read from its CREATE PROCEDURE text.
    Sub ParamsRowset(args As List(Of Arg))
        Dim nm = Bare(CStr(args(0).Value)).Split(";"c)(0).Replace("[", "").Replace("]", "")
        nm = nm.Substring(nm.LastIndexOf("."c) + 1)
        Dim cols As New List(Of Col), rows As New List(Of Object())
        Dim colDefs = {"PARAMETER_NAME:nvarchar", "PARAMETER_TYPE:smallint", "DATA_TYPE:smallint", "MANAGED_DATA_TYPE:smallint", "CHARACTER_MAXIMUM_LENGTH:int",
            "NUMERIC_PRECISION:smallint", "NUMERIC_SCALE:smallint", "TYPE_CATALOG_NAME:nvarchar", "TYPE_SCHEMA_NAME:nvarchar", "TYPE_NAME:nvarchar",
            "XML_CATALOGNAME:nvarchar", "XML_SCHEMANAME:nvarchar", "XML_SCHEMACOLLECTIONNAME:nvarchar", "UDT_NAME:nvarchar", "SS_DATETIME_PRECISION:smallint"}
        For Each c In colDefs
            cols.Add(New Col With {.Name = c.Split(":"c)(0), .T = New TType(c.Split(":"c)(1), If(c.EndsWith("nvarchar"), 128, 0))})
        Next
        Dim body = Scalar("SELECT body FROM tsql_procs WHERE name = $1", nm)
        If body IsNot Nothing AndAlso Not TypeOf body Is DBNull Then
            Dim d = Procs.GetOrAdd(CStr(body), Function(s) ProcDef.Parse(s))
            Dim all As New List(Of ProcParam) From {New ProcParam With {.Name = "@RETURN_VALUE", .T = New TType("int")}}
            all.AddRange(d.Params)
            For i = 0 To all.Count - 1
                Dim p = all(i), t = p.T, dec = t.Name = "decimal" OrElse t.Name = "numeric"
                Dim dt = {"datetime2", "time", "datetimeoffset", "datetime", "smalldatetime", "date"}.Contains(t.Name)
                rows.Add({p.Name, CShort(If(i = 0, 4, If(p.Out, 2, 1))), t.SqlDbType(), t.SqlDbType(),
                    If(t.N <> 0, CObj(t.N), If({"text", "ntext", "image", "xml"}.Contains(t.Name), CObj(-1), DBNull.Value)),
                    If(dec, CObj(CShort(t.P)), DBNull.Value), If(dec, CObj(CShort(t.S)), DBNull.Value), DBNull.Value, DBNull.Value, t.Name,
                    DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, If(dt, CObj(CShort(If(t.Name = "datetime", 3, 7))), DBNull.Value)})
            Next
        End If
        Sink.Result(cols, rows)
        Done(&HC1, rows.Count)
    End Sub

    ' A PostgreSQL session that broke (e.g. its database was made afresh) is replaced before the next request.
    Sub Ensure()
        If Pg.State <> Data.ConnectionState.Open OrElse (Pg.FullState And Data.ConnectionState.Broken) <> 0 Then
            Pg.Dispose() : Tx = Nothing : TranCount = 0
            Connect()
        End If
    End Sub

    ' Client-side reset of a pooled connection.
    Sub Reset()
        NoCount = False : TranCount = 0 : Tx = Nothing
        Try
            Exec("ROLLBACK; DISCARD TEMP; RESET DateStyle")
        Catch ex As Exception When Not TypeOf ex Is PostgresException OrElse CType(ex, PostgresException).SqlState.StartsWith("57")
            ' the PostgreSQL session has gone (e.g. its database was made afresh): start a new one
            Pg.Dispose()
            Connect()
        End Try
    End Sub
End Class
