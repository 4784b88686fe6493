' Stand-in for the ERP's SDK (Sage.ObjectStore): queries, filters, keys and transactions, as ClassSage200SDK.vb calls them.
Imports System.Data
Imports System.Data.SqlClient

Namespace Sage.ObjectStore

    ''' <summary>A search: all its filters must match.</summary>
    Public Class Query
        Private ReadOnly mFilters As New Filters

        Public ReadOnly Property Filters() As Filters
            Get
                Return mFilters
            End Get
        End Property
    End Class

    ''' <summary>The filters of a query, in the order added.</summary>
    Public Class Filters
        Friend ReadOnly Items As New List(Of Filter)

        Public Sub Add(ByVal filter As Filter)
            Items.Add(filter)
        End Sub
    End Class

    ''' <summary>One condition of a query: the named column equals the value.</summary>
    Public Class Filter
        Friend ReadOnly Name As String
        Friend ReadOnly Value As Object

        Public Sub New(ByVal name As String, ByVal value As Object)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    ''' <summary>The key of a stored object.</summary>
    Public Class PrimaryKey
        Private ReadOnly mDbKey As Long

        Friend Sub New(ByVal dbKey As Long)
            mDbKey = dbKey
        End Sub

        Public Function GetDbKey() As Long
            Return mDbKey
        End Function
    End Class

    ''' <summary>
    ''' The unit of work that the updates inside it belong to: Commit keeps them, and Dispose
    ''' without Commit drops them (a database transaction that the updates on this thread join).
    ''' </summary>
    Public Class PersistentObjectTransaction
        Implements IDisposable

        <ThreadStatic> Friend Shared Current As PersistentObjectTransaction
        Friend ReadOnly Connection As SqlConnection
        Private mDone As Boolean = False

        Public Sub New()
            Connection = Store.Open()
            Current = Me
            Store.Execute("BEGIN TRANSACTION")
        End Sub

        Public Sub Commit()
            If mDone Then Throw New ObjectDisposedException("PersistentObjectTransaction")
            Store.Execute("COMMIT TRANSACTION")
            mDone = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Not mDone Then Store.Execute("ROLLBACK TRANSACTION")
            mDone = True
            Current = Nothing
            Connection.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' The ERP's database: its ERP_ tables, on the connection string in the environment variable
    ''' SAGE200_SQL. Work joins the thread's open transaction, if there is one.
    ''' </summary>
    Friend Module Store

        Function Open() As SqlConnection
            Dim connectionString As String = Environment.GetEnvironmentVariable("SAGE200_SQL")
            If String.IsNullOrEmpty(connectionString) Then Throw New InvalidOperationException("SAGE200_SQL is not set")
            Dim con As New SqlConnection(connectionString)
            con.Open()
            Return con
        End Function

        ''' <summary>The rows of a query whose parameters are @p0, @p1, ... in the order given.</summary>
        Function Rows(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim table As New DataTable
            Run(sql, values, Sub(cmd) table.Load(cmd.ExecuteReader()))
            Return table
        End Function

        ''' <summary>Runs a statement and returns the number of rows it affected.</summary>
        Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Dim count As Integer
            Run(sql, values, Sub(cmd) count = cmd.ExecuteNonQuery())
            Return count
        End Function

        ''' <summary>
        ''' The WHERE clause of a query: each filter's name mapped to its column, its value added
        ''' to values.
        ''' </summary>
        Function Where(ByVal query As Query, ByVal columns As Dictionary(Of String, String), ByVal values As List(Of Object)) As String
            Dim parts As New List(Of String)
            For Each f As Filter In query.Filters.Items
                If Not columns.ContainsKey(f.Name) Then Throw New ArgumentException("Unknown filter " & f.Name)
                parts.Add(columns(f.Name) & " = @p" & values.Count)
                values.Add(f.Value)
            Next
            If parts.Count = 0 Then Return ""
            Return " WHERE " & String.Join(" AND ", parts)
        End Function

        Private Sub Run(ByVal sql As String, ByVal values() As Object, ByVal work As Action(Of SqlCommand))
            Dim pot As PersistentObjectTransaction = PersistentObjectTransaction.Current
            Dim con As SqlConnection = If(pot Is Nothing, Open(), pot.Connection)
            Try
                Using cmd As New SqlCommand(sql, con)
                    For i As Integer = 0 To values.Length - 1
                        cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
                    Next
                    work(cmd)
                End Using
            Finally
                If pot Is Nothing Then con.Dispose()
            End Try
        End Sub

    End Module

End Namespace
