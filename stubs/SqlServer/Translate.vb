' Stand-in for Microsoft SQL Server: turns one T-SQL statement into PostgreSQL SQL.
' Names are lower-cased (so they match case-insensitively), T-SQL variables become $n parameters,
' T-SQL functions and clauses become their PostgreSQL equivalents.
Imports System.Text
Imports Npgsql

''' <summary>
''' Translates one tokenized T-SQL statement into PostgreSQL text. Statement picks a handler by the
''' first keyword. Range walks the tokens and hands words to Word, which dispatches to SelectList,
''' Item and Func, and those call Range again for sub-ranges. Variables become $n parameters
''' gathered in Ps, and a repeated name reuses its index through ParIdx. The fields depth, keyList,
''' keyPending and inOrder carry walk state across these calls and are never reset. Table, Names,
''' Comments and the other public fields are filled as side effects for the caller.
''' </summary>
Public Class Tr
    ReadOnly T As List(Of Tok)
    ReadOnly X As Session
    ReadOnly F As Frame
    Public Ps As New List(Of NpgsqlParameter)
    ReadOnly ParIdx As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    Public NameTop As Boolean        ' keep the case of the outermost SELECT's column names
    Public CollectNames As Boolean   ' remember the outermost SELECT's column names (views)
    Public Names As New List(Of String)
    Public Emitted As New HashSet(Of String)   ' result column names that the SQL gave
    Public Comments As New List(Of KeyValuePair(Of String, String))  ' column -> T-SQL type
    Public Table As String           ' table that CREATE/ALTER TABLE or INSERT names
    Public IdCol As Boolean          ' INSERT ... RETURNING the identity column
    Public TempInto As String        ' SELECT ... INTO #temp
    ReadOnly Aliases As New Dictionary(Of String, String)
    Dim depth, keyList As Integer, keyPending, inOrder As Boolean

    Shared ReadOnly Keywords As New HashSet(Of String)(("SELECT FROM WHERE AND OR NOT NULL IS IN EXISTS LIKE BETWEEN AS ON JOIN INNER LEFT RIGHT OUTER FULL CROSS " &
        "GROUP BY ORDER ASC DESC HAVING UNION ALL DISTINCT INSERT INTO VALUES UPDATE SET DELETE CASE WHEN THEN ELSE END WITH OVER PARTITION " &
        "ANY SOME ESCAPE DEFAULT PRIMARY KEY REFERENCES FOREIGN CONSTRAINT UNIQUE CHECK CREATE TABLE VIEW INDEX DROP ALTER ADD COLUMN " &
        "TRUNCATE EXCEPT INTERSECT OFFSET FETCH CASCADE IF INCLUDE SCHEMA").Split(" "c))
    Shared ReadOnly PassFuncs As New HashSet(Of String)(("ABS AVG MAX MIN SUM COALESCE NULLIF LEFT RIGHT LOWER UPPER LTRIM RTRIM TRIM REPLACE " &
        "REVERSE FLOOR CEILING POWER SQRT SIGN EXP PI ROW_NUMBER RANK DENSE_RANK NTILE LAG LEAD CONCAT ASCII STRING_AGG FIRST_VALUE LAST_VALUE").Split(" "c))
    Shared ReadOnly Funcs As New HashSet(Of String)(("ISNULL GETDATE SYSDATETIME GETUTCDATE SYSUTCDATETIME LEN DATALENGTH CHARINDEX SUBSTRING SPACE " &
        "REPLICATE STR CAST CONVERT TRY_CAST TRY_CONVERT DATEADD DATEDIFF DATEPART DATENAME YEAR MONTH DAY EOMONTH NEWID SCOPE_IDENTITY " &
        "ERROR_MESSAGE ERROR_NUMBER ERROR_SEVERITY ERROR_STATE ERROR_LINE ERROR_PROCEDURE XACT_STATE OBJECT_ID DB_NAME ISNUMERIC IIF " &
        "COUNT COUNT_BIG LOG LOG10 RAND CHAR NCHAR UNICODE SQUARE STUFF ROUND USER_NAME SUSER_SNAME SUSER_NAME HOST_NAME APP_NAME").Split(" "c))
    Shared ReadOnly Hints As New HashSet(Of String)(("NOLOCK READPAST ROWLOCK UPDLOCK HOLDLOCK NOWAIT TABLOCK TABLOCKX XLOCK READUNCOMMITTED " &
        "READCOMMITTED PAGLOCK INDEX SERIALIZABLE REPEATABLEREAD NOEXPAND FORCESEEK PAD_INDEX FILLFACTOR STATISTICS_NORECOMPUTE IGNORE_DUP_KEY " &
        "ALLOW_ROW_LOCKS ALLOW_PAGE_LOCKS DATA_COMPRESSION OPTIMIZE_FOR_SEQUENTIAL_KEY SORT_IN_TEMPDB ONLINE DROP_EXISTING").Split(" "c))
    Shared ReadOnly ListEnd As New HashSet(Of String)("FROM INTO WHERE GROUP HAVING ORDER UNION EXCEPT INTERSECT OPTION FOR".Split(" "c))
    Shared ReadOnly JoinWords As New HashSet(Of String)("JOIN INNER LEFT RIGHT FULL CROSS OUTER WHERE ON".Split(" "c))
    Public Const NowSql = "CAST(statement_timestamp() AS timestamp(3))"

    Sub New(x As Session, f As Frame, toks As List(Of Tok))
        Me.X = x : Me.F = f : T = toks
    End Sub

    Shared Function Q(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function
    Shared Function Ident(name As String) As String
        Return Q(name.ToLowerInvariant())
    End Function
    Shared Function Lit(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    Function U(i As Integer) As String
        Return If(i >= 0 AndAlso i < T.Count, T(i).U, "")
    End Function
    Function K(i As Integer) As TK
        Return If(i >= 0 AndAlso i < T.Count, T(i).K, TK.Semi)
    End Function

    Shared Sub Add(sb As StringBuilder, s As String)
        If s = "" Then Return
        If sb.Length > 0 Then
            Dim l = sb(sb.Length - 1)
            If l <> "("c AndAlso l <> "."c AndAlso Not s.StartsWith(")") AndAlso Not s.StartsWith(",") AndAlso Not s.StartsWith(".") Then sb.Append(" "c)
        End If
        sb.Append(s)
    End Sub

    ' $n for a variable, a system variable (@@ROWCOUNT) or a session value (scope_identity()).
    Function Param(name As String) As String
        Dim n As Integer
        If Not ParIdx.TryGetValue(name, n) Then
            Ps.Add(X.Resolve(F, name))
            n = Ps.Count : ParIdx(name) = n
        End If
        Return "$" & n
    End Function

    Function ValueParam(v As Object, t As TType, loose As Boolean) As String
        Ps.Add(Session.MakeParam(v, t, loose))
        Return "$" & Ps.Count
    End Function

    ' Index of the ) that closes the ( at i.
    Function Match(i As Integer) As Integer
        Dim d = 0
        For j = i To T.Count - 1
            If T(j).K = TK.LP Then d += 1
            If T(j).K = TK.RP Then d -= 1 : If d = 0 Then Return j
        Next
        Throw New TErr(102, "Incorrect syntax: missing ')'.")
    End Function

    ' Ranges between commas at depth 0.
    Function Split(a As Integer, b As Integer) As List(Of Integer())
        Dim r As New List(Of Integer()), d = 0, s = a
        For j = a To b - 1
            If T(j).K = TK.LP Then d += 1
            If T(j).K = TK.RP Then d -= 1
            If T(j).K = TK.Comma AndAlso d = 0 Then r.Add({s, j}) : s = j + 1
        Next
        If b > s Then r.Add({s, b})
        Return r
    End Function

    Function Find(a As Integer, b As Integer, ParamArray words() As String) As Integer
        Dim d = 0
        For j = a To b - 1
            If T(j).K = TK.LP Then d += 1
            If T(j).K = TK.RP Then d -= 1
            If d = 0 AndAlso T(j).K = TK.Word AndAlso words.Contains(T(j).U) Then Return j
        Next
        Return -1
    End Function

    ' Skips dbo. / db..  / db.dbo. before a name.
    Function SkipSchema(i As Integer) As Integer
        If K(i + 1) <> TK.Dot OrElse Not T(i).IsName() Then Return i
        If T(i).V.Equals("dbo", StringComparison.OrdinalIgnoreCase) Then Return i + 2
        If K(i + 2) = TK.Dot Then Return i + 3
        If i + 3 < T.Count AndAlso T(i + 2).IsName() AndAlso T(i + 2).V.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso K(i + 3) = TK.Dot Then Return i + 4
        Return i
    End Function

    Function Range(a As Integer, b As Integer) As String
        Dim sb As New StringBuilder, pend As New List(Of KeyValuePair(Of Integer, String)), i = a
        While i < b
            For Each pr In pend.Where(Function(qq) qq.Key = i).ToList()
                Add(sb, pr.Value) : pend.Remove(pr)
            Next
            Dim tok = T(i)
            Select Case tok.K
                Case TK.Str : Add(sb, Lit(tok.V))
                Case TK.Num : Add(sb, tok.T)
                Case TK.Bin : Add(sb, "'\x" & tok.V & "'::bytea")
                Case TK.Var, TK.SysVar
                    Dim tv = If(tok.K = TK.Var AndAlso X IsNot Nothing, X.TableVar(F, tok.V), Nothing)
                    Add(sb, If(tv IsNot Nothing, Ident(tv), Param(tok.V)))
                Case TK.LP
                    ' Locking and table hints in parentheses, such as (NOLOCK), are dropped here,
                    ' so the statement runs under PostgreSQL's ordinary locking, whereas SQL
                    ' Server applies the hint.
                    If i + 2 < b AndAlso K(i + 1) = TK.Word AndAlso Hints.Contains(U(i + 1)) AndAlso K(i + 2) = TK.RP Then i += 3 : Continue While
                    depth += 1 : Add(sb, "(")
                    If keyPending Then keyList = depth : keyPending = False
                Case TK.RP
                    If depth = keyList Then keyList = 0
                    depth -= 1 : Add(sb, ")")
                Case TK.Comma : Add(sb, ",")
                Case TK.Dot : Add(sb, ".")
                Case TK.Semi
                Case TK.Op
                    Add(sb, If(tok.T = "!=", "<>", If(tok.T = "!<", ">=", If(tok.T = "!>", "<=", If(tok.T = "^", "#", tok.T)))))
                Case TK.QName, TK.Word
                    i = Word(sb, i, b, pend) : Continue While
            End Select
            i += 1
        End While
        For Each pr In pend : Add(sb, pr.Value) : Next
        Return sb.ToString()
    End Function

    Function Word(sb As StringBuilder, i As Integer, b As Integer, pend As List(Of KeyValuePair(Of Integer, String))) As Integer
        Dim j = SkipSchema(i)
        If j <> i Then Return j
        Dim tok = T(i), w = tok.U
        If keyPending AndAlso w <> "KEY" AndAlso w <> "CLUSTERED" AndAlso w <> "NONCLUSTERED" Then keyPending = False
        If tok.K = TK.QName OrElse K(i - 1) = TK.Dot OrElse K(i + 1) = TK.Dot Then
            Add(sb, NameOut(i)) : Return i + 1
        End If
        If K(i + 1) = TK.LP AndAlso (Funcs.Contains(w) OrElse PassFuncs.Contains(w)) Then Return Func(sb, i)
        Select Case w
            Case "SELECT" : Return SelectList(sb, i, b, pend)
            Case "AS"
                Add(sb, "AS")
                If K(i + 1) = TK.Str Then Add(sb, Ident(T(i + 1).V)) : Return i + 2
                Return i + 1
            Case "WITH"
                ' A WITH (hint, ...) list after a table is skipped whole here, while SQL Server
                ' applies those hints.
                If K(i + 1) = TK.LP AndAlso K(i + 2) = TK.Word AndAlso Hints.Contains(U(i + 2)) Then Return Match(i + 1) + 1
                If U(i + 1) = "TIES" OrElse U(i + 1) = "NOWAIT" Then Return i + 2
                Add(sb, "WITH")
            ' COLLATE and its collation name are skipped, so comparisons and sorting keep the
            ' column's own behaviour rather than the collation SQL Server would apply.
            Case "COLLATE" : Return i + 2
            Case "CROSS", "OUTER"
                If U(i + 1) <> "APPLY" Then Add(sb, w) : Exit Select
                Add(sb, If(w = "CROSS", "CROSS JOIN LATERAL", "LEFT JOIN LATERAL"))
                If w = "OUTER" AndAlso K(i + 2) = TK.LP Then
                    Dim e = Match(i + 2) + 1
                    If U(e) = "AS" Then e += 1
                    If e < b AndAlso T(e).IsName() AndAlso Not Keywords.Contains(U(e)) Then e += 1
                    pend.Add(New KeyValuePair(Of Integer, String)(e, "ON TRUE"))
                End If
                Return i + 2
            Case "CLUSTERED", "NONCLUSTERED", "ROWGUIDCOL", "SPARSE" : Return i + 1
            Case "NOT"
                If U(i + 1) = "FOR" AndAlso U(i + 2) = "REPLICATION" Then Return i + 3
                Add(sb, "NOT")
            Case "ON"
                If i + 1 < T.Count AndAlso T(i + 1).IsName() AndAlso T(i + 1).V.Equals("PRIMARY", StringComparison.OrdinalIgnoreCase) AndAlso U(i + 2) <> "KEY" Then Return i + 2
                Add(sb, "ON")
            Case "TEXTIMAGE_ON" : Return i + 2
            Case "IDENTITY"
                Add(sb, "GENERATED BY DEFAULT AS IDENTITY")
                If K(i + 1) = TK.LP Then
                    Dim e = Match(i + 1), a = Split(i + 2, e)
                    If a.Count = 2 Then Add(sb, "(START WITH " & Range(a(0)(0), a(0)(1)) & " INCREMENT BY " & Range(a(1)(0), a(1)(1)) & ")")
                    Return e + 1
                End If
            Case "PRIMARY", "UNIQUE" : Add(sb, w) : keyPending = True
            Case "ASC", "DESC" : If keyList = 0 OrElse depth <> keyList Then Add(sb, w)
            Case "INTO"
                If T(i + 1).V.StartsWith("#") Then TempInto = T(i + 1).V : Add(sb, "INTO TEMP") Else Add(sb, "INTO")
            ' TOP in INSERT, UPDATE or DELETE throws here, though SQL Server accepts it.
            Case "TOP" : Throw New TErr(156, "TOP is only supported in SELECT by this server.")
            Case "CURRENT_TIMESTAMP" : Add(sb, NowSql)
            ' These always give 'dbo' here, whereas SQL Server returns the name of the current
            ' user or login.
            Case "USER", "CURRENT_USER", "SESSION_USER", "SYSTEM_USER" : Add(sb, "'dbo'")
            Case "ORDER" : If depth = 0 Then inOrder = True
                Add(sb, w)
            Case "NO" : If U(i + 1) = "ACTION" Then Add(sb, "NO ACTION") : Return i + 2
                Add(sb, NameOut(i))
            Case "ROWS", "ROW" : Add(sb, If({"OFFSET", "NEXT", "FIRST"}.Contains(U(i - 2)), w, NameOut(i)))
            Case "ONLY" : Add(sb, If(U(i - 1) = "ROWS" OrElse U(i - 1) = "ROW", w, NameOut(i)))
            Case "NEXT", "FIRST" : Add(sb, If(U(i - 1) = "FETCH", w, NameOut(i)))
            Case Else
                Add(sb, If(Keywords.Contains(w), w, NameOut(i)))
        End Select
        Return i + 1
    End Function

    ' A name; in the outermost ORDER BY an output column's alias is used as the SELECT gave it.
    Function NameOut(i As Integer) As String
        Dim n = T(i).V, s As String = Nothing
        If NameTop AndAlso inOrder AndAlso depth = 0 AndAlso K(i - 1) <> TK.Dot AndAlso K(i + 1) <> TK.Dot AndAlso
            (U(i - 1) = "BY" OrElse K(i - 1) = TK.Comma) AndAlso Aliases.TryGetValue(n.ToLowerInvariant(), s) Then Return s
        Return Ident(n)
    End Function

    ' SELECT [DISTINCT] [TOP n] list ...: TOP becomes LIMIT at the end of this SELECT.
    Function SelectList(sb As StringBuilder, i As Integer, b As Integer, pend As List(Of KeyValuePair(Of Integer, String))) As Integer
        Add(sb, "SELECT")
        Dim j = i + 1
        If U(j) = "DISTINCT" OrElse U(j) = "ALL" Then Add(sb, U(j)) : j += 1
        Dim lim As String = Nothing
        If U(j) = "TOP" Then
            j += 1
            If K(j) = TK.LP Then
                Dim e = Match(j) : depth += 1 : lim = "(" & Range(j + 1, e) & ")" : depth -= 1 : j = e + 1
            Else
                lim = Range(j, j + 1) : j += 1
            End If
            ' TOP ... PERCENT throws here, while SQL Server returns that percentage of the rows.
            If U(j) = "PERCENT" Then Throw New TErr(156, "TOP ... PERCENT is not supported by this server.")
            ' WITH TIES is consumed and ignored, so TOP n WITH TIES yields exactly n rows here,
            ' whereas SQL Server also returns rows that tie with the last one.
            If U(j) = "WITH" AndAlso U(j + 1) = "TIES" Then j += 2
        End If
        Dim d = 0, se = b, le = -1
        For qq = j To b - 1
            If T(qq).K = TK.LP Then d += 1
            If T(qq).K = TK.RP Then d -= 1 : If d < 0 Then se = qq : Exit For
            If d = 0 AndAlso le < 0 AndAlso T(qq).K = TK.Word AndAlso ListEnd.Contains(T(qq).U) Then le = qq
        Next
        If le < 0 Then le = se
        Dim fx = Find(le, se, "FOR")
        ' Every FOR XML form becomes plain text concatenation through string_agg, with no
        ' escaping, whereas SQL Server builds XML and escapes characters such as & even under
        ' PATH('').
        If fx >= 0 AndAlso U(fx + 1) = "XML" Then
            ' (SELECT ',' + x FROM t ORDER BY y FOR XML PATH('')): the rows' text run together
            Dim ob = Find(le, fx, "ORDER"), parts = Split(j, le).Select(Function(it) "CAST((" & Range(it(0), it(1)) & ") AS text)")
            Add(sb, "string_agg(" & String.Join(" || ", parts) & ", ''" & If(ob >= 0, " ORDER BY " & Range(ob + 2, fx), "") & ")")
            Add(sb, Range(le, If(ob >= 0, ob, fx)))
            If lim IsNot Nothing Then Add(sb, "LIMIT " & lim)
            Return se
        End If
        If lim IsNot Nothing Then pend.Add(New KeyValuePair(Of Integer, String)(se, "LIMIT " & lim))
        Dim first = True
        For Each it In Split(j, le)
            If Not first Then Add(sb, ",")
            first = False
            Add(sb, Item(it(0), it(1)))
        Next
        Return le
    End Function

    Function Item(x As Integer, y As Integer) As String
        Dim top = depth = 0, al As Tok = Nothing, ea = x, eb = y
        If y - x >= 3 AndAlso K(x + 1) = TK.Op AndAlso T(x + 1).T = "=" AndAlso (K(x) = TK.QName OrElse K(x) = TK.Str OrElse (K(x) = TK.Word AndAlso Not Keywords.Contains(U(x)))) Then
            al = T(x) : ea = x + 2
        ElseIf y - x >= 3 AndAlso U(y - 2) = "AS" Then
            al = T(y - 1) : eb = y - 2
        ElseIf y - x >= 2 AndAlso (K(y - 1) = TK.QName OrElse K(y - 1) = TK.Str OrElse (K(y - 1) = TK.Word AndAlso Not Keywords.Contains(U(y - 1)))) AndAlso
                {TK.Word, TK.QName, TK.Num, TK.Str, TK.RP, TK.Var, TK.SysVar}.Contains(K(y - 2)) AndAlso U(y - 2) <> "COLLATE" AndAlso Not (K(y - 2) = TK.Word AndAlso Keywords.Contains(U(y - 2)) AndAlso U(y - 2) <> "END" AndAlso U(y - 2) <> "NULL") Then
            al = T(y - 1) : eb = y - 1
        End If
        Dim ex = Range(ea, eb)
        Dim name As String = Nothing
        If al IsNot Nothing Then
            name = al.V
        ElseIf eb - 1 >= ea AndAlso T(eb - 1).IsName() Then
            Dim plain = True
            For qq = ea To eb - 1
                If ((qq - ea) Mod 2 = 0 AndAlso Not T(qq).IsName()) OrElse ((qq - ea) Mod 2 = 1 AndAlso T(qq).K <> TK.Dot) Then plain = False
            Next
            If plain Then name = T(eb - 1).V
        End If
        If top AndAlso CollectNames AndAlso name IsNot Nothing Then Names.Add(name)
        If top AndAlso NameTop Then
            If name IsNot Nothing Then
                Aliases(name.ToLowerInvariant()) = Q(name) : Emitted.Add(name)
                Return ex & " AS " & Q(name)
            End If
            If ex.EndsWith("*") Then Return ex
            Return ex & " AS ""?column?"""
        End If
        Return If(al Is Nothing, ex, ex & " AS " & Ident(al.V))
    End Function

    Function Func(sb As StringBuilder, i As Integer) As Integer
        Dim w = T(i).U, e = Match(i + 1), a = Split(i + 2, e), r As String
        depth += 1
        Dim Ar = Function(n As Integer) As String
                     If n >= a.Count Then Throw New TErr(174, "The " & w.ToLowerInvariant() & " function requires more arguments.")
                     ' a date given as the number 0 is 1900-01-01 (DATEADD(dd, DATEDIFF(dd, 0, @d), 0))
                     If w.StartsWith("DATE") AndAlso n > 0 AndAlso a(n)(1) = a(n)(0) + 1 AndAlso T(a(n)(0)).T = "0" Then Return "'1900-01-01'"
                     Return Range(a(n)(0), a(n)(1))
                 End Function
        Select Case w
            Case "ISNULL" : r = "COALESCE(" & Ar(0) & ", " & Ar(1) & ")"
            ' SYSDATETIME is cut to millisecond precision here, while SQL Server returns a
            ' datetime2(7) with 100-nanosecond precision.
            Case "GETDATE", "SYSDATETIME" : r = NowSql
            Case "GETUTCDATE", "SYSUTCDATETIME" : r = "CAST(statement_timestamp() AT TIME ZONE 'UTC' AS timestamp(3))"
            Case "LEN" : r = "length(rtrim(CAST(" & Ar(0) & " AS text)))"
            Case "DATALENGTH" : r = "octet_length(" & Ar(0) & ")"
            Case "CHARINDEX"
                If a.Count = 2 Then
                    r = "strpos(" & Ar(1) & ", " & Ar(0) & ")"
                Else
                    Dim s = "greatest(" & Ar(2) & ", 1)", p = "strpos(substr(" & Ar(1) & ", " & s & "), " & Ar(0) & ")"
                    r = "(CASE WHEN " & p & " > 0 THEN " & p & " + " & s & " - 1 ELSE 0 END)"
                End If
            Case "SUBSTRING" : r = "substr(" & Ar(0) & ", " & Ar(1) & ", " & Ar(2) & ")"
            Case "SPACE" : r = "repeat(' ', " & Ar(0) & ")"
            Case "REPLICATE" : r = "repeat(" & Ar(0) & ", " & Ar(1) & ")"
            Case "STR" : r = "lpad(CAST(round(CAST(" & Ar(0) & " AS numeric), " & If(a.Count > 2, Ar(2), "0") & ") AS text), " & If(a.Count > 1, Ar(1), "10") & ")"
            ' TRY_CAST goes through the same cast as CAST, so an unconvertible value raises an
            ' error here instead of giving NULL as in SQL Server.
            Case "CAST", "TRY_CAST"
                Dim asI = Find(i + 2, e, "AS")
                Dim ex = Range(i + 2, asI), qq = asI + 1
                r = CastTo(ex, TType.Parse(T, qq), 30)
            ' TRY_CONVERT likewise errors on an unconvertible value instead of returning NULL as
            ' SQL Server does.
            Case "CONVERT", "TRY_CONVERT"
                Dim qq = a(0)(0), ty = TType.Parse(T, qq)
                r = Convert(Ar(1), ty, If(a.Count > 2, CInt(T(a(2)(0)).V), -1))
            Case "DATEADD"
                Dim unit = Part(a(0)(0))
                Dim iv = Select1(unit, {"year", "1 year", "quarter", "3 months", "month", "1 month", "week", "1 week", "hour", "1 hour", "minute", "1 minute", "second", "1 second", "milliseconds", "1 millisecond"}, "1 day")
                r = "(CAST(" & Ar(2) & " AS timestamp) + (" & Ar(1) & ") * INTERVAL '" & iv & "')"
            Case "DATEDIFF"
                Dim unit = Part(a(0)(0)), p = "CAST(" & Ar(1) & " AS timestamp)", qq = "CAST(" & Ar(2) & " AS timestamp)"
                Dim yd = "(EXTRACT(YEAR FROM " & qq & ") - EXTRACT(YEAR FROM " & p & "))"
                Select Case unit
                    Case "year" : r = yd
                    Case "quarter" : r = "(" & yd & " * 4 + EXTRACT(QUARTER FROM " & qq & ") - EXTRACT(QUARTER FROM " & p & "))"
                    Case "month" : r = "(" & yd & " * 12 + EXTRACT(MONTH FROM " & qq & ") - EXTRACT(MONTH FROM " & p & "))"
                    Case "week" : r = "(((CAST(" & qq & " AS date) - CAST(EXTRACT(DOW FROM " & qq & ") AS integer)) - (CAST(" & p & " AS date) - CAST(EXTRACT(DOW FROM " & p & ") AS integer))) / 7)"
                    Case "hour", "minute", "second", "milliseconds"
                        Dim tr = If(unit = "milliseconds", "milliseconds", unit), dv = Select1(unit, {"hour", "3600", "minute", "60", "second", "1"}, "0.001")
                        r = "floor(EXTRACT(EPOCH FROM (date_trunc('" & tr & "', " & qq & ") - date_trunc('" & tr & "', " & p & "))) / " & dv & ")"
                    Case Else : r = "(CAST(" & qq & " AS date) - CAST(" & p & " AS date))"
                End Select
                r = "CAST(" & r & " AS integer)"
            Case "DATEPART", "DATENAME"
                Dim unit = Part(a(0)(0)), d = "CAST(" & Ar(1) & " AS timestamp)"
                If w = "DATENAME" AndAlso (unit = "month" OrElse unit = "dow") Then
                    r = "CAST(trim(to_char(" & d & ", '" & If(unit = "month", "Month", "Day") & "')) AS citext)"
                Else
                    ' Adding 1 to dow makes Sunday day 1, which matches SQL Server only when its
                    ' DATEFIRST setting is 7; SQL Server follows other settings.
                    r = "CAST(EXTRACT(" & unit & " FROM " & d & ")" & If(unit = "dow", " + 1", If(unit = "milliseconds", " % 1000", "")) & " AS integer)"
                    If w = "DATENAME" Then r = "CAST(" & r & " AS citext)"
                End If
            Case "YEAR", "MONTH", "DAY" : r = "CAST(EXTRACT(" & w & " FROM CAST(" & Ar(0) & " AS timestamp)) AS integer)"
            Case "EOMONTH" : r = "CAST(date_trunc('month', CAST(" & Ar(0) & " AS timestamp)) + INTERVAL '1 month - 1 day' AS date)"
            Case "NEWID" : r = "gen_random_uuid()"
            Case "SCOPE_IDENTITY", "ERROR_MESSAGE", "ERROR_NUMBER", "ERROR_SEVERITY", "ERROR_STATE", "ERROR_LINE", "ERROR_PROCEDURE", "XACT_STATE", "DB_NAME"
                r = Param(w.ToLowerInvariant() & "()")
            Case "OBJECT_ID" : r = "tsql_object_id(" & Range(i + 2, e) & ")"
            Case "ISNUMERIC" : r = "(CASE WHEN CAST(" & Ar(0) & " AS text) ~ '^\s*[-+]?(\d+\.?\d*|\.\d+)([eE][-+]?\d+)?\s*$' THEN 1 ELSE 0 END)"
            Case "IIF" : r = "(CASE WHEN " & Ar(0) & " THEN " & Ar(1) & " ELSE " & Ar(2) & " END)"
            Case "COUNT" : r = "CAST(count(" & Range(i + 2, e) & ") AS integer)"
            Case "COUNT_BIG" : r = "count(" & Range(i + 2, e) & ")"
            ' LOG's optional second argument, the base, is ignored here, while SQL Server uses it.
            Case "LOG" : r = "ln(" & Ar(0) & ")"
            Case "LOG10" : r = "log(" & Ar(0) & ")"
            ' RAND's seed argument is ignored, so RAND(seed) is not repeatable here as it is in
            ' SQL Server.
            Case "RAND" : r = "random()"
            Case "CHAR", "NCHAR" : r = "chr(" & Ar(0) & ")"
            Case "UNICODE" : r = "ascii(" & Ar(0) & ")"
            Case "SQUARE" : r = "power(" & Ar(0) & ", 2)"
            Case "STUFF" : r = "overlay(" & Ar(0) & " placing " & Ar(3) & " from " & Ar(1) & " for " & Ar(2) & ")"
            ' ROUND's optional third argument is ignored, so a non-zero value still rounds here
            ' instead of truncating as in SQL Server.
            Case "ROUND" : r = "round(CAST(" & Ar(0) & " AS numeric), " & Ar(1) & ")"
            Case "USER_NAME", "SUSER_SNAME", "SUSER_NAME" : r = "'dbo'"
            ' These give an empty string here, not the client's host or application name that SQL
            ' Server returns.
            Case "HOST_NAME", "APP_NAME" : r = "''"
            Case Else : r = w.ToLowerInvariant() & "(" & Range(i + 2, e) & ")"
        End Select
        depth -= 1
        Add(sb, r)
        Return e + 1
    End Function

    Shared Function Select1(key As String, pairs() As String, def As String) As String
        For qq = 0 To pairs.Length - 2 Step 2
            If pairs(qq) = key Then Return pairs(qq + 1)
        Next
        Return def
    End Function

    ' A DATEADD/DATEDIFF/DATEPART part name as PostgreSQL's EXTRACT names it.
    Function Part(i As Integer) As String
        Dim p = T(i).V.ToLowerInvariant()
        ' Unlisted part names such as mcs or ns fall back to "day" here, whereas SQL Server
        ' supports microsecond and nanosecond parts.
        Return Select1(p, {"yy", "year", "yyyy", "year", "year", "year", "qq", "quarter", "qq", "quarter", "quarter", "quarter",
            "mm", "month", "m", "month", "month", "month", "dy", "doy", "y", "doy", "dayofyear", "doy", "wk", "week", "ww", "week", "week", "week",
            "dw", "dow", "w", "dow", "weekday", "dow", "hh", "hour", "hour", "hour", "mi", "minute", "n", "minute", "minute", "minute",
            "ss", "second", "s", "second", "second", "second", "ms", "milliseconds", "millisecond", "milliseconds"}, "day")
    End Function

    Shared Function CastTo(ex As String, ty As TType, defLen As Integer) As String
        If ty.Name = "bit" Then Return "CAST(sign(abs(CAST(" & ex & " AS numeric))) AS smallint)"
        Dim n = If(ty.N = 0 AndAlso Not {"text", "ntext", "xml"}.Contains(ty.Name), defLen, ty.N)
        If ty.IsString() AndAlso n > 0 Then Return "CAST(CAST(" & ex & " AS varchar(" & n & ")) AS citext)"
        Return "CAST(" & ex & " AS " & ty.Pg() & ")"
    End Function

    Shared Function Convert(ex As String, ty As TType, style As Integer) As String
        Dim fmt = Select1(style.ToString(), {"1", "MM/DD/YY", "101", "MM/DD/YYYY", "3", "DD/MM/YY", "103", "DD/MM/YYYY", "4", "DD.MM.YY", "104", "DD.MM.YYYY",
            "5", "DD-MM-YY", "105", "DD-MM-YYYY", "6", "DD Mon YY", "106", "DD Mon YYYY", "8", "HH24:MI:SS", "108", "HH24:MI:SS", "10", "MM-DD-YY", "110", "MM-DD-YYYY",
            "11", "YY/MM/DD", "111", "YYYY/MM/DD", "12", "YYMMDD", "112", "YYYYMMDD", "20", "YYYY-MM-DD HH24:MI:SS", "120", "YYYY-MM-DD HH24:MI:SS",
            "21", "YYYY-MM-DD HH24:MI:SS.MS", "121", "YYYY-MM-DD HH24:MI:SS.MS", "23", "YYYY-MM-DD", "114", "HH24:MI:SS:MS", "126", "YYYY-MM-DD""T""HH24:MI:SS.MS"}, Nothing)
        ' A style missing from this table is ignored and a plain cast is done, while SQL Server
        ' formats by it (for example style 100).
        If fmt Is Nothing Then Return CastTo(ex, ty, 30)
        If ty.IsString() Then Return CastTo("to_char(CAST(" & ex & " AS timestamp), '" & fmt & "')", ty, 30)
        If ty.Pg() = "timestamp" OrElse ty.Pg() = "date" Then Return "CAST(to_timestamp(CAST(" & ex & " AS text), '" & fmt & "') AS " & ty.Pg() & ")"
        Return CastTo(ex, ty, 30)
    End Function

    ' ---------- statements ----------

    Function Statement(a As Integer, b As Integer) As String
        Select Case U(a)
            Case "SELECT", "WITH" : NameTop = True : Return Range(a, b)
            Case "INSERT" : Return Insert(a, b)
            Case "UPDATE" : Return Update(a, b)
            Case "DELETE" : Return Delete(a, b)
            Case "CREATE"
                Dim j = a + 1
                If U(j) = "TABLE" Then Return CreateTable(a, b)
                If U(j) = "UNIQUE" Then j += 1
                If U(j) = "CLUSTERED" OrElse U(j) = "NONCLUSTERED" Then j += 1
                If U(j) = "INDEX" Then
                    Dim o = Find(j, b, "ON"), tb = SkipSchema(o + 1)
                    Return "CREATE " & If(U(a + 1) = "UNIQUE", "UNIQUE ", "") & "INDEX " & Ident(T(tb).V & "_" & T(j + 1).V) & " ON " & Range(o + 1, b)
                End If
            Case "ALTER" : If U(a + 1) = "TABLE" Then Return AlterTable(a, b)
            Case "DROP"
                If U(a + 1) = "INDEX" Then
                    Dim j = a + 2, r As New List(Of String)
                    If U(j) = "IF" Then j += 2
                    For Each it In Split(j, b)
                        If U(it(0) + 1) = "ON" Then r.Add(Ident(T(SkipSchema(it(0) + 2)).V & "_" & T(it(0)).V)) Else r.Add(Ident(T(it(1) - 3).V & "_" & T(it(1) - 1).V))
                    Next
                    Return "DROP INDEX IF EXISTS " & String.Join(", ", r)
                End If
                If U(a + 1) = "TABLE" Then
                    Dim j = a + 2, ifx = ""
                    If U(j) = "IF" Then j += 2 : ifx = "IF EXISTS "
                    Dim r As New List(Of String)
                    For Each it In Split(j, b)
                        Dim qq = SkipSchema(it(0))
                        Table = T(qq).V : r.Add(Ident(T(qq).V))
                    Next
                    Return "DROP TABLE " & ifx & String.Join(", ", r)
                End If
        End Select
        Return Range(a, b)
    End Function

    Function Insert(a As Integer, b As Integer) As String
        Dim j = a + 1
        If U(j) = "INTO" Then j += 1
        Dim qq = SkipSchema(j)
        Table = T(qq).V
        ' INSERT ... EXEC throws here; SQL Server inserts the procedure's result set.
        If Find(qq, b, "EXEC", "EXECUTE") >= 0 Then Throw New TErr(156, "INSERT ... EXEC is not supported by this server.")
        Dim sql = "INSERT INTO " & Range(j, b), col = X.IdentityColumn(Table)
        If col IsNot Nothing Then IdCol = True : sql &= " RETURNING " & Ident(col)
        Return sql
    End Function

    ' SET a.x = ... : PostgreSQL takes only the column name on the left.
    Function SetList(a As Integer, b As Integer) As String
        Dim r As New List(Of String)
        For Each it In Split(a, b)
            Dim x = it(0)
            If T(x).IsName() AndAlso K(x + 1) = TK.Dot AndAlso T(x + 2).IsName() AndAlso K(x + 3) = TK.Op Then x += 2
            r.Add(Range(x, it(1)))
        Next
        Return String.Join(", ", r)
    End Function

    ' UPDATE t SET ... FROM A t JOIN B ON c WHERE w  ->  UPDATE A AS t SET ... FROM B WHERE c AND w
    Function Update(a As Integer, b As Integer) As String
        Dim tg = SkipSchema(a + 1), s = Find(tg, b, "SET")
        Dim f = Find(s, b, "FROM"), w = Find(s, b, "WHERE")
        If w >= 0 AndAlso f > w Then f = -1
        Dim we = If(w < 0, b, w), sets = SetList(s + 1, If(f >= 0, f, we)), whereSql = If(w >= 0, Range(w + 1, b), Nothing)
        If f < 0 Then
            Table = T(tg).V
            Return "UPDATE " & Range(tg, s) & " SET " & sets & If(whereSql Is Nothing, "", " WHERE " & whereSql)
        End If
        Dim j = FromJoin(f + 1, we, T(tg).V)
        Return "UPDATE " & j(0) & " SET " & sets & If(j(1) = "", "", " FROM " & j(1)) & Where2(j(2), whereSql)
    End Function

    Function Delete(a As Integer, b As Integer) As String
        Dim j = a + 1
        If U(j) = "FROM" Then j += 1
        Dim tg = SkipSchema(j), f = Find(tg + 1, b, "FROM"), w = Find(tg + 1, b, "WHERE")
        If f < 0 OrElse (w >= 0 AndAlso f > w) Then Table = T(tg).V : Return "DELETE FROM " & Range(j, b)
        Dim we = If(w < 0, b, w), jn = FromJoin(f + 1, we, T(tg).V)
        Return "DELETE FROM " & jn(0) & If(jn(1) = "", "", " USING " & jn(1)) & Where2(jn(2), If(w >= 0, Range(w + 1, b), Nothing))
    End Function

    Shared Function Where2(c1 As String, c2 As String) As String
        Dim l = {c1, c2}.Where(Function(c) Not String.IsNullOrEmpty(c)).Select(Function(c) "(" & c & ")").ToList()
        Return If(l.Count = 0, "", " WHERE " & String.Join(" AND ", l))
    End Function

    ' FROM clause of an UPDATE/DELETE whose target is its first table: returns
    ' {target AS alias, the other tables, the first join's ON condition}.
    Function FromJoin(f As Integer, e As Integer, target As String) As String()
        Dim i = SkipSchema(f), nm = T(i).V, al As String = Nothing
        i += 1
        If U(i) = "AS" Then i += 1
        If i < e AndAlso T(i).IsName() AndAlso Not JoinWords.Contains(U(i)) AndAlso U(i) <> "WITH" Then al = T(i).V : i += 1
        If U(i) = "WITH" AndAlso K(i + 1) = TK.LP Then i = Match(i + 1) + 1
        ' SQL Server accepts the UPDATE or DELETE target anywhere in the FROM clause, but here it
        ' must be the first table.
        If Not (nm.Equals(target, StringComparison.OrdinalIgnoreCase) OrElse (al IsNot Nothing AndAlso al.Equals(target, StringComparison.OrdinalIgnoreCase))) Then
            Throw New TErr(156, "UPDATE/DELETE ... FROM: the target must be the first table of the FROM clause on this server.")
        End If
        Table = nm
        Dim tgt = Ident(nm) & If(al Is Nothing, "", " AS " & Ident(al))
        If i >= e Then Return {tgt, "", ""}
        If K(i) = TK.Comma Then Return {tgt, Range(i + 1, e), ""}
        While i < e AndAlso U(i) <> "JOIN" : i += 1 : End While
        Dim o = Find(i + 1, e, "ON")
        If o < 0 Then Throw New TErr(156, "JOIN without ON in UPDATE/DELETE ... FROM is not supported by this server.")
        Dim ce = Find(o + 1, e, "JOIN", "INNER", "LEFT", "RIGHT", "FULL", "CROSS")
        If ce < 0 Then ce = e
        Return {tgt, Range(i + 1, o) & " " & Range(ce, e), Range(o + 1, ce)}
    End Function

    ' One column definition of CREATE TABLE / ALTER TABLE ADD.
    Function ColDef(x As Integer, y As Integer) As String
        Dim col = T(x).V, p = x + 1
        ' Computed columns throw here, though SQL Server supports them.
        If U(p) = "AS" Then Throw New TErr(156, "Computed columns are not supported by this server.")
        Dim ty = TType.Parse(T, p)
        If ty.N = 0 AndAlso {"char", "varchar", "nchar", "nvarchar", "binary", "varbinary"}.Contains(ty.Name) Then ty.N = 1
        Dim rest = Range(p, y), pg = ty.Pg()
        If rest.Contains("IDENTITY") AndAlso pg.StartsWith("numeric") Then pg = "bigint"
        Dim chk = ""
        If ty.N > 0 AndAlso ty.IsString() Then chk = " CONSTRAINT " & Ident("tsqllen_" & col) & " CHECK (char_length(" & Ident(col) & ") <= " & ty.N & ")"
        If ty.N > 0 AndAlso (ty.Name = "binary" OrElse ty.Name = "varbinary") Then chk = " CONSTRAINT " & Ident("tsqllen_" & col) & " CHECK (octet_length(" & Ident(col) & ") <= " & ty.N & ")"
        Comments.Add(New KeyValuePair(Of String, String)(col, ty.ToString()))
        Names.Add(col)
        Return Ident(col) & " " & pg & If(rest = "", "", " " & rest) & chk
    End Function

    Shared ReadOnly TableCons As String() = {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX"}

    Function CreateTable(a As Integer, b As Integer) As String
        Dim j = SkipSchema(a + 2)
        Table = T(j).V : Names.Add(Table)
        Dim lp = j + 1, e = Match(lp), parts As New List(Of String)
        For Each it In Split(lp + 1, e)
            If U(it(0)) = "INDEX" Then Continue For
            parts.Add(If(TableCons.Contains(U(it(0))), Range(it(0), it(1)), ColDef(it(0), it(1))))
        Next
        Return "CREATE " & If(Table.StartsWith("#"), "TEMP ", "") & "TABLE " & Ident(Table) & " (" & String.Join(", ", parts) & ")"
    End Function

    Function AlterTable(a As Integer, b As Integer) As String
        Dim j = SkipSchema(a + 2)
        Table = T(j).V
        Dim head = "ALTER TABLE " & Ident(Table) & " "
        j += 1
        If U(j) = "WITH" Then j += 2
        Select Case U(j)
            ' WITH CHECK or NOCHECK CONSTRAINT becomes empty SQL, so no constraint is enabled,
            ' disabled or rechecked here, unlike SQL Server.
            Case "CHECK", "NOCHECK" : Return ""
            Case "ADD"
                If TableCons.Contains(U(j + 1)) Then
                    Dim df = Find(j + 1, b, "DEFAULT"), fr = Find(j + 1, b, "FOR")
                    If df >= 0 AndAlso fr > df Then Return head & "ALTER COLUMN " & Ident(T(fr + 1).V) & " SET DEFAULT " & Range(df + 1, fr)
                    Return head & "ADD " & Range(j + 1, b)
                End If
                Return head & String.Join(", ", Split(j + 1, b).Select(Function(it) "ADD COLUMN " & ColDef(it(0), it(1))))
            Case "ALTER"
                Dim c = If(U(j + 1) = "COLUMN", j + 2, j + 1), p = c + 1
                Dim ty = TType.Parse(T, p), col = Ident(T(c).V)
                Comments.Add(New KeyValuePair(Of String, String)(T(c).V, ty.ToString()))
                Dim r = head & "ALTER COLUMN " & col & " TYPE " & ty.Pg()
                If U(p) = "NOT" Then r &= ", ALTER COLUMN " & col & " SET NOT NULL"
                If U(p) = "NULL" Then r &= ", ALTER COLUMN " & col & " DROP NOT NULL"
                Return r
        End Select
        Return head & Range(j, b)
    End Function

    ' SELECT @a = x, @b = y FROM ...: the values' SELECT, each cast to its variable's type.
    Function AssignSelect(a As Integer, b As Integer, vars As List(Of SVar)) As String
        Dim j = a + 1, lim As String = Nothing
        If U(j) = "DISTINCT" OrElse U(j) = "ALL" Then j += 1
        If U(j) = "TOP" Then
            If K(j + 1) = TK.LP Then
                Dim e = Match(j + 1)
                lim = "(" & Range(j + 2, e) & ")" : j = e + 1
            Else
                lim = Range(j + 1, j + 2) : j += 2
            End If
        End If
        Dim le = Find(j, b, ListEnd.ToArray())
        If le < 0 Then le = b
        Dim items As New List(Of String)
        For Each it In Split(j, le)
            Dim v = X.Lookup(F, T(it(0)).V), op = T(it(0) + 1).T
            If T(it(0)).K <> TK.Var OrElse Not op.EndsWith("=") Then Throw New TErr(141, "A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.")
            Dim ex = Range(it(0) + 2, it(1))
            If op <> "=" Then ex = Param(v.Name) & " " & op.Substring(0, 1) & " (" & ex & ")"
            items.Add(CastTo(ex, v.T, 30))
            vars.Add(v)
        Next
        Return "SELECT " & String.Join(", ", items) & " " & Range(le, b) & If(lim Is Nothing, "", " LIMIT " & lim)
    End Function
End Class
