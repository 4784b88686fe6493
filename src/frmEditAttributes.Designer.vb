<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditAttributes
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
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtAttribute_7 = New BLControls_2005.BLNumericBox
        Me.txtAttribute_4 = New BLControls_2005.BLDateBox
        Me.txtAttribute_1 = New System.Windows.Forms.TextBox
        Me.lblAttribute_7 = New System.Windows.Forms.Label
        Me.lblAttribute_4 = New System.Windows.Forms.Label
        Me.lblAttribute_1 = New System.Windows.Forms.Label
        Me.lblLotNo_Header = New System.Windows.Forms.Label
        Me.lblLotNo = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 101.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 107.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 182)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(310, 42)
        Me.TableLayoutPanel1.TabIndex = 242
        '
        'btnOK
        '
        Me.btnOK.Image = My.Resources.Resources.saveHS
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(207, 4)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(91, 34)
        Me.btnOK.TabIndex = 240
        Me.btnOK.Text = "Save"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(106, 4)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(91, 34)
        Me.btnCancel.TabIndex = 241
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblLotNo)
        Me.GroupBox2.Controls.Add(Me.lblLotNo_Header)
        Me.GroupBox2.Controls.Add(Me.txtAttribute_7)
        Me.GroupBox2.Controls.Add(Me.txtAttribute_4)
        Me.GroupBox2.Controls.Add(Me.txtAttribute_1)
        Me.GroupBox2.Controls.Add(Me.lblAttribute_7)
        Me.GroupBox2.Controls.Add(Me.lblAttribute_4)
        Me.GroupBox2.Controls.Add(Me.lblAttribute_1)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 13)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(282, 155)
        Me.GroupBox2.TabIndex = 243
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Attributes"
        '
        'txtAttribute_7
        '
        Me.txtAttribute_7.AllowNothing = False
        Me.txtAttribute_7.AllowZero = False
        Me.txtAttribute_7.DecimalPlaces = 0
        Me.txtAttribute_7.Increments = 0
        Me.txtAttribute_7.Location = New System.Drawing.Point(132, 112)
        Me.txtAttribute_7.MaxLength = 9
        Me.txtAttribute_7.MaxValue = 0
        Me.txtAttribute_7.Name = "txtAttribute_7"
        Me.txtAttribute_7.Size = New System.Drawing.Size(78, 22)
        Me.txtAttribute_7.TabIndex = 13
        Me.txtAttribute_7.Text = "0.00"
        '
        'txtAttribute_4
        '
        Me.txtAttribute_4.DefaultMillenium = "20"
        Me.txtAttribute_4.Location = New System.Drawing.Point(132, 81)
        Me.txtAttribute_4.Mask = "00/00/0000"
        Me.txtAttribute_4.Name = "txtAttribute_4"
        Me.txtAttribute_4.Size = New System.Drawing.Size(78, 22)
        Me.txtAttribute_4.TabIndex = 12
        Me.txtAttribute_4.Text = "  /  /"
        Me.txtAttribute_4.ValidatingType = GetType(Date)
        '
        'txtAttribute_1
        '
        Me.txtAttribute_1.Location = New System.Drawing.Point(132, 52)
        Me.txtAttribute_1.Margin = New System.Windows.Forms.Padding(4)
        Me.txtAttribute_1.MaxLength = 255
        Me.txtAttribute_1.Name = "txtAttribute_1"
        Me.txtAttribute_1.Size = New System.Drawing.Size(136, 22)
        Me.txtAttribute_1.TabIndex = 9
        Me.txtAttribute_1.Text = "txtAttribute_1"
        '
        'lblAttribute_7
        '
        Me.lblAttribute_7.AutoSize = True
        Me.lblAttribute_7.Location = New System.Drawing.Point(20, 115)
        Me.lblAttribute_7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAttribute_7.Name = "lblAttribute_7"
        Me.lblAttribute_7.Size = New System.Drawing.Size(84, 16)
        Me.lblAttribute_7.TabIndex = 8
        Me.lblAttribute_7.Text = "lblAttribute_7"
        '
        'lblAttribute_4
        '
        Me.lblAttribute_4.AutoSize = True
        Me.lblAttribute_4.Location = New System.Drawing.Point(20, 85)
        Me.lblAttribute_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAttribute_4.Name = "lblAttribute_4"
        Me.lblAttribute_4.Size = New System.Drawing.Size(84, 16)
        Me.lblAttribute_4.TabIndex = 7
        Me.lblAttribute_4.Text = "lblAttribute_4"
        '
        'lblAttribute_1
        '
        Me.lblAttribute_1.AutoSize = True
        Me.lblAttribute_1.Location = New System.Drawing.Point(20, 56)
        Me.lblAttribute_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAttribute_1.Name = "lblAttribute_1"
        Me.lblAttribute_1.Size = New System.Drawing.Size(84, 16)
        Me.lblAttribute_1.TabIndex = 6
        Me.lblAttribute_1.Text = "lblAttribute_1"
        '
        'lblLotNo_Header
        '
        Me.lblLotNo_Header.AutoSize = True
        Me.lblLotNo_Header.Location = New System.Drawing.Point(20, 29)
        Me.lblLotNo_Header.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLotNo_Header.Name = "lblLotNo_Header"
        Me.lblLotNo_Header.Size = New System.Drawing.Size(111, 16)
        Me.lblLotNo_Header.TabIndex = 14
        Me.lblLotNo_Header.Text = "lblLotNo_Header"
        '
        'lblLotNo
        '
        Me.lblLotNo.AutoSize = True
        Me.lblLotNo.Location = New System.Drawing.Point(129, 29)
        Me.lblLotNo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLotNo.Name = "lblLotNo"
        Me.lblLotNo.Size = New System.Drawing.Size(58, 16)
        Me.lblLotNo.TabIndex = 15
        Me.lblLotNo.Text = "lblLotNo"
        '
        'frmEditAttributes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(310, 224)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditAttributes"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Attributes"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtAttribute_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblAttribute_7 As System.Windows.Forms.Label
    Friend WithEvents lblAttribute_4 As System.Windows.Forms.Label
    Friend WithEvents lblAttribute_1 As System.Windows.Forms.Label
    Friend WithEvents txtAttribute_4 As BLControls_2005.BLDateBox
    Friend WithEvents txtAttribute_7 As BLControls_2005.BLNumericBox
    Friend WithEvents lblLotNo As System.Windows.Forms.Label
    Friend WithEvents lblLotNo_Header As System.Windows.Forms.Label
End Class
