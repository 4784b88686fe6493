<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStockListProperties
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtStockTakeEditListName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.comboStockListType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.comboStockListSortOrder = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optAllProducts = New System.Windows.Forms.RadioButton()
        Me.optCategories = New System.Windows.Forms.RadioButton()
        Me.optIndividual = New System.Windows.Forms.RadioButton()
        Me.optAllBarcodesAreNonFixed = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtExcludePastDays = New BLControls_2005.BLNumericBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.optPerpetualRandom = New System.Windows.Forms.CheckBox()
        Me.txtPerpetualRandom10 = New BLControls_2005.BLNumericBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.labCreatedDate = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.labLastStockTakeDate = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.labStockListID = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "List Name:"
        '
        'txtStockTakeEditListName
        '
        Me.txtStockTakeEditListName.Location = New System.Drawing.Point(130, 12)
        Me.txtStockTakeEditListName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtStockTakeEditListName.Name = "txtStockTakeEditListName"
        Me.txtStockTakeEditListName.Size = New System.Drawing.Size(290, 22)
        Me.txtStockTakeEditListName.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 16)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "List Type:"
        '
        'comboStockListType
        '
        Me.comboStockListType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboStockListType.FormattingEnabled = True
        Me.comboStockListType.Items.AddRange(New Object() {"Empty", "Blind", "Manager", "Perpetual", "Serial Numbers", "Batches"})
        Me.comboStockListType.Location = New System.Drawing.Point(130, 45)
        Me.comboStockListType.Margin = New System.Windows.Forms.Padding(4)
        Me.comboStockListType.Name = "comboStockListType"
        Me.comboStockListType.Size = New System.Drawing.Size(200, 24)
        Me.comboStockListType.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 81)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 16)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Sort Order:"
        '
        'comboStockListSortOrder
        '
        Me.comboStockListSortOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboStockListSortOrder.FormattingEnabled = True
        Me.comboStockListSortOrder.Items.AddRange(New Object() {"Stock Code", "Description", "Sage Location", "Stock Code by Bin"})
        Me.comboStockListSortOrder.Location = New System.Drawing.Point(130, 78)
        Me.comboStockListSortOrder.Margin = New System.Windows.Forms.Padding(4)
        Me.comboStockListSortOrder.Name = "comboStockListSortOrder"
        Me.comboStockListSortOrder.Size = New System.Drawing.Size(200, 24)
        Me.comboStockListSortOrder.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optAllProducts)
        Me.GroupBox1.Controls.Add(Me.optCategories)
        Me.GroupBox1.Controls.Add(Me.optIndividual)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 112)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(408, 100)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Products"
        '
        'optAllProducts
        '
        Me.optAllProducts.AutoSize = True
        Me.optAllProducts.Location = New System.Drawing.Point(12, 22)
        Me.optAllProducts.Margin = New System.Windows.Forms.Padding(4)
        Me.optAllProducts.Name = "optAllProducts"
        Me.optAllProducts.Size = New System.Drawing.Size(97, 20)
        Me.optAllProducts.TabIndex = 0
        Me.optAllProducts.TabStop = True
        Me.optAllProducts.Text = "All products"
        Me.optAllProducts.UseVisualStyleBackColor = True
        '
        'optCategories
        '
        Me.optCategories.AutoSize = True
        Me.optCategories.Location = New System.Drawing.Point(12, 47)
        Me.optCategories.Margin = New System.Windows.Forms.Padding(4)
        Me.optCategories.Name = "optCategories"
        Me.optCategories.Size = New System.Drawing.Size(229, 20)
        Me.optCategories.TabIndex = 1
        Me.optCategories.Text = "Products of the chosen categories"
        Me.optCategories.UseVisualStyleBackColor = True
        '
        'optIndividual
        '
        Me.optIndividual.AutoSize = True
        Me.optIndividual.Location = New System.Drawing.Point(12, 72)
        Me.optIndividual.Margin = New System.Windows.Forms.Padding(4)
        Me.optIndividual.Name = "optIndividual"
        Me.optIndividual.Size = New System.Drawing.Size(199, 20)
        Me.optIndividual.TabIndex = 2
        Me.optIndividual.Text = "Individually chosen products"
        Me.optIndividual.UseVisualStyleBackColor = True
        '
        'optAllBarcodesAreNonFixed
        '
        Me.optAllBarcodesAreNonFixed.AutoSize = True
        Me.optAllBarcodesAreNonFixed.Location = New System.Drawing.Point(24, 222)
        Me.optAllBarcodesAreNonFixed.Margin = New System.Windows.Forms.Padding(4)
        Me.optAllBarcodesAreNonFixed.Name = "optAllBarcodesAreNonFixed"
        Me.optAllBarcodesAreNonFixed.Size = New System.Drawing.Size(291, 20)
        Me.optAllBarcodesAreNonFixed.TabIndex = 4
        Me.optAllBarcodesAreNonFixed.Text = "Treat all barcodes as non-fixed quantity"
        Me.optAllBarcodesAreNonFixed.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtExcludePastDays)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.optPerpetualRandom)
        Me.GroupBox2.Controls.Add(Me.txtPerpetualRandom10)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 250)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(408, 85)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Perpetual"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 25)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(226, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Exclude products counted in the last"
        '
        'txtExcludePastDays
        '
        Me.txtExcludePastDays.AllowNothing = False
        Me.txtExcludePastDays.AllowZero = True
        Me.txtExcludePastDays.DecimalPlaces = 0
        Me.txtExcludePastDays.Increments = 1.0R
        Me.txtExcludePastDays.Location = New System.Drawing.Point(262, 22)
        Me.txtExcludePastDays.Margin = New System.Windows.Forms.Padding(4)
        Me.txtExcludePastDays.MaxLength = 4
        Me.txtExcludePastDays.MaxValue = 0.0R
        Me.txtExcludePastDays.MinValue = 0.0R
        Me.txtExcludePastDays.Name = "txtExcludePastDays"
        Me.txtExcludePastDays.Size = New System.Drawing.Size(60, 22)
        Me.txtExcludePastDays.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(330, 25)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 16)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "days"
        '
        'optPerpetualRandom
        '
        Me.optPerpetualRandom.AutoSize = True
        Me.optPerpetualRandom.Location = New System.Drawing.Point(12, 53)
        Me.optPerpetualRandom.Margin = New System.Windows.Forms.Padding(4)
        Me.optPerpetualRandom.Name = "optPerpetualRandom"
        Me.optPerpetualRandom.Size = New System.Drawing.Size(166, 20)
        Me.optPerpetualRandom.TabIndex = 1
        Me.optPerpetualRandom.Text = "Random selection, 1 in"
        Me.optPerpetualRandom.UseVisualStyleBackColor = True
        '
        'txtPerpetualRandom10
        '
        Me.txtPerpetualRandom10.AllowNothing = False
        Me.txtPerpetualRandom10.AllowZero = False
        Me.txtPerpetualRandom10.DecimalPlaces = 0
        Me.txtPerpetualRandom10.Increments = 1.0R
        Me.txtPerpetualRandom10.Location = New System.Drawing.Point(262, 51)
        Me.txtPerpetualRandom10.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPerpetualRandom10.MaxLength = 4
        Me.txtPerpetualRandom10.MaxValue = 0.0R
        Me.txtPerpetualRandom10.MinValue = 1.0R
        Me.txtPerpetualRandom10.Name = "txtPerpetualRandom10"
        Me.txtPerpetualRandom10.Size = New System.Drawing.Size(60, 22)
        Me.txtPerpetualRandom10.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 345)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 16)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "Created:"
        '
        'labCreatedDate
        '
        Me.labCreatedDate.AutoSize = True
        Me.labCreatedDate.Location = New System.Drawing.Point(130, 345)
        Me.labCreatedDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labCreatedDate.Name = "labCreatedDate"
        Me.labCreatedDate.Size = New System.Drawing.Size(0, 16)
        Me.labCreatedDate.TabIndex = 24
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 369)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 16)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Last Stock Take:"
        '
        'labLastStockTakeDate
        '
        Me.labLastStockTakeDate.AutoSize = True
        Me.labLastStockTakeDate.Location = New System.Drawing.Point(130, 369)
        Me.labLastStockTakeDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labLastStockTakeDate.Name = "labLastStockTakeDate"
        Me.labLastStockTakeDate.Size = New System.Drawing.Size(0, 16)
        Me.labLastStockTakeDate.TabIndex = 26
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 393)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 16)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "List ID:"
        '
        'labStockListID
        '
        Me.labStockListID.AutoSize = True
        Me.labStockListID.Location = New System.Drawing.Point(130, 393)
        Me.labStockListID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labStockListID.Name = "labStockListID"
        Me.labStockListID.Size = New System.Drawing.Size(0, 16)
        Me.labStockListID.TabIndex = 28
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 95.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 420)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(434, 45)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(244, 4)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(87, 34)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(339, 4)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(87, 34)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmStockListProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 465)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.labStockListID)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.labLastStockTakeDate)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.labCreatedDate)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.optAllBarcodesAreNonFixed)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.comboStockListSortOrder)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.comboStockListType)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtStockTakeEditListName)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStockListProperties"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Stock List Properties"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtStockTakeEditListName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents comboStockListType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents comboStockListSortOrder As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optAllProducts As System.Windows.Forms.RadioButton
    Friend WithEvents optCategories As System.Windows.Forms.RadioButton
    Friend WithEvents optIndividual As System.Windows.Forms.RadioButton
    Friend WithEvents optAllBarcodesAreNonFixed As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtExcludePastDays As BLControls_2005.BLNumericBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents optPerpetualRandom As System.Windows.Forms.CheckBox
    Friend WithEvents txtPerpetualRandom10 As BLControls_2005.BLNumericBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents labCreatedDate As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents labLastStockTakeDate As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents labStockListID As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
