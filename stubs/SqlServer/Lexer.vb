' Stand-in for Microsoft SQL Server: T-SQL tokens and the statement structure of a batch
' (BEGIN/END blocks, IF/ELSE, WHILE, BEGIN TRY/CATCH), as SQL Server's parser would see them.
Imports System.Text

''' <summary>
''' Lex turns one batch into tokens, and SplitGo cuts a script into batches at GO lines. Parser then
''' groups the tokens between indexes a and b into nodes: single statements, BEGIN/END blocks,
''' TRY/CATCH pairs, and IF/WHILE nodes. In an IF or WHILE node, the span A..B holds the condition,
''' and the kids hold the body and any ELSE branch. ParseOne moves the shared index i forward by
''' reference. A statement with no semicolon ends where ScanEnd finds a word that starts another
''' statement.
''' </summary>
Public Enum TK
    Word    ' identifier or keyword
    QName   ' [name] or "name"
    Str     ' 'text' or N'text'
    Num
    Bin     ' 0x1234
    Var     ' @name
    SysVar  ' @@name
    Op
    LP
    RP
    Comma
    Dot
    Semi
End Enum

Public Class Tok
    Public K As TK
    Public T As String   ' text as written
    Public V As String   ' name / string contents
    Public U As String   ' upper-case word, "" for other kinds
    Public P As Integer  ' offset in the source
    Sub New(k As TK, t As String, v As String, p As Integer)
        Me.K = k : Me.T = t : Me.V = v : Me.P = p
        U = If(k = TK.Word, v.ToUpperInvariant(), "")
    End Sub
    Function IsName() As Boolean
        Return K = TK.Word OrElse K = TK.QName
    End Function
    Public Overrides Function ToString() As String
        Return T
    End Function
End Class

Public Class Node
    Public Kind As String      ' stmt, block, if, while, try
    Public A, B As Integer     ' statement or condition tokens
    Public Kids As New List(Of Node)
End Class

Public Module Lexer
    Function Lex(s As String) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0, n = s.Length
        While i < n
            Dim c = s(i), st = i
            Dim nx = If(i + 1 < n, s(i + 1), ChrW(0))
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso nx = "-"c Then
                While i < n AndAlso s(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso nx = "*"c Then
                Dim d = 0
                Do
                    If String.CompareOrdinal(s, i, "/*", 0, 2) = 0 Then
                        d += 1 : i += 2
                    ElseIf String.CompareOrdinal(s, i, "*/", 0, 2) = 0 Then
                        d -= 1 : i += 2
                    Else
                        i += 1
                    End If
                Loop While d > 0 AndAlso i < n
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                If c <> "'"c Then i += 1
                Dim sb As New StringBuilder : i += 1
                While True
                    If i >= n Then Throw New TErr(105, "Unclosed quotation mark after the character string '" & sb.ToString() & "'.")
                    If s(i) = "'"c Then
                        If i + 1 < n AndAlso s(i + 1) = "'"c Then sb.Append("'"c) : i += 2 : Continue While
                        i += 1 : Exit While
                    End If
                    sb.Append(s(i)) : i += 1
                End While
                r.Add(New Tok(TK.Str, s.Substring(st, i - st), sb.ToString(), st))
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c), sb As New StringBuilder : i += 1
                While i < n
                    If s(i) = close Then
                        If i + 1 < n AndAlso s(i + 1) = close Then sb.Append(close) : i += 2 : Continue While
                        Exit While
                    End If
                    sb.Append(s(i)) : i += 1
                End While
                i += 1
                r.Add(New Tok(TK.QName, s.Substring(st, Math.Min(i, n) - st), sb.ToString(), st))
            ElseIf c = "@"c Then
                Dim k = If(nx = "@"c, TK.SysVar, TK.Var)
                i += If(k = TK.SysVar, 2, 1)
                While i < n AndAlso IsIdChar(s(i)) : i += 1 : End While
                r.Add(New Tok(k, s.Substring(st, i - st), s.Substring(st, i - st), st))
            ElseIf c = "0"c AndAlso (nx = "x"c OrElse nx = "X"c) Then
                i += 2
                While i < n AndAlso Uri.IsHexDigit(s(i)) : i += 1 : End While
                r.Add(New Tok(TK.Bin, s.Substring(st, i - st), s.Substring(st + 2, i - st - 2), st))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                While i < n AndAlso (Char.IsDigit(s(i)) OrElse s(i) = "."c) : i += 1 : End While
                If i < n AndAlso (s(i) = "e"c OrElse s(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(s(i + 1)) OrElse ((s(i + 1) = "-"c OrElse s(i + 1) = "+"c) AndAlso i + 2 < n AndAlso Char.IsDigit(s(i + 2)))) Then
                    i += 2
                    While i < n AndAlso Char.IsDigit(s(i)) : i += 1 : End While
                End If
                r.Add(New Tok(TK.Num, s.Substring(st, i - st), s.Substring(st, i - st), st))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                While i < n AndAlso IsIdChar(s(i)) : i += 1 : End While
                r.Add(New Tok(TK.Word, s.Substring(st, i - st), s.Substring(st, i - st), st))
            Else
                Dim two = If(i + 1 < n, s.Substring(i, 2), "")
                Dim k = TK.Op, len = 1
                Select Case c
                    Case "("c : k = TK.LP
                    Case ")"c : k = TK.RP
                    Case ","c : k = TK.Comma
                    Case "."c : k = TK.Dot
                    Case ";"c : k = TK.Semi
                    Case Else
                        If {"<=", ">=", "<>", "!=", "!<", "!>", "+=", "-=", "*=", "/=", "%=", "&=", "|=", "^="}.Contains(two) Then len = 2
                End Select
                i += len
                r.Add(New Tok(k, s.Substring(st, len), s.Substring(st, len), st))
            End If
        End While
        Return r
    End Function

    Function IsIdChar(c As Char) As Boolean
        Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "$"c OrElse c = "@"c
    End Function

    ' Batches of a script file are separated by lines that say GO.
    Function SplitGo(script As String) As List(Of String)
        Dim r As New List(Of String), cur As New StringBuilder
        For Each line In script.Replace(vbCrLf, vbLf).Split(ChrW(10))
            ' Only a line of exactly GO counts here. sqlcmd and Management Studio also accept GO
            ' followed by a count, which runs the batch that many times; such a line stays in the
            ' batch as text here.
            If line.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase) Then
                r.Add(cur.ToString()) : cur.Clear()
            Else
                cur.Append(line).Append(vbLf)
            End If
        Next
        r.Add(cur.ToString())
        Return r.Where(Function(b) b.Trim() <> "").ToList()
    End Function
