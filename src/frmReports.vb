' Lets the user browse a report tree that loads its children on demand, and run the chosen report.
' Each handler creates a fresh ClassReports: expanding a node passes that node and its Tag, read
' as an integer, to AddChildNodes, while the Run button and a double-click both call RunReport.
Imports BLControls_2005

Public Class frmReports
    Private Sub TreeViewReports_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewReports.AfterSelect
        If Not IsNothing(TreeViewReports.SelectedNode) Then
            If TreeViewReports.SelectedNode.GetType.ToString = "BLControls_2005.TreeNodeReport" Then
                Dim nodeReport As TreeNodeReport = TreeViewReports.SelectedNode
            End If
        End If
    End Sub
    Private Sub TreeViewReports_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeViewReports.BeforeExpand
        Dim clsReports As New ClassReports
        ' Enabled doubles as a guard: Expand below raises BeforeExpand again, and with the tree
        ' disabled that nested call skips reloading.
        If TreeViewReports.Enabled = True Then
            TreeViewReports.Enabled = False
            clsReports.AddChildNodes(e.Node, CInt(e.Node.Tag))
            ' Collapsing and then expanding again makes the tree show the newly added children.
            e.Node.Collapse()
            e.Node.Expand()
            TreeViewReports.Enabled = True
        End If
        clsReports = Nothing
    End Sub
    Private Sub btnReportsRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportsRun.Click
        Dim clsReports As New ClassReports
        clsReports.RunReport()
        clsReports = Nothing
    End Sub
    Private Sub TreeViewReports_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeViewReports.DoubleClick
        Dim clsReports As New ClassReports
        clsReports.RunReport()
        clsReports = Nothing
    End Sub
End Class
