''' <summary>
''' Drives the stock-take screen: it lists stock-take headers, opens a take for review by product,
''' by serial number or by location, filters and recalculates the review rows, and writes the
''' reviewed results back through ClassSQL. Initialise must run first, because it builds the filter
''' combos, the three grid layouts and the header context menu that every other method reads by item
''' name. Opening a take stores CurrentListID, CurrentStockTakeID and CurrentStockTakeListType, and
''' the fetch, filter and save methods then work on the shared tables and views dtStockTakeItems,
''' dvStockTake, dtStockTakeLocations and dvStockTakeLocations. Column visibility and width are kept
''' per user in Settings and re-applied whenever a grid's column menu is rebuilt, and every save
''' ends by refreshing the header list so its progress and review columns show the new state.
''' </summary>
Public Class ClassStockTake

    Public Sub Initialise()
        ' The entries added below are in the order FilterStockTakeGrid tests SelectedIndex 0 to 8,
        ' so an entry inserted or moved here must be matched by the same shift in that method's
        ' Select Case.
        ffrmStockTake.comboStockTakeFilter.DropDownHeight = 160
        With ffrmStockTake.comboStockTakeFilter.Items
            .Clear()
            .Add("All Products")
            .Add("Scanned Items only")
            .Add("UnScanned Items only")
            .Add("Scanned exceptions only")
            ' The three percentage entries take their threshold from the shared
            ' StockTakeReview_FilterPercent values at the time this runs, so a changed percentage
            ' only shows in the text after Initialise runs again, while the filter itself reads
            ' the current value each time it is applied.
            .Add("Scanned exceptions of Greater Than " & StockTakeReview_FilterPercent1.ToString & "%")
            .Add("Scanned exceptions of Greater Than " & StockTakeReview_FilterPercent2.ToString & "%")
            .Add("Scanned exceptions of Greater Than " & StockTakeReview_FilterPercent3.ToString & "%")
            .Add("Out Of Stock")
            .Add("Items below Re-order Level")
        End With
        ' Index 0 is "All Products", which FilterStockTakeGrid turns into an empty RowFilter, so
        ' the first review opened after start-up shows every row.
        ffrmStockTake.comboStockTakeFilter.SelectedIndex = 0
        ' -1 means no take is open; PopulateStockTakeHeaders only tries to reselect a row when
        ' CurrentStockTakeID is above -1, so setting it before the header fetch stops it jumping
        ' to a take from an earlier session.
        CurrentStockTakeID = -1
        CurrentListID = -1
        ' The SN combo's indexes 0 to 2 match the cases in FilterSNGrid, so the two must change
        ' together.
        With ffrmStockTake.comboSNFilter.Items
            .Clear()
            .Add("All Serial Numbers")
            .Add("Scanned Items only")
            .Add("UnScanned Items only")
        End With
        ffrmStockTake.comboSNFilter.SelectedIndex = 0
        ' The review, locations and serial-number tabs are taken off the tab control until a take
        ' is opened; OpenStockTakeReview and OpenStockTakeReviewLocations add back only the tab
        ' they need, after checking that it is not already there.
        ffrmStockTake.TabControl1.Controls.Remove(ffrmStockTake.tabReview)
        ffrmStockTake.TabControl1.Controls.Remove(ffrmStockTake.TabReviewLocations)
        ffrmStockTake.TabControl1.Controls.Remove(ffrmStockTake.TabSN)
        Dim tSQL As New ClassSQL
        ' The product table is fetched once here and kept in the shared dtAllStockListProducts for
        ' the rest of the session.
        dtAllStockListProducts = tSQL.Fetch(SQLFetchTable.AllStockTakeProducts)
        tSQL = Nothing
        PopulateStockTakeHeaders()
        ' Both review grids get their columns now even though their tabs are hidden, so
        ' OpenStockTakeReview can later look columns up by name (colQtyA1 and the others) without
        ' the grid having been built first.
        ResetGridStockTakeReview()
        ResetGridStockTakeSN()
        ResetGridStockTakeHeaders()
        ' With AutoGenerateColumns now off, only the twelve columns added by
        ' ResetGridStockTakeHeaders appear, each picking its value from the DataPropertyName
        ' matching a column of the fetched table.
        ffrmStockTake.gridStockTakeHeaders.DataSource = dtStockTakeHeaders
        'ADD MENU to grid headers
        Dim tContext As New ContextMenuStrip
        Dim tMenuItem1 As New ToolStripMenuItem
        Dim tMenuItem2 As ToolStripMenuItem
        Dim tMenuItem3 As ToolStripMenuItem
        Dim tMenuItem4 As ToolStripMenuItem
        Dim tMenuItem5 As ToolStripMenuItem
        Dim tMenuItem7 As ToolStripMenuItem
        Dim tMenuItem8 As ToolStripMenuItem
        ' Each item's Name (miReview, miReviewLocations, miPrintPreview, miPrint, miDelete,
        ' miFinish, miConvert) is the key ShowContextHeadersMenu uses to show or hide it, so
        ' renaming one here without changing that method makes the lookup there fail.
        tMenuItem1.Name = "miReview" : tMenuItem1.Text = "&Review"
        tMenuItem1.Image = My.Resources.EditTableHS
        AddHandler tMenuItem1.Click, AddressOf StockListHeaders_Edit
        tContext.Items.Add(tMenuItem1)
        tMenuItem8 = New ToolStripMenuItem
        tMenuItem8.Name = "miReviewLocations" : tMenuItem8.Text = "Review &Locations"
        tMenuItem8.Image = My.Resources.image_categories_icon
        AddHandler tMenuItem8.Click, AddressOf StockListHeaders_ReviewLocations
        tContext.Items.Add(tMenuItem8)
        tMenuItem2 = New ToolStripMenuItem
        tMenuItem2.Name = "miPrintPreview" : tMenuItem2.Text = "&Print Preview"
        AddHandler tMenuItem2.Click, AddressOf StockListHeaders_PrintPreview
        tContext.Items.Add(tMenuItem2)
        tMenuItem3 = New ToolStripMenuItem
        tMenuItem3.Name = "miPrint" : tMenuItem3.Text = "&Print Report"
        tMenuItem3.Image = My.Resources.PrintHS
        AddHandler tMenuItem3.Click, AddressOf StockListHeaders_Print
        tContext.Items.Add(tMenuItem3)
        tMenuItem4 = New ToolStripMenuItem
        tMenuItem4.Name = "miDelete" : tMenuItem4.Text = "&Delete Stock-Take"
        tMenuItem4.Image = My.Resources.DeleteHS
        AddHandler tMenuItem4.Click, AddressOf StockListHeaders_Delete
        tContext.Items.Add(tMenuItem4)
        tMenuItem7 = New ToolStripMenuItem
        tMenuItem7.Name = "miFinish" : tMenuItem7.Text = "&Finish this Perpetual Stock-Take"
        AddHandler tMenuItem7.Click, AddressOf StockListHeaders_PerpetualFinish
        tContext.Items.Add(tMenuItem7)
        tMenuItem5 = New ToolStripMenuItem
        tMenuItem5.Name = "miConvert" : tMenuItem5.Text = "&Convert into a Stock List"
        AddHandler tMenuItem5.Click, AddressOf StockListHeaders_ConvertToStockList
        tContext.Items.Add(tMenuItem5)
        ' The menu is attached to the whole grid, and every handler acts on the grid's current row
        ' through its CurrencyManager; MultiSelect is off on this grid, so exactly one row or none
        ' is current.
        ffrmStockTake.gridStockTakeHeaders.ContextMenuStrip = tContext
        tContext = Nothing
        'CONTEXT MENU for COLUMNS
        PopulateColumnsContextMenu(ffrmStockTake.gridStockTakeHeaders, _
                                   dtStockTakeHeaders, _
                                   ffrmStockTake.ContextMenu_StockTakeHeaders_Columns, _
                                   "GridStockTakeHeaders_")
        ' The column menu is built only after ResetGridStockTakeHeaders has added the columns,
        ' since PopulateColumnsContextMenu walks the grid's Columns collection and applies each
        ' stored width to the column it finds there.
        ffrmStockTake.SplitContainerListBuilder.Panel2Collapsed = True
    End Sub

    ''' <summary>
    ''' Sets which header-menu items are visible for the clicked header row, from its ListType and
    ''' ReviewStatus; everything is hidden first and each case turns on just what that combination
    ''' allows, so an unmatched status leaves the menu with nothing visible.
    ''' </summary>
    Public Sub ShowContextHeadersMenu(ByVal inDR As DataRow)
        ' The menu fetched here is the one Initialise attached, so its items are looked up by the
        ' names given there.
        Dim tContext As ContextMenuStrip = ffrmStockTake.gridStockTakeHeaders.ContextMenuStrip
        tContext.Items.Item("miReview").Visible = False
        tContext.Items.Item("miPrint").Visible = False
        tContext.Items.Item("miPrintPreview").Visible = False
        tContext.Items.Item("miDelete").Visible = False
        tContext.Items.Item("miFinish").Visible = False
        tContext.Items.Item("miConvert").Visible = False
        tContext.Items.Item("miReviewLocations").Visible = False
        ' ListType is parsed case-insensitively into StockTakeListType; a value naming no member
        ' makes Enum.Parse throw, while any type other than Perpetual, Batches or SN falls to the
        ' generic branch at Case Else.
        Select Case CType([Enum].Parse(GetType(StockTakeListType), inDR.Item("ListType"), True), StockTakeListType)
            ' Perpetual takes offer Delete and Finish only while the review has not started;
            ' StockListHeaders_PerpetualFinish repeats the check by acting only when ReviewStatus
            ' is null, which is one of the two values decoded as NotStarted.
            Case StockTakeListType.Perpetual
                Select Case DecodeStockTakeReviewStatus(inDR.Item("ReviewStatus"))
                    Case StockTakeReviewStatus.NotStarted
                        tContext.Items.Item("miDelete").Visible = True
                        tContext.Items.Item("miFinish").Visible = True
                    Case StockTakeReviewStatus.PartReviewed
                        tContext.Items.Item("miReview").Visible = True
                        tContext.Items.Item("miPrint").Visible = True
                        tContext.Items.Item("miPrintPreview").Visible = True
                    Case StockTakeReviewStatus.Complete
                        tContext.Items.Item("miPrint").Visible = True
                        tContext.Items.Item("miPrintPreview").Visible = True
                End Select
            ' For a Batches take, a blank StatusCol1 (progress) means nothing has been scanned, so
            ' only Delete is offered; once scanning has recorded any progress, Review and both
            ' print items appear as well, and Convert appears once the review is part done or
            ' complete.
            Case StockTakeListType.Batches
                Select Case DecodeStockTakeReviewStatus(inDR.Item("ReviewStatus"))
                    Case StockTakeReviewStatus.NotStarted
                        ' Example: a Batches row with ReviewStatus null and StatusCol1 "FINISHED"
                        ' decodes to NotStarted and takes the Else branch, showing Review, Print,
                        ' Print Preview and Delete.
                        If inDR.Item("StatusCol1") = "" Then
                            tContext.Items.Item("miDelete").Visible = True
                        Else
                            tContext.Items.Item("miReview").Visible = True
                            tContext.Items.Item("miPrint").Visible = True
                            tContext.Items.Item("miPrintPreview").Visible = True
                            tContext.Items.Item("miDelete").Visible = True
                        End If
                    Case StockTakeReviewStatus.Complete
                        tContext.Items.Item("miPrint").Visible = True
                        tContext.Items.Item("miPrintPreview").Visible = True
                        tContext.Items.Item("miDelete").Visible = True
                        tContext.Items.Item("miConvert").Visible = True
                    Case StockTakeReviewStatus.PartReviewed

                        tContext.Items.Item("miReview").Visible = True
                        tContext.Items.Item("miDelete").Visible = True
                        tContext.Items.Item("miPrint").Visible = True
                        tContext.Items.Item("miPrintPreview").Visible = True
                        tContext.Items.Item("miConvert").Visible = True
                End Select
            ' SN takes never show miPrint, and StockListHeaders_Print therefore never receives an
            ' SN row; only Print Preview, which routes SN takes to the batches report, and Delete
            ' are offered here.
            Case StockTakeListType.SN
                Select Case DecodeStockTakeReviewStatus(inDR.Item("ReviewStatus"))
                    Case StockTakeReviewStatus.NotStarted
                        If inDR.Item("StatusCol1") = "" Then
                            tContext.Items.Item("miDelete").Visible = True
                        Else
                            tContext.Items.Item("miPrintPreview").Visible = True
                            tContext.Items.Item("miDelete").Visible = True
                        End If
                    Case StockTakeReviewStatus.Complete, StockTakeReviewStatus.PartReviewed
                        tContext.Items.Item("miPrintPreview").Visible = True
                        tContext.Items.Item("miDelete").Visible = True
                End Select
            ' The generic branch is the only one that can show Review Locations, and in each case
            ' it does so only when CountMultipleLocations holds a value, since that is the column
            ' OpenStockTakeReviewLocations works from.
            Case Else
                'GENERIC
                Select Case DecodeStockTakeReviewStatus(inDR.Item("ReviewStatus"))
                    Case StockTakeReviewStatus.NotStarted
                        If inDR.Item("StatusCol1") = "" Then
                            tContext.Items.Item("miDelete").Visible = True
                        Else
                            tContext.Items.Item("miReview").Visible = True
                            ' A null CountMultipleLocations hides Review Locations even when the
                            ' take is otherwise ready for review.
                            If Not IsDBNull(inDR.Item("CountMultipleLocations")) Then tContext.Items.Item("miReviewLocations").Visible = True
                            tContext.Items.Item("miPrint").Visible = True
                            tContext.Items.Item("miPrintPreview").Visible = True
                            tContext.Items.Item("miDelete").Visible = True
                        End If
                    Case StockTakeReviewStatus.Complete
                        tContext.Items.Item("miPrint").Visible = True
                        tContext.Items.Item("miPrintPreview").Visible = True
                        tContext.Items.Item("miDelete").Visible = True
                        ' Review stays available on a completed generic take because
                        ' OpenStockTakeReview asks the user before re-opening a Complete take.
                        tContext.Items.Item("miReview").Visible = True
                    Case StockTakeReviewStatus.PartReviewed
                        tContext.Items.Item("miReview").Visible = True
                        If Not IsDBNull(inDR.Item("CountMultipleLocations")) Then tContext.Items.Item("miReviewLocations").Visible = True
                        tContext.Items.Item("miDelete").Visible = True
                        tContext.Items.Item("miPrint").Visible = True
                        tContext.Items.Item("miPrintPreview").Visible = True
                    ' BinsReviewed is the status SaveStockTakeBins writes, and here it offers
                    ' exactly the same items as PartReviewed.
                    Case StockTakeReviewStatus.BinsReviewed

                        tContext.Items.Item("miReview").Visible = True
                        If Not IsDBNull(inDR.Item("CountMultipleLocations")) Then tContext.Items.Item("miReviewLocations").Visible = True
                        tContext.Items.Item("miDelete").Visible = True
                        tContext.Items.Item("miPrint").Visible = True
                        tContext.Items.Item("miPrintPreview").Visible = True
                End Select
        End Select


    End Sub

    ''' <summary>
    ''' Rebuilds the headers grid from scratch: every column is created anew, so widths and
    ''' visibility go back to these values until PopulateColumnsContextMenu applies the stored
    ''' settings over them.
    ''' </summary>
    Public Sub ResetGridStockTakeHeaders()
        'WIPE OUT COLUMN SETTINGS in GRID
        Dim ColFont As New DataGridViewCellStyle
        ColFont.BackColor = SystemColors.Highlight
        ColFont.ForeColor = SystemColors.HighlightText
        ColFont.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Dim ColBackGround As New DataGridViewCellStyle
        ColBackGround.BackColor = Color.Ivory
        ColBackGround.Font = ffrmStockTake.Font
        Dim colHeaderID As New DataGridViewTextBoxColumn
        Dim colHeaderDesc As New DataGridViewTextBoxColumn
        Dim colInfo1 As New DataGridViewTextBoxColumn
        Dim colInfo2 As New DataGridViewTextBoxColumn
        Dim colInfo3 As New DataGridViewTextBoxColumn
        Dim colSubTotal As New DataGridViewTextBoxColumn
        Dim colStockList As New DataGridViewTextBoxColumn
        Dim colCountMultipleLocations As New DataGridViewTextBoxColumn
        Dim colFinishTime As New DataGridViewTextBoxColumn
        Dim colStatus As New DataGridViewTextBoxColumn
        Dim colReviewStatus As New DataGridViewTextBoxColumn
        Dim colFiller As New DataGridViewTextBoxColumn
        ' Column Names are what PopulateColumnsContextMenu copies into each menu item's Name and
        ' what Column_AddOrRemove and StockListHeaders_Delete (which looks up "colName") use to
        ' find the column again.
        colHeaderID.Name = "colSelected"
        colHeaderDesc.Name = "colName"
        colInfo1.Name = "colNotes1"
        colInfo2.Name = "colNotes2"
        colInfo3.Name = "colNotes3"
        colSubTotal.Name = "colCreateSubTotal"
        colStockList.Name = "colListName"
        colCountMultipleLocations.Name = "colCountMultipleLocations"
        colFinishTime.Name = "colFinishDateTime"
        colStatus.Name = "colStatus"
        colReviewStatus.Name = "colReviewStatus"
        colFiller.Name = "filler"
        ' On this grid the settings key is built from HeaderText with spaces turned to
        ' underscores, so changing a header text here also changes which stored width the column
        ' reads, and Restore_GridStockTakeHeaders_ColumnDefaults then resets a different key.
        colHeaderID.HeaderText = "ID"
        colHeaderDesc.HeaderText = "Description"
        colInfo1.HeaderText = "User 1"
        colInfo2.HeaderText = "User 2"
        colInfo3.HeaderText = "User 3"
        colSubTotal.HeaderText = "Sum"
        colStockList.HeaderText = "Stock List"
        colCountMultipleLocations.HeaderText = "Counting"
        colFinishTime.HeaderText = "Scanned Date"
        colStatus.HeaderText = "Progress"
        colReviewStatus.HeaderText = "Reviewed"
        colFiller.HeaderText = ""
        ' Each DataPropertyName must match a column name in the StockTakeHeaders fetch; StatusCol1
        ' and ReviewStatus here are also the fields ShowContextHeadersMenu and OpenStockTakeReview
        ' decode.
        colHeaderID.DataPropertyName = "StockTakeID"
        colHeaderDesc.DataPropertyName = "StockTakeName"
        colInfo1.DataPropertyName = "UserNotes_1"
        colInfo2.DataPropertyName = "UserNotes_2"
        colInfo3.DataPropertyName = "UserNotes_3"
        colSubTotal.DataPropertyName = "CreateSubTotal"
        colStockList.DataPropertyName = "ListName"
        colCountMultipleLocations.DataPropertyName = "CountMultipleLocations"
        colFinishTime.DataPropertyName = "FinishDateTime"
        colStatus.DataPropertyName = "StatusCol1"
        colReviewStatus.DataPropertyName = "ReviewStatus"
        ' The DisplayIndex values rank Counting (7) ahead of Stock List (8) even though Stock List
        ' is added to the grid first.
        colHeaderID.DisplayIndex = 1
        colHeaderDesc.DisplayIndex = 2
        colInfo1.DisplayIndex = 3
        colInfo2.DisplayIndex = 4
        colInfo3.DisplayIndex = 5
        colSubTotal.DisplayIndex = 6
        colStockList.DisplayIndex = 8
        colCountMultipleLocations.DisplayIndex = 7
        colFinishTime.DisplayIndex = 9
        colStatus.DisplayIndex = 10
        colReviewStatus.DisplayIndex = 11
        colFiller.DisplayIndex = 12
        colHeaderID.Width = 50
        colHeaderDesc.Width = 200
        colInfo1.Width = 70
        colInfo2.Width = 70
        colInfo3.Width = 70
        colSubTotal.Width = 45
        colStockList.Width = 60
        colCountMultipleLocations.Width = 60
        colFinishTime.Width = 60
        colStatus.Width = 100
        colReviewStatus.Width = 100
        colHeaderID.ReadOnly = True
        colHeaderDesc.ReadOnly = True
        colInfo1.ReadOnly = True
        colInfo2.ReadOnly = True
        colInfo3.ReadOnly = True
        colSubTotal.ReadOnly = True
        colStockList.ReadOnly = True
        colCountMultipleLocations.ReadOnly = True
        colFinishTime.ReadOnly = True
        colStatus.ReadOnly = True
        colReviewStatus.ReadOnly = True
        colFiller.ReadOnly = True
        colHeaderID.Visible = True
        colHeaderDesc.Visible = True
        colInfo1.Visible = True
        colInfo2.Visible = True
        colInfo3.Visible = True
        colSubTotal.Visible = True
        colStockList.Visible = True
        colCountMultipleLocations.Visible = True
        colFinishTime.Visible = True
        colStatus.Visible = True
        colReviewStatus.Visible = True
        colFiller.Visible = True
        ' Every header cell shares one column menu, so a right-click on any column header opens
        ' the same show/hide list.
        colHeaderID.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeHeaders_Columns
        colHeaderDesc.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeHeaders_Columns
        colInfo1.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeHeaders_Columns
        colInfo2.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeHeaders_Columns
        colInfo3.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeHeaders_Columns
        colSubTotal.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeHeaders_Columns
        colCountMultipleLocations.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeHeaders_Columns
        colStockList.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeHeaders_Columns
        colFinishTime.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeHeaders_Columns
        colStatus.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeHeaders_Columns
        colReviewStatus.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeHeaders_Columns
        colFiller.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeHeaders_Columns
        ' The filler column has no data and takes whatever width the fixed columns leave; its
        ' empty header text keeps it out of the column menu, so the user cannot hide it.
        colFiller.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colFiller.FillWeight = 100
        With ffrmStockTake.gridStockTakeHeaders
            .AllowDrop = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .AlternatingRowsDefaultCellStyle = ColBackGround
            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
            ' AutoGenerateColumns is turned off before the columns are cleared and re-added, so
            ' binding the fetched table later adds no extra columns for its other fields.
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = ColFont
            .RowHeadersVisible = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            ' Mono draws no text in a cell whose line does not fit the cell less 4 px, so under Mono
            ' the rows are a pixel taller for the form's 9.75 pt font.
            .RowTemplate.Height = If(RUNNINGUNDERMONO, 21, 20)
            .Columns.Clear()
            .Columns.Add(colHeaderID)
            .Columns.Add(colHeaderDesc)
            .Columns.Add(colInfo1)
            .Columns.Add(colInfo2)
            .Columns.Add(colInfo3)
            .Columns.Add(colSubTotal)
            .Columns.Add(colStockList)
            .Columns.Add(colCountMultipleLocations)
            .Columns.Add(colFinishTime)
            .Columns.Add(colStatus)
            .Columns.Add(colReviewStatus)
            .Columns.Add(colFiller)
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the product review grid; OpenStockTakeReview calls it on every open so the column
    ''' layout and header texts start fresh before the user-count columns are renamed.
    ''' </summary>
    Public Sub ResetGridStockTakeReview()
        'WIPE OUT COLUMN SETTINGS in GRID
        Dim ColFont As New DataGridViewCellStyle
        ColFont.BackColor = SystemColors.Highlight
        ColFont.ForeColor = SystemColors.HighlightText
        ColFont.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Dim colProductCode As New DataGridViewTextBoxColumn
        Dim colDesc As New DataGridViewTextBoxColumn
        Dim colQtyA1 As New DataGridViewTextBoxColumn
        Dim colQtyA2 As New DataGridViewTextBoxColumn
        Dim colQtyA3 As New DataGridViewTextBoxColumn
        Dim colQtyS As New DataGridViewTextBoxColumn
        Dim colQtyR As New DataGridViewTextBoxColumn
        Dim colQtyAdjust As New DataGridViewTextBoxColumn
        ' Status and PO are image columns bound to the Status and Status_PO fields; their header
        ' texts "Status" and "PO" are among those PopulateColumnsContextMenu skips, so they cannot
        ' be hidden from the menu.
        Dim colStatus As New DataGridViewImageColumn
        Dim colStatusPO As New DataGridViewImageColumn
        Dim colQtyReOrderLevel As New DataGridViewTextBoxColumn
        Dim colQtyReOrder As New DataGridViewTextBoxColumn
        Dim colStatusDesc As New DataGridViewTextBoxColumn
        Dim colNotes As New DataGridViewTextBoxColumn
        colProductCode.Name = "colStockCode"
        colDesc.Name = "colDesc"
        colQtyA1.Name = "colQtyA1"
        colQtyA2.Name = "colQtyA2"
        colQtyA3.Name = "colQtyA3"
        colQtyS.Name = "colQtySage"
        colQtyR.Name = "colQtyReview"
        colQtyAdjust.Name = "colQtyAdjust"
        colStatus.Name = "colStatus"
        colStatusPO.Name = "colStatusPO"
        colQtyReOrderLevel.Name = "colQtyReOrderLevel"
        colQtyReOrder.Name = "colQtyReOrder"
        colStatusDesc.Name = "colStatusDesc"
        colNotes.Name = "colNotes"
        colProductCode.HeaderText = "Product Code"
        colDesc.HeaderText = "Description"
        ' The three count columns start with empty headers, which keeps them out of the column
        ' menu built in OpenStockTakeReview; PopulateUserColumns then gives each the user ID found
        ' in its data or hides it.
        colQtyA1.HeaderText = ""
        colQtyA2.HeaderText = ""
        colQtyA3.HeaderText = ""
        colQtyS.HeaderText = "In Sage"
        colQtyR.HeaderText = "New Total"
        colQtyAdjust.HeaderText = "Adjustment"
        colStatus.HeaderText = "Status"
        colStatusPO.HeaderText = "PO"
        colQtyReOrderLevel.HeaderText = "ReOrder Level"
        colQtyReOrder.HeaderText = "Qty ReOrder"
        colStatusDesc.HeaderText = "Status Description"
        colNotes.HeaderText = "Notes"
        colProductCode.DataPropertyName = "Stock_Code"
        colDesc.DataPropertyName = "Description"
        colQtyA1.DataPropertyName = "Qty_Actual_1"
        colQtyA2.DataPropertyName = "Qty_Actual_2"
        colQtyA3.DataPropertyName = "Qty_Actual_3"
        colQtyS.DataPropertyName = "Qty_In_Stock_Sage"
        colQtyR.DataPropertyName = "Qty_Actual_Reviewed"
        colQtyAdjust.DataPropertyName = "SageAdjustment"
        colStatus.DataPropertyName = "Status"
        colStatusPO.DataPropertyName = "Status_PO"
        colQtyReOrderLevel.DataPropertyName = "Qty_Reorder_Level"
        colQtyReOrder.DataPropertyName = "Qty_Reorder"
        colStatusDesc.DataPropertyName = "StatusDescription"
        colNotes.DataPropertyName = "Notes"
        colProductCode.DisplayIndex = 1
        colDesc.DisplayIndex = 3
        colQtyA1.DisplayIndex = 4
        colQtyA2.DisplayIndex = 5
        colQtyA3.DisplayIndex = 6
        colQtyS.DisplayIndex = 7
        colQtyR.DisplayIndex = 8
        colQtyAdjust.DisplayIndex = 9
        colStatus.DisplayIndex = 10
        colStatusPO.DisplayIndex = 11
        colQtyReOrderLevel.DisplayIndex = 12
        colQtyReOrder.DisplayIndex = 13
        colStatusDesc.DisplayIndex = 15
        colNotes.DisplayIndex = 16
        colProductCode.Width = 150
        colDesc.Width = 240
        colQtyA1.Width = 80
        colQtyA2.Width = 80
        colQtyA3.Width = 80
        colQtyS.Width = 80
        colQtyR.Width = 80
        colQtyAdjust.Width = 80
        colStatus.Width = 40
        colStatusPO.Width = 40
        colQtyReOrderLevel.Width = 80
        colQtyReOrder.Width = 80
        colStatusDesc.Width = 120
        colNotes.Width = 120
        ' FormatColumn_DecPlaces is a shared format string applied to every quantity column, so
        ' changing it changes the decimal places shown across all eight.
        colQtyA1.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colQtyA2.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colQtyA3.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colQtyS.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colQtyR.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colQtyAdjust.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colQtyReOrderLevel.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colQtyReOrder.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colProductCode.ReadOnly = True
        colDesc.ReadOnly = True
        colQtyA1.ReadOnly = True
        colQtyA2.ReadOnly = True
        colQtyA3.ReadOnly = True
        colQtyS.ReadOnly = True
        ' Only New Total and Notes are editable; these are the Qty_Actual_Reviewed and Notes
        ' values SaveStockTakeResults writes back for each row.
        colQtyR.ReadOnly = False
        colQtyAdjust.ReadOnly = True
        colStatus.ReadOnly = True
        colStatusPO.ReadOnly = True
        colQtyReOrderLevel.ReadOnly = True
        colQtyReOrder.ReadOnly = True
        colStatusDesc.ReadOnly = True
        colNotes.ReadOnly = False
        colProductCode.Visible = True
        colDesc.Visible = True
        colQtyA1.Visible = True
        colQtyA2.Visible = True
        colQtyA3.Visible = True
        colQtyS.Visible = True
        colQtyR.Visible = True
        colQtyAdjust.Visible = True
        colStatus.Visible = True
        colStatusPO.Visible = True
        colQtyReOrderLevel.Visible = True
        colQtyReOrder.Visible = True
        colStatusDesc.Visible = True
        colNotes.Visible = True
        colProductCode.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeReview_Columns
        colDesc.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeReview_Columns
        colQtyA1.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeReview_Columns
        colQtyA2.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeReview_Columns
        colQtyA3.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeReview_Columns
        colQtyS.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeReview_Columns
        colQtyR.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeReview_Columns
        colQtyAdjust.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeReview_Columns
        colStatus.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeReview_Columns
        colStatusPO.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeReview_Columns
        colQtyReOrderLevel.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeReview_Columns
        colQtyReOrder.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeReview_Columns
        colStatusDesc.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeReview_Columns
        colNotes.HeaderCell.ContextMenuStrip = ffrmStockTake.ContextMenu_StockTakeReview_Columns
        With ffrmStockTake.gridStockTakeReview
            .AllowDrop = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            ' EditOnEnter opens a cell editor as soon as the cell is entered, letting the reviewer
            ' type a New Total without a separate click to begin editing.
            .EditMode = DataGridViewEditMode.EditOnEnter
            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
            .EditMode = DataGridViewEditMode.EditOnEnter
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = ColFont
            .RowHeadersVisible = False
            ' MultiSelect is on here, unlike the headers grid.
            .MultiSelect = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 22
            .Columns.Clear()
            .Columns.Add(colProductCode)
            .Columns.Add(colDesc)
            .Columns.Add(colQtyA1)
            .Columns.Add(colQtyA2)
            .Columns.Add(colQtyA3)
            .Columns.Add(colQtyS)
            .Columns.Add(colQtyR)
            .Columns.Add(colQtyAdjust)
            .Columns.Add(colStatus)
            .Columns.Add(colStatusPO)
            .Columns.Add(colQtyReOrderLevel)
            .Columns.Add(colQtyReOrder)
            .Columns.Add(colStatusDesc)
            .Columns.Add(colNotes)
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the serial-number grid; unlike the other two grids it attaches no header context
    ''' menu, so its columns cannot be hidden or resized from settings.
    ''' </summary>
    Public Sub ResetGridStockTakeSN()
        'WIPE OUT COLUMN SETTINGS in GRID
        Dim ColFont As New DataGridViewCellStyle
        ColFont.BackColor = SystemColors.Highlight
        ColFont.ForeColor = SystemColors.HighlightText
        ColFont.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Dim colProductCode As New DataGridViewTextBoxColumn
        Dim colSerialNumber As New DataGridViewTextBoxColumn
        Dim colLocationID As New DataGridViewTextBoxColumn
        Dim colScannedLocationID As New DataGridViewTextBoxColumn
        Dim colStatus As New DataGridViewImageColumn
        Dim colStatusDesc As New DataGridViewTextBoxColumn
        Dim colNotes As New DataGridViewTextBoxColumn
        colProductCode.Name = "colStockCode"
        colSerialNumber.Name = "colSN"
        colLocationID.Name = "colLocationID"
        colScannedLocationID.Name = "colScannedLocationID"
        colStatus.Name = "colStatus"
        colStatusDesc.Name = "colStatusDesc"
        colNotes.Name = "colNotes"
        colProductCode.HeaderText = "Product Code"
        colSerialNumber.HeaderText = "Serial Number"
        colLocationID.HeaderText = "Loc"
        colScannedLocationID.HeaderText = "Scanned Location"
        colStatus.HeaderText = "Status"
        colStatusDesc.HeaderText = "Status Description"
        colNotes.HeaderText = "Notes"
        colProductCode.DataPropertyName = "Stock_Code"
        colSerialNumber.DataPropertyName = "Serial_Number"
        colLocationID.DataPropertyName = "LocationID"
        colScannedLocationID.DataPropertyName = "ScannedLocationID"
        colStatus.DataPropertyName = "Status"
        colStatusDesc.DataPropertyName = "StatusDescription"
        colNotes.DataPropertyName = "Notes"
        colProductCode.DisplayIndex = 1
        colSerialNumber.DisplayIndex = 2
        colLocationID.DisplayIndex = 3
        colScannedLocationID.DisplayIndex = 4
        colStatus.DisplayIndex = 5
        colStatusDesc.DisplayIndex = 6
        colNotes.DisplayIndex = 7
        colProductCode.Width = 150
        colSerialNumber.Width = 120
        colLocationID.Width = 120
        colScannedLocationID.Width = 100
        colStatus.Width = 50
        colStatusDesc.Width = 120
        colNotes.Width = 120
        colProductCode.ReadOnly = True
        colSerialNumber.ReadOnly = True
        colLocationID.ReadOnly = True
        colScannedLocationID.ReadOnly = True
        colStatus.ReadOnly = True
        colStatusDesc.ReadOnly = True
        ' Notes is the only editable column; SaveStockTakeSN passes it with each changed serial
        ' number.
        colNotes.ReadOnly = False
        colProductCode.Visible = True
        colSerialNumber.Visible = True
        colLocationID.Visible = True
        colScannedLocationID.Visible = True
        colStatus.Visible = True
        colStatusDesc.Visible = True
        colNotes.Visible = True
        With ffrmStockTake.gridStockTakeSN
            .AllowDrop = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
            .EditMode = DataGridViewEditMode.EditOnEnter
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = ColFont
            .RowHeadersVisible = False
            .MultiSelect = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 22
            .Columns.Clear()
            .Columns.Add(colProductCode)
            .Columns.Add(colSerialNumber)
            .Columns.Add(colLocationID)
            .Columns.Add(colScannedLocationID)
            .Columns.Add(colStatus)
            .Columns.Add(colStatusDesc)
            .Columns.Add(colNotes)
        End With
    End Sub

    ''' <summary>
    ''' Builds the locations grid passed in, with the same count columns as the review grid plus the
    ''' location and the bin quantities that CalculateAdjustments_Locations works with.
    ''' </summary>
    Public Sub ResetGridStockTakeReviewLocations(ByRef inGrid As DataGridView)
        'WIPE OUT COLUMN SETTINGS in GRID
        Dim ColFont As New DataGridViewCellStyle
        ColFont.BackColor = SystemColors.Highlight
        ColFont.ForeColor = SystemColors.HighlightText
        ColFont.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Dim colProductCode As New DataGridViewTextBoxColumn
        Dim colLocID As New DataGridViewTextBoxColumn
        Dim colQtyA1 As New DataGridViewTextBoxColumn
        Dim colQtyA2 As New DataGridViewTextBoxColumn
        Dim colQtyA3 As New DataGridViewTextBoxColumn
        Dim colQtyExist As New DataGridViewTextBoxColumn
        Dim colQtyReview As New DataGridViewTextBoxColumn
        Dim colAdjustment As New DataGridViewTextBoxColumn
        Dim colStatus As New DataGridViewImageColumn
        Dim colStatusDesc As New DataGridViewTextBoxColumn
        colProductCode.Name = "colStockCode"
        colLocID.Name = "colBin"
        colQtyA1.Name = "colQtyA1"
        colQtyA2.Name = "colQtyA2"
        colQtyA3.Name = "colQtyA3"
        colQtyExist.Name = "colQtyExist"
        colQtyReview.Name = "colQtyReview"
        colAdjustment.Name = "colQtyAdjust"
        colStatus.Name = "colStatus"
        colStatusDesc.Name = "colStatusDesc"
        colProductCode.HeaderText = "Product Code"
        colLocID.HeaderText = "Location"
        ' As on the review grid, the three count headers start blank and
        ' PopulateUserColumns_GridLocations fills or hides them from dtStockTakeLocations.
        colQtyA1.HeaderText = ""
        colQtyA2.HeaderText = ""
        colQtyA3.HeaderText = ""
        colQtyExist.HeaderText = "Existing"
        colQtyReview.HeaderText = "New Total"
        colAdjustment.HeaderText = "Adjustment"
        colStatus.HeaderText = "Status"
        colStatusDesc.HeaderText = ""
        colProductCode.DataPropertyName = "Stock_Code"
        colLocID.DataPropertyName = "LocationID"
        colQtyA1.DataPropertyName = "Qty_Actual_1"
        colQtyA2.DataPropertyName = "Qty_Actual_2"
        colQtyA3.DataPropertyName = "Qty_Actual_3"
        ' Existing reads Qty_In_Stock_Bin and Adjustment reads BinAdjustment, the two fields
        ' CalculateAdjustments_Locations uses and writes; the filters in
        ' FilterStockTakeLocationsGrid compare against the same bin quantity.
        colQtyExist.DataPropertyName = "Qty_In_Stock_Bin"
        colQtyReview.DataPropertyName = "Qty_Actual_Reviewed"
        colAdjustment.DataPropertyName = "BinAdjustment"
        colStatus.DataPropertyName = "Status"
        colStatusDesc.DataPropertyName = "StatusDescription"
        colProductCode.DisplayIndex = 1
        colLocID.DisplayIndex = 2
        colQtyA1.DisplayIndex = 4
        colQtyA2.DisplayIndex = 5
        colQtyA3.DisplayIndex = 6
        colQtyExist.DisplayIndex = 7
        colQtyReview.DisplayIndex = 8
        colAdjustment.DisplayIndex = 9
        colStatus.DisplayIndex = 10
        colStatusDesc.DisplayIndex = 15
        colProductCode.Width = 150
        colLocID.Width = 120
        colQtyA1.Width = 80
        colQtyA2.Width = 80
        colQtyA3.Width = 80
        colQtyExist.Width = 80
        colQtyReview.Width = 120
        colAdjustment.Width = 100
        colStatus.Width = 80
        colStatusDesc.Width = 120
        colQtyA1.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colQtyA2.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colQtyA3.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colQtyExist.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colQtyReview.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colAdjustment.DefaultCellStyle.Format = FormatColumn_DecPlaces
        colProductCode.ReadOnly = True
        colLocID.ReadOnly = True
        colQtyA1.ReadOnly = True
        colQtyA2.ReadOnly = True
        colQtyA3.ReadOnly = True
        colQtyExist.ReadOnly = True
        colQtyReview.ReadOnly = False
        colAdjustment.ReadOnly = True
        colStatus.ReadOnly = True
        colStatusDesc.ReadOnly = True
        colProductCode.Visible = True
        colLocID.Visible = True
        colQtyA1.Visible = True
        colQtyA2.Visible = True
        colQtyA3.Visible = True
        colQtyExist.Visible = True
        colQtyReview.Visible = True
        colAdjustment.Visible = True
        colStatus.Visible = True
        colStatusDesc.Visible = True
        ' The status description is shown in italics at a smaller size and fills the width the
        ' other columns leave.
        colStatusDesc.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Italic)
        colStatusDesc.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colStatusDesc.FillWeight = 100
        With inGrid
            .AllowDrop = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
            .EditMode = DataGridViewEditMode.EditOnEnter
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = ColFont
            .RowHeadersVisible = False
            .MultiSelect = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 22
            .Columns.Clear()
            .Columns.Add(colProductCode)
            .Columns.Add(colLocID)
            .Columns.Add(colQtyA1)
            .Columns.Add(colQtyA2)
            .Columns.Add(colQtyA3)
            .Columns.Add(colQtyExist)
            .Columns.Add(colQtyReview)
            .Columns.Add(colAdjustment)
            .Columns.Add(colStatus)
            .Columns.Add(colStatusDesc)
        End With
    End Sub

    ''' <summary>
    ''' Opens the product review for the header row that is current in the grid.
    ''' </summary>
    Public Sub StockListHeaders_Edit(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CurrencyManagerThing As CurrencyManager
        Dim theView As DataView
        ' The CurrencyManager for the grid's DataSource and DataMember gives the current position,
        ' and its List is the DataView the grid shows, so theView(Position) is the row the user
        ' sees selected even after sorting.
        CurrencyManagerThing = CType(ffrmMain.BindingContext.Item(ffrmStockTake.gridStockTakeHeaders.DataSource, ffrmStockTake.gridStockTakeHeaders.DataMember), CurrencyManager)
        theView = CType(CurrencyManagerThing.List, DataView)
        ' A position of -1 means no row is current, in which case the click does nothing.
        If CurrencyManagerThing.Position > -1 Then OpenStockTakeReview(theView(CurrencyManagerThing.Position).Row)
    End Sub

    ''' <summary>
    ''' Turns the current take into a stock list through ClassSQL and then refreshes the list
    ''' builder's tree so the new list appears there.
    ''' </summary>
    Public Sub StockListHeaders_ConvertToStockList(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CurrencyManagerThing As CurrencyManager
        Dim theView As DataView
        CurrencyManagerThing = CType(ffrmMain.BindingContext.Item(ffrmStockTake.gridStockTakeHeaders.DataSource, ffrmStockTake.gridStockTakeHeaders.DataMember), CurrencyManager)
        theView = CType(CurrencyManagerThing.List, DataView)
        If CurrencyManagerThing.Position > -1 Then
            Dim tSQL As New ClassSQL
            ' Only ListID and StockTakeID carry meaning for this action; the remaining arguments
            ' are the same fixed placeholders StockListHeaders_PerpetualFinish passes.
            tSQL.WriteStockTake(SQLAction.ConvertToStockList, theView(CurrencyManagerThing.Position).Item("ListID"), theView(CurrencyManagerThing.Position).Item("StockTakeID"), StockTakeReviewStatus.NotStarted, "", -1, 0, -1, "", StockTakeStatusPO.None)
            tSQL = Nothing
            ffrmStockTake.ClassListBuilder.PopulateTreeviewListBuilder()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the current take and then restores a nearby selection, since the header list is
    ''' fetched again and the grid would otherwise reset its current row.
    ''' </summary>
    Public Sub StockListHeaders_Delete(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CurrencyManagerThing As CurrencyManager
        Dim theView As DataView
        CurrencyManagerThing = CType(ffrmMain.BindingContext.Item(ffrmStockTake.gridStockTakeHeaders.DataSource, ffrmStockTake.gridStockTakeHeaders.DataMember), CurrencyManager)
        theView = CType(CurrencyManagerThing.List, DataView)
        Dim tPosition As Integer
        Dim tSort As String
        If CurrencyManagerThing.Position > -1 Then
            ' The position and sort are recorded before DeleteStockTakeResults, because that call
            ' refetches dtStockTakeHeaders and rebinds the grid.
            tPosition = CurrencyManagerThing.Position
            tSort = theView.Sort
            DeleteStockTakeResults(theView(CurrencyManagerThing.Position).Item("StockTakeID"), theView(CurrencyManagerThing.Position).Item("ReviewStatus"))
            theView.Sort = tSort
            ' The saved position is clamped to the new last row; for example, deleting row 4 of
            ' five rows leaves RowCount 4, so the position becomes 3. When the user cancels the
            ' confirmation, the row count is unchanged and the same position is reselected.
            If tPosition >= ffrmStockTake.gridStockTakeHeaders.RowCount Then tPosition = ffrmStockTake.gridStockTakeHeaders.RowCount - 1
            ' Without the row-count check an emptied grid would make Item("colName", -1) throw.
            If ffrmStockTake.gridStockTakeHeaders.Rows.Count > 0 Then ffrmStockTake.gridStockTakeHeaders.CurrentCell = ffrmStockTake.gridStockTakeHeaders.Item("colName", tPosition)
        End If
    End Sub

    ''' <summary>
    ''' Prints the current take to a printer chosen in a dialog, sending Perpetual takes to the
    ''' perpetual report and every other type to the review report.
    ''' </summary>
    Public Sub StockListHeaders_Print(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CurrencyManagerThing As CurrencyManager
        Dim theView As DataView
        CurrencyManagerThing = CType(ffrmMain.BindingContext.Item(ffrmStockTake.gridStockTakeHeaders.DataSource, ffrmStockTake.gridStockTakeHeaders.DataMember), CurrencyManager)
        theView = CType(CurrencyManagerThing.List, DataView)
        Dim toption As StockTakeListType
        If CurrencyManagerThing.Position > -1 Then
            ' ListType is parsed the same case-insensitive way as in ShowContextHeadersMenu.
            toption = CType([Enum].Parse(GetType(StockTakeListType), theView(CurrencyManagerThing.Position).Item("ListType"), True), StockTakeListType)
            Select Case toption
                Case StockTakeListType.Perpetual
                    PrintPerpetualStockTake(theView(CurrencyManagerThing.Position).Item("StockTakeID"), False)
                Case Else
                    PrintStockTakeReview(theView(CurrencyManagerThing.Position).Item("StockTakeID"), theView(CurrencyManagerThing.Position).Item("ListID"), False)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Shows the report preview for the current take; SN takes use the batches report here, while
    ''' other non-perpetual types use the review report with the take's ListID.
    ''' </summary>
    Public Sub StockListHeaders_PrintPreview(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CurrencyManagerThing As CurrencyManager
        Dim theView As DataView
        CurrencyManagerThing = CType(ffrmMain.BindingContext.Item(ffrmStockTake.gridStockTakeHeaders.DataSource, ffrmStockTake.gridStockTakeHeaders.DataMember), CurrencyManager)
        theView = CType(CurrencyManagerThing.List, DataView)
        If CurrencyManagerThing.Position > -1 Then
            Select Case CType([Enum].Parse(GetType(StockTakeListType), theView(CurrencyManagerThing.Position).Item("ListType"), True), StockTakeListType)
                Case StockTakeListType.Perpetual
                    PrintPerpetualStockTake(theView(CurrencyManagerThing.Position).Item("StockTakeID"), True)
                Case StockTakeListType.SN
                    PrintStockTakeBatchesReview(theView(CurrencyManagerThing.Position).Item("StockTakeID"), True)
                Case Else
                    PrintStockTakeReview(theView(CurrencyManagerThing.Position).Item("StockTakeID"), theView(CurrencyManagerThing.Position).Item("ListID"), True)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Closes an open Perpetual take after a Yes/No prompt, then refreshes the headers so the
    ''' finished take shows its new state.
    ''' </summary>
    Public Sub StockListHeaders_PerpetualFinish(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CurrencyManagerThing As CurrencyManager
        Dim theView As DataView
        CurrencyManagerThing = CType(ffrmMain.BindingContext.Item(ffrmStockTake.gridStockTakeHeaders.DataSource, ffrmStockTake.gridStockTakeHeaders.DataMember), CurrencyManager)
        theView = CType(CurrencyManagerThing.List, DataView)
        Dim tResult As Integer
        ' A Perpetual take can only be finished while its ReviewStatus is null. When the status is
        ' set, or no row is current, nothing happens.
        If CurrencyManagerThing.Position = -1 Then Exit Sub
        If IsDBNull(theView(CurrencyManagerThing.Position).Item("ReviewStatus")) Then
            tResult = MessageBox.Show("Are you sure you want to finish this Perpetual Stock-Take ?. " & vbCrLf & vbCrLf & _
                                      "A new Perpetual Stock-Take may be started if required.", "Finish Perpetual Stock Take", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If tResult = vbYes Then
                Try
                    Dim tSQL As New ClassSQL
                    ' On success the header list is refetched; PopulateStockTakeHeaders reselects
                    ' CurrentStockTakeID, which need not be the row just finished.
                    tSQL.WriteStockTake(SQLAction.FinishPerperualStockTake, theView(CurrencyManagerThing.Position).Item("ListID"), theView(CurrencyManagerThing.Position).Item("StockTakeID"), StockTakeReviewStatus.NotStarted, "", -1, 0, -1, "", StockTakeStatusPO.None)
                    PopulateStockTakeHeaders()
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the by-location review for the current header row; the menu only offers this when
    ''' CountMultipleLocations is set.
    ''' </summary>
    Public Sub StockListHeaders_ReviewLocations(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CurrencyManagerThing As CurrencyManager
        Dim theView As DataView
        CurrencyManagerThing = CType(ffrmMain.BindingContext.Item(ffrmStockTake.gridStockTakeHeaders.DataSource, ffrmStockTake.gridStockTakeHeaders.DataMember), CurrencyManager)
        theView = CType(CurrencyManagerThing.List, DataView)
        If CurrencyManagerThing.Position > -1 Then OpenStockTakeReviewLocations(theView(CurrencyManagerThing.Position).Row)
    End Sub

    ''' <summary>
    ''' Fetches the header table again, rebinds the grid to it and, when a take has been opened this
    ''' session, moves the current cell back to that take's row.
    ''' </summary>
    Public Sub PopulateStockTakeHeaders()
        Dim tSQL As New ClassSQL
        ' The new table replaces dtStockTakeHeaders, so any DataView taken from the old table
        ' before this call no longer drives the grid.
        dtStockTakeHeaders = tSQL.Fetch(SQLFetchTable.StockTakeHeaders)
        ffrmStockTake.gridStockTakeHeaders.DataSource = dtStockTakeHeaders
        'SET to CurrentStockTakeID
        If CurrentStockTakeID > -1 Then
            ' The loop walks the table's DefaultView, which is the view the grid shows when bound
            ' to the table, so index x in the view is grid row x; it stops at the first match and
            ' leaves the selection alone if the take is gone.
            For x As Integer = 0 To dtStockTakeHeaders.DefaultView.Count - 1
                If dtStockTakeHeaders.DefaultView(x).Item("StockTakeID") = CurrentStockTakeID And ffrmStockTake.gridStockTakeHeaders.Rows.Count > 0 Then
                    ffrmStockTake.gridStockTakeHeaders.CurrentCell = ffrmStockTake.gridStockTakeHeaders.Item(0, x) : Exit For
                End If
            Next
        End If
        tSQL = Nothing
    End Sub

    ''' <summary>
    ''' Loads the items of the take in CurrentListID and CurrentStockTakeID into dtStockTakeItems,
    ''' binds a new view to the review grid and recalculates the adjustment column.
    ''' </summary>
    Public Sub PopulateStockTakeGrid()
        Dim tSQL As New ClassSQL
        ' The fetch is keyed on the Current IDs, so OpenStockTakeReview must set them before
        ' calling this.
        dtStockTakeItems = tSQL.Fetch(SQLFetchTable.StockTakeItems, , , , CurrentListID, CurrentStockTakeID)
        dvStockTake = New DataView
        dvStockTake.Table = dtStockTakeItems
        tSQL = Nothing
        ' The subtotal flag is reset on each load so a flag left over from an earlier take does
        ' not carry over; with no rows it stays False.
        StockTakeShowSubTotal = False
        ' With no rows the grid and count label are not touched and keep what they showed before.
        If dvStockTake.Count > 0 Then
            ffrmStockTake.gridStockTakeReview.DataSource = dvStockTake
            ffrmStockTake.labStockTakeReviewCount.Text = dvStockTake.Count & " of " & dtStockTakeItems.Rows.Count
            'FINALLY SHOW sub-totals and adjustments if 'CreateTotal' is Set to "Y" in Header record
            If Not IsDBNull(dvStockTake(0).Item("CreateSubTotal")) Then
                If dvStockTake(0).Item("CreateSubTotal") = "Y" Then
                    StockTakeShowSubTotal = True
                End If
            End If
        End If

        'FINALLY CALCULATE ADJUSTMENTS
        CalculateAdjustments(StockTakeShowSubTotal)
    End Sub

    ''' <summary>
    ''' Loads the serial-number rows of the current take into the same shared dtStockTakeItems and
    ''' dvStockTake the product review uses, so only one of the two reviews holds its data at a
    ''' time.
    ''' </summary>
    Public Sub PopulateStockTakeGridSN()
        Dim tSQL As New ClassSQL
        dtStockTakeItems = tSQL.Fetch(SQLFetchTable.StockTakeSerials, , , , CurrentListID, CurrentStockTakeID)
        dvStockTake = New DataView
        dvStockTake.Table = dtStockTakeItems
        tSQL = Nothing
        ' As in PopulateStockTakeGrid, an empty result leaves the SN grid and its count label as
        ' they were.
        If dvStockTake.Count > 0 Then
            ffrmStockTake.gridStockTakeSN.DataSource = dvStockTake
            ffrmStockTake.labStockTakeSNCount.Text = dvStockTake.Count & " of " & dtStockTakeItems.Rows.Count
        End If
    End Sub

    ''' <summary>
    ''' Decides from the header row's review and progress status whether the take may be reviewed,
    ''' then makes it the current take, loads its rows into the SN grid or the product grid and
    ''' switches to that tab.
    ''' </summary>
    Public Sub OpenStockTakeReview(ByVal inDR As DataRow)
        Dim tSQL As New ClassSQL
        Dim tFormResult As Boolean
        Dim tFormGetProducts As frmGetProducts
        ' A take whose review has not started can only be opened once scanning finished or was
        ' abandoned (the latter with a warning); in-progress or unscanned takes are refused with a
        ' message. Part or bin-reviewed takes open straight away, and a Complete take opens only
        ' if the user confirms re-opening it; cancelling leaves tFormResult False.
        Select Case DecodeStockTakeReviewStatus(inDR.Item("ReviewStatus"))
            Case StockTakeReviewStatus.NotStarted
                ' DecodeStockTakeStatus turns a null or empty StatusCol1 into NotStarted, which
                ' lands in Case Else with the not-started message.
                Select Case DecodeStockTakeStatus(inDR.Item("StatusCol1"))
                    Case StockTakeStatus.Finished
                        tFormResult = True
                    Case StockTakeStatus.UserAbandon
                        MessageBox.Show("WARNING: 1 (or more) users have abandoned this Stock Take on their terminals.", "Stock-Take Review", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tFormResult = True
                    Case StockTakeStatus.InProgress
                        MessageBox.Show("This Stock Take is still in progress and cannot be reviewed until finished", "Stock-Take Review", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tFormResult = False
                    Case Else
                        MessageBox.Show("This Stock Take isn't started.", "Stock-Take Review", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tFormResult = False
                End Select
            Case StockTakeReviewStatus.PartReviewed
                tFormResult = True
            Case StockTakeReviewStatus.BinsReviewed
                tFormResult = True
            Case StockTakeReviewStatus.Complete
                If MessageBox.Show("This stock take is COMPLETE." & vbCrLf & vbCrLf & "Are you sure you want to re-open it ?", _
                   "Stock Take Review", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then tFormResult = True
        End Select
        ' Nothing below runs when the review was refused, so the Current IDs keep pointing at the
        ' previously opened take.
        If tFormResult = True Then
            ' The Current IDs and list type are shared state read by the grid fetches and filters
            ' that follow, so they must be set before any of them run.
            CurrentListID = inDR.Item("ListID")
            CurrentStockTakeID = inDR.Item("StockTakeID")
            CurrentStockTakeListType = CType([Enum].Parse(GetType(StockTakeListType), inDR.Item("ListType"), True), StockTakeListType)
            ' The grid is rebuilt before the column menu so the count columns still have blank
            ' headers when PopulateColumnsContextMenu reads them and are left out of the menu.
            ResetGridStockTakeReview()
            PopulateColumnsContextMenu(ffrmStockTake.gridStockTakeReview, _
                                       dtStockTakeItems, _
                                       ffrmStockTake.ContextMenu_StockTakeReview_Columns, _
                                       "GridStockTakeReview_")
            ' SN takes skip the stock-level step; every other type first asks the database through
            ' GetSQLString whether the take needs current stock levels, using CurrentStockTakeID.
            Select Case CurrentStockTakeListType
                Case StockTakeListType.SN

                Case Else
                    Dim tResults As Integer
                    tResults = tSQL.GetSQLString("Sage200_ValidateStockTakeComplete", , , CurrentStockTakeID)
                    If tResults > 0 Then
                        'ADD START TO SAGE Stock Take for Stock Takes
                        tFormGetProducts = New frmGetProducts
                        ' A result above zero runs the GETSTOCKLEVELS command modally without
                        ' asking the user, then marks the review as started for this take, so the
                        ' rows fetched afterwards carry the refreshed stock figures.
                        tFormGetProducts.StartWithoutQuestion = True
                        tFormGetProducts.CommandID = "GETSTOCKLEVELS"
                        tFormGetProducts.ShowDialog()
                        tFormGetProducts.Dispose()
                        tFormGetProducts = Nothing
                        tFormResult = tSQL.WriteStockTake(SQLAction.StartReview, , inDR.Item("StockTakeID"))
                    End If
            End Select
            'POPULATE this one...
            Select Case CurrentStockTakeListType
                Case StockTakeListType.SN
                    ' The SN path only fetches and binds; the SN filter combo keeps its last index
                    ' and FilterSNGrid is not applied here.
                    PopulateStockTakeGridSN()
                    ffrmStockTake.labStockTakeSNHeader.Text = inDR.Item("StockTakeID") & " " & inDR.Item("StockTakeName")
                    If Not ffrmStockTake.TabControl1.Controls.Contains(ffrmStockTake.TabSN) Then
                        ffrmStockTake.TabControl1.Controls.Add(ffrmStockTake.TabSN)
                    End If
                    ffrmStockTake.TabControl1.SelectedTab = ffrmStockTake.TabSN
                Case Else
                    ' The order matters: the fetch fills dtStockTakeItems, PopulateUserColumns
                    ' reads it to name or hide the count columns, and FilterStockTakeGrid then
                    ' applies the combo's current choice to the new view.
                    PopulateStockTakeGrid()
                    PopulateUserColumns()
                    FilterStockTakeGrid()
                    ffrmStockTake.labStockTakeReviewHeader.Text = inDR.Item("StockTakeID") & " " & inDR.Item("StockTakeName")
                    ' The tab is added only if missing, since Initialise removed it and a second
                    ' Add would put it on the control twice.
                    If Not ffrmStockTake.TabControl1.Controls.Contains(ffrmStockTake.tabReview) Then
                        ffrmStockTake.TabControl1.Controls.Add(ffrmStockTake.tabReview)
                    End If
                    ffrmStockTake.TabControl1.SelectedTab = ffrmStockTake.tabReview
            End Select
            ' The cursor is reset here because the stock-level dialog and the fetches may have
            ' left a wait cursor set.
            Cursor.Current = Cursors.Default
        End If
        tSQL = Nothing
    End Sub

    ''' <summary>
    ''' Names each of the three count columns after the user who scanned it, taking the largest
    ''' UserID value in that column of dtStockTakeItems, and hides a column no user filled.
    ''' </summary>
    Public Sub PopulateUserColumns()
        Dim tUser1 As String
        Dim tUser2 As String
        Dim tUser3 As String
        Try
            ' Compute returns DBNull when every value in the column is null; assigning that to a
            ' String throws, and the Catch turns it into an empty string, as it does if the column
            ' is missing from the table.
            tUser1 = dtStockTakeItems.Compute("max(UserID_1)", "")
        Catch ex As Exception
            tUser1 = ""
        End Try
        Try
            tUser2 = dtStockTakeItems.Compute("max(UserID_2)", "")
        Catch ex As Exception
            tUser2 = ""
        End Try
        Try
            tUser3 = dtStockTakeItems.Compute("max(UserID_3)", "")
        Catch ex As Exception
            tUser3 = ""
        End Try
        ' A shown column gets width 100 and the user ID as header; the width is fixed here and is
        ' not read from settings, since these columns are not in the column menu.
        If tUser1 <> "" Then
            ffrmStockTake.gridStockTakeReview.Columns("colQtyA1").Visible = True
            ffrmStockTake.gridStockTakeReview.Columns("colQtyA1").Width = 100
            ffrmStockTake.gridStockTakeReview.Columns("colQtyA1").HeaderText = tUser1
        Else
            ffrmStockTake.gridStockTakeReview.Columns("colQtyA1").Visible = False
        End If
        If tUser2 <> "" Then
            ffrmStockTake.gridStockTakeReview.Columns("colQtyA2").Visible = True
            ffrmStockTake.gridStockTakeReview.Columns("colQtyA2").Width = 100
            ffrmStockTake.gridStockTakeReview.Columns("colQtyA2").HeaderText = tUser2
        Else
            ffrmStockTake.gridStockTakeReview.Columns("colQtyA2").Visible = False
        End If
        If tUser3 <> "" Then
            ffrmStockTake.gridStockTakeReview.Columns("colQtyA3").Visible = True
            ffrmStockTake.gridStockTakeReview.Columns("colQtyA3").Width = 100
            ffrmStockTake.gridStockTakeReview.Columns("colQtyA3").HeaderText = tUser3
        Else
            ffrmStockTake.gridStockTakeReview.Columns("colQtyA3").Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Does the same as PopulateUserColumns for the locations grid, reading dtStockTakeLocations,
    ''' so it must run after that table is fetched and after ResetGridStockTakeReviewLocations has
    ''' created the columns.
    ''' </summary>
    Public Sub PopulateUserColumns_GridLocations()
        Dim tUser1 As String
        Dim tUser2 As String
        Dim tUser3 As String
        Try
            tUser1 = dtStockTakeLocations.Compute("max(UserID_1)", "")
        Catch ex As Exception
            tUser1 = ""
        End Try
        Try
            tUser2 = dtStockTakeLocations.Compute("max(UserID_2)", "")
        Catch ex As Exception
            tUser2 = ""
        End Try
        Try
            tUser3 = dtStockTakeLocations.Compute("max(UserID_3)", "")
        Catch ex As Exception
            tUser3 = ""
        End Try
        If tUser1 <> "" Then
            ffrmStockTake.gridStockTakeLocations.Columns("colQtyA1").Visible = True
            ffrmStockTake.gridStockTakeLocations.Columns("colQtyA1").Width = 100
            ffrmStockTake.gridStockTakeLocations.Columns("colQtyA1").HeaderText = tUser1
        Else
            ffrmStockTake.gridStockTakeLocations.Columns("colQtyA1").Visible = False
        End If
        If tUser2 <> "" Then
            ffrmStockTake.gridStockTakeLocations.Columns("colQtyA2").Visible = True
            ffrmStockTake.gridStockTakeLocations.Columns("colQtyA2").Width = 100
            ffrmStockTake.gridStockTakeLocations.Columns("colQtyA2").HeaderText = tUser2
        Else
            ffrmStockTake.gridStockTakeLocations.Columns("colQtyA2").Visible = False
        End If
        If tUser3 <> "" Then
            ffrmStockTake.gridStockTakeLocations.Columns("colQtyA3").Visible = True
            ffrmStockTake.gridStockTakeLocations.Columns("colQtyA3").Width = 100
            ffrmStockTake.gridStockTakeLocations.Columns("colQtyA3").HeaderText = tUser3
        Else
            ffrmStockTake.gridStockTakeLocations.Columns("colQtyA3").Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Deletes the whole take through ClassSQL and refreshes the header list; the confirmation is
    ''' asked only when the take's ReviewStatus holds a value.
    ''' </summary>
    Public Sub DeleteStockTakeResults(ByVal inStockTakeID As Integer, ByVal inReviewStatus As Object)
        Dim toption As Boolean
        ' A null ReviewStatus means the review never started, and such a take is deleted without
        ' any prompt.
        If Not IsDBNull(inReviewStatus) Then
            If MessageBox.Show("Delete selected stock-take results ?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then toption = True
        Else
            toption = True
        End If
        If toption = True Then
            Dim tSQL As New ClassSQL
            tSQL.WriteStockTake(SQLAction.Delete, , inStockTakeID)
            tSQL = Nothing
            ' The refresh replaces dtStockTakeHeaders, so the deleted take disappears from the
            ' grid and StockListHeaders_Delete then fixes the selection.
            PopulateStockTakeHeaders()
        End If
    End Sub

    ''' <summary>
    ''' Runs the perpetual report for one take, either to the preview window or to the printer the
    ''' user picks; a cancelled print dialog prints nothing.
    ''' </summary>
    Public Sub PrintPerpetualStockTake(ByVal inStockTakeID As Integer, ByVal inPrintPreview As Boolean)
        Dim tReport As New ClassReports
        Dim tPrintDialog As New PrintDialog
        Dim tSQLParameterArray(0) As SqlClient.SqlParameter
        Dim tResult As DialogResult
        ' The report is filtered by the single @StockTakeID parameter; the array's length must
        ' match what the report expects, which is why PrintStockTakeReview sizes its array for
        ' two.
        tSQLParameterArray(0) = New SqlClient.SqlParameter("@StockTakeID", inStockTakeID)
        If inPrintPreview = True Then
            tReport.PrintReport("Report Perpetual Stock Take.rpt", "Results from Perpetual Stock Take", "PREVIEW", tSQLParameterArray)
        Else
            ' The printer name chosen in the dialog is passed to ClassReports, while "PREVIEW" in
            ' the other branch selects on-screen output.
            tResult = tPrintDialog.ShowDialog()
            If Not tResult = DialogResult.Cancel Then
                tReport.PrintReport("Report Perpetual Stock Take.rpt", "Results from Perpetual Stock Take", tPrintDialog.PrinterSettings.PrinterName, tSQLParameterArray)
            End If
        End If
        tReport = Nothing
        tSQLParameterArray = Nothing
    End Sub

    ''' <summary>
    ''' Runs the review report for one take and its stock list, to preview or to a chosen printer.
    ''' </summary>
    Public Sub PrintStockTakeReview(ByVal inStockTakeID As Integer, ByVal inListID As Integer, ByVal inPrintPreview As Boolean)
        Dim tReport As New ClassReports
        Dim tPrintDialog As New PrintDialog
        Dim tSQLParameterArray(1) As SqlClient.SqlParameter
        Dim tResult As DialogResult
        tSQLParameterArray(0) = New SqlClient.SqlParameter("@StockTakeID", inStockTakeID)
        tSQLParameterArray(1) = New SqlClient.SqlParameter("@ListID", inListID)
        If inPrintPreview = True Then
            tReport.PrintReport("Report Stock Take Review.rpt", "Stock Take Review", "PREVIEW", tSQLParameterArray)
        Else
            tResult = tPrintDialog.ShowDialog()
            If Not tResult = DialogResult.Cancel Then
                tReport.PrintReport("Report Stock Take Review.rpt", "Stock Take Review", tPrintDialog.PrinterSettings.PrinterName, tSQLParameterArray)
            End If
        End If
        tReport = Nothing
        tSQLParameterArray = Nothing
        tPrintDialog = Nothing
    End Sub

    ''' <summary>
    ''' Runs the batches report, which takes only the take ID; StockListHeaders_PrintPreview sends
    ''' SN takes here.
    ''' </summary>
    Public Sub PrintStockTakeBatchesReview(ByVal inStockTakeID As Integer, ByVal inPrintPreview As Boolean)
        Dim tReport As New ClassReports
        Dim tPrintDialog As New PrintDialog
        Dim tSQLParameterArray(0) As SqlClient.SqlParameter
        Dim tResult As DialogResult
        tSQLParameterArray(0) = New SqlClient.SqlParameter("@StockTakeID", inStockTakeID)
        If inPrintPreview = True Then
            tReport.PrintReport("Report Stock Take Batches Review.rpt", "Results from 'Batches' Stock Take", "PREVIEW", tSQLParameterArray)
        Else
            tResult = tPrintDialog.ShowDialog()
            If Not tResult = DialogResult.Cancel Then
                tReport.PrintReport("Report Stock Take Batches Review.rpt", "Results from 'Batches' Stock Take", tPrintDialog.PrinterSettings.PrinterName, tSQLParameterArray)
            End If
        End If
        tReport = Nothing
        tSQLParameterArray = Nothing
    End Sub

    ''' <summary>
    ''' Puts the stored widths of the review grid's menu columns back to their defaults and rebuilds
    ''' the menu so the grid picks them up at once.
    ''' </summary>
    Public Sub Restore_GridStockTakeReview_ColumnDefaults()
        ' The keys use the column's DataPropertyName (Stock_Code, Description and so on), matching
        ' how PopulateColumnsContextMenu builds review-grid keys.
        Settings.SetValue("GridStockTakeReview_Stock_Code", Settings.GetDefaultValue("GridStockTakeReview_Stock_Code"))
        Settings.SetValue("GridStockTakeReview_Description", Settings.GetDefaultValue("GridStockTakeReview_Description"))
        Settings.SetValue("GridStockTakeReview_StatusDescription", Settings.GetDefaultValue("GridStockTakeReview_StatusDescription"))
        Settings.SetValue("GridStockTakeReview_Notes", Settings.GetDefaultValue("GridStockTakeReview_Notes"))
        Settings.SetValue("GridStockTakeReview_Qty_Reorder_Level", Settings.GetDefaultValue("GridStockTakeReview_Qty_Reorder_Level"))
        Settings.SetValue("GridStockTakeReview_Qty_Reorder", Settings.GetDefaultValue("GridStockTakeReview_Qty_Reorder"))
        ' Rebuilding the menu is what applies the restored widths: PopulateColumnsContextMenu
        ' reads each key again and shows or hides the column from it.
        PopulateColumnsContextMenu(ffrmStockTake.gridStockTakeReview, _
                                  dtStockTakeItems, _
                                  ffrmStockTake.ContextMenu_StockTakeReview_Columns, _
                                  "GridStockTakeReview_")
    End Sub

    ''' <summary>
    ''' Resets every headers-grid width setting to its default, then rebuilds the headers column
    ''' menu to apply them.
    ''' </summary>
    Public Sub Restore_GridStockTakeHeaders_ColumnDefaults()
        Settings.SetValue(UserPreferences.GridStockTakeHeaders_ID, Settings.GetDefaultValue(UserPreferences.GridStockTakeHeaders_ID))
        Settings.SetValue(UserPreferences.GridStockTakeHeaders_Description, Settings.GetDefaultValue(UserPreferences.GridStockTakeHeaders_Description))
        Settings.SetValue(UserPreferences.GridStockTakeHeaders_User_1, Settings.GetDefaultValue(UserPreferences.GridStockTakeHeaders_User_1))
        Settings.SetValue(UserPreferences.GridStockTakeHeaders_User_2, Settings.GetDefaultValue(UserPreferences.GridStockTakeHeaders_User_2))
        Settings.SetValue(UserPreferences.GridStockTakeHeaders_User_3, Settings.GetDefaultValue(UserPreferences.GridStockTakeHeaders_User_3))
        Settings.SetValue(UserPreferences.GridStockTakeHeaders_Sum, Settings.GetDefaultValue(UserPreferences.GridStockTakeHeaders_Sum))
        Settings.SetValue(UserPreferences.GridStockTakeHeaders_CountMultipleLocations, Settings.GetDefaultValue(UserPreferences.GridStockTakeHeaders_CountMultipleLocations))
        Settings.SetValue(UserPreferences.GridStockTakeHeaders_Stock_List, Settings.GetDefaultValue(UserPreferences.GridStockTakeHeaders_Stock_List))
        Settings.SetValue(UserPreferences.GridStockTakeHeaders_Scanned_Date, Settings.GetDefaultValue(UserPreferences.GridStockTakeHeaders_Scanned_Date))
        Settings.SetValue(UserPreferences.GridStockTakeHeaders_Progress, Settings.GetDefaultValue(UserPreferences.GridStockTakeHeaders_Progress))
        Settings.SetValue(UserPreferences.GridStockTakeHeaders_Reviewed, Settings.GetDefaultValue(UserPreferences.GridStockTakeHeaders_Reviewed))
        PopulateColumnsContextMenu(ffrmStockTake.gridStockTakeHeaders, _
                                  dtStockTakeHeaders, _
                                  ffrmStockTake.ContextMenu_StockTakeHeaders_Columns, _
                                  "GridStockTakeHeaders_")
    End Sub

    ''' <summary>
    ''' Rebuilds a grid's column show/hide menu from its current columns, applies each column's
    ''' stored width or hides it, and adds a "Use Defaults" item; the items are created anew on each
    ''' call, so their handlers go with the old items that Clear removes.
    ''' </summary>
    Public Sub PopulateColumnsContextMenu(ByVal inGrid As DataGridView, ByVal inDataTable As DataTable, ByVal inContextMenu As ContextMenuStrip, ByVal inSettingsPrefix As String)
        inContextMenu.Items.Clear()
        For Each tColumn As DataGridViewColumn In inGrid.Columns
            Dim tTitle As String = tColumn.HeaderText
            Select Case tTitle
                ' These header texts are never listed, so those columns cannot be hidden from the
                ' menu; blank headers include the filler column and any count column still unnamed
                ' when the menu is built.
                Case "Product Code", "In Sage", "New Total", "Adjustment", "Status", "PO", ""
                Case Else
                    Dim tMenuItem As New ToolStripMenuItem
                    tMenuItem.Text = tColumn.HeaderText
                    ' The item's Name is the column's Name, which is how Column_AddOrRemove finds
                    ' the column to show or hide.
                    tMenuItem.Name = tColumn.Name
                    tMenuItem.Checked = True
                    tMenuItem.CheckOnClick = True
                    ' The settings key is the prefix plus, on the headers grid, the header text
                    ' with spaces turned into underscores ("Scanned Date" gives
                    ' "GridStockTakeHeaders_Scanned_Date") and, on the review grid, the data
                    ' property ("Status Description" gives "GridStockTakeReview_StatusDescription"),
                    ' as each grid's ColumnWidthChanged and SettingDefaults name them.
                    If inSettingsPrefix = "GridStockTakeReview_" Then
                        tMenuItem.Tag = inSettingsPrefix & tColumn.DataPropertyName.Replace(" ", "_")
                    Else
                        tMenuItem.Tag = inSettingsPrefix & tColumn.HeaderText.Replace(" ", "_")
                    End If
                    ' The stored width overrides the width set when the grid was reset.
                    ' A stored width of 5 or less, including the 0 written when a column is
                    ' unticked, means hidden (a column cannot be narrower than its MinimumWidth).
                    ' Any larger width shows the column at that width.
                    If Settings.GetInt(tMenuItem.Tag) > 5 Then
                        tColumn.Width = Settings.GetInt(tMenuItem.Tag)
                        tMenuItem.Checked = True
                        tColumn.Visible = True
                    Else
                        tMenuItem.Checked = False
                        tColumn.Visible = False
                    End If
                    inContextMenu.Items.Add(tMenuItem)
                    AddHandler tMenuItem.Click, AddressOf Column_AddOrRemove
            End Select
        Next
        Dim tMenuItem1 As New ToolStripMenuItem("-")
        inContextMenu.Items.Add(tMenuItem1)
        ' The "Use Defaults" item carries only the prefix as its Tag; Column_AddOrRemove
        ' recognises it by its text and picks the grid to restore from that prefix.
        Dim tMenuItem2 As New ToolStripMenuItem("Use Defaults", Nothing, AddressOf Column_AddOrRemove)
        tMenuItem2.Tag = inSettingsPrefix
        inContextMenu.Items.Add(tMenuItem2)
    End Sub

    ''' <summary>
    ''' Handles every column-menu click: "Use Defaults" restores the grid named by the item's Tag,
    ''' and any other item shows or hides its column and stores the new width under the item's Tag.
    ''' </summary>
    Public Sub Column_AddOrRemove(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tMenuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' The check is on the exact text "Use Defaults", so a column whose header read the same
        ' would be taken for the restore item.
        If tMenuItem.Text = "Use Defaults" Then
            Select Case tMenuItem.Tag
                Case "GridStockTakeHeaders_"
                    Restore_GridStockTakeHeaders_ColumnDefaults()
                Case "GridStockTakeReview_"
                    Restore_GridStockTakeReview_ColumnDefaults()
            End Select
        ElseIf Not tMenuItem.Text = "Product Code" Then
            ' Items whose Tag carries the headers prefix act on the headers grid, and every other
            ' item is taken to belong to the review grid.
            If tMenuItem.Tag.ToString.IndexOf("GridStockTakeHeaders_") > -1 Then
                If tMenuItem.Checked Then
                    ' With CheckOnClick set, Checked already holds the state the click just
                    ' produced, so True means the user re-ticked the column. It comes back at its
                    ' default width when that default is above 5, otherwise at 120; for example a
                    ' default of 0 gives 120, which is then stored.
                    If CInt(Settings.GetDefaultValue(tMenuItem.Tag)) > 5 Then ffrmStockTake.gridStockTakeHeaders.Columns.Item(tMenuItem.Name).Width = Settings.GetDefaultValue(tMenuItem.Tag) Else ffrmStockTake.gridStockTakeHeaders.Columns.Item(tMenuItem.Name).Width = 120
                    ffrmStockTake.gridStockTakeHeaders.Columns.Item(tMenuItem.Name).Visible = True
                    Settings.SetValue(tMenuItem.Tag, ffrmStockTake.gridStockTakeHeaders.Columns.Item(tMenuItem.Name).Width)
                Else
                    ' Unticking hides the column and stores 0, which PopulateColumnsContextMenu
                    ' later reads as hidden.
                    ffrmStockTake.gridStockTakeHeaders.Columns.Item(tMenuItem.Name).Visible = False
                    Settings.SetValue(tMenuItem.Tag, 0)
                End If
            Else
                If tMenuItem.Checked Then
                    If CInt(Settings.GetDefaultValue(tMenuItem.Tag)) > 5 Then ffrmStockTake.gridStockTakeReview.Columns.Item(tMenuItem.Name).Width = Settings.GetDefaultValue(tMenuItem.Tag) Else ffrmStockTake.gridStockTakeReview.Columns.Item(tMenuItem.Name).Width = 120
                    ffrmStockTake.gridStockTakeReview.Columns.Item(tMenuItem.Name).Visible = True
                    Settings.SetValue(tMenuItem.Tag, ffrmStockTake.gridStockTakeReview.Columns.Item(tMenuItem.Name).Width)
                Else
                    ffrmStockTake.gridStockTakeReview.Columns.Item(tMenuItem.Name).Visible = False
                    Settings.SetValue(tMenuItem.Tag, 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills SageAdjustment, the grid's Adjustment column, for rows whose review has not started or
    ''' has reached BinsReviewed, as the counted quantity minus Qty_In_Stock_Sage; rows in other
    ''' review states keep the value they were fetched with.
    ''' </summary>
    Private Sub CalculateAdjustments(ByVal inCreateTotal As Boolean)
        ' The loop writes into dtStockTakeItems directly, so the grid shows the new values through
        ' dvStockTake without a rebind.
        For Each SRow As DataRow In dtStockTakeItems.Rows
            Select Case DecodeStockTakeReviewStatus(SRow.Item("ReviewStatus"))
                Case StockTakeReviewStatus.NotStarted
                    ' With subtotals on, the count is SubTotal; for example a SubTotal of 12
                    ' against Qty_In_Stock_Sage of 15 gives -3. Either value null leaves the
                    ' adjustment as fetched.
                    If inCreateTotal Then
                        If Not IsDBNull(SRow.Item("SubTotal")) And Not IsDBNull(SRow.Item("Qty_In_Stock_Sage")) Then SRow.Item("SageAdjustment") = SRow.Item("SubTotal") - SRow.Item("Qty_In_Stock_Sage")
                    Else
                        ' Without subtotals, the first non-null count wins in the order user 1, 2,
                        ' 3, so a row counted by users 2 and 3 uses user 2's figure; a row nobody
                        ' counted keeps its fetched adjustment.
                        If Not IsDBNull(SRow.Item("Qty_Actual_1")) Then
                            SRow.Item("SageAdjustment") = SRow.Item("Qty_Actual_1") - SRow.Item("Qty_In_Stock_Sage")
                        ElseIf Not IsDBNull(SRow.Item("Qty_Actual_2")) Then
                            SRow.Item("SageAdjustment") = SRow.Item("Qty_Actual_2") - SRow.Item("Qty_In_Stock_Sage")
                        ElseIf Not IsDBNull(SRow.Item("Qty_Actual_3")) Then
                            SRow.Item("SageAdjustment") = SRow.Item("Qty_Actual_3") - SRow.Item("Qty_In_Stock_Sage")
                        End If
                    End If
                ' For a BinsReviewed take the adjustment comes from the reviewed New Total, so a
                ' row with no New Total keeps its fetched adjustment.
                Case StockTakeReviewStatus.BinsReviewed
                    If Not IsDBNull(SRow.Item("Qty_Actual_Reviewed")) Then
                        SRow.Item("SageAdjustment") = SRow.Item("Qty_Actual_Reviewed") - SRow.Item("Qty_In_Stock_Sage")
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Fills BinAdjustment on the locations table for rows whose review has not started, as the
    ''' counted quantity minus Qty_In_Stock_Bin; other review states are left as fetched.
    ''' </summary>
    Private Sub CalculateAdjustments_Locations(ByVal inCreateTotal As Boolean)
        Dim tReviewStatus As StockTakeReviewStatus
        For Each SRow As DataRow In dtStockTakeLocations.Rows
            tReviewStatus = DecodeStockTakeReviewStatus(SRow.Item("ReviewStatus"))
            ' With subtotals on, SubTotal is the count; otherwise Qty_Actual_Reviewed is, and
            ' either null leaves BinAdjustment as fetched. Example: a reviewed 7 against 10 in the
            ' bin gives -3.
            If tReviewStatus = StockTakeReviewStatus.NotStarted Then
                If inCreateTotal Then
                    If Not IsDBNull(SRow.Item("SubTotal")) And Not IsDBNull(SRow.Item("Qty_In_Stock_Bin")) Then SRow.Item("BinAdjustment") = SRow.Item("SubTotal") - SRow.Item("Qty_In_Stock_Bin")
                Else
                    If Not IsDBNull(SRow.Item("Qty_Actual_Reviewed")) Then SRow.Item("BinAdjustment") = SRow.Item("Qty_Actual_Reviewed") - SRow.Item("Qty_In_Stock_Bin")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Turns the review combo's selected index into a RowFilter on dvStockTake, refreshes the "x of
    ''' y" count and binds the view to the review grid; it does nothing until a review has created
    ''' dvStockTake.
    ''' </summary>
    Public Sub FilterStockTakeGrid()
        Dim tFilter As String = ""
        If Not IsNothing(dvStockTake) Then
            ' The case numbers follow the order of the items Initialise adds to
            ' comboStockTakeFilter.
            Select Case ffrmStockTake.comboStockTakeFilter.SelectedIndex
                Case 0
                    tFilter = ""
                Case 1
                    ' A row counts as scanned when any of the three user counts holds a value, and
                    ' as unscanned only when all three are null.
                    tFilter = "Qty_Actual_1 IS NOT NULL OR Qty_Actual_2 IS NOT NULL OR Qty_Actual_3 IS NOT NULL"
                Case 2
                    tFilter = "Qty_Actual_1 IS NULL AND Qty_Actual_2 IS NULL AND Qty_Actual_3 IS NULL"
                Case 3
                    ' An exception is any user count that differs from the stock quantity; a count
                    ' that is null does not make a row match.
                    tFilter = "((Qty_Actual_1 <> Qty_In_Stock_Sage)) OR ( (Qty_Actual_2 <> Qty_In_Stock_Sage)) OR ( (Qty_Actual_3 <> Qty_In_Stock_Sage))"
                Case 4
                    ' A row matches when any user's count is off by more than the percentage of
                    ' the stock quantity, in either direction. For example, with a percentage of
                    ' 10 and a stock of 50, a count of 44 differs by 6, which is above 5, so the
                    ' row is shown; a count of 46 is not.
                    tFilter = "((Qty_In_Stock_Sage - Qty_Actual_1) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent1.ToString & " / 100)) OR " & _
                              "((Qty_Actual_1 - Qty_In_Stock_Sage) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent1.ToString & " / 100)) OR " & _
                              "((Qty_In_Stock_Sage - Qty_Actual_2) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent1.ToString & " / 100)) OR " & _
                              "((Qty_Actual_2 - Qty_In_Stock_Sage) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent1.ToString & " / 100)) OR " & _
                              "((Qty_In_Stock_Sage - Qty_Actual_3) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent1.ToString & " / 100)) OR " & _
                              "((Qty_Actual_3 - Qty_In_Stock_Sage) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent1.ToString & " / 100))"
                Case 5
                    tFilter = "((Qty_In_Stock_Sage - Qty_Actual_1) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent2.ToString & " / 100)) OR " & _
                              "((Qty_Actual_1 - Qty_In_Stock_Sage) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent2.ToString & " / 100)) OR " & _
                              "((Qty_In_Stock_Sage - Qty_Actual_2) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent2.ToString & " / 100)) OR " & _
                              "((Qty_Actual_2 - Qty_In_Stock_Sage) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent2.ToString & " / 100)) OR " & _
                              "((Qty_In_Stock_Sage - Qty_Actual_3) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent2.ToString & "/ 100)) OR " & _
                              "((Qty_Actual_3 - Qty_In_Stock_Sage) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent2.ToString & " / 100))"
                Case 6
                    tFilter = "((Qty_In_Stock_Sage - Qty_Actual_1) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent3.ToString & " / 100)) OR " & _
                              "((Qty_Actual_1 - Qty_In_Stock_Sage) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent3.ToString & " / 100)) OR " & _
                              "((Qty_In_Stock_Sage - Qty_Actual_2) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent3.ToString & " / 100)) OR " & _
                              "((Qty_Actual_2 - Qty_In_Stock_Sage) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent3.ToString & " / 100)) OR " & _
                              "((Qty_In_Stock_Sage - Qty_Actual_3) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent3.ToString & " / 100)) OR " & _
                              "((Qty_Actual_3 - Qty_In_Stock_Sage) > (Qty_In_Stock_Sage * " & StockTakeReview_FilterPercent3.ToString & " / 100))"
                Case 7
                    ' Out of stock is any user count of exactly zero.
                    tFilter = "Qty_Actual_1 = 0 OR Qty_Actual_2 = 0 OR Qty_Actual_3 = 0"
                Case 8
                    ' A row is at or below re-order level when any user's count plus Qty_On_Order
                    ' is not above Qty_Reorder_Level; for example a count of 3 with 2 on order
                    ' against a level of 6 gives 5, which matches.
                    tFilter = "(Qty_Actual_1 + Qty_On_Order) <= Qty_Reorder_Level OR (Qty_Actual_2 + Qty_On_Order) <= Qty_Reorder_Level OR (Qty_Actual_3 + Qty_On_Order) <= Qty_Reorder_Level"
            End Select
            ' The denominator of the count label is dtStockTakeItems.Rows.Count, so it stays the
            ' full number of rows whatever the filter.
            dvStockTake.RowFilter = tFilter
            ffrmStockTake.labStockTakeReviewCount.Text = dvStockTake.Count & " of " & dtStockTakeItems.Rows.Count
            ' When the filter leaves no rows the grid is not rebound; it is already bound to
            ' dvStockTake and so still shows the empty view.
            If dvStockTake.Count > 0 Then
                ffrmStockTake.gridStockTakeReview.DataSource = dvStockTake
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the locations combo's choice to dvStockTakeLocations in the same way
    ''' FilterStockTakeGrid does, comparing counts with the bin quantity instead, and locks the
    ''' search box while a filter is active.
    ''' </summary>
    Public Sub FilterStockTakeLocationsGrid()
        Dim tFilter As String = ""
        If Not IsNothing(dvStockTakeLocations) Then
            Select Case ffrmStockTake.comboStockTakeLocationsFilter.SelectedIndex
                Case 0
                    tFilter = ""
                Case 1
                    tFilter = "Qty_Actual_1 IS NOT NULL OR Qty_Actual_2 IS NOT NULL OR Qty_Actual_3 IS NOT NULL"
                Case 2
                    tFilter = "Qty_Actual_1 IS NULL AND Qty_Actual_2 IS NULL AND Qty_Actual_3 IS NULL"
                Case 3
                    tFilter = "((Qty_Actual_1 <> Qty_In_Stock_Bin)) OR ( (Qty_Actual_2 <> Qty_In_Stock_Bin)) OR ( (Qty_Actual_3 <> Qty_In_Stock_Bin))"
                Case 4
                    tFilter = "((Qty_In_Stock_Bin - Qty_Actual_1) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent1.ToString & " / 100)) OR " & _
                              "((Qty_Actual_1 - Qty_In_Stock_Bin) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent1.ToString & " / 100)) OR " & _
                              "((Qty_In_Stock_Bin - Qty_Actual_2) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent1.ToString & " / 100)) OR " & _
                              "((Qty_Actual_2 - Qty_In_Stock_Bin) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent1.ToString & " / 100)) OR " & _
                              "((Qty_In_Stock_Bin - Qty_Actual_3) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent1.ToString & " / 100)) OR " & _
                              "((Qty_Actual_3 - Qty_In_Stock_Bin) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent1.ToString & " / 100))"
                Case 5
                    tFilter = "((Qty_In_Stock_Bin - Qty_Actual_1) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent2.ToString & " / 100)) OR " & _
                              "((Qty_Actual_1 - Qty_In_Stock_Bin) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent2.ToString & " / 100)) OR " & _
                              "((Qty_In_Stock_Bin - Qty_Actual_2) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent2.ToString & " / 100)) OR " & _
                              "((Qty_Actual_2 - Qty_In_Stock_Bin) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent2.ToString & " / 100)) OR " & _
                              "((Qty_In_Stock_Bin - Qty_Actual_3) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent2.ToString & "/ 100)) OR " & _
                              "((Qty_Actual_3 - Qty_In_Stock_Bin) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent2.ToString & " / 100))"
                Case 6
                    tFilter = "((Qty_In_Stock_Bin - Qty_Actual_1) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent3.ToString & " / 100)) OR " & _
                              "((Qty_Actual_1 - Qty_In_Stock_Bin) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent3.ToString & " / 100)) OR " & _
                              "((Qty_In_Stock_Bin - Qty_Actual_2) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent3.ToString & " / 100)) OR " & _
                              "((Qty_Actual_2 - Qty_In_Stock_Bin) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent3.ToString & " / 100)) OR " & _
                              "((Qty_In_Stock_Bin - Qty_Actual_3) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent3.ToString & " / 100)) OR " & _
                              "((Qty_Actual_3 - Qty_In_Stock_Bin) > (Qty_In_Stock_Bin * " & StockTakeReview_FilterPercent3.ToString & " / 100))"
                Case 7
                    tFilter = "Qty_Actual_1 = 0 OR Qty_Actual_2 = 0 OR Qty_Actual_3 = 0"
                Case 8
                    ' Index 8 is the "New Locations" entry that OpenStockTakeReviewLocations adds,
                    ' and it matches rows whose Status is 8.
                    tFilter = "Status = 8"
            End Select
            dvStockTakeLocations.RowFilter = tFilter
            ffrmStockTake.labStockTakeLocationsCount.Text = dvStockTakeLocations.Count & " of " & dtStockTakeLocations.Rows.Count
            If dvStockTakeLocations.Count > 0 Then
                ffrmStockTake.gridStockTakeLocations.DataSource = dvStockTakeLocations
            End If
            'IF filter is applied then clear SearchBox
            If Not tFilter = "" Then
                ' A non-empty filter clears and disables the search box, because
                ' SearchStockTakeLocationsSearch replaces RowFilter wholesale and would otherwise
                ' discard the combo's filter.
                ffrmStockTake.txtStockTakeLocationSearch.Text = ""
                ffrmStockTake.txtStockTakeLocationSearch.Enabled = False
                ffrmStockTake.btnStockTakeLocationSearch.Enabled = False
            Else
                ffrmStockTake.txtStockTakeLocationSearch.Enabled = True
                ffrmStockTake.btnStockTakeLocationSearch.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Filters the serial-number view by Status: above 0 for scanned serials, exactly 0 for
    ''' unscanned, or nothing for index 0.
    ''' </summary>
    Public Sub FilterSNGrid()
        Dim tFilter As String = ""
        If Not IsNothing(dvStockTake) Then
            Select Case ffrmStockTake.comboSNFilter.SelectedIndex
                Case 0
                    tFilter = ""
                Case 1
                    tFilter = "Status > 0"
                Case 2
                    tFilter = "Status = 0"
            End Select
            dvStockTake.RowFilter = tFilter
            ffrmStockTake.labStockTakeSNCount.Text = dvStockTake.Count & " of " & dtStockTakeItems.Rows.Count
            If dvStockTake.Count > 0 Then
                ffrmStockTake.gridStockTakeSN.DataSource = dvStockTake
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps the progress text in StatusCol1 to StockTakeStatus; a null or empty value means
    ''' NotStarted.
    ''' </summary>
    Public Function DecodeStockTakeStatus(ByVal inDBValue As Object) As StockTakeStatus
        If Not IsDBNull(inDBValue) Then
            Dim tStockTakeStatus As String = inDBValue.ToString
            ' Text other than the four listed strings, including different letter case, matches no
            ' case and the function returns the enum's zero value.
            Select Case tStockTakeStatus
                Case "FINISHED"
                    DecodeStockTakeStatus = StockTakeStatus.Finished
                Case "USER ABANDON"
                    DecodeStockTakeStatus = StockTakeStatus.UserAbandon
                Case "IN PROGRESS"
                    DecodeStockTakeStatus = StockTakeStatus.InProgress
                Case ""
                    DecodeStockTakeStatus = StockTakeStatus.NotStarted
            End Select
        Else
            DecodeStockTakeStatus = StockTakeStatus.NotStarted
        End If
    End Function

    ''' <summary>
    ''' Maps the ReviewStatus text to StockTakeReviewStatus; null and empty both mean NotStarted,
    ''' and other text, including different letter case, returns the enum's zero value.
    ''' </summary>
    Public Function DecodeStockTakeReviewStatus(ByVal inDBValue As Object) As StockTakeReviewStatus
        If Not IsDBNull(inDBValue) Then
            Dim tStockTakeReviewStatus As String = inDBValue.ToString
            Select Case tStockTakeReviewStatus
                Case "COMPLETE"
                    DecodeStockTakeReviewStatus = StockTakeReviewStatus.Complete
                Case "PART REVIEWED"
                    DecodeStockTakeReviewStatus = StockTakeReviewStatus.PartReviewed
                Case "BINS REVIEWED"
                    DecodeStockTakeReviewStatus = StockTakeReviewStatus.BinsReviewed
                Case ""
                    DecodeStockTakeReviewStatus = StockTakeReviewStatus.NotStarted
            End Select
        Else
            DecodeStockTakeReviewStatus = StockTakeReviewStatus.NotStarted
        End If
    End Function

    ''' <summary>
    ''' Maps the stored PO status to StockTakeStatusPO; null gives None, and a value matching
    ''' neither member below returns the enum's zero value.
    ''' </summary>
    Public Function DecodeStockTakeStatusPO(ByVal inDBValue As Object) As StockTakeStatusPO
        If Not IsDBNull(inDBValue) Then
            ' With late binding the text is compared against the numeric values of RaisingPO and
            ' Complete.
            Select Case inDBValue.ToString
                Case StockTakeStatusPO.RaisingPO
                    DecodeStockTakeStatusPO = StockTakeStatusPO.RaisingPO
                Case StockTakeStatusPO.Complete
                    DecodeStockTakeStatusPO = StockTakeStatusPO.Complete
            End Select
        Else
            DecodeStockTakeStatusPO = StockTakeStatusPO.None
        End If
    End Function

