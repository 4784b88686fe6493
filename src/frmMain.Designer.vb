<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.TableMainButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.btnBarcodes = New System.Windows.Forms.Button()
        Me.btnSettings = New System.Windows.Forms.Button()
        Me.btnSerialNumbers = New System.Windows.Forms.Button()
        Me.btnOrdersToGo = New System.Windows.Forms.Button()
        Me.btnReports = New System.Windows.Forms.Button()
        Me.btnStockTake = New System.Windows.Forms.Button()
        Me.btnLocations = New System.Windows.Forms.Button()
        Me.btnLots = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblVers = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblSearching = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblLastBarcode = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TimerStartUp = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.TableMainButtons.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableMainButtons
        '
        Me.TableMainButtons.BackColor = System.Drawing.Color.White
        Me.TableMainButtons.ColumnCount = 9
        Me.TableMainButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableMainButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableMainButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableMainButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableMainButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableMainButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableMainButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableMainButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableMainButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableMainButtons.Controls.Add(Me.btnBarcodes, 0, 0)
        Me.TableMainButtons.Controls.Add(Me.btnSettings, 8, 0)
        Me.TableMainButtons.Controls.Add(Me.btnSerialNumbers, 2, 0)
        Me.TableMainButtons.Controls.Add(Me.btnOrdersToGo, 1, 0)
        Me.TableMainButtons.Controls.Add(Me.btnReports, 6, 0)
        Me.TableMainButtons.Controls.Add(Me.btnStockTake, 5, 0)
        Me.TableMainButtons.Controls.Add(Me.btnLocations, 3, 0)
        Me.TableMainButtons.Controls.Add(Me.btnLots, 4, 0)
        Me.TableMainButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableMainButtons.Location = New System.Drawing.Point(0, 0)
        Me.TableMainButtons.Name = "TableMainButtons"
        Me.TableMainButtons.RowCount = 1
        Me.TableMainButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableMainButtons.Size = New System.Drawing.Size(1008, 78)
        Me.TableMainButtons.TabIndex = 42
        '
        'btnBarcodes
        '
        Me.btnBarcodes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBarcodes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnBarcodes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarcodes.Image = My.Resources.barcode_admin_barcodes
        Me.btnBarcodes.Location = New System.Drawing.Point(7, 3)
        Me.btnBarcodes.Name = "btnBarcodes"
        Me.btnBarcodes.Size = New System.Drawing.Size(90, 72)
        Me.btnBarcodes.TabIndex = 10
        Me.btnBarcodes.Text = "Barcodes"
        Me.btnBarcodes.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBarcodes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnBarcodes.UseVisualStyleBackColor = True
        '
        'btnSettings
        '
        Me.btnSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSettings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSettings.Image = CType(resources.GetObject("btnSettings.Image"), System.Drawing.Image)
        Me.btnSettings.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSettings.Location = New System.Drawing.Point(911, 3)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(94, 72)
        Me.btnSettings.TabIndex = 6
        Me.btnSettings.Text = "Settings"
        Me.btnSettings.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSettings.UseVisualStyleBackColor = True
        '
        'btnSerialNumbers
        '
        Me.btnSerialNumbers.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSerialNumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSerialNumbers.Image = My.Resources.barcode_admin_bom
        Me.btnSerialNumbers.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSerialNumbers.Location = New System.Drawing.Point(203, 3)
        Me.btnSerialNumbers.Name = "btnSerialNumbers"
        Me.btnSerialNumbers.Size = New System.Drawing.Size(90, 72)
        Me.btnSerialNumbers.TabIndex = 3
        Me.btnSerialNumbers.Text = "Serial No's"
        Me.btnSerialNumbers.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSerialNumbers.UseVisualStyleBackColor = True
        '
        'btnOrdersToGo
        '
        Me.btnOrdersToGo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnOrdersToGo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOrdersToGo.Image = My.Resources.barcode_admin_priority
        Me.btnOrdersToGo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnOrdersToGo.Location = New System.Drawing.Point(103, 3)
        Me.btnOrdersToGo.Name = "btnOrdersToGo"
        Me.btnOrdersToGo.Size = New System.Drawing.Size(90, 72)
        Me.btnOrdersToGo.TabIndex = 4
        Me.btnOrdersToGo.Text = "SOP Orders"
        Me.btnOrdersToGo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOrdersToGo.UseVisualStyleBackColor = True
        '
        'btnReports
        '
        Me.btnReports.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReports.Image = My.Resources.barcode_admin_reports
        Me.btnReports.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnReports.Location = New System.Drawing.Point(603, 3)
        Me.btnReports.Name = "btnReports"
        Me.btnReports.Size = New System.Drawing.Size(90, 72)
        Me.btnReports.TabIndex = 11
        Me.btnReports.Text = "Reports"
        Me.btnReports.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnReports.UseVisualStyleBackColor = True
        '
        'btnStockTake
        '
        Me.btnStockTake.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnStockTake.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStockTake.Image = My.Resources.barcode_admin_stocktakes
        Me.btnStockTake.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnStockTake.Location = New System.Drawing.Point(503, 3)
        Me.btnStockTake.Name = "btnStockTake"
        Me.btnStockTake.Size = New System.Drawing.Size(90, 72)
        Me.btnStockTake.TabIndex = 0
        Me.btnStockTake.Text = "Stock Take"
        Me.btnStockTake.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnStockTake.UseVisualStyleBackColor = True
        '
        'btnLocations
        '
        Me.btnLocations.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnLocations.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLocations.Image = My.Resources.barcode_admin_multiplelocations
        Me.btnLocations.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnLocations.Location = New System.Drawing.Point(303, 3)
        Me.btnLocations.Name = "btnLocations"
        Me.btnLocations.Size = New System.Drawing.Size(90, 72)
        Me.btnLocations.TabIndex = 1
        Me.btnLocations.Text = "Locations"
        Me.btnLocations.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLocations.UseVisualStyleBackColor = True
        '
        'btnLots
        '
        Me.btnLots.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnLots.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLots.Image = My.Resources.barcode_admin_bom
        Me.btnLots.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnLots.Location = New System.Drawing.Point(403, 3)
        Me.btnLots.Name = "btnLots"
        Me.btnLots.Size = New System.Drawing.Size(90, 72)
        Me.btnLots.TabIndex = 12
        Me.btnLots.Text = "Batches"
        Me.btnLots.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLots.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusProgressBar1, Me.lblVers})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 702)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1008, 22)
        Me.StatusStrip1.TabIndex = 44
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusProgressBar1
        '
        Me.StatusProgressBar1.Name = "StatusProgressBar1"
        Me.StatusProgressBar1.Size = New System.Drawing.Size(100, 16)
        Me.StatusProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        '
        'lblVers
        '
        Me.lblVers.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblVers.Name = "lblVers"
        Me.lblVers.Size = New System.Drawing.Size(891, 17)
        Me.lblVers.Spring = True
        Me.lblVers.Text = "lblVers"
        Me.lblVers.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSearching
        '
        Me.lblSearching.AutoSize = False
        Me.lblSearching.BackColor = System.Drawing.Color.Transparent
        Me.lblSearching.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearching.ForeColor = System.Drawing.Color.SeaGreen
        Me.lblSearching.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
        Me.lblSearching.Name = "lblSearching"
        Me.lblSearching.Size = New System.Drawing.Size(77, 19)
        Me.lblSearching.Text = "Searching..."
        '
        'lblLastBarcode
        '
        Me.lblLastBarcode.BackColor = System.Drawing.Color.Transparent
        Me.lblLastBarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastBarcode.Margin = New System.Windows.Forms.Padding(100, 3, 0, 2)
        Me.lblLastBarcode.Name = "lblLastBarcode"
        Me.lblLastBarcode.Size = New System.Drawing.Size(84, 19)
        Me.lblLastBarcode.Text = "lblLastBarcode"
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(584, 19)
        Me.lblVersion.Spring = True
        Me.lblVersion.Text = "lblVersion"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 724)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TableMainButtons)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "frmMain"
        Me.Text = "Barcode Admin for Sage200"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TableMainButtons.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableMainButtons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnBarcodes As System.Windows.Forms.Button
    Friend WithEvents btnOrdersToGo As System.Windows.Forms.Button
    Friend WithEvents btnLocations As System.Windows.Forms.Button
    Friend WithEvents btnSerialNumbers As System.Windows.Forms.Button
    Friend WithEvents btnSettings As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblSearching As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblLastBarcode As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TimerStartUp As System.Windows.Forms.Timer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnStockTake As System.Windows.Forms.Button
    Friend WithEvents btnReports As System.Windows.Forms.Button
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents StatusProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lblVers As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnLots As System.Windows.Forms.Button
End Class
