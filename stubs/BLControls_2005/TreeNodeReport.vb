' Stand-in for the maker's BLControls_2005 control library: TreeNodeReport, a tree node that carries a report's details.
Imports System.Windows.Forms

Namespace BLControls_2005

    ''' <summary>
    ''' A TreeNode for one report in the reports tree: the report file, the stored procedure that
    ''' feeds it, its output type and its help file.
    ''' </summary>
    Public Class TreeNodeReport
        Inherits TreeNode

        Public Property ReportFileName As String = ""
        Public Property ReportDataSource As String = ""
        Public Property Output As String = ""
        Public Property HelpFile As String = ""

    End Class

End Namespace
