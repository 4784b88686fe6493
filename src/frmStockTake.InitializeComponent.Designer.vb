Partial Class frmStockTake
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStockTake))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabStockTakeHeaders = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnStockTakeNew = New System.Windows.Forms.Button()
        Me.btnStockTakeHeadersRefresh = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.gridStockTakeHeaders = New System.Windows.Forms.DataGridView()
        Me.TabListBuilder = New System.Windows.Forms.TabPage()
        Me.SplitContainerListBuilder = New System.Windows.Forms.SplitContainer()
        Me.TreeViewListBuilder = New System.Windows.Forms.TreeView()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnStockTakeListNew = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SplitContainerPreview = New System.Windows.Forms.SplitContainer()
        Me.gridStockTakePreview = New System.Windows.Forms.DataGridView()
        Me.PanelChooseCategories = New System.Windows.Forms.TableLayoutPanel()
        Me.CheckedList_Dept_Number = New System.Windows.Forms.CheckedListBox()
        Me.CheckedList_SageLocation = New System.Windows.Forms.CheckedListBox()
        Me.CheckedList_Purchase_Ref = New System.Windows.Forms.CheckedListBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CheckedList_Stock_Cat = New System.Windows.Forms.CheckedListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnStockTakeListEditClose = New System.Windows.Forms.Button()
        Me.btnStockTakeListEditCancel = New System.Windows.Forms.Button()
        Me.labStockTakePreviewHeader = New System.Windows.Forms.Label()
        Me.tabReview = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnStockTakeSelectAll = New System.Windows.Forms.Button()
        Me.btnStockTakeRaisePO = New System.Windows.Forms.Button()
        Me.btnStockTakeSave = New System.Windows.Forms.Button()
        Me.btnStockTakeUnSelectAll = New System.Windows.Forms.Button()
        Me.btnStockTakeCancel = New System.Windows.Forms.Button()
        Me.btnStockTakeUpdate = New System.Windows.Forms.Button()
        Me.btnStockTakeRecount = New System.Windows.Forms.Button()
        Me.labStockTakeReviewCount = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.comboStockTakeFilter = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.labStockTakeReviewHeader = New System.Windows.Forms.Label()
        Me.gridStockTakeReview = New System.Windows.Forms.DataGridView()
        Me.TabReviewLocations = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnStockTakeLocationUnselect = New System.Windows.Forms.Button()
        Me.btnStockTakeLocationSelectAll = New System.Windows.Forms.Button()
        Me.btnStockTakeLocationSave = New System.Windows.Forms.Button()
        Me.btnStockTakeLocationCancel = New System.Windows.Forms.Button()
        Me.btnStockTakeLocationUpdate = New System.Windows.Forms.Button()
        Me.gridStockTakeLocations = New System.Windows.Forms.DataGridView()
        Me.btnStockTakeLocationSearch = New System.Windows.Forms.Button()
        Me.txtStockTakeLocationSearch = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.labStockTakeLocationsCount = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.comboStockTakeLocationsFilter = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.labStockTakeLocationHeader = New System.Windows.Forms.Label()
        Me.TabSN = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSNSelectAll = New System.Windows.Forms.Button()
        Me.btnSNSave = New System.Windows.Forms.Button()
        Me.btnSNUnselectAll = New System.Windows.Forms.Button()
        Me.btnSNCancel = New System.Windows.Forms.Button()
        Me.btnSNUpdate = New System.Windows.Forms.Button()
        Me.labStockTakeSNCount = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.comboSNFilter = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.labStockTakeSNHeader = New System.Windows.Forms.Label()
        Me.gridStockTakeSN = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.tabStockTakeHeaders.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.gridStockTakeHeaders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabListBuilder.SuspendLayout()
        Me.SplitContainerListBuilder.Panel1.SuspendLayout()
        Me.SplitContainerListBuilder.Panel2.SuspendLayout()
        Me.SplitContainerListBuilder.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.SplitContainerPreview.Panel1.SuspendLayout()
        Me.SplitContainerPreview.Panel2.SuspendLayout()
        Me.SplitContainerPreview.SuspendLayout()
        CType(Me.gridStockTakePreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelChooseCategories.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tabReview.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.gridStockTakeReview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabReviewLocations.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.gridStockTakeLocations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSN.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.gridStockTakeSN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabStockTakeHeaders)
        Me.TabControl1.Controls.Add(Me.TabListBuilder)
        Me.TabControl1.Controls.Add(Me.tabReview)
        Me.TabControl1.Controls.Add(Me.TabReviewLocations)
        Me.TabControl1.Controls.Add(Me.TabSN)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 41)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(838, 479)
        Me.TabControl1.TabIndex = 0
        '
        'tabStockTakeHeaders
        '
        Me.tabStockTakeHeaders.Controls.Add(Me.TableLayoutPanel4)
        Me.tabStockTakeHeaders.Controls.Add(Me.Panel6)
        Me.tabStockTakeHeaders.Controls.Add(Me.gridStockTakeHeaders)
        Me.tabStockTakeHeaders.Location = New System.Drawing.Point(4, 25)
        Me.tabStockTakeHeaders.Margin = New System.Windows.Forms.Padding(4)
        Me.tabStockTakeHeaders.Name = "tabStockTakeHeaders"
        Me.tabStockTakeHeaders.Padding = New System.Windows.Forms.Padding(4)
        Me.tabStockTakeHeaders.Size = New System.Drawing.Size(830, 450)
        Me.tabStockTakeHeaders.TabIndex = 0
        Me.tabStockTakeHeaders.Text = "Stock Takes"
        Me.tabStockTakeHeaders.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 4
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.btnStockTakeNew, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnStockTakeHeadersRefresh, 1, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(4, 396)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(822, 50)
        Me.TableLayoutPanel4.TabIndex = 200
        '
        'btnStockTakeNew
        '
        Me.btnStockTakeNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeNew.Location = New System.Drawing.Point(4, 9)
        Me.btnStockTakeNew.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeNew.Name = "btnStockTakeNew"
        Me.btnStockTakeNew.Size = New System.Drawing.Size(92, 37)
        Me.btnStockTakeNew.TabIndex = 3
        Me.btnStockTakeNew.Text = "New"
        Me.btnStockTakeNew.UseVisualStyleBackColor = True
        '
        'btnStockTakeHeadersRefresh
        '
        Me.btnStockTakeHeadersRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeHeadersRefresh.Location = New System.Drawing.Point(104, 9)
        Me.btnStockTakeHeadersRefresh.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeHeadersRefresh.Name = "btnStockTakeHeadersRefresh"
        Me.btnStockTakeHeadersRefresh.Size = New System.Drawing.Size(92, 37)
        Me.btnStockTakeHeadersRefresh.TabIndex = 5
        Me.btnStockTakeHeadersRefresh.Text = "Refresh"
        Me.btnStockTakeHeadersRefresh.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel6.Controls.Add(Me.Label10)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(4, 4)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(822, 35)
        Me.Panel6.TabIndex = 199
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(0, 4)
        Me.Label10.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(198, 25)
        Me.Label10.TabIndex = 193
        Me.Label10.Text = "Stock Take Results"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gridStockTakeHeaders
        '
        Me.gridStockTakeHeaders.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridStockTakeHeaders.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridStockTakeHeaders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridStockTakeHeaders.Location = New System.Drawing.Point(4, 39)
        Me.gridStockTakeHeaders.Margin = New System.Windows.Forms.Padding(4)
        Me.gridStockTakeHeaders.Name = "gridStockTakeHeaders"
        Me.gridStockTakeHeaders.Size = New System.Drawing.Size(822, 349)
        Me.gridStockTakeHeaders.TabIndex = 2
        '
        'TabListBuilder
        '
        Me.TabListBuilder.Controls.Add(Me.SplitContainerListBuilder)
        Me.TabListBuilder.Location = New System.Drawing.Point(4, 25)
        Me.TabListBuilder.Margin = New System.Windows.Forms.Padding(4)
        Me.TabListBuilder.Name = "TabListBuilder"
        Me.TabListBuilder.Padding = New System.Windows.Forms.Padding(4)
        Me.TabListBuilder.Size = New System.Drawing.Size(830, 450)
        Me.TabListBuilder.TabIndex = 1
        Me.TabListBuilder.Text = "List Builder"
        Me.TabListBuilder.UseVisualStyleBackColor = True
        '
        'SplitContainerListBuilder
        '
        Me.SplitContainerListBuilder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerListBuilder.Location = New System.Drawing.Point(4, 4)
        Me.SplitContainerListBuilder.Name = "SplitContainerListBuilder"
        '
        'SplitContainerListBuilder.Panel1
        '
        Me.SplitContainerListBuilder.Panel1.Controls.Add(Me.TreeViewListBuilder)
        Me.SplitContainerListBuilder.Panel1.Controls.Add(Me.TableLayoutPanel5)
        Me.SplitContainerListBuilder.Panel1.Controls.Add(Me.Label2)
        '
        'SplitContainerListBuilder.Panel2
        '
        Me.SplitContainerListBuilder.Panel2.Controls.Add(Me.SplitContainerPreview)
        Me.SplitContainerListBuilder.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainerListBuilder.Panel2.Controls.Add(Me.labStockTakePreviewHeader)
        Me.SplitContainerListBuilder.Size = New System.Drawing.Size(822, 442)
        Me.SplitContainerListBuilder.SplitterDistance = 274
        Me.SplitContainerListBuilder.TabIndex = 1
        '
        'TreeViewListBuilder
        '
        Me.TreeViewListBuilder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewListBuilder.Location = New System.Drawing.Point(0, 37)
        Me.TreeViewListBuilder.Name = "TreeViewListBuilder"
        Me.TreeViewListBuilder.Size = New System.Drawing.Size(274, 359)
        Me.TreeViewListBuilder.TabIndex = 197
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.btnStockTakeListNew, 0, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 396)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(274, 46)
        Me.TableLayoutPanel5.TabIndex = 198
        '
        'btnStockTakeListNew
        '
        Me.btnStockTakeListNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeListNew.Location = New System.Drawing.Point(4, 8)
        Me.btnStockTakeListNew.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeListNew.Name = "btnStockTakeListNew"
        Me.btnStockTakeListNew.Size = New System.Drawing.Size(91, 34)
        Me.btnStockTakeListNew.TabIndex = 196
        Me.btnStockTakeListNew.Text = "New List"
        Me.btnStockTakeListNew.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(274, 37)
        Me.Label2.TabIndex = 193
        Me.Label2.Text = "List Builder"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SplitContainerPreview
        '
        Me.SplitContainerPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerPreview.Location = New System.Drawing.Point(0, 41)
        Me.SplitContainerPreview.Name = "SplitContainerPreview"
        Me.SplitContainerPreview.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerPreview.Panel1
        '
        Me.SplitContainerPreview.Panel1.Controls.Add(Me.gridStockTakePreview)
        '
        'SplitContainerPreview.Panel2
        '
        Me.SplitContainerPreview.Panel2.Controls.Add(Me.PanelChooseCategories)
        Me.SplitContainerPreview.Size = New System.Drawing.Size(544, 353)
        Me.SplitContainerPreview.SplitterDistance = 219
        Me.SplitContainerPreview.TabIndex = 201
        '
        'gridStockTakePreview
        '
        Me.gridStockTakePreview.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridStockTakePreview.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridStockTakePreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridStockTakePreview.Location = New System.Drawing.Point(0, 0)
        Me.gridStockTakePreview.Margin = New System.Windows.Forms.Padding(4)
        Me.gridStockTakePreview.Name = "gridStockTakePreview"
        Me.gridStockTakePreview.Size = New System.Drawing.Size(544, 219)
        Me.gridStockTakePreview.TabIndex = 195
        '
        'PanelChooseCategories
        '
        Me.PanelChooseCategories.ColumnCount = 4
        Me.PanelChooseCategories.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.PanelChooseCategories.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.PanelChooseCategories.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.PanelChooseCategories.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.PanelChooseCategories.Controls.Add(Me.CheckedList_Dept_Number, 3, 1)
        Me.PanelChooseCategories.Controls.Add(Me.CheckedList_SageLocation, 1, 1)
        Me.PanelChooseCategories.Controls.Add(Me.CheckedList_Purchase_Ref, 2, 1)
        Me.PanelChooseCategories.Controls.Add(Me.Label8, 3, 0)
        Me.PanelChooseCategories.Controls.Add(Me.Label6, 2, 0)
        Me.PanelChooseCategories.Controls.Add(Me.Label5, 1, 0)
        Me.PanelChooseCategories.Controls.Add(Me.Label4, 0, 0)
        Me.PanelChooseCategories.Controls.Add(Me.CheckedList_Stock_Cat, 0, 1)
        Me.PanelChooseCategories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelChooseCategories.Location = New System.Drawing.Point(0, 0)
        Me.PanelChooseCategories.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelChooseCategories.Name = "PanelChooseCategories"
        Me.PanelChooseCategories.RowCount = 2
        Me.PanelChooseCategories.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.PanelChooseCategories.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PanelChooseCategories.Size = New System.Drawing.Size(544, 130)
        Me.PanelChooseCategories.TabIndex = 198
        '
        'CheckedList_Dept_Number
        '
        Me.CheckedList_Dept_Number.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedList_Dept_Number.FormattingEnabled = True
        Me.CheckedList_Dept_Number.Location = New System.Drawing.Point(412, 34)
        Me.CheckedList_Dept_Number.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckedList_Dept_Number.Name = "CheckedList_Dept_Number"
        Me.CheckedList_Dept_Number.Size = New System.Drawing.Size(128, 89)
        Me.CheckedList_Dept_Number.TabIndex = 201
        '
        'CheckedList_SageLocation
        '
        Me.CheckedList_SageLocation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedList_SageLocation.FormattingEnabled = True
        Me.CheckedList_SageLocation.Location = New System.Drawing.Point(140, 34)
        Me.CheckedList_SageLocation.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckedList_SageLocation.Name = "CheckedList_SageLocation"
        Me.CheckedList_SageLocation.Size = New System.Drawing.Size(128, 89)
        Me.CheckedList_SageLocation.TabIndex = 200
        '
        'CheckedList_Purchase_Ref
        '
        Me.CheckedList_Purchase_Ref.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedList_Purchase_Ref.FormattingEnabled = True
        Me.CheckedList_Purchase_Ref.Location = New System.Drawing.Point(276, 34)
        Me.CheckedList_Purchase_Ref.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckedList_Purchase_Ref.Name = "CheckedList_Purchase_Ref"
        Me.CheckedList_Purchase_Ref.Size = New System.Drawing.Size(128, 89)
        Me.CheckedList_Purchase_Ref.TabIndex = 199
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(416, 0)
        Me.Label8.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 30)
        Me.Label8.TabIndex = 198
        Me.Label8.Text = "Departments"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(280, 0)
        Me.Label6.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 30)
        Me.Label6.TabIndex = 196
        Me.Label6.Text = "Suppliers"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(144, 0)
        Me.Label5.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 30)
        Me.Label5.TabIndex = 195
        Me.Label5.Text = "Locations"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(8, 0)
        Me.Label4.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 30)
        Me.Label4.TabIndex = 194
        Me.Label4.Text = "Categories"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckedList_Stock_Cat
        '
        Me.CheckedList_Stock_Cat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedList_Stock_Cat.FormattingEnabled = True
        Me.CheckedList_Stock_Cat.Location = New System.Drawing.Point(4, 34)
        Me.CheckedList_Stock_Cat.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckedList_Stock_Cat.Name = "CheckedList_Stock_Cat"
        Me.CheckedList_Stock_Cat.Size = New System.Drawing.Size(128, 89)
        Me.CheckedList_Stock_Cat.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnStockTakeListEditClose)
        Me.Panel1.Controls.Add(Me.btnStockTakeListEditCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 394)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(544, 48)
        Me.Panel1.TabIndex = 200
        '
        'btnStockTakeListEditClose
        '
        Me.btnStockTakeListEditClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeListEditClose.Image = Global.BarcodeAdmin_Sage200.My.Resources.Resources.saveHS
        Me.btnStockTakeListEditClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStockTakeListEditClose.Location = New System.Drawing.Point(449, 6)
        Me.btnStockTakeListEditClose.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeListEditClose.Name = "btnStockTakeListEditClose"
        Me.btnStockTakeListEditClose.Size = New System.Drawing.Size(91, 34)
        Me.btnStockTakeListEditClose.TabIndex = 200
        Me.btnStockTakeListEditClose.Text = "Save"
        Me.btnStockTakeListEditClose.UseVisualStyleBackColor = True
        '
        'btnStockTakeListEditCancel
        '
        Me.btnStockTakeListEditCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeListEditCancel.Location = New System.Drawing.Point(350, 6)
        Me.btnStockTakeListEditCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeListEditCancel.Name = "btnStockTakeListEditCancel"
        Me.btnStockTakeListEditCancel.Size = New System.Drawing.Size(91, 34)
        Me.btnStockTakeListEditCancel.TabIndex = 199
        Me.btnStockTakeListEditCancel.Text = "Cancel"
        Me.btnStockTakeListEditCancel.UseVisualStyleBackColor = True
        '
        'labStockTakePreviewHeader
        '
        Me.labStockTakePreviewHeader.BackColor = System.Drawing.SystemColors.ControlDark
        Me.labStockTakePreviewHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.labStockTakePreviewHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labStockTakePreviewHeader.ForeColor = System.Drawing.Color.White
        Me.labStockTakePreviewHeader.Location = New System.Drawing.Point(0, 0)
        Me.labStockTakePreviewHeader.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.labStockTakePreviewHeader.Name = "labStockTakePreviewHeader"
        Me.labStockTakePreviewHeader.Size = New System.Drawing.Size(544, 41)
        Me.labStockTakePreviewHeader.TabIndex = 193
        Me.labStockTakePreviewHeader.Text = "labStockTakePreviewHeader"
        Me.labStockTakePreviewHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabReview
        '
        Me.tabReview.Controls.Add(Me.Panel4)
        Me.tabReview.Location = New System.Drawing.Point(4, 25)
        Me.tabReview.Margin = New System.Windows.Forms.Padding(4)
        Me.tabReview.Name = "tabReview"
        Me.tabReview.Padding = New System.Windows.Forms.Padding(4)
        Me.tabReview.Size = New System.Drawing.Size(830, 450)
        Me.tabReview.TabIndex = 2
        Me.tabReview.Text = "Review"
        Me.tabReview.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.TableLayoutPanel3)
        Me.Panel4.Controls.Add(Me.labStockTakeReviewCount)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.comboStockTakeFilter)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.labStockTakeReviewHeader)
        Me.Panel4.Controls.Add(Me.gridStockTakeReview)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(4, 4)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(822, 442)
        Me.Panel4.TabIndex = 196
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 9
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.btnStockTakeSelectAll, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnStockTakeRaisePO, 5, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnStockTakeSave, 8, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnStockTakeUnSelectAll, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnStockTakeCancel, 7, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnStockTakeUpdate, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnStockTakeRecount, 4, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 386)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(820, 54)
        Me.TableLayoutPanel3.TabIndex = 221
        '
        'btnStockTakeSelectAll
        '
        Me.btnStockTakeSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeSelectAll.Location = New System.Drawing.Point(4, 13)
        Me.btnStockTakeSelectAll.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeSelectAll.Name = "btnStockTakeSelectAll"
        Me.btnStockTakeSelectAll.Size = New System.Drawing.Size(92, 37)
        Me.btnStockTakeSelectAll.TabIndex = 214
        Me.btnStockTakeSelectAll.Text = "Select All"
        Me.btnStockTakeSelectAll.UseVisualStyleBackColor = True
        '
        'btnStockTakeRaisePO
        '
        Me.btnStockTakeRaisePO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeRaisePO.BackColor = System.Drawing.Color.Transparent
        Me.btnStockTakeRaisePO.ForeColor = System.Drawing.Color.RoyalBlue
        Me.btnStockTakeRaisePO.Image = CType(resources.GetObject("btnStockTakeRaisePO.Image"), System.Drawing.Image)
        Me.btnStockTakeRaisePO.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStockTakeRaisePO.Location = New System.Drawing.Point(464, 4)
        Me.btnStockTakeRaisePO.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeRaisePO.Name = "btnStockTakeRaisePO"
        Me.btnStockTakeRaisePO.Size = New System.Drawing.Size(92, 46)
        Me.btnStockTakeRaisePO.TabIndex = 218
        Me.btnStockTakeRaisePO.Text = "Raise PO"
        Me.btnStockTakeRaisePO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnStockTakeRaisePO.UseVisualStyleBackColor = False
        '
        'btnStockTakeSave
        '
        Me.btnStockTakeSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeSave.Image = Global.BarcodeAdmin_Sage200.My.Resources.Resources.saveHS
        Me.btnStockTakeSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStockTakeSave.Location = New System.Drawing.Point(724, 13)
        Me.btnStockTakeSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeSave.Name = "btnStockTakeSave"
        Me.btnStockTakeSave.Size = New System.Drawing.Size(92, 37)
        Me.btnStockTakeSave.TabIndex = 220
        Me.btnStockTakeSave.Text = "Save"
        Me.btnStockTakeSave.UseVisualStyleBackColor = True
        '
        'btnStockTakeUnSelectAll
        '
        Me.btnStockTakeUnSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeUnSelectAll.Location = New System.Drawing.Point(104, 13)
        Me.btnStockTakeUnSelectAll.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeUnSelectAll.Name = "btnStockTakeUnSelectAll"
        Me.btnStockTakeUnSelectAll.Size = New System.Drawing.Size(92, 37)
        Me.btnStockTakeUnSelectAll.TabIndex = 215
        Me.btnStockTakeUnSelectAll.Text = "Unselect All"
        Me.btnStockTakeUnSelectAll.UseVisualStyleBackColor = True
        '
        'btnStockTakeCancel
        '
        Me.btnStockTakeCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeCancel.Location = New System.Drawing.Point(624, 13)
        Me.btnStockTakeCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeCancel.Name = "btnStockTakeCancel"
        Me.btnStockTakeCancel.Size = New System.Drawing.Size(92, 37)
        Me.btnStockTakeCancel.TabIndex = 219
        Me.btnStockTakeCancel.Text = "Cancel"
        Me.btnStockTakeCancel.UseVisualStyleBackColor = True
        '
        'btnStockTakeUpdate
        '
        Me.btnStockTakeUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeUpdate.BackColor = System.Drawing.Color.Transparent
        Me.btnStockTakeUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStockTakeUpdate.ForeColor = System.Drawing.Color.ForestGreen
        Me.btnStockTakeUpdate.Image = CType(resources.GetObject("btnStockTakeUpdate.Image"), System.Drawing.Image)
        Me.btnStockTakeUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStockTakeUpdate.Location = New System.Drawing.Point(264, 4)
        Me.btnStockTakeUpdate.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeUpdate.Name = "btnStockTakeUpdate"
        Me.btnStockTakeUpdate.Size = New System.Drawing.Size(92, 46)
        Me.btnStockTakeUpdate.TabIndex = 216
        Me.btnStockTakeUpdate.Text = "Update Sage"
        Me.btnStockTakeUpdate.UseVisualStyleBackColor = False
        '
        'btnStockTakeRecount
        '
        Me.btnStockTakeRecount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeRecount.BackColor = System.Drawing.Color.Transparent
        Me.btnStockTakeRecount.ForeColor = System.Drawing.Color.Chocolate
        Me.btnStockTakeRecount.Image = CType(resources.GetObject("btnStockTakeRecount.Image"), System.Drawing.Image)
        Me.btnStockTakeRecount.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStockTakeRecount.Location = New System.Drawing.Point(364, 4)
        Me.btnStockTakeRecount.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeRecount.Name = "btnStockTakeRecount"
        Me.btnStockTakeRecount.Size = New System.Drawing.Size(92, 46)
        Me.btnStockTakeRecount.TabIndex = 217
        Me.btnStockTakeRecount.Text = "To" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Recount"
        Me.btnStockTakeRecount.UseVisualStyleBackColor = False
        '
        'labStockTakeReviewCount
        '
        Me.labStockTakeReviewCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labStockTakeReviewCount.BackColor = System.Drawing.SystemColors.Window
        Me.labStockTakeReviewCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labStockTakeReviewCount.Location = New System.Drawing.Point(697, 7)
        Me.labStockTakeReviewCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labStockTakeReviewCount.Name = "labStockTakeReviewCount"
        Me.labStockTakeReviewCount.Size = New System.Drawing.Size(119, 22)
        Me.labStockTakeReviewCount.TabIndex = 213
        Me.labStockTakeReviewCount.Text = "labStockTakeReviewCount"
        Me.labStockTakeReviewCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(660, 10)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 16)
        Me.Label7.TabIndex = 202
        Me.Label7.Text = "Items"
        '
        'comboStockTakeFilter
        '
        Me.comboStockTakeFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comboStockTakeFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboStockTakeFilter.FormattingEnabled = True
        Me.comboStockTakeFilter.Location = New System.Drawing.Point(542, 5)
        Me.comboStockTakeFilter.Margin = New System.Windows.Forms.Padding(4)
        Me.comboStockTakeFilter.Name = "comboStockTakeFilter"
        Me.comboStockTakeFilter.Size = New System.Drawing.Size(110, 24)
        Me.comboStockTakeFilter.TabIndex = 201
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(507, 10)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 16)
        Me.Label1.TabIndex = 198
        Me.Label1.Text = "Filter"
        '
        'labStockTakeReviewHeader
        '
        Me.labStockTakeReviewHeader.AutoSize = True
        Me.labStockTakeReviewHeader.BackColor = System.Drawing.Color.Transparent
        Me.labStockTakeReviewHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labStockTakeReviewHeader.Location = New System.Drawing.Point(4, 5)
        Me.labStockTakeReviewHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labStockTakeReviewHeader.Name = "labStockTakeReviewHeader"
        Me.labStockTakeReviewHeader.Size = New System.Drawing.Size(248, 24)
        Me.labStockTakeReviewHeader.TabIndex = 197
        Me.labStockTakeReviewHeader.Text = "labStockTakeReviewHeader"
        '
        'gridStockTakeReview
        '
        Me.gridStockTakeReview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridStockTakeReview.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridStockTakeReview.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridStockTakeReview.Location = New System.Drawing.Point(0, 37)
        Me.gridStockTakeReview.Margin = New System.Windows.Forms.Padding(4)
        Me.gridStockTakeReview.Name = "gridStockTakeReview"
        Me.gridStockTakeReview.Size = New System.Drawing.Size(820, 345)
        Me.gridStockTakeReview.TabIndex = 194
        '
        'TabReviewLocations
        '
        Me.TabReviewLocations.Controls.Add(Me.TableLayoutPanel2)
        Me.TabReviewLocations.Controls.Add(Me.gridStockTakeLocations)
        Me.TabReviewLocations.Controls.Add(Me.btnStockTakeLocationSearch)
        Me.TabReviewLocations.Controls.Add(Me.txtStockTakeLocationSearch)
        Me.TabReviewLocations.Controls.Add(Me.Label9)
        Me.TabReviewLocations.Controls.Add(Me.labStockTakeLocationsCount)
        Me.TabReviewLocations.Controls.Add(Me.Label13)
        Me.TabReviewLocations.Controls.Add(Me.comboStockTakeLocationsFilter)
        Me.TabReviewLocations.Controls.Add(Me.Label14)
        Me.TabReviewLocations.Controls.Add(Me.labStockTakeLocationHeader)
        Me.TabReviewLocations.Location = New System.Drawing.Point(4, 25)
        Me.TabReviewLocations.Name = "TabReviewLocations"
        Me.TabReviewLocations.Padding = New System.Windows.Forms.Padding(3)
        Me.TabReviewLocations.Size = New System.Drawing.Size(830, 450)
        Me.TabReviewLocations.TabIndex = 4
        Me.TabReviewLocations.Text = "Review Locations"
        Me.TabReviewLocations.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 9
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 102.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.btnStockTakeLocationUnselect, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnStockTakeLocationSelectAll, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnStockTakeLocationSave, 8, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnStockTakeLocationCancel, 7, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnStockTakeLocationUpdate, 4, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 403)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(824, 44)
        Me.TableLayoutPanel2.TabIndex = 235
        '
        'btnStockTakeLocationUnselect
        '
        Me.btnStockTakeLocationUnselect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeLocationUnselect.Location = New System.Drawing.Point(104, 4)
        Me.btnStockTakeLocationUnselect.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeLocationUnselect.Name = "btnStockTakeLocationUnselect"
        Me.btnStockTakeLocationUnselect.Size = New System.Drawing.Size(92, 36)
        Me.btnStockTakeLocationUnselect.TabIndex = 221
        Me.btnStockTakeLocationUnselect.Text = "Unselect All"
        Me.btnStockTakeLocationUnselect.UseVisualStyleBackColor = True
        '
        'btnStockTakeLocationSelectAll
        '
        Me.btnStockTakeLocationSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeLocationSelectAll.Location = New System.Drawing.Point(4, 4)
        Me.btnStockTakeLocationSelectAll.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeLocationSelectAll.Name = "btnStockTakeLocationSelectAll"
        Me.btnStockTakeLocationSelectAll.Size = New System.Drawing.Size(92, 36)
        Me.btnStockTakeLocationSelectAll.TabIndex = 214
        Me.btnStockTakeLocationSelectAll.Text = "Select All"
        Me.btnStockTakeLocationSelectAll.UseVisualStyleBackColor = True
        '
        'btnStockTakeLocationSave
        '
        Me.btnStockTakeLocationSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeLocationSave.Image = Global.BarcodeAdmin_Sage200.My.Resources.Resources.saveHS
        Me.btnStockTakeLocationSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStockTakeLocationSave.Location = New System.Drawing.Point(728, 4)
        Me.btnStockTakeLocationSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeLocationSave.Name = "btnStockTakeLocationSave"
        Me.btnStockTakeLocationSave.Size = New System.Drawing.Size(92, 36)
        Me.btnStockTakeLocationSave.TabIndex = 220
        Me.btnStockTakeLocationSave.Text = "Save"
        Me.btnStockTakeLocationSave.UseVisualStyleBackColor = True
        '
        'btnStockTakeLocationCancel
        '
        Me.btnStockTakeLocationCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeLocationCancel.Location = New System.Drawing.Point(626, 4)
        Me.btnStockTakeLocationCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeLocationCancel.Name = "btnStockTakeLocationCancel"
        Me.btnStockTakeLocationCancel.Size = New System.Drawing.Size(92, 36)
        Me.btnStockTakeLocationCancel.TabIndex = 219
        Me.btnStockTakeLocationCancel.Text = "Cancel"
        Me.btnStockTakeLocationCancel.UseVisualStyleBackColor = True
        '
        'btnStockTakeLocationUpdate
        '
        Me.btnStockTakeLocationUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStockTakeLocationUpdate.Image = Global.BarcodeAdmin_Sage200.My.Resources.Resources.image_flag_green
        Me.btnStockTakeLocationUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStockTakeLocationUpdate.Location = New System.Drawing.Point(365, 4)
        Me.btnStockTakeLocationUpdate.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStockTakeLocationUpdate.Name = "btnStockTakeLocationUpdate"
        Me.btnStockTakeLocationUpdate.Size = New System.Drawing.Size(92, 36)
        Me.btnStockTakeLocationUpdate.TabIndex = 215
        Me.btnStockTakeLocationUpdate.Text = "Update"
        Me.btnStockTakeLocationUpdate.UseVisualStyleBackColor = True
        '
        'gridStockTakeLocations
        '
        Me.gridStockTakeLocations.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridStockTakeLocations.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridStockTakeLocations.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridStockTakeLocations.Location = New System.Drawing.Point(9, 35)
        Me.gridStockTakeLocations.Margin = New System.Windows.Forms.Padding(4)
        Me.gridStockTakeLocations.Name = "gridStockTakeLocations"
        Me.gridStockTakeLocations.Size = New System.Drawing.Size(812, 361)
        Me.gridStockTakeLocations.TabIndex = 234
        '
        'btnStockTakeLocationSearch
        '
        Me.btnStockTakeLocationSearch.Image = Global.BarcodeAdmin_Sage200.My.Resources.Resources.ZoomHS
        Me.btnStockTakeLocationSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStockTakeLocationSearch.Location = New System.Drawing.Point(491, 4)
        Me.btnStockTakeLocationSearch.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnStockTakeLocationSearch.Name = "btnStockTakeLocationSearch"
        Me.btnStockTakeLocationSearch.Size = New System.Drawing.Size(74, 26)
        Me.btnStockTakeLocationSearch.TabIndex = 233
        Me.btnStockTakeLocationSearch.Text = "Find"
        Me.btnStockTakeLocationSearch.UseVisualStyleBackColor = True
        '
        'txtStockTakeLocationSearch
        '
        Me.txtStockTakeLocationSearch.Location = New System.Drawing.Point(328, 5)
        Me.txtStockTakeLocationSearch.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtStockTakeLocationSearch.Name = "txtStockTakeLocationSearch"
        Me.txtStockTakeLocationSearch.Size = New System.Drawing.Size(153, 22)
        Me.txtStockTakeLocationSearch.TabIndex = 232
        Me.txtStockTakeLocationSearch.Text = "txtStockTakeLocationSearch"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(276, 8)
        Me.Label9.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 16)
        Me.Label9.TabIndex = 231
        Me.Label9.Text = "Search"
        '
        'labStockTakeLocationsCount
        '
        Me.labStockTakeLocationsCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labStockTakeLocationsCount.BackColor = System.Drawing.SystemColors.Window
        Me.labStockTakeLocationsCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labStockTakeLocationsCount.Location = New System.Drawing.Point(740, 5)
        Me.labStockTakeLocationsCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labStockTakeLocationsCount.Name = "labStockTakeLocationsCount"
        Me.labStockTakeLocationsCount.Size = New System.Drawing.Size(81, 22)
        Me.labStockTakeLocationsCount.TabIndex = 230
        Me.labStockTakeLocationsCount.Text = "labStockTakeLocationsCount"
        Me.labStockTakeLocationsCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(697, 8)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 16)
        Me.Label13.TabIndex = 229
        Me.Label13.Text = "Items"
        '
        'comboStockTakeLocationsFilter
        '
        Me.comboStockTakeLocationsFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comboStockTakeLocationsFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboStockTakeLocationsFilter.FormattingEnabled = True
        Me.comboStockTakeLocationsFilter.Location = New System.Drawing.Point(629, 5)
        Me.comboStockTakeLocationsFilter.Margin = New System.Windows.Forms.Padding(4)
        Me.comboStockTakeLocationsFilter.Name = "comboStockTakeLocationsFilter"
        Me.comboStockTakeLocationsFilter.Size = New System.Drawing.Size(60, 24)
        Me.comboStockTakeLocationsFilter.TabIndex = 228
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(584, 9)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 16)
        Me.Label14.TabIndex = 227
        Me.Label14.Text = "Filter"
        '
        'labStockTakeLocationHeader
        '
        Me.labStockTakeLocationHeader.AutoSize = True
        Me.labStockTakeLocationHeader.BackColor = System.Drawing.Color.Transparent
        Me.labStockTakeLocationHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labStockTakeLocationHeader.Location = New System.Drawing.Point(4, 3)
        Me.labStockTakeLocationHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labStockTakeLocationHeader.Name = "labStockTakeLocationHeader"
        Me.labStockTakeLocationHeader.Size = New System.Drawing.Size(257, 24)
        Me.labStockTakeLocationHeader.TabIndex = 226
        Me.labStockTakeLocationHeader.Text = "labStockTakeLocationHeader"
        '
        'TabSN
        '
        Me.TabSN.Controls.Add(Me.Panel2)
        Me.TabSN.Location = New System.Drawing.Point(4, 25)
        Me.TabSN.Name = "TabSN"
        Me.TabSN.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSN.Size = New System.Drawing.Size(830, 450)
        Me.TabSN.TabIndex = 3
        Me.TabSN.Text = "Serial Numbers"
        Me.TabSN.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel2.Controls.Add(Me.labStockTakeSNCount)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.comboSNFilter)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.labStockTakeSNHeader)
        Me.Panel2.Controls.Add(Me.gridStockTakeSN)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(824, 444)
        Me.Panel2.TabIndex = 197
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 143.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 101.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnSNSelectAll, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSNSave, 6, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSNUnselectAll, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSNCancel, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSNUpdate, 3, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 395)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(822, 47)
        Me.TableLayoutPanel1.TabIndex = 221
        '
        'btnSNSelectAll
        '
        Me.btnSNSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSNSelectAll.Location = New System.Drawing.Point(4, 9)
        Me.btnSNSelectAll.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSNSelectAll.Name = "btnSNSelectAll"
        Me.btnSNSelectAll.Size = New System.Drawing.Size(91, 34)
        Me.btnSNSelectAll.TabIndex = 214
        Me.btnSNSelectAll.Text = "Select All"
        Me.btnSNSelectAll.UseVisualStyleBackColor = True
        '
        'btnSNSave
        '
        Me.btnSNSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSNSave.Image = Global.BarcodeAdmin_Sage200.My.Resources.Resources.saveHS
        Me.btnSNSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSNSave.Location = New System.Drawing.Point(727, 9)
        Me.btnSNSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSNSave.Name = "btnSNSave"
        Me.btnSNSave.Size = New System.Drawing.Size(91, 34)
        Me.btnSNSave.TabIndex = 220
        Me.btnSNSave.Text = "Save"
        Me.btnSNSave.UseVisualStyleBackColor = True
        '
        'btnSNUnselectAll
        '
        Me.btnSNUnselectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSNUnselectAll.Location = New System.Drawing.Point(104, 9)
        Me.btnSNUnselectAll.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSNUnselectAll.Name = "btnSNUnselectAll"
        Me.btnSNUnselectAll.Size = New System.Drawing.Size(91, 34)
        Me.btnSNUnselectAll.TabIndex = 215
        Me.btnSNUnselectAll.Text = "Unselect All"
        Me.btnSNUnselectAll.UseVisualStyleBackColor = True
        '
        'btnSNCancel
        '
        Me.btnSNCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSNCancel.Location = New System.Drawing.Point(626, 9)
        Me.btnSNCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSNCancel.Name = "btnSNCancel"
        Me.btnSNCancel.Size = New System.Drawing.Size(91, 34)
        Me.btnSNCancel.TabIndex = 219
        Me.btnSNCancel.Text = "Cancel"
        Me.btnSNCancel.UseVisualStyleBackColor = True
        '
        'btnSNUpdate
        '
        Me.btnSNUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSNUpdate.BackColor = System.Drawing.Color.Transparent
        Me.btnSNUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSNUpdate.ForeColor = System.Drawing.Color.ForestGreen
        Me.btnSNUpdate.Image = CType(resources.GetObject("btnSNUpdate.Image"), System.Drawing.Image)
        Me.btnSNUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSNUpdate.Location = New System.Drawing.Point(343, 9)
        Me.btnSNUpdate.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSNUpdate.Name = "btnSNUpdate"
        Me.btnSNUpdate.Size = New System.Drawing.Size(91, 34)
        Me.btnSNUpdate.TabIndex = 216
        Me.btnSNUpdate.Text = "Update"
        Me.btnSNUpdate.UseVisualStyleBackColor = False
        '
        'labStockTakeSNCount
        '
        Me.labStockTakeSNCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labStockTakeSNCount.BackColor = System.Drawing.SystemColors.Window
        Me.labStockTakeSNCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labStockTakeSNCount.Location = New System.Drawing.Point(699, 7)
        Me.labStockTakeSNCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labStockTakeSNCount.Name = "labStockTakeSNCount"
        Me.labStockTakeSNCount.Size = New System.Drawing.Size(119, 22)
        Me.labStockTakeSNCount.TabIndex = 213
        Me.labStockTakeSNCount.Text = "labStockTakeSNCount"
        Me.labStockTakeSNCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(662, 10)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 16)
        Me.Label11.TabIndex = 202
        Me.Label11.Text = "Items"
        '
        'comboSNFilter
        '
        Me.comboSNFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comboSNFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboSNFilter.FormattingEnabled = True
        Me.comboSNFilter.Location = New System.Drawing.Point(542, 5)
        Me.comboSNFilter.Margin = New System.Windows.Forms.Padding(4)
        Me.comboSNFilter.Name = "comboSNFilter"
        Me.comboSNFilter.Size = New System.Drawing.Size(112, 24)
        Me.comboSNFilter.TabIndex = 201
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(507, 10)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 16)
        Me.Label12.TabIndex = 198
        Me.Label12.Text = "Filter"
        '
        'labStockTakeSNHeader
        '
        Me.labStockTakeSNHeader.AutoSize = True
        Me.labStockTakeSNHeader.BackColor = System.Drawing.Color.Transparent
        Me.labStockTakeSNHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labStockTakeSNHeader.Location = New System.Drawing.Point(4, 5)
        Me.labStockTakeSNHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labStockTakeSNHeader.Name = "labStockTakeSNHeader"
        Me.labStockTakeSNHeader.Size = New System.Drawing.Size(212, 24)
        Me.labStockTakeSNHeader.TabIndex = 197
        Me.labStockTakeSNHeader.Text = "labStockTakeSNHeader"
        '
        'gridStockTakeSN
        '
        Me.gridStockTakeSN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridStockTakeSN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridStockTakeSN.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridStockTakeSN.Location = New System.Drawing.Point(0, 37)
        Me.gridStockTakeSN.Margin = New System.Windows.Forms.Padding(4)
        Me.gridStockTakeSN.Name = "gridStockTakeSN"
        Me.gridStockTakeSN.Size = New System.Drawing.Size(822, 359)
        Me.gridStockTakeSN.TabIndex = 194
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(838, 41)
        Me.Label3.TabIndex = 194
        Me.Label3.Text = "Stock Takes"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmStockTake
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(838, 520)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label3)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmStockTake"
        Me.Text = "frmStockTake"
        Me.TabControl1.ResumeLayout(False)
        Me.tabStockTakeHeaders.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.gridStockTakeHeaders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabListBuilder.ResumeLayout(False)
        Me.SplitContainerListBuilder.Panel1.ResumeLayout(False)
        Me.SplitContainerListBuilder.Panel2.ResumeLayout(False)
        Me.SplitContainerListBuilder.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.SplitContainerPreview.Panel1.ResumeLayout(False)
        Me.SplitContainerPreview.Panel2.ResumeLayout(False)
        Me.SplitContainerPreview.ResumeLayout(False)
        CType(Me.gridStockTakePreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelChooseCategories.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.tabReview.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        CType(Me.gridStockTakeReview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabReviewLocations.ResumeLayout(False)
        Me.TabReviewLocations.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.gridStockTakeLocations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSN.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.gridStockTakeSN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