#Region "Review Locations"

    ''' <summary>
    ''' Shows the new stock-take dialog set up for a normal take rather than a recounts list, and
    ''' refreshes the header list only when the dialog ends with OK.
    ''' </summary>
    Public Sub StockTakeNew()
        Dim tForm As New frmStockTakeNew
        tForm.PopulateTreeview()
        tForm.GroupBoxType.Visible = False
        tForm.ThisIsRecountsList = False
        tForm.txtStockTakeName.Text = "<New Stock Take>"
        ' The name box starts with a grey italic placeholder.
        tForm.txtStockTakeName.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Italic)
        tForm.txtStockTakeName.ForeColor = SystemColors.GrayText
        tForm.GroupBoxMultipleLocations.Visible = True
        tForm.GroupBoxSubTotal.Visible = False
        tForm.ShowDialog()
        If tForm.DialogResult = DialogResult.OK Then
            PopulateStockTakeHeaders()
        End If
        tForm = Nothing
    End Sub

    ''' <summary>
    ''' Saves every reviewed line of the take, then marks it Complete when every line was set to
    ''' pending update, matched or was updated before, or PartReviewed otherwise. A recounts name
    ''' turns recount lines into a re-count.
    ''' </summary>
    Public Sub SaveStockTakeResults(ByVal inStockTakeID As Integer, ByVal inStockTakeDate As Date, ByVal inRecountsStockTakeName As String)
        Dim tQtyReviewed As Double
        Dim tNotes As String
        Dim tReviewStatus As StockTakeReviewStatus = StockTakeReviewStatus.Complete
        Dim tSQL As New ClassSQL
        Cursor.Current = Cursors.WaitCursor
        For Each SRow As DataRow In dtStockTakeItems.Rows
            ' A null New Total is sent as -1.
            If Not IsDBNull(SRow.Item("Qty_Actual_Reviewed")) Then tQtyReviewed = SRow.Item("Qty_Actual_Reviewed") Else tQtyReviewed = -1
            If Not IsDBNull(SRow.Item("Notes")) Then tNotes = SRow.Item("Notes") Else tNotes = ""
            ' Any row whose status is none of the three listed values downgrades the whole take to
            ' PartReviewed; once set, it stays PartReviewed for the rest of the loop.
            If SRow.Item("Status") <> StockTakeStatus.Adjusted And SRow.Item("Status") <> StockTakeStatus.Matched And SRow.Item("Status") <> StockTakeItemStatus.SageUpdated Then tReviewStatus = StockTakeReviewStatus.PartReviewed
            ' Every row is written whatever its status, with a null adjustment sent as 0 and the
            ' PO status decoded from Status_PO; the recounts name and take date are passed
            ' unchanged with each row.
            tSQL.WriteStockTake(SQLAction.StockTake, , inStockTakeID, , SRow.Item("Stock_Code"), tQtyReviewed, If(IsDBNull(SRow.Item("SageAdjustment")), 0, SRow.Item("SageAdjustment")), SRow.Item("Status"), inRecountsStockTakeName, DecodeStockTakeStatusPO(SRow.Item("Status_PO")), inStockTakeDate, tNotes)
        Next
        ' The take's review status is written once, after all rows, so the header list reflects
        ' the outcome over every row.
        tSQL.WriteStockTake(SQLAction.UpdateReviewStatus, , inStockTakeID, tReviewStatus)
        PopulateStockTakeHeaders()
        Cursor.Current = Cursors.Default
        tSQL = Nothing
    End Sub

    ''' <summary>
    ''' Writes back each selected serial row whose Status is 1, 2 or 5 with a new status code, then
    ''' marks the whole take Complete regardless of which rows were written.
    ''' </summary>
    Public Function SaveStockTakeSN(ByVal inStockTakeID As Integer)
        Dim tSQL As New ClassSQL
        Dim tUserFilterID As Integer
        Cursor.Current = Cursors.WaitCursor
        For Each SRow As DataRow In dtStockTakeItems.Rows
            ' Only rows whose Selected field is 1 are considered; the rest are not written.
            If SRow.Item("Selected") = 1 Then
                Dim tNotes As String
                If Not IsDBNull(SRow.Item("Notes")) Then tNotes = SRow.Item("Notes") Else tNotes = ""
                ' Status 1 is written as 8 and status 2 as 9, each with today's date, the row's
                ' notes and its scanned location; statuses 0 and 3 and any others write nothing.
                Select Case SRow.Item("Status")
                    Case 0
                        'DO NUFFING
                    Case 1
                        'Not selected before for selected..
                        tSQL.WriteStockTakeSN(SQLAction.SerialNumberUpdate, inStockTakeID, SRow.Item("Stock_Code"), SRow.Item("Serial_ID"), SRow.Item("Serial_Number"), 8, Date.Now.Date, tNotes, SRow.Item("ScannedLocationID"))
                    Case 2
                        tSQL.WriteStockTakeSN(SQLAction.SerialNumberUpdate, inStockTakeID, SRow.Item("Stock_Code"), SRow.Item("Serial_ID"), SRow.Item("Serial_Number"), 9, Date.Now.Date, tNotes, SRow.Item("ScannedLocationID"))
                    Case 3

                    ' A status-5 row is written as 10 only when its Serial_ID is above 0.
                    Case 5
                        tUserFilterID = SRow.Item("Serial_ID")
                        If tUserFilterID > 0 Then
                            ' A null scanned location is set to "ROOT" in the row itself before
                            ' the write, so the grid also shows ROOT afterwards.
                            If IsDBNull(SRow.Item("ScannedLocationID")) Then SRow.Item("ScannedLocationID") = "ROOT"
                            tSQL.WriteStockTakeSN(SQLAction.SerialNumberUpdate, inStockTakeID, SRow.Item("Stock_Code"), tUserFilterID, SRow.Item("Serial_Number"), 10, Date.Now.Date, tNotes, SRow.Item("ScannedLocationID"))
                        End If
                End Select
            End If
        Next
        ' The take is marked Complete even if no row was written.
        tSQL.WriteStockTake(SQLAction.UpdateReviewStatus, , inStockTakeID, StockTakeReviewStatus.Complete)
        PopulateStockTakeHeaders()
        Cursor.Current = Cursors.Default
        tSQL = Nothing
    End Function

    ''' <summary>
    ''' Applies the same review-status checks as OpenStockTakeReview, then shows the locations tab,
    ''' fetches the take's rows by location, sorts them by product and location, rebuilds the grid
    ''' and its filter combo and computes the bin adjustments.
    ''' </summary>
    Public Sub OpenStockTakeReviewLocations(ByVal inDR As DataRow)
        Dim tSQL As New ClassSQL
        Dim tFormResult As Boolean
        Select Case DecodeStockTakeReviewStatus(inDR.Item("ReviewStatus"))
            Case StockTakeReviewStatus.NotStarted
                Select Case DecodeStockTakeStatus(inDR.Item("StatusCol1"))
                    Case StockTakeStatus.Finished
                        tFormResult = True
                    Case StockTakeStatus.UserAbandon
                        MessageBox.Show("WARNING: 1 (or more) users have abandoned this Stock Take on their terminals.", "Stock-Take Review", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tFormResult = True
                    Case StockTakeStatus.InProgress
                        MessageBox.Show("This Stock Take is still in progress and cannot be reviewed until finished", "Stock-Take Review", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tFormResult = False
                    Case Else
                        MessageBox.Show("This Stock Take isn't started.", "Stock-Take Review", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tFormResult = False
                End Select
            Case StockTakeReviewStatus.PartReviewed
                tFormResult = True
            Case StockTakeReviewStatus.BinsReviewed
                tFormResult = True
            Case StockTakeReviewStatus.Complete
                If MessageBox.Show("This stock take is COMPLETE." & vbCrLf & vbCrLf & "Are you sure you want to re-open it ?", _
                   "Stock Take Review", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then tFormResult = True
        End Select
        ' As in OpenStockTakeReview, a refused review leaves the Current IDs unchanged.
        If tFormResult = True Then
            CurrentListID = inDR.Item("ListID")
            CurrentStockTakeID = inDR.Item("StockTakeID")
            CurrentStockTakeListType = CType([Enum].Parse(GetType(StockTakeListType), inDR.Item("ListType"), True), StockTakeListType)
            ' The tab is shown before the data is fetched, so a take with no location rows still
            ' switches to the tab and then shows the "No records found" message.
            If Not ffrmStockTake.TabControl1.Controls.Contains(ffrmStockTake.TabReviewLocations) Then
                ffrmStockTake.TabControl1.Controls.Add(ffrmStockTake.TabReviewLocations)
            End If
            ffrmStockTake.TabControl1.SelectedTab = ffrmStockTake.TabReviewLocations

            ffrmStockTake.labStockTakeLocationHeader.Text = inDR.Item("StockTakeID") & " " & inDR.Item("StockTakeName")
            ffrmStockTake.txtStockTakeLocationSearch.Text = ""
            'fetch data
            dtStockTakeLocations = tSQL.Fetch(SQLFetchTable.StockTakeReviewLocations, , , , inDR.Item("ListID"), inDR.Item("StockTakeID"))
            dvStockTakeLocations = New DataView
            dvStockTakeLocations.Table = dtStockTakeLocations
            ' Sorting by Stock_Code then LocationID groups each product's locations together.
            dvStockTakeLocations.Sort = "Stock_Code, LocationID"
            dvStockTakeLocations.RowFilter = ""
            ' With no rows, the grid, combo and count label keep whatever they showed for the
            ' previous take.
            If dvStockTakeLocations.Count > 0 Then
                ffrmStockTake.gridStockTakeLocations.DataSource = dvStockTakeLocations
                ffrmStockTake.labStockTakeLocationsCount.Text = dvStockTakeLocations.Count & " of " & dtStockTakeLocations.Rows.Count
                ' This sets the same shared StockTakeShowSubTotal that PopulateStockTakeGrid sets,
                ' taken from the first location row's CreateSubTotal.
                StockTakeShowSubTotal = False
                If Not IsDBNull(dvStockTakeLocations(0).Item("CreateSubTotal")) Then
                    If dvStockTakeLocations(0).Item("CreateSubTotal") = "Y" Then
                        StockTakeShowSubTotal = True
                    End If
                End If
                'STOCK TAKE FILTER
                ffrmStockTake.comboStockTakeLocationsFilter.DropDownHeight = 160
                ' The items follow the case order in FilterStockTakeLocationsGrid, whose index 8
                ' tests Status = 8 for the "New Locations" entry.
                With ffrmStockTake.comboStockTakeLocationsFilter.Items
                    .Clear()
                    .Add("All Locations")
                    .Add("Scanned Locations only")
                    .Add("UnScanned Locations only")
                    .Add("Scanned exceptions only")
                    .Add("Scanned exceptions of Greater Than " & StockTakeReview_FilterPercent1.ToString & "%")
                    .Add("Scanned exceptions of Greater Than " & StockTakeReview_FilterPercent2.ToString & "%")
                    .Add("Scanned exceptions of Greater Than " & StockTakeReview_FilterPercent3.ToString & "%")
                    .Add("Out Of Stock")
                    .Add("New Locations")
                End With
                ffrmStockTake.comboStockTakeLocationsFilter.SelectedIndex = 0
                ' The grid is rebuilt after it is bound, so the columns are replaced but keep
                ' reading the bound view through their DataPropertyNames.
                ResetGridStockTakeReviewLocations(ffrmStockTake.gridStockTakeLocations)
                PopulateUserColumns_GridLocations()
                ' The adjustments are written into dtStockTakeLocations, which the bound view
                ' shows directly.
                CalculateAdjustments_Locations(StockTakeShowSubTotal)
            Else
                MessageBox.Show("No records found.", "Stock Take Review", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
        tSQL = Nothing
    End Sub

    ''' <summary>
    ''' Filters the locations view to rows whose product code or location starts with the search
    ''' text, or clears the filter when the box is empty; the count label is refreshed either way.
    ''' </summary>
    Public Sub SearchStockTakeLocationsSearch()
        Dim tSQL As New ClassSQL
        Cursor.Current = Cursors.WaitCursor
        If Not ffrmStockTake.txtStockTakeLocationSearch.Text = "" Then
            ' Single quotes are doubled so the text stays one string literal in the filter; for
            ' example AB'C becomes 'AB''C%'.
            Dim tSearchText As String = ffrmStockTake.txtStockTakeLocationSearch.Text.Replace("'", "''")
            Dim tSearchFilter As String = _
            "Stock_Code LIKE '" & tSearchText & "%' OR " & _
            "LocationID LIKE '" & tSearchText & "%'"
            ' This replaces any RowFilter set by the combo; FilterStockTakeLocationsGrid disables
            ' the search box whenever its own filter is non-empty, so a search runs only while the
            ' combo shows all locations.
            dvStockTakeLocations.RowFilter = tSearchFilter
        Else
            dvStockTakeLocations.RowFilter = ""
        End If
        ffrmStockTake.labStockTakeLocationsCount.Text = dvStockTakeLocations.Count & " of " & dtStockTakeLocations.Rows.Count
        Cursor.Current = Cursors.Default
        tSQL = Nothing
    End Sub

    ''' <summary>
    ''' Writes each location row flagged for a bin update, marks it updated in the table, and sets
    ''' the take to BinsReviewed if any location row then has Status 10.
    ''' </summary>
    Public Function SaveStockTakeBins(ByVal inStockTakeID As Integer)
        Dim tQtyReviewed As Double
        Dim tQtyAdjustment As Double
        Dim tSQL As New ClassSQL
        Cursor.Current = Cursors.WaitCursor
        For Each SRow As DataRow In dtStockTakeLocations.Rows
            ' Only rows flagged FlaggedBinUpdate are written; others are left alone.
            If SRow.Item("Status") = StockTakeItemStatus.FlaggedBinUpdate Then
                ' Rows with a TraceableItem_Mode value are skipped and stay flagged.
                If Not IsDBNull(SRow.Item("TraceableItem_Mode")) Then
                    'CANT UPDATE THESE.. user needs to do it manually
                Else
                    ' A null New Total becomes -1 and is then skipped by the check below, so the
                    ' row stays flagged and nothing is written for it.
                    If Not IsDBNull(SRow.Item("Qty_Actual_Reviewed")) Then tQtyReviewed = SRow.Item("Qty_Actual_Reviewed") Else tQtyReviewed = -1 'THIS SHOULD'NT HAPPEN
                    If Not IsDBNull(SRow.Item("BinAdjustment")) Then tQtyAdjustment = SRow.Item("BinAdjustment") Else tQtyAdjustment = 0 'THIS SHOULD'NT HAPPEN
                    If tQtyReviewed > -1 Then
                        'UPDATED
                        SRow.Item("Status") = StockTakeItemStatus.BinUpdated

                        ' The write sends the product, location, reviewed quantity, bin adjustment
                        ' and the row's new Status, dated today.
                        tSQL.WriteStockTake(SQLAction.StockTakeLocationUpdate, , inStockTakeID, , SRow.Item("Stock_Code"), tQtyReviewed, , SRow.Item("Status"), , , Date.Now.Date, , , , SRow.Item("LocationID"), tQtyAdjustment)

                    End If
                End If
            End If
        Next
        'Are all bins reviewed complete ?
        dvStockTakeLocations.RowFilter = "Status = 10"
        'Mark as reviewed but for bins
        If dvStockTakeLocations.Count > 0 Then
            ' The view is left filtered to Status 10 after this check, so the grid shows only
            ' those rows until another filter or search is applied.
            Dim tReviewStatus As StockTakeReviewStatus = StockTakeReviewStatus.BinsReviewed
            tSQL.WriteStockTake(SQLAction.UpdateReviewStatus, , inStockTakeID, tReviewStatus)
        End If
        ' The header list is refreshed so the take's new review status appears.
        PopulateStockTakeHeaders()
        Cursor.Current = Cursors.Default
        tSQL = Nothing
    End Function

#End Region

End Class
