' Builds a report tree on the reports form and runs the chosen report through Crystal Reports.
' InitialiseReportsTree fills the image list, reads every tree row from one SQL view into the
' shared dtTree table, then adds the root folders. AddChildNodes then fills a folder from dtTree,
' replacing the placeholder child it was given. RunReport takes the selected report node and asks
' ClassSQL for its stored procedure parameters, collecting values through frmReportParams when
' there are any. PrintReport then loads the .rpt file, points its tables at the database from
' ConnectCrystalReports, and previews or prints it.
Imports BLControls_2005

Public Class ClassReports

    ''' <summary>
    ''' Only rows with a null ParentID and OutputType "FOLDER" become root nodes, so root rows of
    ''' any other type are skipped. The top level is rebuilt from scratch, which also discards any
    ''' expanded subtrees.
    ''' </summary>
    Public Sub AddRootNodes()

        'Add Root nodes
        Dim drv As DataRowView
        Dim dv As New DataView

        ' dtTree must already hold the view rows, which is why InitialiseReportsTree calls this
        ' only after its query.
        dv.Table = dtTree
        dv.RowFilter = "ParentID IS NULL"

        ffrmReports.TreeViewReports.Nodes.Clear()
        ' Image indexes below follow the order InitialiseReportsTree adds images: 1 is the closed
        ' folder and 2 the open folder.
        ffrmReports.TreeViewReports.ImageList = ffrmReports.ImageList1
        ffrmReports.TreeViewReports.ItemHeight = 21

        If dv.Count > 0 Then
            For Each drv In dv
                Select Case drv.Item("OutputType")

                    Case "FOLDER"
                        Dim aNode As New TreeNode(Convert.ToString(drv.Item("Description")))
                        aNode.ImageIndex = 1
                        aNode.SelectedImageIndex = 2
                        ' Tag holds ChildID, which becomes the ParentID to filter on when this
                        ' folder's children are loaded.
                        aNode.Tag = drv.Item("ChildID")

                        'Add dummy child node
                        Dim childNode As New TreeNode
                        ' The empty placeholder gives the folder an expand glyph before its real
                        ' children are read; AddChildNodes clears it when filling the folder.
                        aNode.Nodes.Add(childNode)
                        ffrmReports.TreeViewReports.Nodes.Add(aNode)

                End Select
            Next
        Else
            'Empty recordset
        End If

        ffrmReports.TreeViewReports.CollapseAll()
        ffrmReports.TreeViewReports.HideSelection = False
        ' Sorting orders sibling nodes by their text, so the row order of the view does not decide
        ' the display order.
        ffrmReports.TreeViewReports.Sorted = True
        ' After CollapseAll the top node is the first root folder; with no roots there is no node
        ' to select.
        ffrmReports.TreeViewReports.SelectedNode = ffrmReports.TreeViewReports.TopNode
        ffrmReports.TreeViewReports.LabelEdit = False

    End Sub

    ''' <summary>
    ''' Replaces the contents of inParentNode with the rows whose ParentID equals inParentID,
    ''' normally the parent's Tag. Folders again get a placeholder so they can be expanded in turn.
    ''' CRYSTAL and EXCEL rows become TreeNodeReport leaves that carry the file name, data source,
    ''' output type and help file RunReport reads later. Rows of any other type are dropped.
    ''' </summary>
    Public Sub AddChildNodes(ByVal inParentNode As TreeNode, ByVal inParentID As Integer)

        Dim drv As DataRowView
        Dim dv As New DataView

        dv.Table = dtTree
        ' The filter is built by concatenation; since inParentID is an Integer, 12 gives "ParentID
        ' = 12".
        dv.RowFilter = "ParentID = " + inParentID.ToString

        ' Clearing first removes the placeholder child, and stops a folder that is filled again
        ' from getting duplicate children.
        inParentNode.Nodes.Clear()

        For Each drv In dv
            Select Case drv.Item("OutputType")

                Case "FOLDER"
                    Dim aNode As New TreeNode
                    aNode.Tag = drv.Item("ChildID")
                    ' A null description leaves Text empty instead of failing the cast.
                    If Not IsDBNull(drv.Item("Description")) Then aNode.Text = CType(drv.Item("Description"), String)

                    aNode.ImageIndex = 1
                    aNode.SelectedImageIndex = 2

                    'Add dummy child node
                    Dim childNode As New TreeNode
                    aNode.Nodes.Add(childNode)
                    inParentNode.Nodes.Add(aNode)

                Case "CRYSTAL"
                    Dim aNode As New TreeNodeReport
                    aNode.Tag = drv.Item("ChildID")
                    If Not IsDBNull(drv.Item("Description")) Then aNode.Text = CType(drv.Item("Description"), String)
                    ' Each optional column is copied only when it is not DBNull, so a missing
                    ' value leaves that node property at its default.
                    If Not IsDBNull(drv.Item("ReportFileName")) Then aNode.ReportFileName = CType(drv.Item("ReportFileName"), String)
                    If Not IsDBNull(drv.Item("DataSource")) Then aNode.ReportDataSource = CType(drv.Item("DataSource"), String)
                    If Not IsDBNull(drv.Item("OutputType")) Then aNode.Output = CType(drv.Item("OutputType"), String)
                    If Not IsDBNull(drv.Item("HelpFileName")) Then aNode.HelpFile = CType(drv.Item("HelpFileName"), String)

                    ' Index 3 is the lined document image; both indexes are equal, so the icon
                    ' does not change on selection.
                    aNode.ImageIndex = 3
                    aNode.SelectedImageIndex = 3
                    aNode.ForeColor = Color.Blue
                    inParentNode.Nodes.Add(aNode)

                Case "EXCEL"
                    Dim aNode As New TreeNodeReport
                    aNode.Tag = drv.Item("ChildID")
                    If Not IsDBNull(drv.Item("Description")) Then aNode.Text = CType(drv.Item("Description"), String)
                    If Not IsDBNull(drv.Item("ReportFileName")) Then aNode.ReportFileName = CType(drv.Item("ReportFileName"), String)
                    If Not IsDBNull(drv.Item("DataSource")) Then aNode.ReportDataSource = CType(drv.Item("DataSource"), String)
                    If Not IsDBNull(drv.Item("OutputType")) Then aNode.Output = CType(drv.Item("OutputType"), String)
                    If Not IsDBNull(drv.Item("HelpFileName")) Then aNode.HelpFile = CType(drv.Item("HelpFileName"), String)

                    ' Index 5 is the spreadsheet image. EXCEL nodes are otherwise built like
                    ' CRYSTAL ones, and RunReport sends both kinds to PrintReport.
                    aNode.ImageIndex = 5
                    aNode.SelectedImageIndex = 5
                    aNode.ForeColor = Color.Blue
                    inParentNode.Nodes.Add(aNode)

            End Select

        Next

    End Sub
    ''' <summary>
    ''' Loads the report file from the Reports folder under SHAREDPATH and logs every table onto the
    ''' connection from ConnectCrystalReports. It then fills the parameters and applies
    ''' QTYDECIMALPLACES to known quantity fields. "PREVIEW" opens frmShowReport and "DEFAULT"
    ''' prints to the system default printer. Any other non-empty name prints to that printer, and
    ''' an empty name does nothing after loading. Failures end in a message box, not a thrown
    ''' exception.
    ''' </summary>
    Public Sub PrintReport(ByVal inReportFileName As String, ByVal inReportTitle As String, ByVal inPrinterName As String, ByVal inParams() As SqlClient.SqlParameter)

        Dim rptDoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim connectionInfo As CrystalDecisions.Shared.ConnectionInfo
        Dim crtableLogoninfo As New CrystalDecisions.Shared.TableLogOnInfo
        Dim crtable As CrystalDecisions.CrystalReports.Engine.Table
        Dim formRptViewer As New frmShowReport
        Dim i As Integer
        Dim path As String
        Dim ff As CrystalDecisions.CrystalReports.Engine.FieldObject

        ' For example, inReportFileName "Stock.rpt" gives SHAREDPATH followed by
        ' \Reports\Stock.rpt.
        path = SHAREDPATH + "\Reports\" + inReportFileName

        If System.IO.File.Exists(path) Then

            'Set cursor to waitcursor
            Cursor.Current = Cursors.WaitCursor

            Try

                'Establish connection to Crystal Reports database
                connectionInfo = ConnectCrystalReports(CONNECTION_SQL)

                rptDoc.Load(path)

                'Apply connection to all crystal tables
                For Each crtable In rptDoc.Database.Tables
                    crtableLogoninfo = crtable.LogOnInfo
                    crtableLogoninfo.ConnectionInfo = connectionInfo
                    crtable.ApplyLogOnInfo(crtableLogoninfo)
                    ' Keeps only the text after the last dot of the stored table location and
                    ' prefixes the live database and dbo schema. "OldDb.dbo.Stock" thus becomes
                    ' the connection's DatabaseName followed by ".dbo.Stock", so the report reads
                    ' the current database.
                    crtable.Location = connectionInfo.DatabaseName + ".dbo." + crtable.Location.Substring(crtable.Location.LastIndexOf(".") + 1)
                Next

                'Add dynamic parameters
                For i = 0 To inParams.Length - 1
                    ' inParams is indexed directly, so it must be an array, possibly empty. Each
                    ' value is matched to a report parameter by the ParameterName returned for the
                    ' stored procedure.
                    rptDoc.SetParameterValue(inParams(i).ParameterName, inParams(i).Value)
                Next

                'Set unused strange parameter to NULL value, otherwise errors
                For i = 0 To rptDoc.ParameterFields.Count - 1
                    If rptDoc.ParameterFields.Item(i).Name.ToUpper = "@VERSREQUEST" Then
                        rptDoc.SetParameterValue("@versRequest", Global.System.DBNull.Value)
                    End If
                Next

                'Set decimal places if exist
                Try
                    ff = CType(rptDoc.ReportDefinition.ReportObjects.Item("txtQtyActual1"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                    ff.FieldFormat.NumericFormat.DecimalPlaces = QTYDECIMALPLACES
                Catch ex As Exception
                End Try
                Try
                    ff = CType(rptDoc.ReportDefinition.ReportObjects.Item("txtQtyActual2"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                    ff.FieldFormat.NumericFormat.DecimalPlaces = QTYDECIMALPLACES
                Catch ex As Exception
                End Try
                Try
                    ff = CType(rptDoc.ReportDefinition.ReportObjects.Item("txtQtyActual3"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                    ff.FieldFormat.NumericFormat.DecimalPlaces = QTYDECIMALPLACES
                Catch ex As Exception
                End Try

                Try
                    ff = CType(rptDoc.ReportDefinition.ReportObjects.Item("txtQtyActualReviewed"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                    ff.FieldFormat.NumericFormat.DecimalPlaces = QTYDECIMALPLACES
                Catch ex As Exception
                End Try

                Try
                    ff = CType(rptDoc.ReportDefinition.ReportObjects.Item("txtQtyInStockSage"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                    ff.FieldFormat.NumericFormat.DecimalPlaces = QTYDECIMALPLACES
                Catch ex As Exception
                End Try
                Try
                    ff = CType(rptDoc.ReportDefinition.ReportObjects.Item("txtAdjustment"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                    ff.FieldFormat.NumericFormat.DecimalPlaces = QTYDECIMALPLACES
                Catch ex As Exception
                End Try
                Try
                    ff = CType(rptDoc.ReportDefinition.ReportObjects.Item("txtQtyActual"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                    ff.FieldFormat.NumericFormat.DecimalPlaces = QTYDECIMALPLACES
                Catch ex As Exception
                End Try
                Try
                    ff = CType(rptDoc.ReportDefinition.ReportObjects.Item("txtQtyInStock"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                    ff.FieldFormat.NumericFormat.DecimalPlaces = QTYDECIMALPLACES
                Catch ex As Exception
                End Try

                Select Case inPrinterName

                    Case ("PREVIEW")
                        'Show Report
                        formRptViewer.Text = inReportTitle
                        formRptViewer.WindowState = FormWindowState.Maximized
                        formRptViewer.CrystalReportViewer1.ShowRefreshButton = False
                        formRptViewer.CrystalReportViewer1.ShowGroupTreeButton = True
                        formRptViewer.CrystalReportViewer1.EnableDrillDown = True
                        formRptViewer.CrystalReportViewer1.DisplayGroupTree = True
                        ' The viewer keeps rptDoc as its source, so this branch leaves the
                        ' document open; only the print branches close and dispose it.
                        formRptViewer.CrystalReportViewer1.ReportSource = rptDoc
                        formRptViewer.Show()

                    Case ("DEFAULT")
                        'Print to default printer
                        Dim printDoc As New System.Drawing.Printing.PrintDocument
                        ' A new PrintDocument starts with the system default printer's settings,
                        ' so its PrinterName is that printer.
                        rptDoc.PrintOptions.PrinterName = printDoc.PrinterSettings.PrinterName
                        ' Prints one copy, collated, from page 1 through page 999.
                        rptDoc.PrintToPrinter(1, True, 1, 999)
                        rptDoc.Close()
                        rptDoc.Dispose()
                        printDoc = Nothing
                        'printing message box
                        System.Windows.Forms.MessageBox.Show("Sent to printer", "Report", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)

                    Case Else
                        'print silently to named printer
                        If inPrinterName <> "" Then
                            rptDoc.PrintOptions.PrinterName = inPrinterName
                            rptDoc.PrintToPrinter(1, True, 1, 999)
                            rptDoc.Close()
                            rptDoc.Dispose()
                            System.Windows.Forms.MessageBox.Show("Sent to printer", "Report", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
                        End If

                End Select


            Catch ex As Exception
                'PrintReport error
                formRptViewer.Close()
                ' Any failure above, including a failed connection or load, closes the viewer form
                ' and releases the document before the error text is shown.
                rptDoc.Close()
                rptDoc.Dispose()
                System.Windows.Forms.MessageBox.Show("Error. Report could not be produced: " & ex.Message, "Report", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End Try

            ' The Catch does not rethrow, so the cursor is restored after both success and a
            ' handled failure.
            Cursor.Current = Cursors.Default

        Else
            System.Windows.Forms.MessageBox.Show("Error. Report file is missing: " & path, "Report", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End If

        rptDoc = Nothing

    End Sub
    ''' <summary>
    ''' The order of the six Add calls fixes image indexes 0 to 5, which the node-building methods
    ''' rely on.
    ''' </summary>
    Public Sub InitialiseReportsTree()

        ffrmReports.ImageList1.Images.Add(My.Resources.blank16_trans)
        ffrmReports.ImageList1.Images.Add(My.Resources.image_folder_icon)
        ffrmReports.ImageList1.Images.Add(My.Resources.image_folderopen_icon)
        ffrmReports.ImageList1.Images.Add(My.Resources.document_lines_trans)
        ffrmReports.ImageList1.Images.Add(My.Resources.document_empty_trans)
        ffrmReports.ImageList1.Images.Add(My.Resources.excel)

        Dim aClassSQL As New ClassSQL

        ' The whole view is read once into dtTree, and later folder expansions filter it in memory
        ' without querying again.
        dtTree = aClassSQL.GetSQLTable_DataTable("SELECT * FROM Sage_View_Reports_Treeview", CommandType.Text)
        aClassSQL = Nothing

        ' Root nodes can only be built after dtTree is loaded.
        AddRootNodes()

    End Sub
    ''' <summary>
    ''' Acts only when the selected node is a report leaf; folders, placeholders and an empty
    ''' selection fall through without a message. Every report is sent to "PREVIEW".
    ''' </summary>
    Public Sub RunReport()

        If Not IsNothing(ffrmReports.TreeViewReports.SelectedNode) Then

            ' The test compares the exact type name string, so only nodes created as
            ' TreeNodeReport pass.
            If ffrmReports.TreeViewReports.SelectedNode.GetType.ToString = "BLControls_2005.TreeNodeReport" Then
                Dim aNode As TreeNodeReport = CType(ffrmReports.TreeViewReports.SelectedNode, TreeNodeReport)

                If Not IsNothing(aNode) Then

                    'Get list of params from SP in Sage
                    Dim aSQL As New ClassSQL
                    ' The stored procedure is named by the node's DataSource; a Nothing result is
                    ' treated below as that data source not existing.
                    Dim sqlParams() As SqlClient.SqlParameter = aSQL.GetStoredProcedureParams(aNode.ReportDataSource)
                    aSQL = Nothing

                    If Not IsNothing(sqlParams) Then

                        'any params?
                        If sqlParams.Length > 0 Then

                            Dim ok As Boolean
                            Dim aForm As New frmReportParams
                            aForm._params = sqlParams
                            aForm.Text = aNode.Text

                            'does form contain any combo's for parameters?
                            ok = aForm.PopulateParams

                            If ok Then
                                aForm.ShowDialog()
                                ' A cancelled dialog leaves the report unrun.
                                If aForm.DialogResult = Windows.Forms.DialogResult.OK Then
                                    sqlParams = aForm._params
                                    PrintReport(aNode.ReportFileName, aNode.Text, "PREVIEW", sqlParams)
                                Else
                                    'cancelled
                                End If
                            Else

                                sqlParams = aForm._params
                                PrintReport(aNode.ReportFileName, aNode.Text, "PREVIEW", sqlParams)

                            End If

                            ' The form is disposed only after its _params have been copied out.
                            aForm.Dispose()
                            aForm = Nothing

                        Else
                            ' With an empty parameter array, PrintReport's parameter loop sets
                            ' nothing.
                            PrintReport(aNode.ReportFileName, aNode.Text, "PREVIEW", sqlParams)
                        End If

                    Else
                        MessageBox.Show("DataSource not found: " & aNode.ReportFileName, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                End If

            Else
                'not a report
            End If
        Else
            'No selected node
        End If

    End Sub


End Class
