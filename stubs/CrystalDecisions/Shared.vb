' Stand-in for the report renderer's shared types (CrystalDecisions.Shared): the database logon that the program gives each report table.
Namespace CrystalDecisions.Shared

    ''' <summary>The server, database and login that a report's tables read from.</summary>
    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""
        Public Property UserID As String = ""
        Public Property Password As String = ""
    End Class

    ''' <summary>The logon of one report table.</summary>
    Public Class TableLogOnInfo
        Public Property ConnectionInfo As New ConnectionInfo
    End Class

End Namespace
