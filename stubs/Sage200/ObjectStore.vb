' Stand-in for the ERP's SDK (Sage.ObjectStore): queries, filters, keys and transactions, as ClassSage200SDK.vb calls them.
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
    ''' without Commit drops them.
    ''' </summary>
    Public Class PersistentObjectTransaction
        Implements IDisposable

        Friend Committed As Boolean = False
        Private mDisposed As Boolean = False

        Public Sub Commit()
            If mDisposed Then Throw New ObjectDisposedException("PersistentObjectTransaction")
            Committed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mDisposed = True
        End Sub
    End Class

End Namespace
