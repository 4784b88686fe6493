<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLocations
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnStockOut = New System.Windows.Forms.Button
        Me.btnStockIn = New System.Windows.Forms.Button
        Me.btnStockMovement = New System.Windows.Forms.Button
        Me.btnDeleteLocation = New System.Windows.Forms.Button
        Me.btnNewLocation = New System.Windows.Forms.Button
        Me.btnReplenishment = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.PanelTotals = New System.Windows.Forms.Panel
        Me.labTotalQtyStock_Header = New System.Windows.Forms.Label
        Me.labQtyPendingSageUpdate = New System.Windows.Forms.TextBox
        Me.labTotalQtySage = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.labTotalQtyStock = New System.Windows.Forms.TextBox
        Me.labTotalQtySage_Header = New System.Windows.Forms.Label
        Me.PanelStockCode = New System.Windows.Forms.Panel
        Me.lblLocationNonStockItem = New System.Windows.Forms.Label
        Me.btnClear = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.labSageLocation = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtLocationsStockCode = New System.Windows.Forms.TextBox
        Me.btnSearchProducts = New System.Windows.Forms.Button
        Me.gridLocations = New System.Windows.Forms.DataGridView
        Me.PanelActivity = New System.Windows.Forms.Panel
        Me.gridActivity = New System.Windows.Forms.DataGridView
        Me.lblActivityLocationID = New System.Windows.Forms.Label
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmLocationID = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmLocationParentNode = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmLotNo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabProducts = New System.Windows.Forms.TabPage
        Me.TabSearch = New System.Windows.Forms.TabPage
        Me.gridSearch = New System.Windows.Forms.DataGridView
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtLocationSearch = New System.Windows.Forms.TextBox
        Me.TabTransits = New System.Windows.Forms.TabPage
        Me.txtTransitPutAwayPriority = New BLControls_2005.BLNumericBox
        Me.txtTransitPickingPriority = New BLControls_2005.BLNumericBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboTransitLocation = New System.Windows.Forms.ComboBox
        Me.btnTransitRefresh = New System.Windows.Forms.Button
        Me.gridTransitLocations = New System.Windows.Forms.DataGridView
        Me.Label10 = New System.Windows.Forms.Label
        Me.cmDiffImage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmSearch = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Panel3.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelTotals.SuspendLayout()
        Me.PanelStockCode.SuspendLayout()
        CType(Me.gridLocations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelActivity.SuspendLayout()
        CType(Me.gridActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabProducts.SuspendLayout()
        Me.TabSearch.SuspendLayout()
        CType(Me.gridSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.TabTransits.SuspendLayout()
        CType(Me.gridTransitLocations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1284, 37)
        Me.Panel3.TabIndex = 200
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(0, 4)
        Me.Label3.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 25)
        Me.Label3.TabIndex = 193
        Me.Label3.Text = "Locations"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelActivity)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1270, 703)
        Me.SplitContainer1.SplitterDistance = 415
        Me.SplitContainer1.TabIndex = 201
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.PanelStockCode, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.gridLocations, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1270, 415)
        Me.TableLayoutPanel2.TabIndex = 244
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnStockOut)
        Me.Panel1.Controls.Add(Me.btnStockIn)
        Me.Panel1.Controls.Add(Me.btnStockMovement)
        Me.Panel1.Controls.Add(Me.btnDeleteLocation)
        Me.Panel1.Controls.Add(Me.btnNewLocation)
        Me.Panel1.Controls.Add(Me.btnReplenishment)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.PanelTotals)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 332)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1264, 80)
        Me.Panel1.TabIndex = 0
        '
        'btnStockOut
        '
        Me.btnStockOut.Location = New System.Drawing.Point(384, 12)
        Me.btnStockOut.Name = "btnStockOut"
        Me.btnStockOut.Size = New System.Drawing.Size(89, 45)
        Me.btnStockOut.TabIndex = 235
        Me.btnStockOut.Text = "Correction Out"
        Me.btnStockOut.UseVisualStyleBackColor = True
        '
        'btnStockIn
        '
        Me.btnStockIn.Location = New System.Drawing.Point(289, 12)
        Me.btnStockIn.Name = "btnStockIn"
        Me.btnStockIn.Size = New System.Drawing.Size(89, 45)
        Me.btnStockIn.TabIndex = 234
        Me.btnStockIn.Text = "Correction In"
        Me.btnStockIn.UseVisualStyleBackColor = True
        '
        'btnStockMovement
        '
        Me.btnStockMovement.Location = New System.Drawing.Point(194, 12)
        Me.btnStockMovement.Name = "btnStockMovement"
        Me.btnStockMovement.Size = New System.Drawing.Size(89, 45)
        Me.btnStockMovement.TabIndex = 233
        Me.btnStockMovement.Text = "Stock Movement"
        Me.btnStockMovement.UseVisualStyleBackColor = True
        '
        'btnDeleteLocation
        '
        Me.btnDeleteLocation.Location = New System.Drawing.Point(591, 12)
        Me.btnDeleteLocation.Name = "btnDeleteLocation"
        Me.btnDeleteLocation.Size = New System.Drawing.Size(89, 45)
        Me.btnDeleteLocation.TabIndex = 232
        Me.btnDeleteLocation.Text = "Delete Location"
        Me.btnDeleteLocation.UseVisualStyleBackColor = True
        '
        'btnNewLocation
        '
        Me.btnNewLocation.Location = New System.Drawing.Point(99, 12)
        Me.btnNewLocation.Name = "btnNewLocation"
        Me.btnNewLocation.Size = New System.Drawing.Size(89, 45)
        Me.btnNewLocation.TabIndex = 231
        Me.btnNewLocation.Text = "New Location"
        Me.btnNewLocation.UseVisualStyleBackColor = True
        '
        'btnReplenishment
        '
        Me.btnReplenishment.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnReplenishment.Location = New System.Drawing.Point(479, 12)
        Me.btnReplenishment.Name = "btnReplenishment"
        Me.btnReplenishment.Size = New System.Drawing.Size(106, 45)
        Me.btnReplenishment.TabIndex = 230
        Me.btnReplenishment.Text = "Replenishment Location"
        Me.btnReplenishment.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(7, 12)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(89, 45)
        Me.btnSave.TabIndex = 229
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'PanelTotals
        '
        Me.PanelTotals.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelTotals.Controls.Add(Me.labTotalQtyStock_Header)
        Me.PanelTotals.Controls.Add(Me.labQtyPendingSageUpdate)
        Me.PanelTotals.Controls.Add(Me.labTotalQtySage)
        Me.PanelTotals.Controls.Add(Me.Label14)
        Me.PanelTotals.Controls.Add(Me.labTotalQtyStock)
        Me.PanelTotals.Controls.Add(Me.labTotalQtySage_Header)
        Me.PanelTotals.Location = New System.Drawing.Point(957, 2)
        Me.PanelTotals.Name = "PanelTotals"
        Me.PanelTotals.Size = New System.Drawing.Size(304, 75)
        Me.PanelTotals.TabIndex = 228
        '
        'labTotalQtyStock_Header
        '
        Me.labTotalQtyStock_Header.AutoSize = True
        Me.labTotalQtyStock_Header.BackColor = System.Drawing.Color.Transparent
        Me.labTotalQtyStock_Header.Location = New System.Drawing.Point(10, 4)
        Me.labTotalQtyStock_Header.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labTotalQtyStock_Header.Name = "labTotalQtyStock_Header"
        Me.labTotalQtyStock_Header.Size = New System.Drawing.Size(133, 16)
        Me.labTotalQtyStock_Header.TabIndex = 220
        Me.labTotalQtyStock_Header.Text = "Total in all Locations:"
        '
        'labQtyPendingSageUpdate
        '
        Me.labQtyPendingSageUpdate.Location = New System.Drawing.Point(195, 28)
        Me.labQtyPendingSageUpdate.Margin = New System.Windows.Forms.Padding(4)
        Me.labQtyPendingSageUpdate.Name = "labQtyPendingSageUpdate"
        Me.labQtyPendingSageUpdate.Size = New System.Drawing.Size(88, 22)
        Me.labQtyPendingSageUpdate.TabIndex = 227
        Me.labQtyPendingSageUpdate.TabStop = False
        Me.labQtyPendingSageUpdate.Text = "labQtyPendingSageUpdate"
        '
        'labTotalQtySage
        '
        Me.labTotalQtySage.Location = New System.Drawing.Point(195, 53)
        Me.labTotalQtySage.Margin = New System.Windows.Forms.Padding(4)
        Me.labTotalQtySage.Name = "labTotalQtySage"
        Me.labTotalQtySage.Size = New System.Drawing.Size(88, 22)
        Me.labTotalQtySage.TabIndex = 225
        Me.labTotalQtySage.TabStop = False
        Me.labTotalQtySage.Text = "labTotalQtySage"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(10, 31)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(156, 16)
        Me.Label14.TabIndex = 226
        Me.Label14.Text = "Pending update to Sage:"
        '
        'labTotalQtyStock
        '
        Me.labTotalQtyStock.Location = New System.Drawing.Point(195, 1)
        Me.labTotalQtyStock.Margin = New System.Windows.Forms.Padding(4)
        Me.labTotalQtyStock.Name = "labTotalQtyStock"
        Me.labTotalQtyStock.Size = New System.Drawing.Size(88, 22)
        Me.labTotalQtyStock.TabIndex = 224
        Me.labTotalQtyStock.TabStop = False
        Me.labTotalQtyStock.Text = "labTotalQtyStock"
        '
        'labTotalQtySage_Header
        '
        Me.labTotalQtySage_Header.AutoSize = True
        Me.labTotalQtySage_Header.BackColor = System.Drawing.Color.Transparent
        Me.labTotalQtySage_Header.Location = New System.Drawing.Point(10, 56)
        Me.labTotalQtySage_Header.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labTotalQtySage_Header.Name = "labTotalQtySage_Header"
        Me.labTotalQtySage_Header.Size = New System.Drawing.Size(182, 16)
        Me.labTotalQtySage_Header.TabIndex = 221
        Me.labTotalQtySage_Header.Text = "Quantity in Stock (from Sage):"
        '
        'PanelStockCode
        '
        Me.PanelStockCode.Controls.Add(Me.lblLocationNonStockItem)
        Me.PanelStockCode.Controls.Add(Me.btnClear)
        Me.PanelStockCode.Controls.Add(Me.Label2)
        Me.PanelStockCode.Controls.Add(Me.labSageLocation)
        Me.PanelStockCode.Controls.Add(Me.Label4)
        Me.PanelStockCode.Controls.Add(Me.txtLocationsStockCode)
        Me.PanelStockCode.Controls.Add(Me.btnSearchProducts)
        Me.PanelStockCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelStockCode.Location = New System.Drawing.Point(3, 3)
        Me.PanelStockCode.Name = "PanelStockCode"
        Me.PanelStockCode.Size = New System.Drawing.Size(1264, 31)
        Me.PanelStockCode.TabIndex = 244
        '
        'lblLocationNonStockItem
        '
        Me.lblLocationNonStockItem.AutoSize = True
        Me.lblLocationNonStockItem.BackColor = System.Drawing.Color.Transparent
        Me.lblLocationNonStockItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocationNonStockItem.ForeColor = System.Drawing.Color.Red
        Me.lblLocationNonStockItem.Location = New System.Drawing.Point(334, 9)
        Me.lblLocationNonStockItem.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLocationNonStockItem.Name = "lblLocationNonStockItem"
        Me.lblLocationNonStockItem.Size = New System.Drawing.Size(113, 16)
        Me.lblLocationNonStockItem.TabIndex = 232
        Me.lblLocationNonStockItem.Text = "Non-Stock Item"
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.Lime
        Me.btnClear.BackgroundImage = My.Resources.Resources.dropdown_clear
        Me.btnClear.FlatAppearance.BorderColor = System.Drawing.Color.SteelBlue
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear.Location = New System.Drawing.Point(282, 6)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(22, 22)
        Me.btnClear.TabIndex = 229
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(4, 10)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 16)
        Me.Label2.TabIndex = 202
        Me.Label2.Text = "Stock Code"
        '
        'labSageLocation
        '
        Me.labSageLocation.Location = New System.Drawing.Point(561, 6)
        Me.labSageLocation.Margin = New System.Windows.Forms.Padding(4)
        Me.labSageLocation.Name = "labSageLocation"
        Me.labSageLocation.Size = New System.Drawing.Size(198, 22)
        Me.labSageLocation.TabIndex = 228
        Me.labSageLocation.TabStop = False
        Me.labSageLocation.Text = "labSageLocation"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(455, 9)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 16)
        Me.Label4.TabIndex = 227
        Me.Label4.Text = "Sage Location:"
        '
        'txtLocationsStockCode
        '
        Me.txtLocationsStockCode.Location = New System.Drawing.Point(90, 6)
        Me.txtLocationsStockCode.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLocationsStockCode.Name = "txtLocationsStockCode"
        Me.txtLocationsStockCode.Size = New System.Drawing.Size(193, 22)
        Me.txtLocationsStockCode.TabIndex = 200
        Me.txtLocationsStockCode.Text = "txtLocationsStockCode"
        '
        'btnSearchProducts
        '
        Me.btnSearchProducts.FlatAppearance.BorderColor = System.Drawing.Color.SteelBlue
        Me.btnSearchProducts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearchProducts.Image = My.Resources.Resources.image_dropdown
        Me.btnSearchProducts.Location = New System.Drawing.Point(304, 6)
        Me.btnSearchProducts.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSearchProducts.Name = "btnSearchProducts"
        Me.btnSearchProducts.Size = New System.Drawing.Size(22, 22)
        Me.btnSearchProducts.TabIndex = 201
        Me.btnSearchProducts.UseVisualStyleBackColor = True
        '
        'gridLocations
        '
        Me.gridLocations.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridLocations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridLocations.Location = New System.Drawing.Point(3, 40)
        Me.gridLocations.Name = "gridLocations"
        Me.gridLocations.Size = New System.Drawing.Size(1264, 286)
        Me.gridLocations.TabIndex = 245
        '
        'PanelActivity
        '
        Me.PanelActivity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelActivity.Controls.Add(Me.gridActivity)
        Me.PanelActivity.Controls.Add(Me.lblActivityLocationID)
        Me.PanelActivity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelActivity.Location = New System.Drawing.Point(0, 0)
        Me.PanelActivity.Margin = New System.Windows.Forms.Padding(6)
        Me.PanelActivity.Name = "PanelActivity"
        Me.PanelActivity.Size = New System.Drawing.Size(1270, 230)
        Me.PanelActivity.TabIndex = 242
        '
        'gridActivity
        '
        Me.gridActivity.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridActivity.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridActivity.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridActivity.Location = New System.Drawing.Point(0, 39)
        Me.gridActivity.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.gridActivity.Name = "gridActivity"
        Me.gridActivity.Size = New System.Drawing.Size(1268, 189)
        Me.gridActivity.TabIndex = 200
        '
        'lblActivityLocationID
        '
        Me.lblActivityLocationID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblActivityLocationID.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblActivityLocationID.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivityLocationID.ForeColor = System.Drawing.Color.White
        Me.lblActivityLocationID.Location = New System.Drawing.Point(0, 0)
        Me.lblActivityLocationID.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.lblActivityLocationID.Name = "lblActivityLocationID"
        Me.lblActivityLocationID.Size = New System.Drawing.Size(1268, 39)
        Me.lblActivityLocationID.TabIndex = 193
        Me.lblActivityLocationID.Text = "lblActivityLocationID"
        Me.lblActivityLocationID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnRefresh, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 230)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1270, 54)
        Me.TableLayoutPanel1.TabIndex = 241
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnRefresh.Location = New System.Drawing.Point(5, 4)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(89, 45)
        Me.btnRefresh.TabIndex = 201
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmLocationID
        '
        Me.cmLocationID.Name = "cmLocationItem"
        Me.cmLocationID.Size = New System.Drawing.Size(61, 4)
        '
        'cmLocationParentNode
        '
        Me.cmLocationParentNode.Name = "cmLocationParent"
        Me.cmLocationParentNode.Size = New System.Drawing.Size(61, 4)
        '
        'cmLotNo
        '
        Me.cmLotNo.Name = "cmLocationItem"
        Me.cmLotNo.Size = New System.Drawing.Size(61, 4)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabProducts)
        Me.TabControl1.Controls.Add(Me.TabSearch)
        Me.TabControl1.Controls.Add(Me.TabTransits)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 37)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1284, 738)
        Me.TabControl1.TabIndex = 202
        '
        'TabProducts
        '
        Me.TabProducts.Controls.Add(Me.SplitContainer1)
        Me.TabProducts.Location = New System.Drawing.Point(4, 25)
        Me.TabProducts.Name = "TabProducts"
        Me.TabProducts.Padding = New System.Windows.Forms.Padding(3)
        Me.TabProducts.Size = New System.Drawing.Size(1276, 709)
        Me.TabProducts.TabIndex = 0
        Me.TabProducts.Text = "Products"
        Me.TabProducts.UseVisualStyleBackColor = True
        '
        'TabSearch
        '
        Me.TabSearch.Controls.Add(Me.gridSearch)
        Me.TabSearch.Controls.Add(Me.Panel2)
        Me.TabSearch.Location = New System.Drawing.Point(4, 25)
        Me.TabSearch.Name = "TabSearch"
        Me.TabSearch.Size = New System.Drawing.Size(1276, 709)
        Me.TabSearch.TabIndex = 3
        Me.TabSearch.Text = "Search"
        Me.TabSearch.UseVisualStyleBackColor = True
        '
        'gridSearch
        '
        Me.gridSearch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridSearch.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridSearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridSearch.Location = New System.Drawing.Point(5, 43)
        Me.gridSearch.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.gridSearch.Name = "gridSearch"
        Me.gridSearch.Size = New System.Drawing.Size(1261, 657)
        Me.gridSearch.TabIndex = 254
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Controls.Add(Me.txtLocationSearch)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1276, 36)
        Me.Panel2.TabIndex = 245
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ZoomHS
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(295, 6)
        Me.Button1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(79, 26)
        Me.Button1.TabIndex = 203
        Me.Button1.Text = "Find"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(0, 4)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(94, 25)
        Me.Label13.TabIndex = 202
        Me.Label13.Text = "Location"
        '
        'txtLocationSearch
        '
        Me.txtLocationSearch.Location = New System.Drawing.Point(102, 8)
        Me.txtLocationSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLocationSearch.Name = "txtLocationSearch"
        Me.txtLocationSearch.Size = New System.Drawing.Size(193, 22)
        Me.txtLocationSearch.TabIndex = 200
        Me.txtLocationSearch.Text = "txtLocationSearch"
        '
        'TabTransits
        '
        Me.TabTransits.Controls.Add(Me.txtTransitPutAwayPriority)
        Me.TabTransits.Controls.Add(Me.txtTransitPickingPriority)
        Me.TabTransits.Controls.Add(Me.Label5)
        Me.TabTransits.Controls.Add(Me.Label1)
        Me.TabTransits.Controls.Add(Me.ComboTransitLocation)
        Me.TabTransits.Controls.Add(Me.btnTransitRefresh)
        Me.TabTransits.Controls.Add(Me.gridTransitLocations)
        Me.TabTransits.Controls.Add(Me.Label10)
        Me.TabTransits.Location = New System.Drawing.Point(4, 25)
        Me.TabTransits.Name = "TabTransits"
        Me.TabTransits.Padding = New System.Windows.Forms.Padding(3)
        Me.TabTransits.Size = New System.Drawing.Size(1276, 709)
        Me.TabTransits.TabIndex = 1
        Me.TabTransits.Text = "Transit Locations"
        Me.TabTransits.UseVisualStyleBackColor = True
        '
        'txtTransitPutAwayPriority
        '
        Me.txtTransitPutAwayPriority.AllowNothing = False
        Me.txtTransitPutAwayPriority.AllowZero = False
        Me.txtTransitPutAwayPriority.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtTransitPutAwayPriority.DecimalPlaces = 0
        Me.txtTransitPutAwayPriority.Increments = 0
        Me.txtTransitPutAwayPriority.Location = New System.Drawing.Point(121, 639)
        Me.txtTransitPutAwayPriority.MaxLength = 1
        Me.txtTransitPutAwayPriority.MaxValue = 9
        Me.txtTransitPutAwayPriority.Name = "txtTransitPutAwayPriority"
        Me.txtTransitPutAwayPriority.Size = New System.Drawing.Size(25, 22)
        Me.txtTransitPutAwayPriority.TabIndex = 271
        Me.txtTransitPutAwayPriority.Text = "0.00"
        '
        'txtTransitPickingPriority
        '
        Me.txtTransitPickingPriority.AllowNothing = False
        Me.txtTransitPickingPriority.AllowZero = False
        Me.txtTransitPickingPriority.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtTransitPickingPriority.DecimalPlaces = 0
        Me.txtTransitPickingPriority.Increments = 0
        Me.txtTransitPickingPriority.Location = New System.Drawing.Point(121, 614)
        Me.txtTransitPickingPriority.MaxLength = 1
        Me.txtTransitPickingPriority.MaxValue = 9
        Me.txtTransitPickingPriority.Name = "txtTransitPickingPriority"
        Me.txtTransitPickingPriority.Size = New System.Drawing.Size(25, 22)
        Me.txtTransitPickingPriority.TabIndex = 270
        Me.txtTransitPickingPriority.Text = "0.00"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 642)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 16)
        Me.Label5.TabIndex = 269
        Me.Label5.Text = "PutAway Priority"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 617)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 268
        Me.Label1.Text = "Picking Priority"
        '
        'ComboTransitLocation
        '
        Me.ComboTransitLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTransitLocation.FormattingEnabled = True
        Me.ComboTransitLocation.Location = New System.Drawing.Point(174, 6)
        Me.ComboTransitLocation.Name = "ComboTransitLocation"
        Me.ComboTransitLocation.Size = New System.Drawing.Size(190, 24)
        Me.ComboTransitLocation.TabIndex = 267
        '
        'btnTransitRefresh
        '
        Me.btnTransitRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTransitRefresh.Location = New System.Drawing.Point(8, 661)
        Me.btnTransitRefresh.Name = "btnTransitRefresh"
        Me.btnTransitRefresh.Size = New System.Drawing.Size(89, 45)
        Me.btnTransitRefresh.TabIndex = 266
        Me.btnTransitRefresh.Text = "Refresh"
        Me.btnTransitRefresh.UseVisualStyleBackColor = True
        '
        'gridTransitLocations
        '
        Me.gridTransitLocations.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridTransitLocations.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridTransitLocations.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridTransitLocations.Location = New System.Drawing.Point(8, 47)
        Me.gridTransitLocations.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.gridTransitLocations.Name = "gridTransitLocations"
        Me.gridTransitLocations.Size = New System.Drawing.Size(1256, 560)
        Me.gridTransitLocations.TabIndex = 263
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(3, 3)
        Me.Label10.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(1270, 30)
        Me.Label10.TabIndex = 253
        Me.Label10.Text = "Transit Location"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmDiffImage
        '
        Me.cmDiffImage.Name = "cmDiffImage"
        Me.cmDiffImage.Size = New System.Drawing.Size(61, 4)
        '
        'cmSearch
        '
        Me.cmSearch.Name = "cmSearch"
        Me.cmSearch.Size = New System.Drawing.Size(61, 4)
        '
        'frmLocations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1284, 775)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel3)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmLocations"
        Me.Text = "frmLocations"
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PanelTotals.ResumeLayout(False)
        Me.PanelTotals.PerformLayout()
        Me.PanelStockCode.ResumeLayout(False)
        Me.PanelStockCode.PerformLayout()
        CType(Me.gridLocations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelActivity.ResumeLayout(False)
        CType(Me.gridActivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabProducts.ResumeLayout(False)
        Me.TabSearch.ResumeLayout(False)
        CType(Me.gridSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabTransits.ResumeLayout(False)
        Me.TabTransits.PerformLayout()
        CType(Me.gridTransitLocations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLocationsStockCode As System.Windows.Forms.TextBox
    Friend WithEvents btnSearchProducts As System.Windows.Forms.Button
    Friend WithEvents gridActivity As System.Windows.Forms.DataGridView
    Friend WithEvents labSageLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents lblActivityLocationID As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PanelActivity As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PanelStockCode As System.Windows.Forms.Panel
    Friend WithEvents cmLocationID As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmLocationParentNode As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmLotNo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabProducts As System.Windows.Forms.TabPage
    Friend WithEvents TabTransits As System.Windows.Forms.TabPage
    Friend WithEvents gridTransitLocations As System.Windows.Forms.DataGridView
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmDiffImage As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TabSearch As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtLocationSearch As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents gridSearch As System.Windows.Forms.DataGridView
    Friend WithEvents btnTransitRefresh As System.Windows.Forms.Button
    Friend WithEvents lblLocationNonStockItem As System.Windows.Forms.Label
    Friend WithEvents cmSearch As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PanelTotals As System.Windows.Forms.Panel
    Friend WithEvents labTotalQtyStock_Header As System.Windows.Forms.Label
    Friend WithEvents labQtyPendingSageUpdate As System.Windows.Forms.TextBox
    Friend WithEvents labTotalQtySage As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents labTotalQtyStock As System.Windows.Forms.TextBox
    Friend WithEvents labTotalQtySage_Header As System.Windows.Forms.Label
    Friend WithEvents gridLocations As System.Windows.Forms.DataGridView
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnReplenishment As System.Windows.Forms.Button
    Friend WithEvents btnDeleteLocation As System.Windows.Forms.Button
    Friend WithEvents btnNewLocation As System.Windows.Forms.Button
    Friend WithEvents btnStockMovement As System.Windows.Forms.Button
    Friend WithEvents btnStockIn As System.Windows.Forms.Button
    Friend WithEvents btnStockOut As System.Windows.Forms.Button
    Friend WithEvents ComboTransitLocation As System.Windows.Forms.ComboBox
    Friend WithEvents txtTransitPutAwayPriority As BLControls_2005.BLNumericBox
    Friend WithEvents txtTransitPickingPriority As BLControls_2005.BLNumericBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
