' Stand-in for Microsoft SQL Server: its data types (as T-SQL names them) and its error messages,
' with the PostgreSQL types that hold the values.
Imports NpgsqlTypes

' An error as SQL Server reports it: number, severity (class), state, text.
Public Class TErr
    Inherits Exception
    Public Number As Integer, Cls As Byte = 16, State As Byte = 1, Proc As String = ""
    Sub New(number As Integer, msg As String, Optional cls As Byte = 16, Optional state As Byte = 1)
        MyBase.New(msg)
        Me.Number = number : Me.Cls = cls : Me.State = state
    End Sub
End Class

Public Class TType
    Public Name As String   ' lower-case T-SQL name
    Public N As Integer     ' length: -1 = max, 0 = not given
    Public P As Integer, S As Integer

    Sub New(name As String, Optional n As Integer = 0, Optional p As Integer = 0, Optional s As Integer = 0)
        Me.Name = name.ToLowerInvariant() : Me.N = n : Me.P = p : Me.S = s
        Select Case Me.Name
            Case "integer" : Me.Name = "int"
            Case "dec" : Me.Name = "decimal"
            Case "character" : Me.Name = "char"
            Case "sysname" : Me.Name = "nvarchar" : Me.N = 128
            Case "rowversion" : Me.Name = "timestamp"
        End Select
        If (Me.Name = "decimal" OrElse Me.Name = "numeric") AndAlso Me.P = 0 Then Me.P = 18
        If Me.Name = "float" AndAlso Me.N > 0 AndAlso Me.N <= 24 Then Me.Name = "real"
    End Sub

    ' Reads "int", "varchar(50)", "nvarchar(max)", "decimal(18,2)", "[int]", "double precision" from toks(i).
    Shared Function Parse(t As List(Of Tok), ByRef i As Integer) As TType
        If i >= t.Count OrElse Not t(i).IsName() Then Throw New TErr(102, "Incorrect syntax: a data type is expected.")
        Dim nm = t(i).V : i += 1
        If nm.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso i < t.Count AndAlso t(i).K = TK.Dot Then nm = t(i + 1).V : i += 2
        If nm.Equals("double", StringComparison.OrdinalIgnoreCase) AndAlso i < t.Count AndAlso t(i).U = "PRECISION" Then i += 1 : nm = "float"
        If i < t.Count AndAlso t(i).U = "VARYING" Then i += 1 : nm = If(nm.ToLowerInvariant().StartsWith("n"), "nvarchar", "varchar")
        Dim r As New TType(nm)
        If Not PgOf(r.Name, False) Is Nothing AndAlso i < t.Count AndAlso t(i).K = TK.LP Then
            i += 1
            If t(i).U = "MAX" Then r.N = -1 Else r.N = CInt(t(i).V) : r.P = r.N
            i += 1
            If t(i).K = TK.Comma Then r.S = CInt(t(i + 1).V) : i += 2
            i += 1
            r = New TType(r.Name, r.N, r.P, r.S)
        ElseIf PgOf(r.Name, False) Is Nothing Then
            Throw New TErr(2715, "Column, parameter, or variable: Cannot find data type " & nm & ".")
        End If
        Return r
    End Function

    Function IsString() As Boolean
        Return {"char", "varchar", "nchar", "nvarchar", "text", "ntext", "xml"}.Contains(Name)
    End Function

    Function IsInteger() As Boolean
        Return {"int", "bigint", "smallint", "tinyint", "bit"}.Contains(Name)
    End Function

    ' The PostgreSQL type that holds this T-SQL type.
    Function Pg() As String
        Return PgOf(Name, True, Me)
    End Function

    Shared Function PgOf(name As String, must As Boolean, Optional t As TType = Nothing) As String
        Select Case name
            Case "int" : Return "integer"
            Case "bigint" : Return "bigint"
            ' A smallint column also holds values outside 0–255 and 0–1, which SQL Server's
            ' tinyint and bit columns cannot store.
            Case "smallint", "tinyint", "bit" : Return "smallint"
            Case "decimal", "numeric" : Return If(t Is Nothing, "numeric", "numeric(" & t.P & "," & t.S & ")")
            Case "money" : Return "numeric(19,4)"
            Case "smallmoney" : Return "numeric(10,4)"
            Case "float" : Return "double precision"
            Case "real" : Return "real"
            ' Every date-time type lands in a plain PostgreSQL timestamp, so datetimeoffset drops
            ' its offset and datetime and smalldatetime keep finer precision, unlike SQL Server,
            ' which stores the offset and rounds datetime to 1/300 second and smalldatetime to the
            ' minute.
            Case "datetime", "datetime2", "smalldatetime", "datetimeoffset" : Return "timestamp"
            Case "date" : Return "date"
            Case "time" : Return "time"
            ' sql_variant is held as case-insensitive text here, so the base type of a value is
            ' not kept, unlike SQL Server, which stores that type with each sql_variant value.
            Case "char", "varchar", "nchar", "nvarchar", "text", "ntext", "xml", "sql_variant" : Return "citext"
            Case "binary", "varbinary", "image", "timestamp" : Return "bytea"
            Case "uniqueidentifier" : Return "uuid"
        End Select
        If must Then Throw New TErr(2715, "Cannot find data type " & name & ".")
        Return Nothing
    End Function

    Function NpgType() As NpgsqlDbType
        Select Case Pg()
            Case "integer" : Return NpgsqlDbType.Integer
            Case "bigint" : Return NpgsqlDbType.Bigint
            Case "smallint" : Return NpgsqlDbType.Smallint
            Case "double precision" : Return NpgsqlDbType.Double
            Case "real" : Return NpgsqlDbType.Real
            Case "timestamp" : Return NpgsqlDbType.Timestamp
            Case "date" : Return NpgsqlDbType.Date
            Case "time" : Return NpgsqlDbType.Time
            Case "citext" : Return NpgsqlDbType.Citext
            Case "bytea" : Return NpgsqlDbType.Bytea
            Case "uuid" : Return NpgsqlDbType.Uuid
        End Select
        Return NpgsqlDbType.Numeric
    End Function

    ' System.Data.SqlDbType number, as sp_procedure_params_100_managed reports it.
    Function SqlDbType() As Short
        Dim names = {"bigint", "binary", "bit", "char", "datetime", "decimal", "float", "image", "int", "money", "nchar", "ntext", "nvarchar", "real",
            "uniqueidentifier", "smalldatetime", "smallint", "smallmoney", "text", "timestamp", "tinyint", "varbinary", "varchar", "sql_variant", "", "xml",
            "", "", "", "", "", "date", "time", "datetime2", "datetimeoffset"}
        Dim k = Array.IndexOf(names, If(Name = "numeric", "decimal", Name))
        Return CShort(If(k < 0, 12, k))
    End Function

    Public Overrides Function ToString() As String
        If N = -1 Then Return Name & "(max)"
        If Name = "decimal" OrElse Name = "numeric" Then Return Name & "(" & P & "," & S & ")"
        If N > 0 AndAlso {"char", "varchar", "nchar", "nvarchar", "binary", "varbinary"}.Contains(Name) Then Return Name & "(" & N & ")"
        Return Name
    End Function

    ' The T-SQL type of a value that SqlClient sent or PostgreSQL returned.
    Shared Function OfValue(v As Object) As TType
        Select Case True
            Case TypeOf v Is Integer : Return New TType("int")
            Case TypeOf v Is Long : Return New TType("bigint")
            Case TypeOf v Is Short : Return New TType("smallint")
            Case TypeOf v Is Byte : Return New TType("tinyint")
            Case TypeOf v Is Boolean : Return New TType("bit")
            Case TypeOf v Is Decimal : Return New TType("decimal", 0, 38, 10)
            Case TypeOf v Is Double : Return New TType("float")
            Case TypeOf v Is Single : Return New TType("real")
            Case TypeOf v Is DateTime : Return New TType("datetime")
            Case TypeOf v Is Byte() : Return New TType("varbinary", -1)
            Case TypeOf v Is Guid : Return New TType("uniqueidentifier")
            Case TypeOf v Is TimeSpan : Return New TType("time")
        End Select
        Return New TType("nvarchar", -1)
    End Function
End Class
