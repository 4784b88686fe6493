Imports System.Windows.Forms
Imports System.IO
Imports BLControls_2005

''' <summary>
''' The Reports screen on a fresh database with the demo report tree, and the report files
''' as blank placeholders in a shared folder of the test's own.
''' </summary>
Public Class ReportsTests

    ''' <summary>
    ''' Opens the screen as the Reports button does. Every demo report file exists except those
    ''' named in missing.
    ''' </summary>
    Private Shared Sub OpenScreen(ParamArray missing() As String)
        Db.Fresh()
        SHAREDPATH = Path.Combine(Path.GetTempPath(), "reports" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(SHAREDPATH, "Reports"))
        For Each f As String In New String() {"Report Products.rpt", "Report Warehouses.rpt", "Report Barcodes.rpt", "Report Orders on a Route.rpt", "Report Sales Orders.rpt"}
            If Array.IndexOf(missing, f) < 0 Then File.WriteAllText(Path.Combine(SHAREDPATH, "Reports", f), "")
        Next
        If ffrmReports IsNot Nothing Then ffrmReports.Dispose()
        ' As frmMain.ChangeForm does, but not as an MDI child: the main form is never shown here,
        ' and the children of a hidden MDI parent are not visible.
        ffrmReports = New frmReports
        Call New ClassReports().InitialiseReportsTree()
        ffrmReports.Show()
    End Sub

    ''' <summary>Expands the folders on the way and selects the node at the end of the path.</summary>
    Private Shared Function SelectNode(ParamArray names() As String) As TreeNode
        Dim nodes As TreeNodeCollection = ffrmReports.TreeViewReports.Nodes
        Dim node As TreeNode = Nothing
        For Each name As String In names
            node = nodes.Cast(Of TreeNode).First(Function(n) n.Text = name)
            node.Expand()
            nodes = node.Nodes
        Next
        ffrmReports.TreeViewReports.SelectedNode = node
        Return node
    End Function

    Private Shared Function Texts(ByVal nodes As TreeNodeCollection) As String
        Return String.Join(",", nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
    End Function

    ''' <summary>
    ''' Runs action while a timer answers the modal windows it opens, as a user would: the
    ''' parameters form gets answers in order and OK; a message box is noted (by its title) and
    ''' closed. Anything still open after 20 seconds is closed, so the test never hangs. shown, if
    ''' given, first sees the parameters form as laid out.
    ''' </summary>
    Private Shared Function Answering(ByVal answers() As String, ByVal action As Action, Optional ByVal shown As Action(Of frmReportParams) = Nothing) As List(Of String)
        Dim messages As New List(Of String)
        Dim waited = Stopwatch.StartNew
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                                   If TypeOf f Is frmReportParams AndAlso f.Visible Then
                                       If shown IsNot Nothing Then shown(f)
                                       For i As Integer = 0 To answers.Length - 1
                                           f.Controls.Find("PARAM" & i, True)(0).Text = answers(i)
                                       Next
                                       CType(f, frmReportParams).btnOK.PerformClick()
                                   ElseIf f.GetType.Name = "MessageBoxForm" Then
                                       messages.Add(f.Text)
                                       f.Close()
                                   ElseIf f.Modal AndAlso waited.ElapsedMilliseconds > 20000 Then
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return messages
    End Function

    ''' <summary>The viewer that the last preview opened: its title and what it shows.</summary>
    Private Shared Function Viewer() As String
        Dim f As frmShowReport = Application.OpenForms.OfType(Of frmShowReport).LastOrDefault
        If f Is Nothing Then Return Nothing
        Dim shown As String = f.Text & vbLf & f.CrystalReportViewer1.Controls(0).Text.Replace(vbCrLf, vbLf)
        f.Close()
        Return shown
    End Function

    <Fact>
    Public Sub TreeListsTheFoldersAndReportsOfTheView()
        OpenScreen()
        Assert.Equal("Sales Orders,Stock", Texts(ffrmReports.TreeViewReports.Nodes))
        Assert.Equal("Barcodes,Products,Warehouses", Texts(SelectNode("Stock").Nodes))
        Dim report As TreeNodeReport = SelectNode("Stock", "Barcodes", "Barcodes of a Product")
        Assert.Equal("Report Barcodes.rpt", report.ReportFileName)
        Assert.Equal("Sage200_Fetch_Barcodes", report.ReportDataSource)
        Assert.Equal("EXCEL", CType(SelectNode("Stock", "Warehouses"), TreeNodeReport).Output)
        Assert.Equal("Orders on a Route,Sales Orders by Status", Texts(SelectNode("Sales Orders").Nodes))
    End Sub

    <Fact>
    Public Sub RunAsksForTheParametersAndPreviewsTheReportWithThem_AnEmptyOneAsNull()
        OpenScreen()
        SelectNode("Sales Orders", "Orders on a Route")
        Dim messages = Answering({"1", ""}, Sub() ffrmReports.btnReportsRun.PerformClick())
        Assert.Empty(messages)
        Dim shown As String = Viewer()
        Assert.StartsWith("Orders on a Route" & vbLf, shown)
        Assert.Contains("Report Orders on a Route.rpt" & vbLf & "@OrderRouteID=1" & vbLf & "@SOPMode=", shown)
    End Sub

    <Fact>
    Public Sub ManyParametersEachGetARowAndReachTheViewer()
        OpenScreen()
        SelectNode("Sales Orders", "Sales Orders by Status")
        Dim heights() As Integer = Nothing
        Answering({"1", "2", "3", "4", "5", "6", "7"}, Sub() ffrmReports.btnReportsRun.PerformClick(), Sub(f) heights = f.TableLayoutPanel2.GetRowHeights())
        Assert.Equal({42, 42, 42, 42, 42, 42, 42}, heights.Take(7))
        Assert.Contains("@Status1=1" & vbLf & "@Status2=2" & vbLf & "@Status3=3" & vbLf & "@Status4=4" & vbLf & "@Status5=5" & vbLf & "@Status6=6" & vbLf & "@Status7=7", Viewer())
    End Sub

    <Fact>
    Public Sub ReportWhoseFileIsMissingShowsTheErrorAndNoViewer_PrintingWritesTheSpool()
        OpenScreen("Report Products.rpt")
        SelectNode("Stock", "Products")
        Dim messages = Answering({}, Sub() ffrmReports.btnReportsRun.PerformClick())
        Assert.Equal({"Report"}, messages)
        Assert.Null(Viewer())

        ' An EXCEL report is previewed like the others.
        SelectNode("Stock", "Warehouses")
        Answering({}, Sub() ffrmReports.btnReportsRun.PerformClick())
        Assert.StartsWith("Warehouses" & vbLf, Viewer())

        Dim spool As String = Path.Combine(SHAREDPATH, "spool.txt")
        Environment.SetEnvironmentVariable("CRYSTAL_SPOOL", spool)
        Dim param As New SqlClient.SqlParameter("@Stock_Code", "BOLT-M8")
        Dim report As New ClassReports
        messages = Answering({}, Sub() report.PrintReport("Report Barcodes.rpt", "Barcodes", "Office Printer", {param}))
        Assert.Equal({"Report"}, messages)
        Assert.EndsWith("Report Barcodes.rpt" & vbTab & "Office Printer" & vbTab & "@Stock_Code=BOLT-M8", File.ReadAllText(spool).TrimEnd)
    End Sub

End Class