End Module

' Splits a token list into statements and control-of-flow nodes.
Public Class Parser
    ReadOnly T As List(Of Tok)
    Shared ReadOnly Starts As New HashSet(Of String) From {"SELECT", "INSERT", "UPDATE", "DELETE", "SET", "DECLARE", "IF", "ELSE", "BEGIN", "END",
        "WHILE", "RETURN", "PRINT", "EXEC", "EXECUTE", "CREATE", "ALTER", "DROP", "TRUNCATE", "BREAK", "CONTINUE", "RAISERROR", "THROW",
        "COMMIT", "ROLLBACK", "USE", "GOTO", "MERGE", "GRANT", "DENY", "REVOKE", "SAVE", "WITH", "OPEN", "CLOSE", "FETCH", "DEALLOCATE", "WAITFOR"}

    Sub New(toks As List(Of Tok))
        T = toks
    End Sub

    Function U(i As Integer) As String
        Return If(i >= 0 AndAlso i < T.Count, T(i).U, "")
    End Function

    Function ParseAll(a As Integer, b As Integer) As List(Of Node)
        Dim r As New List(Of Node), i = a
        While True
            While i < b AndAlso T(i).K = TK.Semi : i += 1 : End While
            If i >= b Then Exit While
            r.Add(ParseOne(i, b))
        End While
        Return r
    End Function

    Function ParseOne(ByRef i As Integer, b As Integer) As Node
        While i < b AndAlso T(i).K = TK.Semi : i += 1 : End While
        If i >= b Then Throw New TErr(102, "Incorrect syntax near the end of the batch.")
        Dim n As New Node
        Select Case U(i)
            Case "BEGIN"
                Select Case U(i + 1)
                    Case "TRAN", "TRANSACTION", "DISTRIBUTED"
                    Case "TRY"
                        n.Kind = "try" : i += 2
                        n.Kids.Add(Block(i, b, "TRY"))
                        If U(i) <> "BEGIN" OrElse U(i + 1) <> "CATCH" Then Throw New TErr(102, "Incorrect syntax: BEGIN CATCH expected after END TRY.")
                        i += 2
                        n.Kids.Add(Block(i, b, "CATCH"))
                        Return n
                    Case Else
                        i += 1
                        Return Block(i, b, Nothing)
                End Select
            Case "IF", "WHILE"
                n.Kind = T(i).U.ToLowerInvariant()
                n.A = i + 1 : n.B = ScanEnd(i, b) : i = n.B
                If n.B = n.A Then Throw New TErr(102, "Incorrect syntax near '" & n.Kind.ToUpperInvariant() & "'.")
                n.Kids.Add(ParseOne(i, b))
                If n.Kind = "if" Then
                    Dim j = i
                    While j < b AndAlso T(j).K = TK.Semi : j += 1 : End While
                    If U(j) = "ELSE" Then i = j + 1 : n.Kids.Add(ParseOne(i, b))
                End If
                Return n
            Case "ELSE", "END"
                Throw New TErr(156, "Incorrect syntax near the keyword '" & T(i).U & "'.")
        End Select
        n.Kind = "stmt" : n.A = i : n.B = ScanEnd(i, b) : i = n.B
        If i < b AndAlso T(i).K = TK.Semi Then i += 1
        Return n
    End Function

    Function Block(ByRef i As Integer, b As Integer, kind As String) As Node
        Dim n As New Node With {.Kind = "block"}
        While True
            While i < b AndAlso T(i).K = TK.Semi : i += 1 : End While
            If i >= b Then Throw New TErr(102, "Incorrect syntax: END expected.")
            If U(i) = "END" AndAlso (kind Is Nothing OrElse U(i + 1) = kind) Then
                i += If(kind Is Nothing, 1, 2)
                Return n
            End If
            n.Kids.Add(ParseOne(i, b))
        End While
        Return n
    End Function

    ' Index of the first token after the statement that starts at s.
    Function ScanEnd(s As Integer, b As Integer) As Integer
        Dim head = U(s)
        If head = "CREATE" OrElse head = "ALTER" Then
            Dim k = s + 1
            If U(k) = "OR" Then k += 2
            ' Here CREATE or ALTER of a procedure, view, function or trigger takes the rest of the
            ' batch wherever it appears. SQL Server instead requires such a statement to be the
            ' first in its batch.
            If {"PROC", "PROCEDURE", "VIEW", "FUNCTION", "TRIGGER"}.Contains(U(k)) Then Return b
        End If
        Dim depth = 0, cas = 0, setSeen = False, srcSeen = False, mainSeen = False
        For j = s + 1 To b - 1
            Dim tok = T(j)
            Select Case tok.K
                Case TK.LP : depth += 1
                Case TK.RP : depth -= 1
                Case TK.Semi : If depth = 0 Then Return j
                Case TK.Word
                    If tok.U = "CASE" Then cas += 1 : Continue For
                    If tok.U = "END" AndAlso cas > 0 Then cas -= 1 : Continue For
                    If depth <> 0 OrElse cas <> 0 Then Continue For
                    If head = "INSERT" AndAlso tok.U = "VALUES" Then srcSeen = True
                    If Not Starts.Contains(tok.U) Then Continue For
                    Dim prev = U(j - 1)
                    Select Case tok.U
                        Case "SELECT"
                            If {"UNION", "ALL", "EXCEPT", "INTERSECT", "FOR"}.Contains(prev) Then Continue For
                            If head = "INSERT" AndAlso Not srcSeen Then srcSeen = True : Continue For
                            If head = "WITH" AndAlso Not mainSeen Then mainSeen = True : Continue For
                        Case "INSERT", "UPDATE", "DELETE"
                            If (prev = "ON" AndAlso head <> "SET") OrElse prev = "FOR" Then Continue For
                            If head = "WITH" AndAlso Not mainSeen Then mainSeen = True : Continue For
                        Case "EXEC", "EXECUTE"
                            If head = "INSERT" AndAlso Not srcSeen Then srcSeen = True : Continue For
                        Case "SET"
                            If head = "UPDATE" AndAlso Not setSeen Then setSeen = True : Continue For
                        Case "IF"
                            If {"TABLE", "VIEW", "PROCEDURE", "PROC", "FUNCTION", "INDEX", "TRIGGER", "SCHEMA", "DATABASE", "TYPE", "CONSTRAINT", "COLUMN"}.Contains(prev) Then Continue For
                        Case "WITH"
                            If Not (j + 2 < b AndAlso T(j + 1).IsName() AndAlso (U(j + 2) = "AS" OrElse T(j + 2).K = TK.LP)) Then Continue For
                        Case "ALTER", "DROP"
                            If head = "ALTER" Then Continue For
                        Case "FETCH"
                            If prev = "ROWS" OrElse prev = "ROW" Then Continue For
                    End Select
                    If {"GRANT", "DENY", "REVOKE"}.Contains(head) AndAlso {"SELECT", "INSERT", "UPDATE", "DELETE", "EXEC", "EXECUTE", "ALTER", "CREATE"}.Contains(tok.U) Then Continue For
                    Return j
            End Select
        Next
        Return b
    End Function
End Class
