<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLots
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
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PanelStockCode = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLotsStockCode = New System.Windows.Forms.TextBox()
        Me.optInStockOnly = New System.Windows.Forms.CheckBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.gridLots = New System.Windows.Forms.DataGridView()
        Me.gridLotActivity = New System.Windows.Forms.DataGridView()
        Me.lblActivityLotNo = New System.Windows.Forms.Label()
        Me.Panel3.SuspendLayout()
        Me.PanelStockCode.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.gridLots, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridLotActivity, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Label3.Size = New System.Drawing.Size(82, 25)
        Me.Label3.TabIndex = 193
        Me.Label3.Text = "Batches"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelStockCode
        '
        Me.PanelStockCode.Controls.Add(Me.Label2)
        Me.PanelStockCode.Controls.Add(Me.txtLotsStockCode)
        Me.PanelStockCode.Controls.Add(Me.optInStockOnly)
        Me.PanelStockCode.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelStockCode.Location = New System.Drawing.Point(0, 37)
        Me.PanelStockCode.Name = "PanelStockCode"
        Me.PanelStockCode.Size = New System.Drawing.Size(1284, 44)
        Me.PanelStockCode.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 14)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Stock Code:"
        '
        'txtLotsStockCode
        '
        Me.txtLotsStockCode.Location = New System.Drawing.Point(100, 11)
        Me.txtLotsStockCode.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLotsStockCode.Name = "txtLotsStockCode"
        Me.txtLotsStockCode.Size = New System.Drawing.Size(250, 22)
        Me.txtLotsStockCode.TabIndex = 0
        '
        'optInStockOnly
        '
        Me.optInStockOnly.AutoSize = True
        Me.optInStockOnly.Location = New System.Drawing.Point(370, 13)
        Me.optInStockOnly.Margin = New System.Windows.Forms.Padding(4)
        Me.optInStockOnly.Name = "optInStockOnly"
        Me.optInStockOnly.Size = New System.Drawing.Size(106, 20)
        Me.optInStockOnly.TabIndex = 1
        Me.optInStockOnly.Text = "In stock only"
        Me.optInStockOnly.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 81)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.gridLots)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.gridLotActivity)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblActivityLotNo)
        Me.SplitContainer1.Size = New System.Drawing.Size(1284, 694)
        Me.SplitContainer1.SplitterDistance = 380
        Me.SplitContainer1.TabIndex = 1
        '
        'gridLots
        '
        Me.gridLots.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridLots.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridLots.Location = New System.Drawing.Point(0, 0)
        Me.gridLots.Name = "gridLots"
        Me.gridLots.Size = New System.Drawing.Size(1284, 380)
        Me.gridLots.TabIndex = 0
        '
        'gridLotActivity
        '
        Me.gridLotActivity.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridLotActivity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridLotActivity.Location = New System.Drawing.Point(0, 30)
        Me.gridLotActivity.Name = "gridLotActivity"
        Me.gridLotActivity.Size = New System.Drawing.Size(1284, 280)
        Me.gridLotActivity.TabIndex = 1
        '
        'lblActivityLotNo
        '
        Me.lblActivityLotNo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblActivityLotNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivityLotNo.Location = New System.Drawing.Point(0, 0)
        Me.lblActivityLotNo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblActivityLotNo.Name = "lblActivityLotNo"
        Me.lblActivityLotNo.Size = New System.Drawing.Size(1284, 30)
        Me.lblActivityLotNo.TabIndex = 0
        Me.lblActivityLotNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmLots
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1284, 775)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.PanelStockCode)
        Me.Controls.Add(Me.Panel3)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmLots"
        Me.Text = "frmLots"
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.PanelStockCode.ResumeLayout(False)
        Me.PanelStockCode.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.gridLots, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridLotActivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PanelStockCode As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLotsStockCode As System.Windows.Forms.TextBox
    Friend WithEvents optInStockOnly As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents gridLots As System.Windows.Forms.DataGridView
    Friend WithEvents gridLotActivity As System.Windows.Forms.DataGridView
    Friend WithEvents lblActivityLotNo As System.Windows.Forms.Label
End Class
