' Stand-in for the ERP's SDK (Sage.Accounting): the application session and its companies, as ClassSage200SDK.vb calls them.
Imports System.Data
Imports Sage.ObjectStore

Namespace Sage.Accounting

    ''' <summary>
    ''' A session with the ERP. Connect checks the user against the ERP's users and fills Companies
    ''' from its company table; Disconnect empties it.
    ''' </summary>
    Public Class Application
        Private ReadOnly mCompanies As New Companies

        Public Property ActiveCompany As Company

        Public ReadOnly Property Companies() As Companies
            Get
                Return mCompanies
            End Get
        End Property

        Public Sub Connect(ByVal userName As String, ByVal password As String)
            mCompanies.Items.Clear()
            If Store.Rows("SELECT UserID FROM ERP_User WHERE UserName = @p0", userName).Rows.Count = 0 Then
                Throw New UnauthorizedAccessException("Unknown ERP user " & userName)
            End If
            For Each row As DataRow In Store.Rows("SELECT Name FROM ERP_Company ORDER BY CompanyID").Rows
                mCompanies.Items.Add(New Company(CStr(row("Name"))))
            Next
        End Sub

        Public Sub Disconnect()
            ActiveCompany = Nothing
            mCompanies.Items.Clear()
        End Sub
    End Class

    ''' <summary>The companies that a session can open.</summary>
    Public Class Companies
        Friend ReadOnly Items As New List(Of Company)

        Public ReadOnly Property Count() As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Company
            Get
                Return Items(index)
            End Get
        End Property
    End Class

    ''' <summary>One company of the ERP.</summary>
    Public Class Company
        Private ReadOnly mName As String

        Friend Sub New(ByVal name As String)
            mName = name
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return mName
            End Get
        End Property
    End Class

End Namespace
