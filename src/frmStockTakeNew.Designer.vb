<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStockTakeNew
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtStockTakeName = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TreeViewStockLists = New System.Windows.Forms.TreeView
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.gridAssignUsers = New System.Windows.Forms.DataGridView
        Me.lblCreateSubTotal = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.GroupBoxSubTotal = New System.Windows.Forms.GroupBox
        Me.optCompare = New System.Windows.Forms.RadioButton
        Me.optSum = New System.Windows.Forms.RadioButton
        Me.GroupBoxType = New System.Windows.Forms.GroupBox
        Me.optManagersList = New System.Windows.Forms.RadioButton
        Me.optBlindList = New System.Windows.Forms.RadioButton
        Me.GroupBoxMultipleLocations = New System.Windows.Forms.GroupBox
        Me.optByLocation = New System.Windows.Forms.RadioButton
        Me.optTotals = New System.Windows.Forms.RadioButton
        Me.optByProduct = New System.Windows.Forms.RadioButton
        Me.optByProductBatch = New System.Windows.Forms.RadioButton
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.gridAssignUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBoxSubTotal.SuspendLayout()
        Me.GroupBoxType.SuspendLayout()
        Me.GroupBoxMultipleLocations.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 48.32298!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 13.04348!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 13.54037!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 3, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 381)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(807, 47)
        Me.TableLayoutPanel1.TabIndex = 252
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(595, 4)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(91, 34)
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Image = My.Resources.Resources.saveHS
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(700, 4)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(91, 34)
        Me.btnOK.TabIndex = 101
        Me.btnOK.Text = "Save"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.GroupBox1, 3)
        Me.GroupBox1.Controls.Add(Me.txtStockTakeName)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(795, 50)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Name or brief description"
        '
        'txtStockTakeName
        '
        Me.txtStockTakeName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStockTakeName.Location = New System.Drawing.Point(17, 21)
        Me.txtStockTakeName.Name = "txtStockTakeName"
        Me.txtStockTakeName.Size = New System.Drawing.Size(757, 22)
        Me.txtStockTakeName.TabIndex = 2
        Me.txtStockTakeName.Text = "txtStockTakeName"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TreeViewStockLists)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(6, 68)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.TableLayoutPanel2.SetRowSpan(Me.GroupBox2, 3)
        Me.GroupBox2.Size = New System.Drawing.Size(256, 307)
        Me.GroupBox2.TabIndex = 254
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Stock List to be used"
        '
        'TreeViewStockLists
        '
        Me.TreeViewStockLists.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeViewStockLists.Location = New System.Drawing.Point(17, 54)
        Me.TreeViewStockLists.Name = "TreeViewStockLists"
        Me.TreeViewStockLists.Size = New System.Drawing.Size(223, 237)
        Me.TreeViewStockLists.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Stock List:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(197, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Assign users to this Stock Take:"
        '
        'gridAssignUsers
        '
        Me.gridAssignUsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridAssignUsers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridAssignUsers.Location = New System.Drawing.Point(23, 54)
        Me.gridAssignUsers.Name = "gridAssignUsers"
        Me.gridAssignUsers.Size = New System.Drawing.Size(218, 237)
        Me.gridAssignUsers.TabIndex = 6
        '
        'lblCreateSubTotal
        '
        Me.lblCreateSubTotal.AutoSize = True
        Me.lblCreateSubTotal.Location = New System.Drawing.Point(14, 24)
        Me.lblCreateSubTotal.Name = "lblCreateSubTotal"
        Me.lblCreateSubTotal.Size = New System.Drawing.Size(201, 16)
        Me.lblCreateSubTotal.TabIndex = 8
        Me.lblCreateSubTotal.Text = "How to handle 2 persons figures:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.gridAssignUsers)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(274, 68)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.TableLayoutPanel2.SetRowSpan(Me.GroupBox3, 3)
        Me.GroupBox3.Size = New System.Drawing.Size(257, 307)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Who ?"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBoxSubTotal, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox3, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBoxType, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBoxMultipleLocations, 2, 2)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 62.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 27.82609!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 39.18495!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.22884!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(807, 381)
        Me.TableLayoutPanel2.TabIndex = 255
        '
        'GroupBoxSubTotal
        '
        Me.GroupBoxSubTotal.Controls.Add(Me.optCompare)
        Me.GroupBoxSubTotal.Controls.Add(Me.optSum)
        Me.GroupBoxSubTotal.Controls.Add(Me.lblCreateSubTotal)
        Me.GroupBoxSubTotal.Location = New System.Drawing.Point(543, 280)
        Me.GroupBoxSubTotal.Margin = New System.Windows.Forms.Padding(6)
        Me.GroupBoxSubTotal.Name = "GroupBoxSubTotal"
        Me.GroupBoxSubTotal.Size = New System.Drawing.Size(257, 95)
        Me.GroupBoxSubTotal.TabIndex = 256
        Me.GroupBoxSubTotal.TabStop = False
        Me.GroupBoxSubTotal.Text = "Multiple Users"
        '
        'optCompare
        '
        Me.optCompare.AutoSize = True
        Me.optCompare.Location = New System.Drawing.Point(33, 43)
        Me.optCompare.Name = "optCompare"
        Me.optCompare.Size = New System.Drawing.Size(205, 20)
        Me.optCompare.TabIndex = 12
        Me.optCompare.TabStop = True
        Me.optCompare.Text = "User's totals will be compared"
        Me.optCompare.UseVisualStyleBackColor = True
        '
        'optSum
        '
        Me.optSum.AutoSize = True
        Me.optSum.Location = New System.Drawing.Point(33, 69)
        Me.optSum.Name = "optSum"
        Me.optSum.Size = New System.Drawing.Size(195, 20)
        Me.optSum.TabIndex = 11
        Me.optSum.TabStop = True
        Me.optSum.Text = "User's totals will be summed"
        Me.optSum.UseVisualStyleBackColor = True
        '
        'GroupBoxType
        '
        Me.GroupBoxType.Controls.Add(Me.optManagersList)
        Me.GroupBoxType.Controls.Add(Me.optBlindList)
        Me.GroupBoxType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxType.Location = New System.Drawing.Point(543, 68)
        Me.GroupBoxType.Margin = New System.Windows.Forms.Padding(6)
        Me.GroupBoxType.Name = "GroupBoxType"
        Me.GroupBoxType.Size = New System.Drawing.Size(258, 76)
        Me.GroupBoxType.TabIndex = 255
        Me.GroupBoxType.TabStop = False
        Me.GroupBoxType.Text = "Type of Stock List"
        '
        'optManagersList
        '
        Me.optManagersList.AutoSize = True
        Me.optManagersList.Location = New System.Drawing.Point(33, 54)
        Me.optManagersList.Name = "optManagersList"
        Me.optManagersList.Size = New System.Drawing.Size(110, 20)
        Me.optManagersList.TabIndex = 5
        Me.optManagersList.TabStop = True
        Me.optManagersList.Text = "Managers List"
        Me.optManagersList.UseVisualStyleBackColor = True
        '
        'optBlindList
        '
        Me.optBlindList.AutoSize = True
        Me.optBlindList.Location = New System.Drawing.Point(33, 28)
        Me.optBlindList.Name = "optBlindList"
        Me.optBlindList.Size = New System.Drawing.Size(79, 20)
        Me.optBlindList.TabIndex = 4
        Me.optBlindList.TabStop = True
        Me.optBlindList.Text = "Blind List"
        Me.optBlindList.UseVisualStyleBackColor = True
        '
        'GroupBoxMultipleLocations
        '
        Me.GroupBoxMultipleLocations.Controls.Add(Me.optByProductBatch)
        Me.GroupBoxMultipleLocations.Controls.Add(Me.optByLocation)
        Me.GroupBoxMultipleLocations.Controls.Add(Me.optTotals)
        Me.GroupBoxMultipleLocations.Controls.Add(Me.optByProduct)
        Me.GroupBoxMultipleLocations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxMultipleLocations.Location = New System.Drawing.Point(543, 156)
        Me.GroupBoxMultipleLocations.Margin = New System.Windows.Forms.Padding(6)
        Me.GroupBoxMultipleLocations.Name = "GroupBoxMultipleLocations"
        Me.GroupBoxMultipleLocations.Size = New System.Drawing.Size(258, 112)
        Me.GroupBoxMultipleLocations.TabIndex = 257
        Me.GroupBoxMultipleLocations.TabStop = False
        Me.GroupBoxMultipleLocations.Text = "What is to be counted ?"
        '
        'optByLocation
        '
        Me.optByLocation.AutoSize = True
        Me.optByLocation.Location = New System.Drawing.Point(33, 40)
        Me.optByLocation.Name = "optByLocation"
        Me.optByLocation.Size = New System.Drawing.Size(176, 20)
        Me.optByLocation.TabIndex = 11
        Me.optByLocation.TabStop = True
        Me.optByLocation.Text = "By Location, then Product"
        Me.optByLocation.UseVisualStyleBackColor = True
        '
        'optTotals
        '
        Me.optTotals.AutoSize = True
        Me.optTotals.Location = New System.Drawing.Point(33, 20)
        Me.optTotals.Name = "optTotals"
        Me.optTotals.Size = New System.Drawing.Size(87, 20)
        Me.optTotals.TabIndex = 10
        Me.optTotals.TabStop = True
        Me.optTotals.Text = "Total Only"
        Me.optTotals.UseVisualStyleBackColor = True
        '
        'optByProduct
        '
        Me.optByProduct.AutoSize = True
        Me.optByProduct.Location = New System.Drawing.Point(33, 60)
        Me.optByProduct.Name = "optByProduct"
        Me.optByProduct.Size = New System.Drawing.Size(176, 20)
        Me.optByProduct.TabIndex = 10
        Me.optByProduct.TabStop = True
        Me.optByProduct.Text = "By Product, then Location"
        Me.optByProduct.UseVisualStyleBackColor = True
        '
        'optByProductBatch
        '
        Me.optByProductBatch.AutoSize = True
        Me.optByProductBatch.Location = New System.Drawing.Point(33, 82)
        Me.optByProductBatch.Name = "optByProductBatch"
        Me.optByProductBatch.Size = New System.Drawing.Size(216, 20)
        Me.optByProductBatch.TabIndex = 12
        Me.optByProductBatch.TabStop = True
        Me.optByProductBatch.Text = "By Product, Location, then Batch"
        Me.optByProductBatch.UseVisualStyleBackColor = True
        '
        'frmStockTakeNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(807, 428)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStockTakeNew"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Stock Take"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.gridAssignUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.GroupBoxSubTotal.ResumeLayout(False)
        Me.GroupBoxSubTotal.PerformLayout()
        Me.GroupBoxType.ResumeLayout(False)
        Me.GroupBoxType.PerformLayout()
        Me.GroupBoxMultipleLocations.ResumeLayout(False)
        Me.GroupBoxMultipleLocations.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtStockTakeName As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TreeViewStockLists As System.Windows.Forms.TreeView
    Friend WithEvents gridAssignUsers As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCreateSubTotal As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBoxType As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxSubTotal As System.Windows.Forms.GroupBox
    Friend WithEvents optTotals As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxMultipleLocations As System.Windows.Forms.GroupBox
    Friend WithEvents optManagersList As System.Windows.Forms.RadioButton
    Friend WithEvents optBlindList As System.Windows.Forms.RadioButton
    Friend WithEvents optByLocation As System.Windows.Forms.RadioButton
    Friend WithEvents optByProduct As System.Windows.Forms.RadioButton
    Friend WithEvents optCompare As System.Windows.Forms.RadioButton
    Friend WithEvents optSum As System.Windows.Forms.RadioButton
    Friend WithEvents optByProductBatch As System.Windows.Forms.RadioButton
End Class
