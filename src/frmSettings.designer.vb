Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabTCSettings = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label80 = New System.Windows.Forms.Label
        Me.txtTCPServerPort = New BLControls_2005.BLNumericBox
        Me.CheckBox_BarTenderInstalledLocal = New System.Windows.Forms.CheckBox
        Me.btnBrowse_SharedFolder = New System.Windows.Forms.Button
        Me.txtTCPServerAddress = New System.Windows.Forms.TextBox
        Me.txtSharedPath = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtScreenRefresh = New BLControls_2005.BLNumericBox
        Me.ComboTapToSelect = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.ComboCEShortOrFull = New System.Windows.Forms.ComboBox
        Me.ComboAllowNegativeStock = New System.Windows.Forms.ComboBox
        Me.ComboDecimalPlaces = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Combo_Pallet_Label = New System.Windows.Forms.ComboBox
        Me.Label123 = New System.Windows.Forms.Label
        Me.Combo_Shipping_Label = New System.Windows.Forms.ComboBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Combo_Default_Despatch_Label = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Combo_Default_Serial_Label = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Combo_Default_Shelf_Label = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Combo_Default_Barcode_Label = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ComboDefaultBarcodeFixed2 = New System.Windows.Forms.ComboBox
        Me.ComboDefaultBarcode2 = New System.Windows.Forms.ComboBox
        Me.ComboDefaultBarcodeFixed1 = New System.Windows.Forms.ComboBox
        Me.ComboDefaultBarcode1 = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtSageUser3Password = New System.Windows.Forms.TextBox
        Me.txtSageUser2Password = New System.Windows.Forms.TextBox
        Me.txtSageUser1Password = New System.Windows.Forms.TextBox
        Me.txtSageUser3 = New System.Windows.Forms.TextBox
        Me.txtSageUser2 = New System.Windows.Forms.TextBox
        Me.txtSageUser1 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboSageVersion = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnSaveTCSettings = New System.Windows.Forms.Button
        Me.TabAdvancedSettings = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.btnSaveAdvancedSettings = New System.Windows.Forms.Button
        Me.GroupBox_SOPSettings = New System.Windows.Forms.GroupBox
        Me.ComboSOPItemQtyInput = New System.Windows.Forms.ComboBox
        Me.Label122 = New System.Windows.Forms.Label
        Me.ComboGDN_InvoiceWrite = New System.Windows.Forms.ComboBox
        Me.Label109 = New System.Windows.Forms.Label
        Me.opt_AlwaysHoldDespatchOnSOPsave = New System.Windows.Forms.CheckBox
        Me.opt_PartDeliverRequiresPIN = New System.Windows.Forms.CheckBox
        Me.optHeldDespatch_UpdateInvoiceDate = New System.Windows.Forms.CheckBox
        Me.optLockSOP = New System.Windows.Forms.CheckBox
        Me.txtDefaultNumberOfParcels = New BLControls_2005.BLNumericBox
        Me.Label103 = New System.Windows.Forms.Label
        Me.optPromptConsignmentWeight = New System.Windows.Forms.CheckBox
        Me.optPromptConsignmentNumberOfParcels = New System.Windows.Forms.CheckBox
        Me.optSOPUnAllocateRemaining = New System.Windows.Forms.CheckBox
        Me.optPromptConsignmentRef = New System.Windows.Forms.CheckBox
        Me.ComboSOPShowNotes = New System.Windows.Forms.ComboBox
        Me.Label86 = New System.Windows.Forms.Label
        Me.optPromptConsignmentBeforeSavingSOP = New System.Windows.Forms.CheckBox
        Me.optPromptCourier = New System.Windows.Forms.CheckBox
        Me.ComboSOPTray = New System.Windows.Forms.ComboBox
        Me.Label84 = New System.Windows.Forms.Label
        Me.optShowSOPRemaining = New System.Windows.Forms.CheckBox
        Me.ComboSOPJourney = New System.Windows.Forms.ComboBox
        Me.Label82 = New System.Windows.Forms.Label
        Me.txtDNote_NumberOfCopies = New BLControls_2005.BLNumericBox
        Me.ComboSOPAutoPrintShippingLabel = New System.Windows.Forms.ComboBox
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.btnBrowse_DNoteFilename = New System.Windows.Forms.Button
        Me.txtDNote_Filename = New System.Windows.Forms.TextBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.ComboSOPVerifyDNote = New System.Windows.Forms.ComboBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.ComboSOPSortOrder = New System.Windows.Forms.ComboBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.GroupBox_POPSettings = New System.Windows.Forms.GroupBox
        Me.ComboPOPItemQtyInput = New System.Windows.Forms.ComboBox
        Me.Label101 = New System.Windows.Forms.Label
        Me.optPromptGRN = New System.Windows.Forms.CheckBox
        Me.ComboPOPAllowAddOrderLines = New System.Windows.Forms.ComboBox
        Me.Label124 = New System.Windows.Forms.Label
        Me.optLockPOP = New System.Windows.Forms.CheckBox
        Me.ComboPOPShowNotes = New System.Windows.Forms.ComboBox
        Me.ComboPOPJourney = New System.Windows.Forms.ComboBox
        Me.Label87 = New System.Windows.Forms.Label
        Me.Label85 = New System.Windows.Forms.Label
        Me.txtGRN_NumberOfCopies = New BLControls_2005.BLNumericBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.btnBrowse_GRNFilename = New System.Windows.Forms.Button
        Me.txtGRN_Filename = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.ComboPOPQuantityValidated = New System.Windows.Forms.ComboBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.ComboPOPIncludeNonAlloc = New System.Windows.Forms.ComboBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.ComboPOPFetchSortOrder = New System.Windows.Forms.ComboBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.GroupBoxMultipleLocations = New System.Windows.Forms.GroupBox
        Me.optStockMovementPermitZeroPriority = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtNewLocations_DefaultPutAwayPriority = New BLControls_2005.BLNumericBox
        Me.Label81 = New System.Windows.Forms.Label
        Me.txtNewLocations_DefaultPickingPriority = New BLControls_2005.BLNumericBox
        Me.Label127 = New System.Windows.Forms.Label
        Me.ComboTraceableItem_QtyDefault_SOP = New System.Windows.Forms.ComboBox
        Me.Label102 = New System.Windows.Forms.Label
        Me.ComboSufficientStockLevels = New System.Windows.Forms.ComboBox
        Me.optPromptStockMovementRef = New System.Windows.Forms.CheckBox
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.Label61 = New System.Windows.Forms.Label
        Me.txtInvoice_NumberOfCopies = New BLControls_2005.BLNumericBox
        Me.btnBrowse_InvoiceFilename = New System.Windows.Forms.Button
        Me.txtInvoice_Filename = New System.Windows.Forms.TextBox
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.TabSerials = New System.Windows.Forms.TabPage
        Me.GroupBox21 = New System.Windows.Forms.GroupBox
        Me.optSOPBOM_Enabled = New System.Windows.Forms.CheckBox
        Me.optBOM_MakeFinalAssembliesOnly = New System.Windows.Forms.CheckBox
        Me.optBOM_KitWithOrder_VerifyOnly = New System.Windows.Forms.CheckBox
        Me.GroupBox_SerialSettings = New System.Windows.Forms.GroupBox
        Me.Label67 = New System.Windows.Forms.Label
        Me.txtSerial_ConcatanatedChars = New System.Windows.Forms.TextBox
        Me.txtSerialFormat = New System.Windows.Forms.TextBox
        Me.Label66 = New System.Windows.Forms.Label
        Me.CheckBox_SerialConcatanatedChars = New System.Windows.Forms.CheckBox
        Me.CheckBox_SerialFormat = New System.Windows.Forms.CheckBox
        Me.Label65 = New System.Windows.Forms.Label
        Me.TabOrderRouting = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.btnOrderRoutNew = New System.Windows.Forms.Button
        Me.listOrderRoutes = New System.Windows.Forms.ListBox
        Me.GroupBox_OrderRouteProperties = New System.Windows.Forms.GroupBox
        Me.txtOrderRouteWarehouse = New System.Windows.Forms.TextBox
        Me.Label125 = New System.Windows.Forms.Label
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.ComboConsolidatedPicking = New System.Windows.Forms.ComboBox
        Me.optConsolidatedPickingEnabled = New System.Windows.Forms.CheckBox
        Me.txtMaxOrders = New BLControls_2005.BLNumericBox
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.ListBoxOrderFilterProducts = New System.Windows.Forms.ListBox
        Me.Label74 = New System.Windows.Forms.Label
        Me.ComboOrderFilter = New System.Windows.Forms.ComboBox
        Me.Label75 = New System.Windows.Forms.Label
        Me.btnOrderFilterAddProduct = New System.Windows.Forms.Button
        Me.btnOrderFilterRemoveProduct = New System.Windows.Forms.Button
        Me.btnOrderRouteSave = New System.Windows.Forms.Button
        Me.btnOrderRouteCancel = New System.Windows.Forms.Button
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.RadioButton_OrderRoutes_AllInStock = New System.Windows.Forms.RadioButton
        Me.RadioButton_OrderRoutes_1inStock = New System.Windows.Forms.RadioButton
        Me.RadioButton_OrderRoutes_IgnoreShortages = New System.Windows.Forms.RadioButton
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.RadioButton_OrderRoutes_PartOnly = New System.Windows.Forms.RadioButton
        Me.RadioButton_OrderRoutes_NewOnly = New System.Windows.Forms.RadioButton
        Me.RadioButton_OrderRoutes_NewAndPart = New System.Windows.Forms.RadioButton
        Me.Label71 = New System.Windows.Forms.Label
        Me.txtOrderRouteSQLSortOrder = New System.Windows.Forms.TextBox
        Me.Label70 = New System.Windows.Forms.Label
        Me.btnOrderFilterSQLCheckSyntax = New System.Windows.Forms.Button
        Me.PanelFixVistaMultiLine1 = New System.Windows.Forms.Panel
        Me.txtOrderRouteSQLCriteria = New System.Windows.Forms.TextBox
        Me.txtOrderRouteDescription = New System.Windows.Forms.TextBox
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.TabUsers = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.btnUserAdd = New System.Windows.Forms.Button
        Me.btnUserDelete = New System.Windows.Forms.Button
        Me.btnUserChangePIN = New System.Windows.Forms.Button
        Me.btnLicenseReleaseAllHosts = New System.Windows.Forms.Button
        Me.btnUserSave = New System.Windows.Forms.Button
        Me.gridUsers = New System.Windows.Forms.DataGridView
        Me.TabEmails = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
        Me.btnEmailsSave = New System.Windows.Forms.Button
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.optDespatchEmail_UseCustomersEmail = New System.Windows.Forms.CheckBox
        Me.comboDespatchEmail_SalesReps_ToCcBcc = New System.Windows.Forms.ComboBox
        Me.gridSalesReps = New System.Windows.Forms.DataGridView
        Me.Label96 = New System.Windows.Forms.Label
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.PanelSMTPCredentials = New System.Windows.Forms.Panel
        Me.Label94 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.txtSMTPPassword = New System.Windows.Forms.TextBox
        Me.txtSMTPUserName = New System.Windows.Forms.TextBox
        Me.optSMTPLogon = New System.Windows.Forms.CheckBox
        Me.txtSMTPport = New BLControls_2005.BLNumericBox
        Me.Label89 = New System.Windows.Forms.Label
        Me.txtSMTPServer = New System.Windows.Forms.TextBox
        Me.Label88 = New System.Windows.Forms.Label
        Me.TabLicenses = New System.Windows.Forms.TabPage
        Me.GroupBox24 = New System.Windows.Forms.GroupBox
        Me.lblOneWayExpiryDate = New System.Windows.Forms.Label
        Me.btnOneWaySerialSave = New System.Windows.Forms.Button
        Me.txtOneWaySerial = New System.Windows.Forms.TextBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.listLicense = New System.Windows.Forms.ListBox
        Me.btnLicenseSave = New System.Windows.Forms.Button
        Me.btnLicenseAddNew = New System.Windows.Forms.Button
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.labCompanyLicenseUpdate = New System.Windows.Forms.Label
        Me.btnCompanySave = New System.Windows.Forms.Button
        Me.Label43 = New System.Windows.Forms.Label
        Me.labCompanyName = New System.Windows.Forms.Label
        Me.txtCompanyLicense = New System.Windows.Forms.TextBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.TabPrinting = New System.Windows.Forms.TabPage
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.lblRestartProgress = New System.Windows.Forms.Label
        Me.ProgressBarRestartService = New System.Windows.Forms.ProgressBar
        Me.btnPrintQueueRestartService = New System.Windows.Forms.Button
        Me.btnPrintQueueRefresh = New System.Windows.Forms.Button
        Me.btnPrintQueueReTry = New System.Windows.Forms.Button
        Me.btnPrintQueueDelete = New System.Windows.Forms.Button
        Me.gridPrintQueue = New System.Windows.Forms.DataGridView
        Me.GroupBox20 = New System.Windows.Forms.GroupBox
        Me.btnSaveCrystalDefaultPrinters = New System.Windows.Forms.Button
        Me.gridCrystalDefaultPrinters = New System.Windows.Forms.DataGridView
        Me.TabSupport = New System.Windows.Forms.TabPage
        Me.PanelCheckForUpdates = New System.Windows.Forms.Panel
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label79 = New System.Windows.Forms.Label
        Me.labSettingsTCversion = New System.Windows.Forms.Label
        Me.TabTaskScheduler = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.GroupBox22 = New System.Windows.Forms.GroupBox
        Me.btnTaskSchedulerAddNew = New System.Windows.Forms.Button
        Me.ListTaskScheduler = New System.Windows.Forms.ListBox
        Me.GroupBox23 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel
        Me.GroupBoxTaskCurrency = New System.Windows.Forms.GroupBox
        Me.txtTaskCurrencyAddPercent = New BLControls_2005.BLNumericBox
        Me.Label83 = New System.Windows.Forms.Label
        Me.Label91 = New System.Windows.Forms.Label
        Me.txtTaskCurrencyVariationPercent = New BLControls_2005.BLNumericBox
        Me.Label92 = New System.Windows.Forms.Label
        Me.txtTaskCurrenctCodes = New System.Windows.Forms.TextBox
        Me.Label93 = New System.Windows.Forms.Label
        Me.Label95 = New System.Windows.Forms.Label
        Me.GroupBoxTaskEmail = New System.Windows.Forms.GroupBox
        Me.txtTaskEmailFromDisplayName = New System.Windows.Forms.TextBox
        Me.Label118 = New System.Windows.Forms.Label
        Me.Label117 = New System.Windows.Forms.Label
        Me.txtTaskEmailFrom = New System.Windows.Forms.TextBox
        Me.Label114 = New System.Windows.Forms.Label
        Me.txtTaskEmailBody = New System.Windows.Forms.TextBox
        Me.Label107 = New System.Windows.Forms.Label
        Me.Label115 = New System.Windows.Forms.Label
        Me.txtTaskEmailTo = New System.Windows.Forms.TextBox
        Me.txtTaskEmailSubject = New System.Windows.Forms.TextBox
        Me.txtTaskEmailCc = New System.Windows.Forms.TextBox
        Me.txtTaskEmailBcc = New System.Windows.Forms.TextBox
        Me.Label113 = New System.Windows.Forms.Label
        Me.Label112 = New System.Windows.Forms.Label
        Me.GroupBoxTaskDespatchEmail = New System.Windows.Forms.GroupBox
        Me.ComboTaskSalesReps_ToCcBcc = New System.Windows.Forms.ComboBox
        Me.optTaskEmailAttachments_Invoice = New System.Windows.Forms.CheckBox
        Me.optTaskEmailAttachments_GDN = New System.Windows.Forms.CheckBox
        Me.Label120 = New System.Windows.Forms.Label
        Me.GroupBoxTaskSQL = New System.Windows.Forms.GroupBox
        Me.txtTaskSQLStoredProcedure = New System.Windows.Forms.TextBox
        Me.gridTaskSQLParameters = New System.Windows.Forms.DataGridView
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.GroupBoxTaskCrystal = New System.Windows.Forms.GroupBox
        Me.txtTaskOutputFilename = New System.Windows.Forms.TextBox
        Me.Label108 = New System.Windows.Forms.Label
        Me.optTaskOutputfilenameAppendDatetime = New System.Windows.Forms.CheckBox
        Me.txtTaskCrystalReport = New System.Windows.Forms.TextBox
        Me.txtTaskArchiveFolder = New System.Windows.Forms.TextBox
        Me.Label104 = New System.Windows.Forms.Label
        Me.Label119 = New System.Windows.Forms.Label
        Me.txtTaskPrinterName = New System.Windows.Forms.TextBox
        Me.Label105 = New System.Windows.Forms.Label
        Me.GroupBoxTaskExport = New System.Windows.Forms.GroupBox
        Me.txtTaskExportFiletype = New System.Windows.Forms.TextBox
        Me.Label106 = New System.Windows.Forms.Label
        Me.txtTaskExportFilename = New System.Windows.Forms.TextBox
        Me.Label121 = New System.Windows.Forms.Label
        Me.Label116 = New System.Windows.Forms.Label
        Me.comboTaskType = New System.Windows.Forms.ComboBox
        Me.txtTaskID = New System.Windows.Forms.TextBox
        Me.Label111 = New System.Windows.Forms.Label
        Me.btnTaskSchedulerSave = New System.Windows.Forms.Button
        Me.btnTaskSchedulerCancel = New System.Windows.Forms.Button
        Me.txtTaskDescription = New System.Windows.Forms.TextBox
        Me.Label110 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabTCSettings.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabAdvancedSettings.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox_SOPSettings.SuspendLayout()
        Me.GroupBox_POPSettings.SuspendLayout()
        Me.GroupBoxMultipleLocations.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.TabSerials.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox_SerialSettings.SuspendLayout()
        Me.TabOrderRouting.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox_OrderRouteProperties.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.PanelFixVistaMultiLine1.SuspendLayout()
        Me.TabUsers.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.gridUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabEmails.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        CType(Me.gridSalesReps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox18.SuspendLayout()
        Me.PanelSMTPCredentials.SuspendLayout()
        Me.TabLicenses.SuspendLayout()
        Me.GroupBox24.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPrinting.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        CType(Me.gridPrintQueue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox20.SuspendLayout()
        CType(Me.gridCrystalDefaultPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSupport.SuspendLayout()
        Me.PanelCheckForUpdates.SuspendLayout()
        Me.TabTaskScheduler.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.GroupBoxTaskCurrency.SuspendLayout()
        Me.GroupBoxTaskEmail.SuspendLayout()
        Me.GroupBoxTaskDespatchEmail.SuspendLayout()
        Me.GroupBoxTaskSQL.SuspendLayout()
        CType(Me.gridTaskSQLParameters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxTaskCrystal.SuspendLayout()
        Me.GroupBoxTaskExport.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabTCSettings)
        Me.TabControl1.Controls.Add(Me.TabAdvancedSettings)
        Me.TabControl1.Controls.Add(Me.TabSerials)
        Me.TabControl1.Controls.Add(Me.TabOrderRouting)
        Me.TabControl1.Controls.Add(Me.TabUsers)
        Me.TabControl1.Controls.Add(Me.TabEmails)
        Me.TabControl1.Controls.Add(Me.TabLicenses)
        Me.TabControl1.Controls.Add(Me.TabPrinting)
        Me.TabControl1.Controls.Add(Me.TabSupport)
        Me.TabControl1.Controls.Add(Me.TabTaskScheduler)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 41)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1028, 705)
        Me.TabControl1.TabIndex = 0
        '
        'TabTCSettings
        '
        Me.TabTCSettings.Controls.Add(Me.TableLayoutPanel1)
        Me.TabTCSettings.Location = New System.Drawing.Point(4, 25)
        Me.TabTCSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.TabTCSettings.Name = "TabTCSettings"
        Me.TabTCSettings.Padding = New System.Windows.Forms.Padding(4)
        Me.TabTCSettings.Size = New System.Drawing.Size(1020, 676)
        Me.TabTCSettings.TabIndex = 0
        Me.TabTCSettings.Text = "General"
        Me.TabTCSettings.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox5, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox4, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox3, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSaveTCSettings, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 46.20535!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 53.79465!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 141.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1012, 668)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'GroupBox5
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.GroupBox5, 2)
        Me.GroupBox5.Controls.Add(Me.Label80)
        Me.GroupBox5.Controls.Add(Me.txtTCPServerPort)
        Me.GroupBox5.Controls.Add(Me.CheckBox_BarTenderInstalledLocal)
        Me.GroupBox5.Controls.Add(Me.btnBrowse_SharedFolder)
        Me.GroupBox5.Controls.Add(Me.txtTCPServerAddress)
        Me.GroupBox5.Controls.Add(Me.txtSharedPath)
        Me.GroupBox5.Controls.Add(Me.Label28)
        Me.GroupBox5.Controls.Add(Me.Label27)
        Me.GroupBox5.Controls.Add(Me.Label26)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox5.Location = New System.Drawing.Point(4, 484)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox5.Size = New System.Drawing.Size(666, 133)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Server Communications"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(488, 28)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(91, 16)
        Me.Label80.TabIndex = 36
        Me.Label80.Text = "(default=8558)"
        '
        'txtTCPServerPort
        '
        Me.txtTCPServerPort.AllowNothing = False
        Me.txtTCPServerPort.AllowZero = False
        Me.txtTCPServerPort.DecimalPlaces = 0
        Me.txtTCPServerPort.Increments = 0
        Me.txtTCPServerPort.Location = New System.Drawing.Point(427, 25)
        Me.txtTCPServerPort.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTCPServerPort.MaxLength = 9
        Me.txtTCPServerPort.MaxValue = 0
        Me.txtTCPServerPort.Name = "txtTCPServerPort"
        Me.txtTCPServerPort.Size = New System.Drawing.Size(54, 22)
        Me.txtTCPServerPort.TabIndex = 35
        Me.txtTCPServerPort.Text = "0.00"
        '
        'CheckBox_BarTenderInstalledLocal
        '
        Me.CheckBox_BarTenderInstalledLocal.AutoSize = True
        Me.CheckBox_BarTenderInstalledLocal.Location = New System.Drawing.Point(34, 112)
        Me.CheckBox_BarTenderInstalledLocal.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_BarTenderInstalledLocal.Name = "CheckBox_BarTenderInstalledLocal"
        Me.CheckBox_BarTenderInstalledLocal.Size = New System.Drawing.Size(421, 20)
        Me.CheckBox_BarTenderInstalledLocal.TabIndex = 26
        Me.CheckBox_BarTenderInstalledLocal.Text = "Print barcode labels using BarTender software installed on this PC."
        Me.CheckBox_BarTenderInstalledLocal.UseVisualStyleBackColor = True
        '
        'btnBrowse_SharedFolder
        '
        Me.btnBrowse_SharedFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse_SharedFolder.Location = New System.Drawing.Point(626, 79)
        Me.btnBrowse_SharedFolder.Margin = New System.Windows.Forms.Padding(4)
        Me.btnBrowse_SharedFolder.Name = "btnBrowse_SharedFolder"
        Me.btnBrowse_SharedFolder.Size = New System.Drawing.Size(32, 28)
        Me.btnBrowse_SharedFolder.TabIndex = 25
        Me.btnBrowse_SharedFolder.Text = "..."
        Me.btnBrowse_SharedFolder.UseVisualStyleBackColor = True
        '
        'txtTCPServerAddress
        '
        Me.txtTCPServerAddress.Location = New System.Drawing.Point(205, 25)
        Me.txtTCPServerAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTCPServerAddress.Name = "txtTCPServerAddress"
        Me.txtTCPServerAddress.Size = New System.Drawing.Size(146, 22)
        Me.txtTCPServerAddress.TabIndex = 24
        Me.txtTCPServerAddress.Text = "txtTCPServerAddress"
        '
        'txtSharedPath
        '
        Me.txtSharedPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSharedPath.Location = New System.Drawing.Point(34, 82)
        Me.txtSharedPath.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSharedPath.Name = "txtSharedPath"
        Me.txtSharedPath.Size = New System.Drawing.Size(587, 22)
        Me.txtSharedPath.TabIndex = 14
        Me.txtSharedPath.Text = "txtSharedPath"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(31, 62)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(201, 16)
        Me.Label28.TabIndex = 23
        Me.Label28.Text = "Folder name of the shared folder"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(364, 28)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(68, 16)
        Me.Label27.TabIndex = 22
        Me.Label27.Text = "TCP Port: "
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(31, 28)
        Me.Label26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(166, 16)
        Me.Label26.TabIndex = 21
        Me.Label26.Text = "IP Address of Core Server:"
        '
        'GroupBox4
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.GroupBox4, 2)
        Me.GroupBox4.Controls.Add(Me.txtScreenRefresh)
        Me.GroupBox4.Controls.Add(Me.ComboTapToSelect)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.ComboCEShortOrFull)
        Me.GroupBox4.Controls.Add(Me.ComboAllowNegativeStock)
        Me.GroupBox4.Controls.Add(Me.ComboDecimalPlaces)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(4, 226)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Size = New System.Drawing.Size(666, 250)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "General Settings"
        '
        'txtScreenRefresh
        '
        Me.txtScreenRefresh.AllowNothing = False
        Me.txtScreenRefresh.AllowZero = False
        Me.txtScreenRefresh.DecimalPlaces = 0
        Me.txtScreenRefresh.Increments = 0
        Me.txtScreenRefresh.Location = New System.Drawing.Point(274, 29)
        Me.txtScreenRefresh.Margin = New System.Windows.Forms.Padding(4)
        Me.txtScreenRefresh.MaxLength = 9
        Me.txtScreenRefresh.MaxValue = 0
        Me.txtScreenRefresh.Name = "txtScreenRefresh"
        Me.txtScreenRefresh.Size = New System.Drawing.Size(33, 22)
        Me.txtScreenRefresh.TabIndex = 34
        Me.txtScreenRefresh.Text = "0.00"
        '
        'ComboTapToSelect
        '
        Me.ComboTapToSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboTapToSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTapToSelect.FormattingEnabled = True
        Me.ComboTapToSelect.Location = New System.Drawing.Point(599, 91)
        Me.ComboTapToSelect.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboTapToSelect.Name = "ComboTapToSelect"
        Me.ComboTapToSelect.Size = New System.Drawing.Size(53, 24)
        Me.ComboTapToSelect.TabIndex = 29
        '
        'Label20
        '
        Me.Label20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.Location = New System.Drawing.Point(418, 94)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(173, 53)
        Me.Label20.TabIndex = 27
        Me.Label20.Text = "Allow 'Tap' to select without scanning barcodes"
        '
        'ComboCEShortOrFull
        '
        Me.ComboCEShortOrFull.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCEShortOrFull.FormattingEnabled = True
        Me.ComboCEShortOrFull.Location = New System.Drawing.Point(274, 123)
        Me.ComboCEShortOrFull.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboCEShortOrFull.Name = "ComboCEShortOrFull"
        Me.ComboCEShortOrFull.Size = New System.Drawing.Size(132, 24)
        Me.ComboCEShortOrFull.TabIndex = 25
        '
        'ComboAllowNegativeStock
        '
        Me.ComboAllowNegativeStock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAllowNegativeStock.FormattingEnabled = True
        Me.ComboAllowNegativeStock.Location = New System.Drawing.Point(274, 91)
        Me.ComboAllowNegativeStock.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboAllowNegativeStock.Name = "ComboAllowNegativeStock"
        Me.ComboAllowNegativeStock.Size = New System.Drawing.Size(132, 24)
        Me.ComboAllowNegativeStock.TabIndex = 24
        '
        'ComboDecimalPlaces
        '
        Me.ComboDecimalPlaces.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDecimalPlaces.FormattingEnabled = True
        Me.ComboDecimalPlaces.Location = New System.Drawing.Point(274, 63)
        Me.ComboDecimalPlaces.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboDecimalPlaces.Name = "ComboDecimalPlaces"
        Me.ComboDecimalPlaces.Size = New System.Drawing.Size(132, 24)
        Me.ComboDecimalPlaces.TabIndex = 23
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(31, 65)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(171, 16)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "Number of Decimal Places:"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(31, 126)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(235, 76)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "On Handheld terminals, display single rows for product descriptions (short) or do" & _
            "uble height rows (full)"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(31, 94)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(138, 16)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "Allow Negative Stock:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(31, 32)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(234, 16)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "Frequency of POP/SOP lists refreshes"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(305, 32)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 16)
        Me.Label18.TabIndex = 21
        Me.Label18.Text = "secs."
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Combo_Pallet_Label)
        Me.GroupBox3.Controls.Add(Me.Label123)
        Me.GroupBox3.Controls.Add(Me.Combo_Shipping_Label)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.Combo_Default_Despatch_Label)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.Combo_Default_Serial_Label)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.Combo_Default_Shelf_Label)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.Combo_Default_Barcode_Label)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(678, 4)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.SetRowSpan(Me.GroupBox3, 2)
        Me.GroupBox3.Size = New System.Drawing.Size(330, 472)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Default Labels"
        '
        'Combo_Pallet_Label
        '
        Me.Combo_Pallet_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Combo_Pallet_Label.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_Pallet_Label.FormattingEnabled = True
        Me.Combo_Pallet_Label.Location = New System.Drawing.Point(27, 297)
        Me.Combo_Pallet_Label.Margin = New System.Windows.Forms.Padding(4)
        Me.Combo_Pallet_Label.Name = "Combo_Pallet_Label"
        Me.Combo_Pallet_Label.Size = New System.Drawing.Size(284, 24)
        Me.Combo_Pallet_Label.TabIndex = 28
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(23, 278)
        Me.Label123.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(79, 16)
        Me.Label123.TabIndex = 27
        Me.Label123.Text = "Pallet Label"
        '
        'Combo_Shipping_Label
        '
        Me.Combo_Shipping_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Combo_Shipping_Label.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_Shipping_Label.FormattingEnabled = True
        Me.Combo_Shipping_Label.Location = New System.Drawing.Point(28, 250)
        Me.Combo_Shipping_Label.Margin = New System.Windows.Forms.Padding(4)
        Me.Combo_Shipping_Label.Name = "Combo_Shipping_Label"
        Me.Combo_Shipping_Label.Size = New System.Drawing.Size(284, 24)
        Me.Combo_Shipping_Label.TabIndex = 24
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(24, 231)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(98, 16)
        Me.Label25.TabIndex = 23
        Me.Label25.Text = "Shipping Label"
        '
        'Combo_Default_Despatch_Label
        '
        Me.Combo_Default_Despatch_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Combo_Default_Despatch_Label.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_Default_Despatch_Label.FormattingEnabled = True
        Me.Combo_Default_Despatch_Label.Location = New System.Drawing.Point(28, 203)
        Me.Combo_Default_Despatch_Label.Margin = New System.Windows.Forms.Padding(4)
        Me.Combo_Default_Despatch_Label.Name = "Combo_Default_Despatch_Label"
        Me.Combo_Default_Despatch_Label.Size = New System.Drawing.Size(284, 24)
        Me.Combo_Default_Despatch_Label.TabIndex = 22
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(24, 183)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(169, 16)
        Me.Label24.TabIndex = 21
        Me.Label24.Text = "SOP Items Despatch Label"
        '
        'Combo_Default_Serial_Label
        '
        Me.Combo_Default_Serial_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Combo_Default_Serial_Label.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_Default_Serial_Label.FormattingEnabled = True
        Me.Combo_Default_Serial_Label.Location = New System.Drawing.Point(28, 146)
        Me.Combo_Default_Serial_Label.Margin = New System.Windows.Forms.Padding(4)
        Me.Combo_Default_Serial_Label.Name = "Combo_Default_Serial_Label"
        Me.Combo_Default_Serial_Label.Size = New System.Drawing.Size(284, 24)
        Me.Combo_Default_Serial_Label.TabIndex = 20
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(24, 126)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(131, 16)
        Me.Label23.TabIndex = 19
        Me.Label23.Text = "Serial Number Label"
        '
        'Combo_Default_Shelf_Label
        '
        Me.Combo_Default_Shelf_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Combo_Default_Shelf_Label.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_Default_Shelf_Label.FormattingEnabled = True
        Me.Combo_Default_Shelf_Label.Location = New System.Drawing.Point(28, 96)
        Me.Combo_Default_Shelf_Label.Margin = New System.Windows.Forms.Padding(4)
        Me.Combo_Default_Shelf_Label.Name = "Combo_Default_Shelf_Label"
        Me.Combo_Default_Shelf_Label.Size = New System.Drawing.Size(284, 24)
        Me.Combo_Default_Shelf_Label.TabIndex = 18
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(24, 76)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(78, 16)
        Me.Label22.TabIndex = 17
        Me.Label22.Text = "Shelf Label:"
        '
        'Combo_Default_Barcode_Label
        '
        Me.Combo_Default_Barcode_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Combo_Default_Barcode_Label.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_Default_Barcode_Label.FormattingEnabled = True
        Me.Combo_Default_Barcode_Label.Location = New System.Drawing.Point(28, 45)
        Me.Combo_Default_Barcode_Label.Margin = New System.Windows.Forms.Padding(4)
        Me.Combo_Default_Barcode_Label.Name = "Combo_Default_Barcode_Label"
        Me.Combo_Default_Barcode_Label.Size = New System.Drawing.Size(284, 24)
        Me.Combo_Default_Barcode_Label.TabIndex = 16
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(24, 25)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(100, 16)
        Me.Label21.TabIndex = 15
        Me.Label21.Text = "Barcode Label:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ComboDefaultBarcodeFixed2)
        Me.GroupBox2.Controls.Add(Me.ComboDefaultBarcode2)
        Me.GroupBox2.Controls.Add(Me.ComboDefaultBarcodeFixed1)
        Me.GroupBox2.Controls.Add(Me.ComboDefaultBarcode1)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(341, 4)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(329, 214)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Default Barcodes"
        '
        'ComboDefaultBarcodeFixed2
        '
        Me.ComboDefaultBarcodeFixed2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboDefaultBarcodeFixed2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDefaultBarcodeFixed2.FormattingEnabled = True
        Me.ComboDefaultBarcodeFixed2.Location = New System.Drawing.Point(262, 114)
        Me.ComboDefaultBarcodeFixed2.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboDefaultBarcodeFixed2.Name = "ComboDefaultBarcodeFixed2"
        Me.ComboDefaultBarcodeFixed2.Size = New System.Drawing.Size(53, 24)
        Me.ComboDefaultBarcodeFixed2.TabIndex = 19
        '
        'ComboDefaultBarcode2
        '
        Me.ComboDefaultBarcode2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboDefaultBarcode2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDefaultBarcode2.FormattingEnabled = True
        Me.ComboDefaultBarcode2.Location = New System.Drawing.Point(173, 86)
        Me.ComboDefaultBarcode2.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboDefaultBarcode2.Name = "ComboDefaultBarcode2"
        Me.ComboDefaultBarcode2.Size = New System.Drawing.Size(143, 24)
        Me.ComboDefaultBarcode2.TabIndex = 18
        '
        'ComboDefaultBarcodeFixed1
        '
        Me.ComboDefaultBarcodeFixed1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboDefaultBarcodeFixed1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDefaultBarcodeFixed1.FormattingEnabled = True
        Me.ComboDefaultBarcodeFixed1.Location = New System.Drawing.Point(262, 54)
        Me.ComboDefaultBarcodeFixed1.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboDefaultBarcodeFixed1.Name = "ComboDefaultBarcodeFixed1"
        Me.ComboDefaultBarcodeFixed1.Size = New System.Drawing.Size(53, 24)
        Me.ComboDefaultBarcodeFixed1.TabIndex = 17
        '
        'ComboDefaultBarcode1
        '
        Me.ComboDefaultBarcode1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboDefaultBarcode1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDefaultBarcode1.FormattingEnabled = True
        Me.ComboDefaultBarcode1.Location = New System.Drawing.Point(173, 25)
        Me.ComboDefaultBarcode1.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboDefaultBarcode1.Name = "ComboDefaultBarcode1"
        Me.ComboDefaultBarcode1.Size = New System.Drawing.Size(143, 24)
        Me.ComboDefaultBarcode1.TabIndex = 14
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(28, 57)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(158, 16)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "Default to Fixed Quantity?"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(28, 117)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(158, 16)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "Default to Fixed Quantity?"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 89)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(113, 16)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Second Barcode:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 28)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(91, 16)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
End Class
