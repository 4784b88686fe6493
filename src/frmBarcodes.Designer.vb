<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBarcodes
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
        Me.components = New System.ComponentModel.Container()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelProducts = New System.Windows.Forms.Panel()
        Me.gridProducts = New System.Windows.Forms.DataGridView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnSearchProducts = New System.Windows.Forms.Button()
        Me.txtProductSearch = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnBarcodeAdd = New System.Windows.Forms.Button()
        Me.btnBarcodesRetreive = New System.Windows.Forms.Button()
        Me.btnPrintLabel = New System.Windows.Forms.Button()
        Me.btnProperties = New System.Windows.Forms.Button()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.PanelLots = New System.Windows.Forms.Panel()
        Me.lblLotNo = New System.Windows.Forms.Label()
        Me.PanelBarcodes = New System.Windows.Forms.Panel()
        Me.gridBarcodes = New System.Windows.Forms.DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.PanelProducts.SuspendLayout()
        CType(Me.gridProducts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.PanelLots.SuspendLayout()
        Me.PanelBarcodes.SuspendLayout()
        CType(Me.gridBarcodes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.Label3.Size = New System.Drawing.Size(97, 25)
        Me.Label3.TabIndex = 193
        Me.Label3.Text = "Products"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.PanelProducts, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelLots, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelBarcodes, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 66.89304!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.10696!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 56.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1141, 775)
        Me.TableLayoutPanel1.TabIndex = 194
        '
        'PanelProducts
        '
        Me.PanelProducts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.PanelProducts, 2)
        Me.PanelProducts.Controls.Add(Me.gridProducts)
        Me.PanelProducts.Controls.Add(Me.Panel3)
        Me.PanelProducts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelProducts.Location = New System.Drawing.Point(5, 4)
        Me.PanelProducts.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.PanelProducts.Name = "PanelProducts"
        Me.PanelProducts.Size = New System.Drawing.Size(1131, 472)
        Me.PanelProducts.TabIndex = 195
        '
        'gridProducts
        '
        Me.gridProducts.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridProducts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridProducts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridProducts.Location = New System.Drawing.Point(0, 37)
        Me.gridProducts.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.gridProducts.Name = "gridProducts"
        Me.gridProducts.Size = New System.Drawing.Size(1129, 433)
        Me.gridProducts.TabIndex = 194
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.btnSearchProducts)
        Me.Panel3.Controls.Add(Me.txtProductSearch)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1129, 37)
        Me.Panel3.TabIndex = 198
        '
        'btnSearchProducts
        '
        Me.btnSearchProducts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearchProducts.Image = Global.BarcodeAdmin_Sage200.My.Resources.Resources.ZoomHS
        Me.btnSearchProducts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSearchProducts.Location = New System.Drawing.Point(1042, 4)
        Me.btnSearchProducts.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnSearchProducts.Name = "btnSearchProducts"
        Me.btnSearchProducts.Size = New System.Drawing.Size(79, 26)
        Me.btnSearchProducts.TabIndex = 197
        Me.btnSearchProducts.Text = "Find"
        Me.btnSearchProducts.UseVisualStyleBackColor = True
        '
        'txtProductSearch
        '
        Me.txtProductSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProductSearch.Location = New System.Drawing.Point(841, 6)
        Me.txtProductSearch.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtProductSearch.Name = "txtProductSearch"
        Me.txtProductSearch.Size = New System.Drawing.Size(191, 22)
        Me.txtProductSearch.TabIndex = 196
        Me.txtProductSearch.Text = "txtProductSearch"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(789, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 16)
        Me.Label1.TabIndex = 195
        Me.Label1.Text = "Search"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 7
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 133.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 133.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 133.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 133.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 131.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 134.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.btnRefresh, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnBarcodeAdd, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnBarcodesRetreive, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnPrintLabel, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnProperties, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnImport, 5, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(5, 722)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1131, 49)
        Me.TableLayoutPanel2.TabIndex = 198
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(3, 3)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(103, 40)
        Me.btnRefresh.TabIndex = 242
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnBarcodeAdd
        '
        Me.btnBarcodeAdd.Location = New System.Drawing.Point(136, 3)
        Me.btnBarcodeAdd.Name = "btnBarcodeAdd"
        Me.btnBarcodeAdd.Size = New System.Drawing.Size(103, 40)
        Me.btnBarcodeAdd.TabIndex = 240
        Me.btnBarcodeAdd.Text = "Add Barcode"
        Me.btnBarcodeAdd.UseVisualStyleBackColor = True
        '
        'btnBarcodesRetreive
        '
        Me.btnBarcodesRetreive.Location = New System.Drawing.Point(537, 4)
        Me.btnBarcodesRetreive.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnBarcodesRetreive.Name = "btnBarcodesRetreive"
        Me.btnBarcodesRetreive.Size = New System.Drawing.Size(103, 40)
        Me.btnBarcodesRetreive.TabIndex = 2
        Me.btnBarcodesRetreive.Text = "Retreive from Sage"
        Me.btnBarcodesRetreive.UseVisualStyleBackColor = True
        '
        'btnPrintLabel
        '
        Me.btnPrintLabel.Location = New System.Drawing.Point(404, 4)
        Me.btnPrintLabel.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnPrintLabel.Name = "btnPrintLabel"
        Me.btnPrintLabel.Size = New System.Drawing.Size(103, 40)
        Me.btnPrintLabel.TabIndex = 1
        Me.btnPrintLabel.Text = "Print Label"
        Me.btnPrintLabel.UseVisualStyleBackColor = True
        '
        'btnProperties
        '
        Me.btnProperties.Location = New System.Drawing.Point(271, 4)
        Me.btnProperties.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnProperties.Name = "btnProperties"
        Me.btnProperties.Size = New System.Drawing.Size(103, 40)
        Me.btnProperties.TabIndex = 0
        Me.btnProperties.Text = "Properties"
        Me.btnProperties.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(668, 4)
        Me.btnImport.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(103, 40)
        Me.btnImport.TabIndex = 241
        Me.btnImport.Text = "Import File"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'PanelLots
        '
        Me.PanelLots.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelLots.Controls.Add(Me.lblLotNo)
        Me.PanelLots.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLots.Location = New System.Drawing.Point(575, 484)
        Me.PanelLots.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.PanelLots.Name = "PanelLots"
        Me.PanelLots.Size = New System.Drawing.Size(561, 230)
        Me.PanelLots.TabIndex = 196
        '
        'lblLotNo
        '
        Me.lblLotNo.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblLotNo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLotNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLotNo.ForeColor = System.Drawing.Color.White
        Me.lblLotNo.Location = New System.Drawing.Point(0, 0)
        Me.lblLotNo.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.lblLotNo.Name = "lblLotNo"
        Me.lblLotNo.Size = New System.Drawing.Size(559, 37)
        Me.lblLotNo.TabIndex = 193
        Me.lblLotNo.Text = "lblLotNo"
        Me.lblLotNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelBarcodes
        '
        Me.PanelBarcodes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelBarcodes.Controls.Add(Me.gridBarcodes)
        Me.PanelBarcodes.Controls.Add(Me.Label4)
        Me.PanelBarcodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBarcodes.Location = New System.Drawing.Point(5, 484)
        Me.PanelBarcodes.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.PanelBarcodes.Name = "PanelBarcodes"
        Me.PanelBarcodes.Size = New System.Drawing.Size(560, 230)
        Me.PanelBarcodes.TabIndex = 197
        '
        'gridBarcodes
        '
        Me.gridBarcodes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridBarcodes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridBarcodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridBarcodes.Location = New System.Drawing.Point(0, 37)
        Me.gridBarcodes.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.gridBarcodes.Name = "gridBarcodes"
        Me.gridBarcodes.Size = New System.Drawing.Size(558, 191)
        Me.gridBarcodes.TabIndex = 195
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(558, 37)
        Me.Label4.TabIndex = 193
        Me.Label4.Text = "Barcodes"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(182, 48)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(181, 22)
        Me.ToolStripMenuItem1.Text = "ToolStripMenuItem1"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(181, 22)
        Me.ToolStripMenuItem2.Text = "ToolStripMenuItem2"
        '
        'frmBarcodes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1141, 775)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmBarcodes"
        Me.Text = "frmBarcodes"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.PanelProducts.ResumeLayout(False)
        CType(Me.gridProducts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.PanelLots.ResumeLayout(False)
        Me.PanelBarcodes.ResumeLayout(False)
        CType(Me.gridBarcodes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PanelProducts As System.Windows.Forms.Panel
    Friend WithEvents PanelLots As System.Windows.Forms.Panel
    Friend WithEvents lblLotNo As System.Windows.Forms.Label
    Friend WithEvents gridProducts As System.Windows.Forms.DataGridView
    Friend WithEvents btnSearchProducts As System.Windows.Forms.Button
    Friend WithEvents txtProductSearch As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PanelBarcodes As System.Windows.Forms.Panel
    Friend WithEvents gridBarcodes As System.Windows.Forms.DataGridView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnBarcodesRetreive As System.Windows.Forms.Button
    Friend WithEvents btnPrintLabel As System.Windows.Forms.Button
    Friend WithEvents btnProperties As System.Windows.Forms.Button
    Friend WithEvents btnBarcodeAdd As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
End Class
