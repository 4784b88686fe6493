<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddSerial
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtQty = New BLControls_2005.BLNumericBox()
        Me.txtRef = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.labError = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtAttribute_7 = New BLControls_2005.BLNumericBox()
        Me.txtAttribute_4 = New BLControls_2005.BLDateBox()
        Me.txtAttribute_1 = New System.Windows.Forms.TextBox()
        Me.lblAttribute_7 = New System.Windows.Forms.Label()
        Me.lblAttribute_4 = New System.Windows.Forms.Label()
        Me.lblAttribute_1 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtQty)
        Me.GroupBox1.Controls.Add(Me.txtRef)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.labError)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 13)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(344, 184)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Add Placeholders"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(20, 56)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 16)
        Me.Label7.TabIndex = 249
        Me.Label7.Text = "Quantity:"
        '
        'txtQty
        '
        Me.txtQty.AllowNothing = False
        Me.txtQty.AllowZero = False
        Me.txtQty.DecimalPlaces = 0
        Me.txtQty.Increments = 0.0R
        Me.txtQty.Location = New System.Drawing.Point(108, 53)
        Me.txtQty.MaxLength = 2
        Me.txtQty.MaxValue = 0.0R
        Me.txtQty.MinValue = 1.0R
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(47, 22)
        Me.txtQty.TabIndex = 1
        Me.txtQty.Text = "0.00"
        '
        'txtRef
        '
        Me.txtRef.Location = New System.Drawing.Point(108, 143)
        Me.txtRef.Margin = New System.Windows.Forms.Padding(4)
        Me.txtRef.MaxLength = 8
        Me.txtRef.Name = "txtRef"
        Me.txtRef.Size = New System.Drawing.Size(136, 22)
        Me.txtRef.TabIndex = 2
        Me.txtRef.Text = "txtRef"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 146)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Reference:"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.PaleTurquoise
        Me.Label5.Location = New System.Drawing.Point(114, 85)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "<<Serial>>"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(201, 85)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "will be created"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 85)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "A placeholder,"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(20, 101)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(316, 52)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "for each new Serial Number.  Replace using the barcode scanner or overtype."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 34)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(319, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "How many new Serial Numbers do you want to add ?"
        '
        'labError
        '
        Me.labError.AutoSize = True
        Me.labError.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labError.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.labError.Location = New System.Drawing.Point(105, 164)
        Me.labError.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labError.Name = "labError"
        Me.labError.Size = New System.Drawing.Size(64, 16)
        Me.labError.TabIndex = 247
        Me.labError.Text = "labError"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtAttribute_7)
        Me.GroupBox2.Controls.Add(Me.txtAttribute_4)
        Me.GroupBox2.Controls.Add(Me.txtAttribute_1)
        Me.GroupBox2.Controls.Add(Me.lblAttribute_7)
        Me.GroupBox2.Controls.Add(Me.lblAttribute_4)
        Me.GroupBox2.Controls.Add(Me.lblAttribute_1)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 205)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(344, 142)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Attributes"
        '
        'txtAttribute_7
        '
        Me.txtAttribute_7.AllowNothing = False
        Me.txtAttribute_7.AllowZero = False
        Me.txtAttribute_7.DecimalPlaces = 0
        Me.txtAttribute_7.Increments = 0.0R
        Me.txtAttribute_7.Location = New System.Drawing.Point(132, 89)
        Me.txtAttribute_7.MaxLength = 9
        Me.txtAttribute_7.MaxValue = 0.0R
        Me.txtAttribute_7.Name = "txtAttribute_7"
        Me.txtAttribute_7.Size = New System.Drawing.Size(78, 22)
        Me.txtAttribute_7.TabIndex = 5
        Me.txtAttribute_7.Text = "0.00"
        '
        'txtAttribute_4
        '
        Me.txtAttribute_4.DefaultMillenium = "20"
        Me.txtAttribute_4.Location = New System.Drawing.Point(132, 58)
        Me.txtAttribute_4.Mask = "00/00/0000"
        Me.txtAttribute_4.Name = "txtAttribute_4"
        Me.txtAttribute_4.Size = New System.Drawing.Size(78, 22)
        Me.txtAttribute_4.TabIndex = 4
        Me.txtAttribute_4.Text = "  /  /"
        Me.txtAttribute_4.ValidatingType = GetType(Date)
        '
        'txtAttribute_1
        '
        Me.txtAttribute_1.Location = New System.Drawing.Point(132, 29)
        Me.txtAttribute_1.Margin = New System.Windows.Forms.Padding(4)
        Me.txtAttribute_1.MaxLength = 255
        Me.txtAttribute_1.Name = "txtAttribute_1"
        Me.txtAttribute_1.Size = New System.Drawing.Size(136, 22)
        Me.txtAttribute_1.TabIndex = 3
        Me.txtAttribute_1.Text = "txtAttribute_1"
        '
        'lblAttribute_7
        '
        Me.lblAttribute_7.AutoSize = True
        Me.lblAttribute_7.Location = New System.Drawing.Point(20, 92)
        Me.lblAttribute_7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAttribute_7.Name = "lblAttribute_7"
        Me.lblAttribute_7.Size = New System.Drawing.Size(84, 16)
        Me.lblAttribute_7.TabIndex = 16
        Me.lblAttribute_7.Text = "lblAttribute_7"
        '
        'lblAttribute_4
        '
        Me.lblAttribute_4.AutoSize = True
        Me.lblAttribute_4.Location = New System.Drawing.Point(20, 62)
        Me.lblAttribute_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAttribute_4.Name = "lblAttribute_4"
        Me.lblAttribute_4.Size = New System.Drawing.Size(84, 16)
        Me.lblAttribute_4.TabIndex = 15
        Me.lblAttribute_4.Text = "lblAttribute_4"
        '
        'lblAttribute_1
        '
        Me.lblAttribute_1.AutoSize = True
        Me.lblAttribute_1.Location = New System.Drawing.Point(20, 33)
        Me.lblAttribute_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAttribute_1.Name = "lblAttribute_1"
        Me.lblAttribute_1.Size = New System.Drawing.Size(84, 16)
        Me.lblAttribute_1.TabIndex = 14
        Me.lblAttribute_1.Text = "lblAttribute_1"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(280, 4)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 35)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "Add"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 355)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(369, 43)
        Me.TableLayoutPanel1.TabIndex = 241
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(188, 4)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 35)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmAddSerial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(369, 398)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddSerial"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Serial Numbers"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRef As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtAttribute_7 As BLControls_2005.BLNumericBox
    Friend WithEvents txtAttribute_4 As BLControls_2005.BLDateBox
    Friend WithEvents txtAttribute_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblAttribute_7 As System.Windows.Forms.Label
    Friend WithEvents lblAttribute_4 As System.Windows.Forms.Label
    Friend WithEvents lblAttribute_1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents labError As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtQty As BLControls_2005.BLNumericBox
End Class
