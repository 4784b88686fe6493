''' <summary>
''' Drives the settings form ffrmSettings: it resets its controls to defaults, defines the columns
''' of its grids, and loads order routes and scheduled tasks from ClassSQL into shared tables such
''' as dtOrderRoutes and dtTaskScheduler. Each editor works reset-then-fill: a reset blanks the
''' controls, then OrderFilterEdit or EditTaskScheduler finds one row by sorting the table's
''' DefaultView on its key and copies it in. List refreshes rebuild Edit and Delete menus whose
''' handlers write through ClassSQL and then refresh again. It also checks user printers before
''' saving dtUsers, lists label files under SHAREDPATH, and opens stored D'Note, GRN and invoice
''' reports in a viewer.
''' </summary>
Public Class ClassSupport

    ''' <summary>
    ''' Puts every setting control back to its default. Text boxes are blanked, numeric fields get
    ''' fixed values, and each combo's item list is cleared and rebuilt before an index is chosen.
    ''' Clearing before Add keeps repeated calls from doubling the lists. The SelectedIndex given to
    ''' each combo is its default, so reordering any Add call changes which option a reset picks.
    ''' For example, index 1 on the first default-barcode combo is STOCKCODE.
    ''' </summary>
    Public Sub ResetSettings()
        ' *** Sage Users ***
        ffrmSettings.txtSageUser1.Text = ""
        ffrmSettings.txtSageUser2.Text = ""
        ffrmSettings.txtSageUser3.Text = ""
        ffrmSettings.txtSageUser1Password.Text = ""
        ffrmSettings.txtSageUser2Password.Text = ""
        ffrmSettings.txtSageUser3Password.Text = ""

        ' Network and refresh fields get fixed starting values instead of blanks: port 8558, a
        ' refresh of 10, and the address text 0.0.0.0.
        ffrmSettings.txtTCPServerAddress.Text = "0.0.0.0"
        ffrmSettings.txtTCPServerPort.Value = 8558
        ffrmSettings.txtScreenRefresh.Value = 10

        ffrmSettings.txtSharedPath.Text = ""
        ffrmSettings.labSettingsTCversion.Text = ""
        ffrmSettings.txtSerialFormat.Text = ""
        ffrmSettings.txtSerial_ConcatanatedChars.Text = ""

        ' Each printed document starts at one copy. Its file name stays empty until a file is
        ' picked with the Browse methods below, and those methods store only a bare name.
        ffrmSettings.txtDNote_Filename.Text = ""
        ffrmSettings.txtDNote_NumberOfCopies.Value = 1
        ffrmSettings.txtGRN_Filename.Text = ""
        ffrmSettings.txtGRN_NumberOfCopies.Value = 1
        ffrmSettings.txtInvoice_Filename.Text = ""
        ffrmSettings.txtInvoice_NumberOfCopies.Value = 1

        ' The version list is rebuilt with a single entry, so index 0 is the only choice a reset
        ' can leave.
        ffrmSettings.ComboSageVersion.Items.Clear()
        ffrmSettings.ComboSageVersion.Items.Add("2010")
        ffrmSettings.ComboSageVersion.SelectedIndex = 0

        ' The two default-barcode combos share one five-item list but differ in default. The first
        ' starts at STOCKCODE (index 1) and the second at None (index 0).
        ffrmSettings.ComboDefaultBarcode1.Items.Clear()
        ffrmSettings.ComboDefaultBarcode1.Items.Add("None")
        ffrmSettings.ComboDefaultBarcode1.Items.Add("STOCKCODE")
        ffrmSettings.ComboDefaultBarcode1.Items.Add("COMCODE")
        ffrmSettings.ComboDefaultBarcode1.Items.Add("PARTNO")
        ffrmSettings.ComboDefaultBarcode1.Items.Add("BARCODE")
        ffrmSettings.ComboDefaultBarcode1.SelectedIndex = 1

        ffrmSettings.ComboDefaultBarcode2.Items.Clear()
        ffrmSettings.ComboDefaultBarcode2.Items.Add("None")
        ffrmSettings.ComboDefaultBarcode2.Items.Add("STOCKCODE")
        ffrmSettings.ComboDefaultBarcode2.Items.Add("COMCODE")
        ffrmSettings.ComboDefaultBarcode2.Items.Add("PARTNO")
        ffrmSettings.ComboDefaultBarcode2.Items.Add("BARCODE")
        ffrmSettings.ComboDefaultBarcode2.SelectedIndex = 0

        ' Y is added before N, so index 0 makes Y the default for both fixed-barcode combos.
        ffrmSettings.ComboDefaultBarcodeFixed1.Items.Clear()
        ffrmSettings.ComboDefaultBarcodeFixed1.Items.Add("Y")
        ffrmSettings.ComboDefaultBarcodeFixed1.Items.Add("N")
        ffrmSettings.ComboDefaultBarcodeFixed1.SelectedIndex = 0

        ffrmSettings.ComboDefaultBarcodeFixed2.Items.Clear()
        ffrmSettings.ComboDefaultBarcodeFixed2.Items.Add("Y")
        ffrmSettings.ComboDefaultBarcodeFixed2.Items.Add("N")
        ffrmSettings.ComboDefaultBarcodeFixed2.SelectedIndex = 0

        ' These combos list No and Yes, and three of them also offer Prompt. The index picks the
        ' default. Index 1 makes Yes the starting value for quantity validation and for adding
        ' order lines, while non-allocated lines and negative stock start at No (index 0).
        ffrmSettings.ComboPOPIncludeNonAlloc.Items.Clear()
        ffrmSettings.ComboPOPIncludeNonAlloc.Items.Add("No")
        ffrmSettings.ComboPOPIncludeNonAlloc.Items.Add("Yes")
        ffrmSettings.ComboPOPIncludeNonAlloc.SelectedIndex = 0

        ffrmSettings.ComboPOPQuantityValidated.Items.Clear()
        ffrmSettings.ComboPOPQuantityValidated.Items.Add("No")
        ffrmSettings.ComboPOPQuantityValidated.Items.Add("Yes")
        ffrmSettings.ComboPOPQuantityValidated.Items.Add("Prompt")
        ffrmSettings.ComboPOPQuantityValidated.SelectedIndex = 1

        ffrmSettings.ComboPOPAllowAddOrderLines.Items.Clear()
        ffrmSettings.ComboPOPAllowAddOrderLines.Items.Add("No")
        ffrmSettings.ComboPOPAllowAddOrderLines.Items.Add("Yes")
        ffrmSettings.ComboPOPAllowAddOrderLines.Items.Add("Prompt")
        ffrmSettings.ComboPOPAllowAddOrderLines.SelectedIndex = 1

        ffrmSettings.ComboAllowNegativeStock.Items.Clear()
        ffrmSettings.ComboAllowNegativeStock.Items.Add("No")
        ffrmSettings.ComboAllowNegativeStock.Items.Add("Yes")
        ffrmSettings.ComboAllowNegativeStock.Items.Add("Prompt")
        ffrmSettings.ComboAllowNegativeStock.SelectedIndex = 0

        ffrmSettings.ComboCEShortOrFull.Items.Clear()
        ffrmSettings.ComboCEShortOrFull.Items.Add("Short")
        ffrmSettings.ComboCEShortOrFull.Items.Add("Full")
        ffrmSettings.ComboCEShortOrFull.SelectedIndex = 0

        ' The six sort names are added in a fixed order. Item Number, at index 0, is the reset
        ' choice.
        ffrmSettings.ComboSOPSortOrder.Items.Clear()
        ffrmSettings.ComboSOPSortOrder.Items.Add("Item Number")
        ffrmSettings.ComboSOPSortOrder.Items.Add("Reverse Item Number")
        ffrmSettings.ComboSOPSortOrder.Items.Add("Stock Code")
        ffrmSettings.ComboSOPSortOrder.Items.Add("Sage Location")
        ffrmSettings.ComboSOPSortOrder.Items.Add("Bin")
        ffrmSettings.ComboSOPSortOrder.Items.Add("Heaviest First")
        ffrmSettings.ComboSOPSortOrder.SelectedIndex = 0

        ffrmSettings.ComboPOPFetchSortOrder.Items.Clear()
        ffrmSettings.ComboPOPFetchSortOrder.Items.Add("Order Number")
        ffrmSettings.ComboPOPFetchSortOrder.Items.Add("Most Recent First")
        ffrmSettings.ComboPOPFetchSortOrder.Items.Add("Group by Account")
        ffrmSettings.ComboPOPFetchSortOrder.SelectedIndex = 0

        ffrmSettings.ComboSOPAutoPrintShippingLabel.Items.Clear()
        ffrmSettings.ComboSOPAutoPrintShippingLabel.Items.Add("No")
        ffrmSettings.ComboSOPAutoPrintShippingLabel.Items.Add("Yes")
        ffrmSettings.ComboSOPAutoPrintShippingLabel.SelectedIndex = 0

        ffrmSettings.CheckBox_BarTenderInstalledLocal.Checked = False

        ' Each item's text equals its position, from 0 to 6, so SelectedIndex 3 shows "3" and the
        ' reset leaves "0".
        ffrmSettings.ComboDecimalPlaces.Items.Clear()
        ffrmSettings.ComboDecimalPlaces.Items.Add("0")
        ffrmSettings.ComboDecimalPlaces.Items.Add("1")
        ffrmSettings.ComboDecimalPlaces.Items.Add("2")
        ffrmSettings.ComboDecimalPlaces.Items.Add("3")
        ffrmSettings.ComboDecimalPlaces.Items.Add("4")
        ffrmSettings.ComboDecimalPlaces.Items.Add("5")
        ffrmSettings.ComboDecimalPlaces.Items.Add("6")
        ffrmSettings.ComboDecimalPlaces.SelectedIndex = 0

        ffrmSettings.ComboTapToSelect.Items.Clear()
        ffrmSettings.ComboTapToSelect.Items.Add("N")
        ffrmSettings.ComboTapToSelect.Items.Add("Y")
        ffrmSettings.ComboTapToSelect.SelectedIndex = 0

        ffrmSettings.ComboSOPVerifyDNote.Items.Clear()
        ffrmSettings.ComboSOPVerifyDNote.Items.Add("None")
        ffrmSettings.ComboSOPVerifyDNote.Items.Add("D'Note Only")
        ffrmSettings.ComboSOPVerifyDNote.Items.Add("D'Note and Invoice")
        ffrmSettings.ComboSOPVerifyDNote.SelectedIndex = 0

        ffrmSettings.optPromptConsignmentRef.Checked = False

        ' ** Sage Company Label **
        ffrmSettings.labCompanyName.Text = SAGECOMPANY

        ' ComboOrderFilter gets its two values but no selection here. OrderFilterEdit later
        ' selects one by matching the stored Product_Filtering text against these exact items, so
        ' the spelling and case of INCLUDE and EXCLUDE must match the stored values.
        ffrmSettings.ComboOrderFilter.Items.Clear()
        ffrmSettings.ComboOrderFilter.Items.Add("INCLUDE")
        ffrmSettings.ComboOrderFilter.Items.Add("EXCLUDE")

        ' Consolidated picking starts with nothing selected (-1). OrderFilterEdit maps a stored
        ' DELADDR to index 1, COURIER to index 2 and any other non-NULL value to index 0, so these
        ' three entries must stay in this order.
        ffrmSettings.ComboConsolidatedPicking.Items.Clear()
        ffrmSettings.ComboConsolidatedPicking.Items.Add("By Customer")
        ffrmSettings.ComboConsolidatedPicking.Items.Add("By Customer and Del. Address")
        ffrmSettings.ComboConsolidatedPicking.Items.Add("By Customer, Del. Address and Courier")
        ffrmSettings.ComboConsolidatedPicking.SelectedIndex = -1

        ' The note and tray combos begin with an empty entry at index 0. That blank entry is what
        ' a reset selects, so "no value" is the default for each.
        ffrmSettings.ComboPOPShowNotes.Items.Clear()
        ffrmSettings.ComboPOPShowNotes.Items.Add("")
        ffrmSettings.ComboPOPShowNotes.Items.Add("Start")
        ffrmSettings.ComboPOPShowNotes.Items.Add("Finish")
        ffrmSettings.ComboPOPShowNotes.SelectedIndex = 0

        ffrmSettings.ComboSOPShowNotes.Items.Clear()
        ffrmSettings.ComboSOPShowNotes.Items.Add("")
        ffrmSettings.ComboSOPShowNotes.Items.Add("Start")
        ffrmSettings.ComboSOPShowNotes.Items.Add("Finish")
        ffrmSettings.ComboSOPShowNotes.SelectedIndex = 0

        ffrmSettings.optPromptConsignmentBeforeSavingSOP.Checked = False
        ffrmSettings.optPromptCourier.Checked = False

        ffrmSettings.ComboSOPTray.Items.Clear()
        ffrmSettings.ComboSOPTray.Items.Add("")
        ffrmSettings.ComboSOPTray.Items.Add("Start")
        ffrmSettings.ComboSOPTray.Items.Add("Finish")
        ffrmSettings.ComboSOPTray.Items.Add("User Event")
        ffrmSettings.ComboSOPTray.Items.Add("Box Sequence")
        ffrmSettings.ComboSOPTray.SelectedIndex = 0

        ' Both journey combos start at List View. The SOP list has two choices and the POP list
        ' has three.
        ffrmSettings.ComboSOPJourney.Items.Clear()
        ffrmSettings.ComboSOPJourney.Items.Add("List View")
        ffrmSettings.ComboSOPJourney.Items.Add("Verify Bin")
        ffrmSettings.ComboSOPJourney.SelectedIndex = 0

        ffrmSettings.ComboPOPJourney.Items.Clear()
        ffrmSettings.ComboPOPJourney.Items.Add("List View")
        ffrmSettings.ComboPOPJourney.Items.Add("Prompt Bin")
        ffrmSettings.ComboPOPJourney.Items.Add("PutAway Later")
        ffrmSettings.ComboPOPJourney.SelectedIndex = 0

        ffrmSettings.optShowSOPRemaining.Checked = False
        ffrmSettings.optPromptStockMovementRef.Checked = False
        ffrmSettings.optSOPUnAllocateRemaining.Checked = False
        ffrmSettings.optStockMovementPermitZeroPriority.Checked = False
        ' Both default priorities for new locations reset to 9.
        ffrmSettings.txtNewLocations_DefaultPickingPriority.Value = 9
        ffrmSettings.txtNewLocations_DefaultPutAwayPriority.Value = 9

        ' Despatch email addressing defaults to To, the first of the three recipient kinds.
        ffrmSettings.comboDespatchEmail_SalesReps_ToCcBcc.Items.Clear()
        ffrmSettings.comboDespatchEmail_SalesReps_ToCcBcc.Items.Add("To")
        ffrmSettings.comboDespatchEmail_SalesReps_ToCcBcc.Items.Add("CC")
        ffrmSettings.comboDespatchEmail_SalesReps_ToCcBcc.Items.Add("Bcc")
        ffrmSettings.comboDespatchEmail_SalesReps_ToCcBcc.SelectedIndex = 0

        ffrmSettings.ComboSufficientStockLevels.Items.Clear()
        ffrmSettings.ComboSufficientStockLevels.Items.Add("Any Quantity")
        ffrmSettings.ComboSufficientStockLevels.Items.Add("Ignore Empty Bins")
        ffrmSettings.ComboSufficientStockLevels.SelectedIndex = 0

        ffrmSettings.ComboTraceableItem_QtyDefault_SOP.Items.Clear()
        ffrmSettings.ComboTraceableItem_QtyDefault_SOP.Items.Add("Any Quantity")
        ffrmSettings.ComboTraceableItem_QtyDefault_SOP.Items.Add("Full Qty In Stock")
        ffrmSettings.ComboTraceableItem_QtyDefault_SOP.SelectedIndex = 0

        ' ** Emails **
        If Not ffrmSettings.TabControl1.TabPages.Contains(ffrmSettings.TabEmails) Then
            ffrmSettings.TabControl1.TabPages.Add(ffrmSettings.TabEmails)
        End If
        ' SMTP falls back to port 25 with logon unticked, and the credentials panel is hidden to
        ' match that unticked option.
        ffrmSettings.optDespatchEmail_UseCustomersEmail.Checked = False
        ffrmSettings.txtSMTPServer.Text = ""
        ffrmSettings.txtSMTPport.Value = 25
        ffrmSettings.txtSMTPUserName.Text = ""
        ffrmSettings.txtSMTPPassword.Text = ""
        ffrmSettings.optSMTPLogon.Checked = False
        ffrmSettings.PanelSMTPCredentials.Visible = False

        ' *** Stock Serialization ***
        ffrmSettings.TabControl1.TabPages.Remove(ffrmSettings.TabSerials)

        ' *** Tabs only for administrators ***
        If CURRENTUSERID_ISADMIN = False Then
            ' For users who are not administrators, eight pages are taken out, each only after a
            ' Contains check. Apart from Emails, nothing in this file adds these pages back, so a
            ' page removed here stays out even if ResetSettings runs again on the same form.
            If ffrmSettings.TabControl1.TabPages.Contains(ffrmSettings.TabTCSettings) Then
                ffrmSettings.TabControl1.TabPages.Remove(ffrmSettings.TabTCSettings)
            End If
            If ffrmSettings.TabControl1.TabPages.Contains(ffrmSettings.TabPrinting) Then
                ffrmSettings.TabControl1.TabPages.Remove(ffrmSettings.TabPrinting)
            End If
            If ffrmSettings.TabControl1.TabPages.Contains(ffrmSettings.TabAdvancedSettings) Then
                ffrmSettings.TabControl1.TabPages.Remove(ffrmSettings.TabAdvancedSettings)
            End If
            If ffrmSettings.TabControl1.TabPages.Contains(ffrmSettings.TabOrderRouting) Then
                ffrmSettings.TabControl1.TabPages.Remove(ffrmSettings.TabOrderRouting)
            End If
            If ffrmSettings.TabControl1.TabPages.Contains(ffrmSettings.TabLicenses) Then
                ffrmSettings.TabControl1.TabPages.Remove(ffrmSettings.TabLicenses)
            End If

            If ffrmSettings.TabControl1.TabPages.Contains(ffrmSettings.TabEmails) Then
                ffrmSettings.TabControl1.TabPages.Remove(ffrmSettings.TabEmails)
            End If
            If ffrmSettings.TabControl1.TabPages.Contains(ffrmSettings.TabUsers) Then
                ffrmSettings.TabControl1.TabPages.Remove(ffrmSettings.TabUsers)
            End If
            If ffrmSettings.TabControl1.TabPages.Contains(ffrmSettings.TabTaskScheduler) Then
                ffrmSettings.TabControl1.TabPages.Remove(ffrmSettings.TabTaskScheduler)
            End If

        End If


        ' The task scheduler page depends on a stored key. A non-empty value fills the scheduler
        ' controls, and an empty one removes the page. This check runs after the administrator
        ' block, so for a non-administrator the page is already gone and the Else branch finds
        ' nothing to remove.
        Dim oSQL As New ClassSQL
        Try
            ' If the lookup throws, neither branch runs, so the page keeps whatever state the
            ' administrator check left it in.
            If oSQL.GetSQLString("TaskSchedulerIsInstaller", "", "", -1, "", "", "", "").Length > 0 Then
                ' Taskscheduler installation is indicated, and so TaskScheduler settings will be populated

                PopulateTaskScheduler()

            Else
                If ffrmSettings.TabControl1.TabPages.Contains(ffrmSettings.TabTaskScheduler) Then
                    ffrmSettings.TabControl1.TabPages.Remove(ffrmSettings.TabTaskScheduler)
                End If
            End If

        Catch ex As Exception
            'If the KEY does not exist then an error will fire. Ignore the error
        End Try


        ' The last combos follow the same rebuild-then-select pattern. ITEM is the default input
        ' unit for both POP and SOP quantities.
        ffrmSettings.ComboGDN_InvoiceWrite.Items.Clear()
        ffrmSettings.ComboGDN_InvoiceWrite.Items.Add("")
        ffrmSettings.ComboGDN_InvoiceWrite.Items.Add("Memo")
        ffrmSettings.ComboGDN_InvoiceWrite.SelectedIndex = 0
        ffrmSettings.opt_AlwaysHoldDespatchOnSOPsave.Checked = False
        ffrmSettings.optPromptGRN.Checked = False
        ffrmSettings.ComboPOPItemQtyInput.Items.Clear()
        ffrmSettings.ComboPOPItemQtyInput.Items.Add("ITEM")
        ffrmSettings.ComboPOPItemQtyInput.Items.Add("PALLET")
        ffrmSettings.ComboPOPItemQtyInput.SelectedIndex = 0
        ffrmSettings.ComboSOPItemQtyInput.Items.Clear()
        ffrmSettings.ComboSOPItemQtyInput.Items.Add("ITEM")
        ffrmSettings.ComboSOPItemQtyInput.Items.Add("PALLET")
        ffrmSettings.ComboSOPItemQtyInput.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Rebuilds the users grid's columns from scratch. Because AutoGenerateColumns is off, only
    ''' these nine columns appear. Each DataPropertyName must equal a column name in the table bound
    ''' later as the grid's DataSource, or that column shows no data.
    ''' </summary>
    Public Sub ResetGridUsers()
        Dim arr() As String

        ' *** Users ***
        Dim Style As New DataGridViewCellStyle()
        Style.BackColor = SystemColors.Highlight
        Style.ForeColor = SystemColors.HighlightText
        Style.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        Dim colUserID As New DataGridViewTextBoxColumn()
        Dim colAdmin As New DataGridViewCheckBoxColumn
        Dim colPIN As New DataGridViewTextBoxColumn
        Dim colDisabled As New DataGridViewCheckBoxColumn
        Dim colSOPMode As New DataGridViewComboBoxColumn
        Dim colPrinter As New DataGridViewTextBoxColumn
        Dim colBartender As New DataGridViewTextBoxColumn
        Dim colGoodsIn As New DataGridViewTextBoxColumn
        Dim colWarehouse As New DataGridViewComboBoxColumn

        '*** Define column mappings
        colUserID.Name = "colUserID"
        colAdmin.Name = "colAdmin"
        colPIN.Name = "colPIN"
        colDisabled.Name = "colDisabled"
        colSOPMode.Name = "colSOPMode"
        colPrinter.Name = "colPrinter"
        colBartender.Name = "colBartender"
        colGoodsIn.Name = "colGoodsIn"
        colWarehouse.Name = "colWarehouse"

        ' *** Column Header Text ***
        colUserID.HeaderText = "User ID"
        colAdmin.HeaderText = "Admin"
        colPIN.HeaderText = "PIN Number"
        colDisabled.HeaderText = "User Disabled"
        colSOPMode.HeaderText = "SOP Mode"
        colPrinter.HeaderText = "Printer for D'Notes and GRN's"
        colBartender.HeaderText = "BarTender Labels Folder"
        colGoodsIn.HeaderText = "GoodsIn Location"
        colWarehouse.HeaderText = "Home Warehouse"

        ' *** Define Relevant data mapping
        colUserID.DataPropertyName = "UserID"
        colAdmin.DataPropertyName = "IsAdmin"
        colPIN.DataPropertyName = "PIN"
        colDisabled.DataPropertyName = "AccountDisabled"
        colSOPMode.DataPropertyName = "SOPMode"
        colPrinter.DataPropertyName = "PrinterName_DNote"
        colBartender.DataPropertyName = "BarTenderLabels_FolderName"
        colGoodsIn.DataPropertyName = "GoodsIn_Location"
        colWarehouse.DataPropertyName = "HomeWarehouse"

        ' *** Define Relevant display order
        colUserID.DisplayIndex = 1
        colAdmin.DisplayIndex = 2
        colPIN.DisplayIndex = 3
        colDisabled.DisplayIndex = 4
        colSOPMode.DisplayIndex = 5
        colPrinter.DisplayIndex = 6
        colBartender.DisplayIndex = 7
        colGoodsIn.DisplayIndex = 8
        colWarehouse.DisplayIndex = 9

        '*** Define Column Widths
        colUserID.Width = 120
        colAdmin.Width = 70
        colPIN.Width = 70
        colDisabled.Width = 80
        colSOPMode.Width = 100
        colPrinter.Width = 150
        colBartender.Width = 150
        colGoodsIn.Width = 100
        colWarehouse.Width = 100

        ' *** Define Cell write access option
        colUserID.ReadOnly = True
        colAdmin.ReadOnly = False
        colPIN.ReadOnly = True
        colDisabled.ReadOnly = False
        colSOPMode.ReadOnly = False
        colPrinter.ReadOnly = False
        colBartender.ReadOnly = False
        colGoodsIn.ReadOnly = False
        colWarehouse.ReadOnly = False

        ' *** Define Cell Visibility option
        colUserID.Visible = True
        colAdmin.Visible = True
        colPIN.Visible = True
        colDisabled.Visible = True
        colSOPMode.Visible = True
        colPrinter.Visible = True
        colBartender.Visible = True
        colGoodsIn.Visible = True
        colWarehouse.Visible = True

        ' *** Format ColumnCheckBoxes
        colAdmin.ThreeState = False
        ' Both ticks are Booleans in dtUsers (see ClassSQL.Fetch, Users), as Mono's check-box cells
        ' need. WriteUsers stores an unticked Admin as NULL in IsAdmin and an unticked Disabled as
        ' "N", so code reading IsAdmin sees NULL, not "N", for non-admins.
        colDisabled.ThreeState = False

        ' *** Populate Combobox
        colSOPMode.DataSource = New String() {"ALLOCATE", "PREALLOC", "DESPATCH"}
        colSOPMode.DisplayMember = "" : colSOPMode.ValueMember = ""


        ' ** Populate Warehouse combobox
        ReDim arr(0 To dtWarehouses.Rows.Count - 1)
        For i As Integer = 0 To dtWarehouses.Rows.Count - 1
            arr(i) = dtWarehouses.Rows(i).Item("Name")
        Next
        colWarehouse.DataSource = arr
        colWarehouse.DisplayMember = "" : colWarehouse.ValueMember = ""


        ' *** Reset Grid ***
        With ffrmSettings.gridUsers()
            .AllowDrop = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle

            .EditMode = DataGridViewEditMode.EditOnEnter

            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal

            ' *** Global Grid Properties ***
            .AutoGenerateColumns = False
            ' AutoSizeColumnsMode None keeps the fixed widths set above. The sales-rep,
            ' report-printer and task-parameter grids use Fill instead.
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            ' *** Column Headers ***
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = Style

            ' *** Head Column *** 
            .RowHeadersVisible = False

            ' *** Control Multi select and click
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' *** Mutli-line Option ***
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 22

            ' *** Add Columns ***
            .Columns.Clear()
            .Columns.Add(colUserID)
            .Columns.Add(colAdmin)
            .Columns.Add(colPIN)
            .Columns.Add(colDisabled)
            .Columns.Add(colSOPMode)
            .Columns.Add(colPrinter)
            .Columns.Add(colBartender)
            .Columns.Add(colGoodsIn)
            .Columns.Add(colWarehouse)
        End With
    End Sub

    ''' <summary>
    ''' Builds the two-column sales-rep grid, bound by Name and EmailAddress. Unlike the users grid,
    ''' rows can be added and deleted here. Fill sizing shares the grid's width between the columns
    ''' by their FillWeight, so the Width values below do not fix the final widths.
    ''' </summary>
    Public Sub ResetGridSalesReps()
        ' *** Sales Reps ***
        Dim StyleSalesReps As New DataGridViewCellStyle()
        StyleSalesReps.BackColor = SystemColors.Highlight
        StyleSalesReps.ForeColor = SystemColors.HighlightText
        StyleSalesReps.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        Dim colName As New DataGridViewTextBoxColumn()
        Dim colEmail As New DataGridViewTextBoxColumn()

        '*** Define column mappings
        colName.Name = "colName"
        colEmail.Name = "colEmail"

        ' *** Column Header Text ***
        colName.HeaderText = "Name"
        colEmail.HeaderText = "E-Mail Address"

        ' *** Define Relevant data mapping
        colName.DataPropertyName = "Name"
        colEmail.DataPropertyName = "EmailAddress"

        ' *** Define Relevant display order
        colName.DisplayIndex = 1
        colEmail.DisplayIndex = 2

        '*** Define Column Widths
        colName.Width = 120
        colEmail.Width = 300

        ' *** Define Cell write access option
        colName.ReadOnly = False
        colEmail.ReadOnly = False

        ' *** Define Cell Visibility option
        colName.Visible = True
        colEmail.Visible = True

        ' *** Reset Grid ***
        With ffrmSettings.gridSalesReps()
            .AllowDrop = False
            ' The blank new-row line at the bottom lets a user type in a new rep. Deleting a row
            ' removes it from the bound source.
            .AllowUserToAddRows = True
            .AllowUserToDeleteRows = True
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle

            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal

            ' *** Global Grid Properties ***
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            ' *** Column Headers ***
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = StyleSalesReps

            ' *** Head Column *** 
            .RowHeadersVisible = False

            ' *** Control Multi select and click
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' *** Mutli-line Option ***
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 22

            ' *** Add Columns ***
            .Columns.Clear()
            .Columns.Add(colName)
            .Columns.Add(colEmail)
        End With
    End Sub

    ''' <summary>
    ''' Sets up the grid that pairs a report file name with a default printer and a document type.
    ''' All three cells are editable, and rows can be added or removed.
    ''' </summary>
    Public Sub ResetGridCrystalDefaultPrinters()
        ' *** Crystal Default Printers ***
        Dim StyleCrystal As New DataGridViewCellStyle() : StyleCrystal.BackColor = SystemColors.Highlight
        StyleCrystal.ForeColor = SystemColors.HighlightText
        StyleCrystal.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        Dim colReportName As New DataGridViewTextBoxColumn()
        Dim colDefaultPrinter As New DataGridViewTextBoxColumn()
        Dim colDocumentType As New DataGridViewComboBoxColumn()

        '*** Define column mappings
        colReportName.Name = "colReportName"
        colDefaultPrinter.Name = "colDefaultPrinter"
        colDocumentType.Name = "colDocumentType"

        ' *** Column Header Text ***
        colReportName.HeaderText = "Report Name (.rpt)"
        colDefaultPrinter.HeaderText = "Default Printer"
        colDocumentType.HeaderText = "Document Type"

        ' *** Define Relevant data mapping
        colReportName.DataPropertyName = "ReportName"
        colDefaultPrinter.DataPropertyName = "DefaultPrinter"
        colDocumentType.DataPropertyName = "DocumentType"

        ' *** Define Relevant display order
        colReportName.DisplayIndex = 1
        colDefaultPrinter.DisplayIndex = 2
        colDocumentType.DisplayIndex = 3

        '*** Define Column Widths
        colReportName.Width = 180
        colDefaultPrinter.Width = 180
        colDocumentType.Width = 100

        ' *** Define Cell write access option
        colReportName.ReadOnly = False
        colDefaultPrinter.ReadOnly = False
        colDocumentType.ReadOnly = False

        ' *** Define Cell Visibility option
        colReportName.Visible = True
        colDefaultPrinter.Visible = True
        colDocumentType.Visible = True

        ' *** Populate Combobox
        colDocumentType.DataSource = New String() {"", "BARCODE_LABEL", "SHELF_LABEL", "GDN", "COURIER_ADDRESSLABEL", "SHIPPING_LABEL", "GENERATE_SERIAL_LABEL"}
        colDocumentType.DisplayMember = "" : colDocumentType.ValueMember = ""


        ' *** Reset Grid ***
        With ffrmSettings.gridCrystalDefaultPrinters()
            .AllowDrop = False
            .AllowUserToAddRows = True
            .AllowUserToDeleteRows = True
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle


            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal

            ' *** Global Grid Properties ***
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            ' *** Column Headers ***
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = StyleCrystal

            ' *** Head Column *** 
            .RowHeadersVisible = False

            ' *** Control Multi select and click
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' *** Mutli-line Option ***
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 22

            ' *** Add Columns ***
            .Columns.Clear()
            .Columns.Add(colReportName)
            .Columns.Add(colDefaultPrinter)
            .Columns.Add(colDocumentType)
        End With
    End Sub

    ''' <summary>
    ''' Shows print-queue entries as a log. All six columns are ReadOnly, although the grid still
    ''' allows rows to be added and deleted. Error text is red. The grid's own sizing is None, so
    ''' only the Error column, set to Fill, takes up leftover width, while the other five keep the
    ''' widths set here.
    ''' </summary>
    Public Sub ResetGridPrintQueue()
        ' *** Print Queue Log ***
        Dim StylePrintQueue As New DataGridViewCellStyle()
        StylePrintQueue.BackColor = SystemColors.Highlight
        StylePrintQueue.ForeColor = SystemColors.HighlightText
        StylePrintQueue.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        Dim colRecType As New DataGridViewTextBoxColumn()
        Dim colFilename As New DataGridViewTextBoxColumn()
        Dim colValue As New DataGridViewTextBoxColumn()
        Dim colCreated As New DataGridViewTextBoxColumn()
        Dim colPrinted As New DataGridViewTextBoxColumn()
        Dim colError As New DataGridViewTextBoxColumn()

        '*** Define column mappings
        colRecType.Name = "colRecType"
        colFilename.Name = "colFilename"
        colValue.Name = "colValue"
        colCreated.Name = "colCreated"
        colPrinted.Name = "colPrinted"
        colError.Name = "colError"

        ' *** Column Header Text ***
        colRecType.HeaderText = "Type"
        colFilename.HeaderText = "Filename"
        colValue.HeaderText = "Value"
        colCreated.HeaderText = "Date"
        colPrinted.HeaderText = "Printed"
        colError.HeaderText = "Error"

        ' *** Define Relevant data mapping
        colRecType.DataPropertyName = "RecType"
        colFilename.DataPropertyName = "Filename"
        colValue.DataPropertyName = "Value"
        colCreated.DataPropertyName = "CreatedDateTime"
        colPrinted.DataPropertyName = "IsPrinted"
        colError.DataPropertyName = "ErrorMessage"

        ' *** Define Relevant display order
        colRecType.DisplayIndex = 1
        colFilename.DisplayIndex = 2
        colValue.DisplayIndex = 3
        colCreated.DisplayIndex = 4
        colPrinted.DisplayIndex = 5
        colError.DisplayIndex = 6

        '*** Define Column Widths
        colRecType.Width = 110
        colFilename.Width = 200
        colValue.Width = 90
        colCreated.Width = 110
        colPrinted.Width = 80
        colError.Width = 100

        ' *** Define Cell write access option
        colRecType.ReadOnly = True
        colFilename.ReadOnly = True
        colValue.ReadOnly = True
        colCreated.ReadOnly = True
        colPrinted.ReadOnly = True
        colError.ReadOnly = True

        ' *** Define Cell Visibility option
        colRecType.Visible = True
        colFilename.Visible = True
        colValue.Visible = True
        colCreated.Visible = True
        colPrinted.Visible = True
        colError.Visible = True

        ' *** Format Column ***
        colError.DefaultCellStyle.ForeColor = Color.Red
        colError.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colError.FillWeight = 100


        ' *** Reset Grid ***
        With ffrmSettings.gridPrintQueue()
            .AllowDrop = False
            .AllowUserToAddRows = True
            .AllowUserToDeleteRows = True
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle


            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal

            ' *** Global Grid Properties ***
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            ' *** Column Headers ***
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = StylePrintQueue

            ' *** Head Column *** 
            .RowHeadersVisible = False

            ' *** Control Multi select and click
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' *** Mutli-line Option ***
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 22

            ' *** Add Columns ***
            .Columns.Clear()
            .Columns.Add(colRecType)
            .Columns.Add(colFilename)
            .Columns.Add(colValue)
            .Columns.Add(colCreated)
            .Columns.Add(colPrinted)
            .Columns.Add(colError)
        End With
    End Sub

    ''' <summary>
    ''' Builds the Name and Value columns for the task's SQL parameters. EditTaskScheduler binds a
    ''' DataTable whose two columns carry exactly these names, so renaming either DataPropertyName
    ''' breaks that binding. ResetTaskScheduler calls this method after clearing the grid's
    ''' DataSource.
    ''' </summary>
    Public Sub ResetGridTaskSQLParameters()
        ' *** SQL Parameters ***
        Dim StyleTaskSql As New DataGridViewCellStyle()
        StyleTaskSql.BackColor = SystemColors.Highlight
        StyleTaskSql.ForeColor = SystemColors.HighlightText
        StyleTaskSql.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        Dim colName As New DataGridViewTextBoxColumn()
        Dim colValue As New DataGridViewTextBoxColumn()

        '*** Define column mappings
        colName.Name = "colName"
        colValue.Name = "colValue"

        ' *** Column Header Text ***
        colName.HeaderText = "@Param"
        colValue.HeaderText = "Value"

        ' *** Define Relevant data mapping
        colName.DataPropertyName = "Name"
        colValue.DataPropertyName = "Value"

        ' *** Define Relevant display order
        colName.DisplayIndex = 1
        colValue.DisplayIndex = 2

        '*** Define Column Widths
        colName.Width = 180
        colValue.Width = 180

        ' *** Define Cell write access option
        colName.ReadOnly = False
        colValue.ReadOnly = False

        ' *** Define Cell Visibility option
        colName.Visible = True
        colValue.Visible = True

        ' *** Reset Grid ***
        With ffrmSettings.gridTaskSQLParameters()
            .AllowDrop = False
            .AllowUserToAddRows = True
            .AllowUserToDeleteRows = True
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle

            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal

            ' *** Global Grid Properties ***
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            ' *** Column Headers ***
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = StyleTaskSql

            ' *** Head Column *** 
            .RowHeadersVisible = False

            ' *** Control Multi select and click
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' *** Mutli-line Option ***
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowTemplate.Height = 22

            ' *** Add Columns ***
            .Columns.Clear()
            .Columns.Add(colName)
            .Columns.Add(colValue)
        End With
    End Sub

    ''' <summary>
    ''' Fills the three user password boxes and the SMTP password from the same stored lookup. The
    ''' calls differ only in the third argument, one value per box. Each box is overwritten, and
    ''' ResetSettings blanks these boxes, so calling ResetSettings after this method loses the
    ''' loaded passwords.
    ''' </summary>
    Public Sub GetSagePasswords()
        Dim oSQL As New ClassSQL

        ffrmSettings.txtSageUser1Password.Text = oSQL.GetSQLString("SagePassword", "", "SAGEUSER1", -1, "", "", "", "")
        ffrmSettings.txtSageUser2Password.Text = oSQL.GetSQLString("SagePassword", "", "SAGEUSER2", -1, "", "", "", "")
        ffrmSettings.txtSageUser3Password.Text = oSQL.GetSQLString("SagePassword", "", "SAGEUSER3", -1, "", "", "", "")
        ffrmSettings.txtSMTPPassword.Text = oSQL.GetSQLString("SagePassword", "", "SMTP", -1, "", "", "", "")

        oSQL = Nothing
    End Sub

    ''' <summary>
    ''' Checks each non-blank D'Note printer in dtUsers, then writes the whole table back with
    ''' WriteUsers. Here abort is True when the write should go ahead: it starts True, and only a
    ''' Cancel answer sets it False. Answering No blanks that user's printer in dtUsers, so the
    ''' blank is what gets saved. Answering Yes keeps the invalid path.
    ''' </summary>
    Public Sub SaveUsers()
        Dim abort As Boolean = True

        ' *** Validate the output printers of all the users
        If Not IsNothing(dtUsers) Then
            For Each row As DataRow In dtUsers.Rows
                ' NULL and empty printer names are skipped, so users with no printer never see the
                ' prompt.
                If Not IsDBNull(row("PrinterName_DNote")) Then
                    If row("PrinterName_DNote").ToString <> "" Then
                        Dim oPrintDNote As New Drawing.Printing.PrintDocument()
                        ' Under Mono a name the machine lacks is kept and then throws while its
                        ' settings load; IsValid below answers False for it, as under .NET.
                        Try
                            oPrintDNote.PrinterSettings.PrinterName = row("PrinterName_DNote").ToString
                        Catch ex As NullReferenceException
                        End Try
                        ' IsValid is False when the name set above does not match an installed
                        ' printer, and that is the only case that shows the question.
                        If oPrintDNote.PrinterSettings.IsValid Then
                            abort = True
                        Else

                            Dim diagResult As Integer = MessageBox.Show("The printer for user: " + row("UserID").ToString +
                                                                        " is not a valid printer. " & vbCrLf & vbCrLf & "Printer Path: " + row("PrinterName_DNote").ToString +
                                                                        vbCrLf & vbCrLf & "Do you want to keep this printer path ?", "Select Printer",
                                                                        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                            If diagResult = DialogResult.No Then
                                row("PrinterName_DNote") = ""
                            End If

                            ' Cancel leaves the loop at once, so later users are not checked. Any
                            ' printers already blanked by earlier No answers stay blank in dtUsers
                            ' but are not written, because the write below is skipped.
                            If diagResult = DialogResult.Cancel Then
                                abort = False
                                Exit For
                            End If
                        End If
                        oPrintDNote.Dispose()
                        oPrintDNote = Nothing
                    End If
                End If
            Next
        End If

        If abort Then
            ' *** Write to database ***
            Dim oSQL As New ClassSQL
            oSQL.WriteUsers(dtUsers)
            oSQL = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Builds one string array. Optional [USE DEFAULT LABEL] and [NONE] entries come first, then
    ''' the *.BTW formats from the first folder, then the *.RPT designs under SHAREDPATH\Labels.
    ''' Each file is cut to its bare name by removing its folder prefix. The size is counted first
    ''' so the array is allocated once. For example, 3 .BTW files, 2 .RPT files and only
    ''' inAddNoneSecondRecord set give 3+2+1 = 6 slots: [NONE] at 0, formats at 1-3, designs at 4-5.
    ''' On an exception, a message is shown and the function returns Nothing.
    ''' </summary>
    Public Function GetAllBartenderFiles(inAddDefaultFirstRecord As Boolean, inAddNoneSecondRecord As Boolean) As String()
        Dim arrFiles As String()
        Dim arrFiles2() As String
        Dim intArrFilesFound As Integer 'Number of files found

        Try
            ' ****************************************************************************
            '        *** Get list of BarTender Files***
            ' ****************************************************************************
            If IO.Directory.Exists(SHAREDPATH + "\BarTender\Printer001\Formats") Then
                arrFiles = System.IO.Directory.GetFiles(SHAREDPATH + "\BarTender\Printer001\Formats", "*.BTW")
                intArrFilesFound = arrFiles.Length()
            End If


            ' ****************************************************************************
            '        *** Get list of Crystal reports Label Designs***
            ' ****************************************************************************
            If IO.Directory.Exists(SHAREDPATH + "\Labels") Then
                arrFiles2 = System.IO.Directory.GetFiles(SHAREDPATH + "\Labels", "*.RPT")
                intArrFilesFound = intArrFilesFound + arrFiles2.Length()
            End If


            ' *** Allocate memory to the combined array
            If inAddDefaultFirstRecord Then
                intArrFilesFound = intArrFilesFound + 1
            End If
            If inAddNoneSecondRecord Then
                intArrFilesFound = intArrFilesFound + 1
            End If
            ' With no files and neither extra entry, the bounds are 0 To -1 and the caller gets an
            ' empty array.
            Dim arrFilesComplete(0 To intArrFilesFound - 1) As String

            ' *** Populate the combined array
            Dim arrayCounter As Integer
            Dim i As Integer
            ' arrayCounter ends as the number of leading entries (0, 1 or 2) and becomes the
            ' offset where file names start. Without the default entry, [NONE] moves to slot 0.
            If inAddDefaultFirstRecord Then
                arrFilesComplete(0) = "[USE DEFAULT LABEL]"
                arrayCounter = 1
                If inAddNoneSecondRecord Then
                    arrFilesComplete(1) = "[NONE]"
                    arrayCounter = 2
                End If
            Else
                If inAddNoneSecondRecord Then
                    arrFilesComplete(0) = "[NONE]"
                    arrayCounter = 1
                End If
            End If
            If arrFiles IsNot Nothing Then
                For i = 0 To arrFiles.Length() - 1
                    arrFilesComplete(arrayCounter + i) = arrFiles(i).Replace(SHAREDPATH + "\BarTender\Printer001\Formats\", "")
                Next
                ' After the format files are placed, the offset moves past them so the .RPT names
                ' follow with no gap.
                arrayCounter = arrayCounter + arrFiles.Length()
            End If
            If arrFiles2 IsNot Nothing Then
                For i = 0 To arrFiles2.Length() - 1
                    arrFilesComplete(arrayCounter + i) = arrFiles2(i).Replace(SHAREDPATH + "\Labels\", "")
                Next
            End If


            Return (arrFilesComplete)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "List Bartender Files", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Opens a folder picker at SHAREDPATH with new-folder creation turned off. OK copies the
    ''' chosen path into txtSharedPath only; SHAREDPATH itself is not changed here. Cancel leaves
    ''' the text box as it was.
    ''' </summary>
    Public Sub BrowseForSageAccFolder()
        Dim ofdNav As New FolderBrowserDialog()
        ofdNav.Description = "Locate the Barcode Shared folder.This folder contains the Crystal Reports and BarTender Label Formats"
        ofdNav.ShowNewFolderButton = False
        ofdNav.SelectedPath = SHAREDPATH

        If ofdNav.ShowDialog() = DialogResult.OK Then
            ffrmSettings.txtSharedPath.Text = ofdNav.SelectedPath
        Else

        End If
        ofdNav = Nothing
    End Sub

    Public Sub BrowseForDNoteFilename()
        Dim Ofd As New OpenFileDialog
        Ofd.Title = "Locate D'Note file"
        Ofd.CheckFileExists = True
        Ofd.Filter = "Crystal Reports (*.rpt)|*.rpt"
        Ofd.InitialDirectory = SHAREDPATH + "\Reports"

        If Ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Only the file name is kept (on Windows and on Mono), so C:\Shared\Reports\DNote.rpt
            ' becomes DNote.rpt. The reprint methods rebuild the path as SHAREDPATH\Reports\ plus
            ' a bare name, so the file must sit in that folder.
            ffrmSettings.txtDNote_Filename.Text = IO.Path.GetFileName(Ofd.FileName)
        Else

        End If
        Ofd = Nothing
    End Sub

    ''' <summary>
    ''' Works like the D'Note picker. Only existing *.rpt files can be chosen, the dialog opens in
    ''' SHAREDPATH\Reports, and only the bare name lands in txtInvoice_Filename. RePrintInvoice
    ''' joins SHAREDPATH\Reports with INVOICE_FILENAME to find its report.
    ''' </summary>
    Public Sub BrowseForInvoiceFilename()
        Dim Ofd As New OpenFileDialog
        Ofd.Title = "Locate Invoice file"
        Ofd.CheckFileExists = True
        Ofd.Filter = "Crystal Reports (*.rpt)|*.rpt"
        Ofd.InitialDirectory = SHAREDPATH + "\Reports"

        If Ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ffrmSettings.txtInvoice_Filename.Text = IO.Path.GetFileName(Ofd.FileName)
        Else

        End If
        Ofd = Nothing
    End Sub

    ''' <summary>
    ''' Same steps for the GRN report. The bare name goes into txtGRN_Filename, and RePrintGRN looks
    ''' under SHAREDPATH\Reports for GRN_FILENAME.
    ''' </summary>
    Public Sub BrowseForGRNFilename()
        Dim Ofd As New OpenFileDialog
        Ofd.Title = "Locate GRN file"
        Ofd.CheckFileExists = True
        Ofd.Filter = "Crystal Reports (*.rpt)|*.rpt"
        Ofd.InitialDirectory = SHAREDPATH + "\Reports"

        If Ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ffrmSettings.txtGRN_Filename.Text = IO.Path.GetFileName(Ofd.FileName)
        Else

        End If
        Ofd = Nothing
    End Sub

    ''' <summary>
    ''' Reloads dtOrderRoutes and rebinds listOrderRoutes to its DefaultView, hiding the properties
    ''' box until a route is edited. ValueMember and DisplayMember are set, the first route is
    ''' selected, and products are listed only when rows exist. OrderRoute_Delete calls back into
    ''' this method to refresh after a delete.
    ''' </summary>
    Public Sub PopulateOrderRoutes()
        Dim oSQL As New ClassSQL

        dtOrderRoutes = oSQL.Fetch(SQLFetchTable.OrderRoutes, "", -1, "", -1, -1, "", "", "")

        ' With no routes, the list is bound to the empty view so that it shows nothing.
        ffrmSettings.listOrderRoutes.DataSource = dtOrderRoutes.DefaultView
        ffrmSettings.GroupBox_OrderRouteProperties.Visible = False
        If dtOrderRoutes.Rows.Count > 0 Then
            ffrmSettings.listOrderRoutes.ValueMember = "OrderRouteID"
            ffrmSettings.listOrderRoutes.DisplayMember = "Description"

            ffrmSettings.listOrderRoutes.SelectedIndex = 0
            ' PopulateOrderRoute_Products reads CurrentOrderRouteID, which this method does not
            ' set, so the products listed are those of whatever ID that variable holds at this
            ' point.
            PopulateOrderRoute_Products()
        End If

        ' A new menu replaces the old one on every call, so each menu carries just one Edit and
        ' one Delete handler.
        ffrmSettings.ContextMenu_ListOrderRoutes = New ContextMenu
        ffrmSettings.ContextMenu_ListOrderRoutes.MenuItems.Add("&Edit", AddressOf OrderRoute_Edit)
        ffrmSettings.ContextMenu_ListOrderRoutes.MenuItems.Add("&Delete", AddressOf OrderRoute_Delete)

        oSQL = Nothing
    End Sub

    ''' <summary>
    ''' Context-menu handler. It records the selected route's ID in CurrentOrderRouteID, then fills
    ''' the editor through OrderFilterEdit. Nothing happens when no item is selected.
    ''' </summary>
    Public Sub OrderRoute_Edit(sender As Object, e As System.EventArgs)
        Dim row As DataRowView = ffrmSettings.listOrderRoutes.SelectedItem
        If Not IsNothing(row) Then
            CurrentOrderRouteID = row("OrderRouteID")
            OrderFilterEdit(CurrentOrderRouteID)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected route through WriteOrderRoutes, then reloads the list, which rebinds it
    ''' and reselects the first route. The box is hidden and the list reloaded even when nothing was
    ''' selected and nothing was deleted.
    ''' </summary>
    Public Sub OrderRoute_Delete(sender As Object, e As System.EventArgs)
        Dim oSQL As New ClassSQL

        Dim row As DataRowView = ffrmSettings.listOrderRoutes.SelectedItem
        If Not IsNothing(row) Then
            oSQL.WriteOrderRoutes(SQLAction.Delete, row("OrderRouteID"), "", "")
        End If
        ffrmSettings.GroupBox_OrderRouteProperties.Visible = False
        PopulateOrderRoutes()

        oSQL = Nothing
    End Sub

    ''' <summary>
    ''' Lists the Stock_Code of each product row fetched for CurrentOrderRouteID. The list is
    ''' cleared first, so a Nothing result leaves it empty instead of showing the previous route's
    ''' products.
    ''' </summary>
    Private Sub PopulateOrderRoute_Products()
        Dim oSQL As New ClassSQL

        Dim dtOrderRouteProducts As DataTable
        dtOrderRouteProducts = oSQL.Fetch(SQLFetchTable.OrderRouteProducts, "", CurrentOrderRouteID, "", -1, -1, "", "", "")
        ffrmSettings.ListBoxOrderFilterProducts.Items.Clear()

        If Not IsNothing(dtOrderRouteProducts) Then
            For Each row As DataRow In dtOrderRouteProducts.Rows
                ffrmSettings.ListBoxOrderFilterProducts.Items.Add(row("Stock_Code").ToString)
            Next
        End If

        oSQL = Nothing
    End Sub

    ''' <summary>
    ''' Fills the route editor from the dtOrderRoutes row whose OrderRouteID equals inOrderRouteID.
    ''' Find needs the view sorted on the key, which is why Sort is set first. Because
    ''' listOrderRoutes is bound to this same DefaultView, the sort also reorders that list. When no
    ''' row matches, Find returns -1 and the editor is left as it was.
    ''' </summary>
    Public Sub OrderFilterEdit(inOrderRouteID As Integer)
        Dim intDTindex As Integer
        Dim str_ConsolidatedPicking As String

        dtOrderRoutes.DefaultView.Sort = "OrderRouteID"
        intDTindex = dtOrderRoutes.DefaultView.Find(inOrderRouteID)
        If intDTindex > -1 Then
            ffrmSettings.GroupBox_OrderRouteProperties.Visible = True

            If Not IsDBNull(dtOrderRoutes.DefaultView(intDTindex).Item("Description")) Then
                ffrmSettings.txtOrderRouteDescription.Text = dtOrderRoutes.DefaultView(intDTindex).Item("Description")
            Else
                ffrmSettings.txtOrderRouteDescription.Text = ""
            End If

            If Not IsDBNull(dtOrderRoutes.DefaultView(intDTindex).Item("SQL_Criteria")) Then
                ffrmSettings.txtOrderRouteSQLCriteria.Text = dtOrderRoutes.DefaultView(intDTindex).Item("SQL_Criteria")
            Else
                ffrmSettings.txtOrderRouteSQLCriteria.Text = ""
            End If

            ' A NULL sort order shows ORDER_NUMBER rather than a blank, unlike the other text
            ' fields here.
            If Not IsDBNull(dtOrderRoutes.DefaultView(intDTindex).Item("SQL_SortOrder")) Then
                ffrmSettings.txtOrderRouteSQLSortOrder.Text = dtOrderRoutes.DefaultView(intDTindex).Item("SQL_SortOrder")
            Else
                ffrmSettings.txtOrderRouteSQLSortOrder.Text = "ORDER_NUMBER"
            End If

            ' IndexOf compares the stored value with INCLUDE and EXCLUDE exactly, case included.
            ' Any other text gives -1 and leaves the combo with nothing selected. NULL selects
            ' INCLUDE.
            If Not IsDBNull(dtOrderRoutes.DefaultView(intDTindex).Item("Product_Filtering")) Then
                ffrmSettings.ComboOrderFilter.SelectedIndex = ffrmSettings.ComboOrderFilter.Items.IndexOf(dtOrderRoutes.DefaultView(intDTindex).Item("Product_Filtering"))
            Else
                ffrmSettings.ComboOrderFilter.SelectedIndex = 0
            End If

            ' Products are reloaded for CurrentOrderRouteID, not for inOrderRouteID.
            ' OrderRoute_Edit sets both to the same value before calling here.
            PopulateOrderRoute_Products()

            ' *** Include New, Include Part ***
            ffrmSettings.RadioButton_OrderRoutes_NewAndPart.Checked = True
            ' *** Ignore Shortages ***
            ffrmSettings.RadioButton_OrderRoutes_IgnoreShortages.Checked = True
            ' When both include flags hold values, "Y" with "N" picks New Only and "N" with "Y"
            ' picks Part Only; other pairs keep the defaults set above. When one flag is NULL, a
            ' "Y" in the other picks New Only or Part Only. For example, IncludeNewOrders = "Y" with
            ' IncludePartOrders NULL selects New Only, while "N" and "N" keeps New and Part.
            If Not IsDBNull(dtOrderRoutes.DefaultView(intDTindex).Item("IncludeNewOrders")) _
                    And Not IsDBNull(dtOrderRoutes.DefaultView(intDTindex).Item("IncludePartOrders")) Then
                If dtOrderRoutes.DefaultView(intDTindex).Item("IncludeNewOrders") = "Y" _
                        And dtOrderRoutes.DefaultView(intDTindex).Item("IncludePartOrders") = "N" Then
                    ffrmSettings.RadioButton_OrderRoutes_NewOnly.Checked = True
                ElseIf dtOrderRoutes.DefaultView(intDTindex).Item("IncludeNewOrders") = "N" _
                        And dtOrderRoutes.DefaultView(intDTindex).Item("IncludePartOrders") = "Y" Then
                    ffrmSettings.RadioButton_OrderRoutes_PartOnly.Checked = True
                End If
            Else
                If Not IsDBNull(dtOrderRoutes.DefaultView(intDTindex).Item("IncludeNewOrders")) Then
                    If dtOrderRoutes.DefaultView(intDTindex).Item("IncludeNewOrders") = "Y" Then
                        ffrmSettings.RadioButton_OrderRoutes_NewOnly.Checked = True
                    End If
                End If
                If Not IsDBNull(dtOrderRoutes.DefaultView(intDTindex).Item("IncludePartOrders")) Then
                    If dtOrderRoutes.DefaultView(intDTindex).Item("IncludePartOrders") = "Y" Then
                        ffrmSettings.RadioButton_OrderRoutes_PartOnly.Checked = True
                    End If
                End If
            End If

            ' *** 1 in Stock ***
            If Not IsDBNull(dtOrderRoutes.DefaultView(intDTindex).Item("Shortages_1inStock")) Then
                ' The shortage buttons start at Ignore Shortages. A "Y" in Shortages_1inStock or
                ' Shortages_AllinStock checks the matching button. When both hold "Y", the
                ' AllInStock assignment runs last.
                If dtOrderRoutes.DefaultView(intDTindex).Item("Shortages_1inStock") = "Y" Then
                    ffrmSettings.RadioButton_OrderRoutes_1inStock.Checked = True
                End If
            End If

            ' *** All in Stock ***
            If Not IsDBNull(dtOrderRoutes.DefaultView(intDTindex).Item("Shortages_AllinStock")) Then
                If dtOrderRoutes.DefaultView(intDTindex).Item("Shortages_AllinStock") = "Y" Then
                    ffrmSettings.RadioButton_OrderRoutes_AllInStock.Checked = True
                End If
            End If

            ' *** Max Orders ***
            ffrmSettings.txtMaxOrders.Value = 0
            ' Max orders shows 0 when the stored value is NULL, because the reset to 0 runs first.
            If Not IsDBNull(dtOrderRoutes.DefaultView(intDTindex).Item("maxOrders")) Then
                ffrmSettings.txtMaxOrders.Value = dtOrderRoutes.DefaultView(intDTindex).Item("maxOrders")
            End If

            ' Consolidated picking shows as off unless the column holds a value. Any non-NULL
            ' value ticks the option, and its upper-cased text picks the grouping: DELADDR gives
            ' index 1, COURIER index 2, and anything else index 0 (By Customer). For example,
            ' "courier" becomes COURIER and selects By Customer, Del. Address and Courier.
            ffrmSettings.optConsolidatedPickingEnabled.Checked = False
            ffrmSettings.ComboConsolidatedPicking.Enabled = False

            If Not IsDBNull(dtOrderRoutes.DefaultView(intDTindex).Item("ConsolidatedPicking")) Then
                ffrmSettings.optConsolidatedPickingEnabled.Checked = True
                str_ConsolidatedPicking = dtOrderRoutes.DefaultView(intDTindex).Item("ConsolidatedPicking").ToString.ToUpper
                If str_ConsolidatedPicking = "DELADDR" Then
                    ffrmSettings.ComboConsolidatedPicking.SelectedIndex = 1
                Else
                    If str_ConsolidatedPicking = "COURIER" Then
                        ffrmSettings.ComboConsolidatedPicking.SelectedIndex = 2
                    Else
                        ffrmSettings.ComboConsolidatedPicking.SelectedIndex = 0
                    End If
                End If
            End If

            ' A NULL warehouse clears the box, so a value from a previously edited route does not
            ' carry over.
            If Not IsDBNull(dtOrderRoutes.DefaultView(intDTindex).Item("Warehouse")) Then
                ffrmSettings.txtOrderRouteWarehouse.Text = dtOrderRoutes.DefaultView(intDTindex).Item("Warehouse")
            Else
                ffrmSettings.txtOrderRouteWarehouse.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tests the criteria typed in the editor in three steps: write them to the route, ask
    ''' WriteOrderRoutes to validate, then write the earlier criteria back. The order matters,
    ''' because the Validate call passes only the ID and so works on what is stored. The values
    ''' restored come from dtOrderRoutes as last fetched, not from a fresh read.
    ''' </summary>
    Public Function ValidateSLQCriteria(inOrderRouteID As Integer) As Boolean
        Dim oSQL As New ClassSQL
        Dim str_OriginalSQLParams As String
        Dim str_OriginalSQLSorts As String
        Dim intDTindex As Integer


        ' *** Get original Criteria ***
        dtOrderRoutes.DefaultView.Sort = "OrderRouteID"
        intDTindex = dtOrderRoutes.DefaultView.Find(inOrderRouteID)
        If intDTindex > -1 Then
            If Not IsDBNull(dtOrderRoutes.DefaultView(intDTindex).Item("SQL_Criteria")) Then
                str_OriginalSQLParams = dtOrderRoutes.DefaultView(intDTindex).Item("SQL_Criteria")
            End If
            If Not IsDBNull(dtOrderRoutes.DefaultView(intDTindex).Item("SQL_SortOrder")) Then
                str_OriginalSQLSorts = dtOrderRoutes.DefaultView(intDTindex).Item("SQL_SortOrder")
            End If
        End If


        ' *** Write the new criteria and validate them
        oSQL.WriteOrderRoutes(SQLAction.UpdateCriteria, inOrderRouteID, ffrmSettings.txtOrderRouteSQLCriteria.Text, ffrmSettings.txtOrderRouteSQLSortOrder.Text)
        ' The result comes from the Validate call. The restore below runs whatever that result is.
        ValidateSLQCriteria = oSQL.WriteOrderRoutes(SQLAction.Validate, inOrderRouteID, "", "")

        ' *** Restore the original criteria
        oSQL.WriteOrderRoutes(SQLAction.UpdateCriteria, inOrderRouteID, str_OriginalSQLParams, str_OriginalSQLSorts)

        ' Closes the shared CONN connection once the three writes are done.
        CONN.Close()
        oSQL = Nothing
    End Function

    Public Sub RePrintGDN(ByVal inGDNid As Integer)
        Dim oReport As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim connectionInfo As CrystalDecisions.Shared.ConnectionInfo
        Dim crTable As CrystalDecisions.CrystalReports.Engine.Table
        Dim myTableLogOnInfo As CrystalDecisions.Shared.TableLogOnInfo = New CrystalDecisions.Shared.TableLogOnInfo()
        Dim frm As New frmShowReport
        Dim str_DNoteFilename As String

        str_DNoteFilename = SHAREDPATH + "\Reports\" + DNOTE_FILENAME
        If IO.File.Exists(str_DNoteFilename) Then
            Cursor.Current = Cursors.WaitCursor


            Try
                ' CONNECTION_SQL is turned into the ConnectionInfo that every table in the report
                ' is given below.
                connectionInfo = ConnectCrystalReports(CONNECTION_SQL)

                oReport.Load(str_DNoteFilename)

                ' *** Connect SQL database tables
                For Each crTable In oReport.Database.Tables
                    myTableLogOnInfo = crTable.LogOnInfo
                    myTableLogOnInfo.ConnectionInfo = connectionInfo
                    crTable.ApplyLogOnInfo(myTableLogOnInfo)
                    crTable.Location = connectionInfo.DatabaseName + ".dbo." + crTable.Location.Substring(crTable.Location.LastIndexOf(".") + 1)
                Next

                ' Parameters are set after the table loop. @versRequest is always passed as an
                ' empty string.
                oReport.SetParameterValue("@GDN_ID", inGDNid)
                oReport.SetParameterValue("@versRequest", "")

                ' *** Output
                frm.Text = "Reprint GDN"

                frm.WindowState = FormWindowState.Maximized
                frm.CrystalReportViewer1.ShowRefreshButton = False
                frm.CrystalReportViewer1.ShowGroupTreeButton = False
                frm.CrystalReportViewer1.EnableDrillDown = False
                frm.CrystalReportViewer1.DisplayGroupTree = False
                frm.CrystalReportViewer1.ReportSource = oReport
                ' Show is not modal, so the method returns while the viewer stays open. The viewer
                ' goes on using the report after the local oReport variable is cleared at the end.
                frm.Show()
            Catch ex As Exception
                ' On any failure the viewer form is closed and the error message is shown. The
                ' cursor is still reset below.
                frm.Close()
                MessageBox.Show(ex.Message, "Failed to Print", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            Cursor.Current = Cursors.Default

        Else
            MessageBox.Show("Error. Report file is missing: " + str_DNoteFilename, "Failed to Print", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        oReport = Nothing
    End Sub

    Public Sub RePrintGRN(ByVal inGRNid As Integer)
        Dim oReport As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim connectionInfo As CrystalDecisions.Shared.ConnectionInfo
        Dim crTable As CrystalDecisions.CrystalReports.Engine.Table
        Dim myTableLogOnInfo As CrystalDecisions.Shared.TableLogOnInfo = New CrystalDecisions.Shared.TableLogOnInfo()
        Dim frm As New frmShowReport
        Dim str_GRNFilename As String

        str_GRNFilename = SHAREDPATH + "\Reports\" + GRN_FILENAME
        If IO.File.Exists(str_GRNFilename) Then
            Cursor.Current = Cursors.WaitCursor


            Try
                connectionInfo = ConnectCrystalReports(CONNECTION_SQL)
                oReport.Load(str_GRNFilename)

                ' *** Connect SQL database tables
                For Each crTable In oReport.Database.Tables
                    myTableLogOnInfo = crTable.LogOnInfo
                    myTableLogOnInfo.ConnectionInfo = connectionInfo
                    crTable.ApplyLogOnInfo(myTableLogOnInfo)
                    crTable.Location = connectionInfo.DatabaseName + ".dbo." + crTable.Location.Substring(crTable.Location.LastIndexOf(".") + 1)
                Next

                oReport.SetParameterValue("@GRN_ID", inGRNid)
                oReport.SetParameterValue("@versRequest", "")

                ' *** Output
                frm.Text = "Reprint GRN"

                frm.WindowState = FormWindowState.Maximized
                frm.CrystalReportViewer1.ShowRefreshButton = False
                frm.CrystalReportViewer1.ShowGroupTreeButton = False
                frm.CrystalReportViewer1.EnableDrillDown = False
                frm.CrystalReportViewer1.DisplayGroupTree = False
                frm.CrystalReportViewer1.ReportSource = oReport
                frm.Show()
            Catch ex As Exception
                frm.Close()
                MessageBox.Show(ex.Message, "Failed to Print", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            Cursor.Current = Cursors.Default

        Else
            MessageBox.Show("Error. Report file is missing: " + str_GRNFilename, "Failed to Print", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        oReport = Nothing
    End Sub

    Public Sub RePrintInvoice(ByVal inInvoiceNumber As Integer)
        Dim oReport As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim connectionInfo As CrystalDecisions.Shared.ConnectionInfo
        Dim crTable As CrystalDecisions.CrystalReports.Engine.Table
        Dim myTableLogOnInfo As CrystalDecisions.Shared.TableLogOnInfo = New CrystalDecisions.Shared.TableLogOnInfo()
        Dim frm As New frmShowReport
        Dim str_InvoiceFilename As String

        str_InvoiceFilename = SHAREDPATH + "\Reports\" + INVOICE_FILENAME
        If IO.File.Exists(str_InvoiceFilename) Then
            Cursor.Current = Cursors.WaitCursor


            Try
                connectionInfo = ConnectCrystalReports(CONNECTION_SQL)

                oReport.Load(str_InvoiceFilename)

                ' *** Connect SQL database tables
                For Each crTable In oReport.Database.Tables
                    myTableLogOnInfo = crTable.LogOnInfo
                    myTableLogOnInfo.ConnectionInfo = connectionInfo
                    crTable.ApplyLogOnInfo(myTableLogOnInfo)
                    crTable.Location = connectionInfo.DatabaseName + ".dbo." + crTable.Location.Substring(crTable.Location.LastIndexOf(".") + 1)
                Next

                oReport.SetParameterValue("@Invoice_Number", inInvoiceNumber)
                oReport.SetParameterValue("@versRequest", "")

                ' *** Output
                frm.Text = "Reprint Invoice"

                frm.WindowState = FormWindowState.Maximized
                frm.CrystalReportViewer1.ShowRefreshButton = False
                frm.CrystalReportViewer1.ShowGroupTreeButton = False
                frm.CrystalReportViewer1.EnableDrillDown = False
                frm.CrystalReportViewer1.DisplayGroupTree = False
                frm.CrystalReportViewer1.ReportSource = oReport
                frm.Show()
            Catch ex As Exception
                frm.Close()
                MessageBox.Show(ex.Message, "Failed to Print", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            Cursor.Current = Cursors.Default

        Else
            MessageBox.Show("Error. Report file is missing: " + str_InvoiceFilename, "Failed to Print", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        oReport = Nothing
    End Sub

    ''' <summary>
    ''' Fills six default-label combos, each listing [NONE] first and then the label files. Each
    ''' combo gets its own array from a separate call. Combos bound to one shared list would share a
    ''' single position through the form's BindingContext, so a pick in one would move the others. A
    ''' missing SHAREDPATH shows a warning and leaves the combos as they were.
    ''' </summary>
    Public Sub PopulateDefaultBartenderFormats()
        If IO.Directory.Exists(SHAREDPATH) Then
            ffrmSettings.Combo_Default_Barcode_Label.DataSource = GetAllBartenderFiles(False, True)
            ffrmSettings.Combo_Default_Shelf_Label.DataSource = GetAllBartenderFiles(False, True)
            ffrmSettings.Combo_Default_Serial_Label.DataSource = GetAllBartenderFiles(False, True)
            ffrmSettings.Combo_Default_Despatch_Label.DataSource = GetAllBartenderFiles(False, True)
            ffrmSettings.Combo_Shipping_Label.DataSource = GetAllBartenderFiles(False, True)
            ffrmSettings.Combo_Pallet_Label.DataSource = GetAllBartenderFiles(False, True)
        Else
            MessageBox.Show("Directory path is invalid: " + SHAREDPATH, "Path Not Found", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ' ** Task Scheduler **
    Public Sub ResetTaskScheduler()
        ' Blanks the task editor. The type list is rebuilt with ten types in the order that
        ' EditTaskScheduler maps to indexes 0 to 9, so inserting or reordering an Add here shifts
        ' that mapping. Nothing is selected until a task is loaded.
        ffrmSettings.comboTaskType.Items.Clear()
        ffrmSettings.comboTaskType.Items.Add("DESPATCH EMAIL")
        ffrmSettings.comboTaskType.Items.Add("GRN")
        ffrmSettings.comboTaskType.Items.Add("GRN2")
        ffrmSettings.comboTaskType.Items.Add("EXCHRATE YAHOO")
        ffrmSettings.comboTaskType.Items.Add("EMAIL REPORT PDF")
        ffrmSettings.comboTaskType.Items.Add("REPORT PDF")
        ffrmSettings.comboTaskType.Items.Add("STORED PROC")
        ffrmSettings.comboTaskType.Items.Add("COST PRICES")
        ffrmSettings.comboTaskType.Items.Add("SOP EMAIL")
        ffrmSettings.comboTaskType.Items.Add("IMPORT GEOPOST")
        ffrmSettings.comboTaskType.SelectedIndex = -1

        ffrmSettings.txtTaskID.Text = ""
        ffrmSettings.txtTaskDescription.Text = ""
        ffrmSettings.txtTaskSQLStoredProcedure.Text = ""
        ffrmSettings.txtTaskCrystalReport.Text = ""
        ffrmSettings.txtTaskEmailBcc.Text = ""
        ffrmSettings.txtTaskEmailSubject.Text = ""
        ffrmSettings.txtTaskEmailCc.Text = ""
        ffrmSettings.txtTaskEmailTo.Text = ""
        ffrmSettings.txtTaskEmailFrom.Text = ""
        ffrmSettings.txtTaskEmailFromDisplayName.Text = ""
        ffrmSettings.txtTaskEmailBody.Text = ""
        ffrmSettings.txtTaskPrinterName.Text = ""
        ffrmSettings.txtTaskArchiveFolder.Text = ""

        ffrmSettings.optTaskEmailAttachments_GDN.Checked = False
        ffrmSettings.optTaskEmailAttachments_Invoice.Checked = False
        ffrmSettings.optTaskEmailAttachments_GDN.Enabled = True
        ffrmSettings.optTaskEmailAttachments_Invoice.Enabled = True

        ffrmSettings.txtTaskCurrenctCodes.Text = ""

        ' The two percent boxes are cleared through their TextBox base, then limited to 0 to 100
        ' with two decimal places.
        CType(ffrmSettings.txtTaskCurrencyVariationPercent, TextBox).Text = ""
        ffrmSettings.txtTaskCurrencyVariationPercent.MinValue = 0.0
        ffrmSettings.txtTaskCurrencyVariationPercent.MaxValue = 100.0
        ffrmSettings.txtTaskCurrencyVariationPercent.DecimalPlaces = 2

        CType(ffrmSettings.txtTaskCurrencyAddPercent, TextBox).Text = ""
        ffrmSettings.txtTaskCurrencyAddPercent.MinValue = 0.0
        ffrmSettings.txtTaskCurrencyAddPercent.MaxValue = 100.0
        ffrmSettings.txtTaskCurrencyAddPercent.DecimalPlaces = 2

        ffrmSettings.txtTaskExportFilename.Text = ""
        ffrmSettings.txtTaskExportFiletype.Text = ""

        ffrmSettings.txtTaskOutputFilename.Text = ""
        ffrmSettings.optTaskOutputfilenameAppendDatetime.Checked = False

        ffrmSettings.ComboTaskSalesReps_ToCcBcc.Items.Clear()
        ffrmSettings.ComboTaskSalesReps_ToCcBcc.Items.Add("To")
        ffrmSettings.ComboTaskSalesReps_ToCcBcc.Items.Add("Cc")
        ffrmSettings.ComboTaskSalesReps_ToCcBcc.Items.Add("Bcc")
        ffrmSettings.ComboTaskSalesReps_ToCcBcc.SelectedIndex = -1

        ' DataSource is set to Nothing before ResetGridTaskSQLParameters clears and re-adds the
        ' columns, so the previous task's parameters disappear.
        ffrmSettings.gridTaskSQLParameters.DataSource = Nothing
        ResetGridTaskSQLParameters()
    End Sub

    ''' <summary>
    ''' Resets the editor, reloads dtTaskScheduler and binds ListTaskScheduler to its DefaultView,
    ''' showing TaskIDAndDescription and using TaskID as the value. The editor panel, Panel2, stays
    ''' hidden until a task is edited. The first task is selected when any exist, and the Edit and
    ''' Delete menu is rebuilt on each call.
    ''' </summary>
    Public Sub PopulateTaskScheduler()
        Dim oSQL As New ClassSQL

        ' *** Reset Task scheduler
        ResetTaskScheduler()

        ' *** Populate task scheduler
        dtTaskScheduler = oSQL.Fetch(SQLFetchTable.TaskScheduler, "", -1, "", -1, -1, "", "", "")
        ffrmSettings.ListTaskScheduler.DataSource = dtTaskScheduler.DefaultView
        ffrmSettings.ListTaskScheduler.ValueMember = "TaskID"
        ffrmSettings.ListTaskScheduler.DisplayMember = "TaskIDAndDescription"
        ffrmSettings.SplitContainer1.Panel2.Visible = False

        If ffrmSettings.ListTaskScheduler.Items.Count > 0 Then
            ffrmSettings.ListTaskScheduler.SelectedIndex = 0
        End If

        ffrmSettings.ContextMenu_ListTaskScheduler = New ContextMenu()
        ffrmSettings.ContextMenu_ListTaskScheduler.MenuItems.Add("&Edit", AddressOf TaskScheduler_Edit)
        ffrmSettings.ContextMenu_ListTaskScheduler.MenuItems.Add("&Delete", AddressOf TaskScheduler_Delete)

        oSQL = Nothing
    End Sub

    ''' <summary>
    ''' Stores the selected TaskID in CurrentTaskID and opens that task in the editor. With no
    ''' selection, nothing happens.
    ''' </summary>
    Public Sub TaskScheduler_Edit(sender As Object, e As System.EventArgs)
        Dim row As DataRowView = ffrmSettings.ListTaskScheduler.SelectedItem
        If Not IsNothing(row) Then
            CurrentTaskID = row("TaskID")
            EditTaskScheduler(CurrentTaskID)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected task by ID through WriteTaskScheduler with SQLAction.Delete. Every
    ''' other argument is blank, False, -1 or Nothing. The editor is hidden and the list reloaded
    ''' even when no task was selected.
    ''' </summary>
    Public Sub TaskScheduler_Delete(sender As Object, e As System.EventArgs)
        Dim oSQL As New ClassSQL

        Dim row As DataRowView = ffrmSettings.ListTaskScheduler.SelectedItem
        If Not IsNothing(row) Then
            oSQL.WriteTaskScheduler(SQLAction.Delete, row("TaskID"), "", "", "", "", "", "", "", "", "", "", False, False, "", "", "", "", "", -1, -1, "", Nothing, "", "", "", False)
        End If
        ffrmSettings.SplitContainer1.Panel2.Visible = False
        PopulateTaskScheduler()

        oSQL = Nothing
    End Sub

    ''' <summary>
    ''' Loads the row whose TaskID equals inTaskID into the editor. The view is sorted on TaskID so
    ''' that Find can search it, and the sort also orders ListTaskScheduler, which is bound to the
    ''' same view. ResetTaskScheduler runs first, so each NULL column leaves its field blank or
    ''' unticked. An unknown ID changes nothing.
    ''' </summary>
    Public Sub EditTaskScheduler(inTaskID As String)
        Dim str_TaskEmail_SalesReps_ToCcBcc As String
        Dim intIndex As Integer
        Dim intParam As Integer
        Dim dataTableCurrency As DataTable
        Dim dataColumn1 As DataColumn
        Dim dataColumn2 As DataColumn
        Dim dataRow As DataRow
        Dim str_TaskType As String

        dtTaskScheduler.DefaultView.Sort = "TaskID"
        intIndex = dtTaskScheduler.DefaultView.Find(inTaskID)
        If intIndex > -1 Then
            ' *** Reset Task Process 
            ResetTaskScheduler()
            ffrmSettings.SplitContainer1.Panel2.Visible = True


            ffrmSettings.txtTaskID.Text = dtTaskScheduler.DefaultView(intIndex).Item("TaskID")

            ' The stored type is upper-cased and matched to its place in the list
            ' ResetTaskScheduler builds. For example, "grn2" becomes GRN2 and selects index 2. A
            ' NULL or unrecognised type keeps the -1 set by the reset, so no type is shown.
            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("TaskType")) Then
                str_TaskType = dtTaskScheduler.DefaultView(intIndex).Item("TaskType").ToString.ToUpper
                If str_TaskType = "DESPATCH EMAIL" Then
                    ffrmSettings.comboTaskType.SelectedIndex = 0
                Else
                    If str_TaskType = "GRN" Then
                        ffrmSettings.comboTaskType.SelectedIndex = 1
                    Else
                        If str_TaskType = "GRN2" Then
                            ffrmSettings.comboTaskType.SelectedIndex = 2
                        Else
                            If str_TaskType = "EXCHRATE YAHOO" Then
                                ffrmSettings.comboTaskType.SelectedIndex = 3
                            Else
                                If str_TaskType = "EMAIL REPORT PDF" Then
                                    ffrmSettings.comboTaskType.SelectedIndex = 4
                                Else
                                    If str_TaskType = "REPORT PDF" Then
                                        ffrmSettings.comboTaskType.SelectedIndex = 5
                                    Else
                                        If str_TaskType = "STORED PROC" Then
                                            ffrmSettings.comboTaskType.SelectedIndex = 6
                                        Else
                                            If str_TaskType = "COST PRICES" Then
                                                ffrmSettings.comboTaskType.SelectedIndex = 7
                                            Else
                                                If str_TaskType = "SOP EMAIL" Then
                                                    ffrmSettings.comboTaskType.SelectedIndex = 8
                                                Else
                                                    If str_TaskType = "IMPORT GEOPOST" Then
                                                        ffrmSettings.comboTaskType.SelectedIndex = 9
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Else
            End If

            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Description")) Then
                ffrmSettings.txtTaskDescription.Text = dtTaskScheduler.DefaultView(intIndex).Item("Description")
            End If

            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Email_Subject")) Then
                ffrmSettings.txtTaskEmailSubject.Text = dtTaskScheduler.DefaultView(intIndex).Item("Email_Subject")
            End If

            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Email_To")) Then
                ffrmSettings.txtTaskEmailTo.Text = dtTaskScheduler.DefaultView(intIndex).Item("Email_To")
            End If
            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Email_From")) Then
                ffrmSettings.txtTaskEmailFrom.Text = dtTaskScheduler.DefaultView(intIndex).Item("Email_From")
            End If
            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Email_From_DisplayName")) Then
                ffrmSettings.txtTaskEmailFromDisplayName.Text = dtTaskScheduler.DefaultView(intIndex).Item("Email_From_DisplayName")
            End If
            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Email_Body")) Then
                ffrmSettings.txtTaskEmailBody.Text = dtTaskScheduler.DefaultView(intIndex).Item("Email_Body")
            End If
            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Email_Cc")) Then
                ffrmSettings.txtTaskEmailCc.Text = dtTaskScheduler.DefaultView(intIndex).Item("Email_Cc")
            End If
            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Email_Bcc")) Then
                ffrmSettings.txtTaskEmailBcc.Text = dtTaskScheduler.DefaultView(intIndex).Item("Email_Bcc")
            End If

            ' TO, CC and BCC, in any case, map to indexes 0, 1 and 2 of the recipient combo. NULL
            ' or any other value leaves the combo empty.
            ffrmSettings.ComboTaskSalesReps_ToCcBcc.SelectedIndex = -1
            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Email_SalesReps_ToCcBcc")) Then
                str_TaskEmail_SalesReps_ToCcBcc = dtTaskScheduler.DefaultView(intIndex).Item("Email_SalesReps_ToCcBcc").ToString.ToUpper
                If str_TaskEmail_SalesReps_ToCcBcc = "TO" Then
                    ffrmSettings.ComboTaskSalesReps_ToCcBcc.SelectedIndex = 0
                Else
                    If str_TaskEmail_SalesReps_ToCcBcc = "CC" Then
                        ffrmSettings.ComboTaskSalesReps_ToCcBcc.SelectedIndex = 1
                    Else
                        If str_TaskEmail_SalesReps_ToCcBcc = "BCC" Then
                            ffrmSettings.ComboTaskSalesReps_ToCcBcc.SelectedIndex = 2
                        End If
                    End If
                End If
            End If

            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Crystal_ReportFilename")) Then
                ffrmSettings.txtTaskCrystalReport.Text = dtTaskScheduler.DefaultView(intIndex).Item("Crystal_ReportFilename")
            End If
            ' Crystal_DataSource and SQL_StoredProcedure both fill txtTaskSQLStoredProcedure.
            ' SQL_StoredProcedure is read later, so when it is not NULL its value replaces the
            ' Crystal_DataSource one.
            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Crystal_DataSource")) Then
                ffrmSettings.txtTaskSQLStoredProcedure.Text = dtTaskScheduler.DefaultView(intIndex).Item("Crystal_DataSource")
            End If
            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("PrinterName")) Then
                ffrmSettings.txtTaskPrinterName.Text = dtTaskScheduler.DefaultView(intIndex).Item("PrinterName")
            End If

            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Archive_Folder")) Then
                ffrmSettings.txtTaskArchiveFolder.Text = dtTaskScheduler.DefaultView(intIndex).Item("Archive_Folder")
            End If

            ' Each attachment option is ticked only by a "Y" in either case. NULL or any other
            ' value leaves it unticked.
            ffrmSettings.optTaskEmailAttachments_GDN.Checked = False
            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Email_Attachments_GDN")) Then
                If dtTaskScheduler.DefaultView(intIndex).Item("Email_Attachments_GDN").ToString.ToUpper = "Y" Then
                    ffrmSettings.optTaskEmailAttachments_GDN.Checked = True
                End If
            End If
            ffrmSettings.optTaskEmailAttachments_Invoice.Checked = False
            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Email_Attachments_Invoice")) Then
                If dtTaskScheduler.DefaultView(intIndex).Item("Email_Attachments_Invoice").ToString.ToUpper = "Y" Then
                    ffrmSettings.optTaskEmailAttachments_Invoice.Checked = True
                End If
            End If

            ' *** Currency 
            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Currency")) Then
                ffrmSettings.txtTaskCurrenctCodes.Text = dtTaskScheduler.DefaultView(intIndex).Item("Currency")
            End If

            ' *** SQL Stored Procedure ***
            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("SQL_StoredProcedure")) Then
                ffrmSettings.txtTaskSQLStoredProcedure.Text = dtTaskScheduler.DefaultView(intIndex).Item("SQL_StoredProcedure")
            End If

            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Currency_Variation_Percent")) Then
                ffrmSettings.txtTaskCurrencyVariationPercent.Value = dtTaskScheduler.DefaultView(intIndex).Item("Currency_Variation_Percent")
            End If

            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Currency_Add_Percent")) Then
                ffrmSettings.txtTaskCurrencyAddPercent.Value = dtTaskScheduler.DefaultView(intIndex).Item("Currency_Add_Percent")
            End If

            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("ExportFileName")) Then
                ffrmSettings.txtTaskExportFilename.Text = dtTaskScheduler.DefaultView(intIndex).Item("ExportFileName")
            End If
            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("ExportFileType")) Then
                ffrmSettings.txtTaskExportFiletype.Text = dtTaskScheduler.DefaultView(intIndex).Item("ExportFileType")
            End If

            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Output_FileName")) Then
                ffrmSettings.txtTaskOutputFilename.Text = dtTaskScheduler.DefaultView(intIndex).Item("Output_FileName")
            End If
            ' Only a "Y", in either case, ticks the append-date option; the reset already left it
            ' unticked for every other value.
            If Not IsDBNull(dtTaskScheduler.DefaultView(intIndex).Item("Output_Filename_AppendDateTime")) Then
                If dtTaskScheduler.DefaultView(intIndex).Item("Output_Filename_AppendDateTime").ToString.ToUpper = "Y" Then
                    ffrmSettings.optTaskOutputfilenameAppendDatetime.Checked = True
                End If
            End If


            ' *** Populate dataGrid
            dataTableCurrency = New DataTable()

            'Create Columns
            '   1. Create
            dataColumn1 = New DataColumn("Name")
            ' The parameter table has two string columns named Name and Value. These match the
            ' DataPropertyName values ResetGridTaskSQLParameters sets, so the grid's fixed columns
            ' pick them up.
            dataColumn1.DataType = System.Type.GetType("System.String")
            '   2. Add the columns to the table
            dataTableCurrency.Columns.Add(dataColumn1)
            '   3. Deallocate memory
            dataColumn1 = Nothing

            '   1. Create
            dataColumn2 = New DataColumn("Value")
            dataColumn2.DataType = System.Type.GetType("System.String")
            '   2. Add the columns to the table
            dataTableCurrency.Columns.Add(dataColumn2)
            '   3. Deallocate memory
            dataColumn2 = Nothing


            ' *** Add rows of Data
            For intParam = 1 To 9
                '   1. Create
                dataRow = dataTableCurrency.NewRow()
                '   2. Assign values
                dataRow.Item("Name") = dtTaskScheduler.DefaultView(intIndex).Item("SQL_ParamName_" + intParam.ToString)
                ' Nine rows are always added, one for each numbered pair. For intParam = 3, the
                ' row takes SQL_ParamName_3 and SQL_ParamValue_3. NULL columns are copied as
                ' DBNull, so unused pairs appear as empty rows.
                dataRow.Item("Value") = dtTaskScheduler.DefaultView(intIndex).Item("SQL_ParamValue_" + intParam.ToString)
                '   3. Add the row to the table
                dataTableCurrency.Rows.Add(dataRow)
            Next

            ' Binding happens after ResetTaskScheduler has rebuilt the grid, so the nine rows show
            ' in its two columns. Edits in the grid change only dataTableCurrency, not
            ' dtTaskScheduler.
            ffrmSettings.gridTaskSQLParameters.DataSource = dataTableCurrency
        End If
    End Sub

End Class
