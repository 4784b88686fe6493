<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddBarcode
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
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboFixed = New System.Windows.Forms.ComboBox
        Me.txtNewBarcode = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.ComboUnitOfStorage = New System.Windows.Forms.ComboBox
        Me.txtNewQty_Default = New BLControls_2005.BLNumericBox
        Me.txtStockCode = New System.Windows.Forms.TextBox
        Me.btnAddCheckDigit = New System.Windows.Forms.Button
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Image = My.Resources.Resources.saveHS
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(295, 4)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(91, 34)
        Me.btnOK.TabIndex = 101
        Me.btnOK.Text = "Save"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(198, 4)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 34)
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(195, 148)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 16)
        Me.Label5.TabIndex = 237
        Me.Label5.Text = "Quantity is Fixed"
        '
        'ComboFixed
        '
        Me.ComboFixed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFixed.FormattingEnabled = True
        Me.ComboFixed.Location = New System.Drawing.Point(306, 145)
        Me.ComboFixed.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboFixed.Name = "ComboFixed"
        Me.ComboFixed.Size = New System.Drawing.Size(71, 24)
        Me.ComboFixed.TabIndex = 6
        '
        'txtNewBarcode
        '
        Me.txtNewBarcode.Location = New System.Drawing.Point(125, 59)
        Me.txtNewBarcode.Margin = New System.Windows.Forms.Padding(4)
        Me.txtNewBarcode.MaxLength = 30
        Me.txtNewBarcode.Name = "txtNewBarcode"
        Me.txtNewBarcode.Size = New System.Drawing.Size(162, 22)
        Me.txtNewBarcode.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 148)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 16)
        Me.Label4.TabIndex = 231
        Me.Label4.Text = "Default Quantity:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 105)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 16)
        Me.Label3.TabIndex = 230
        Me.Label3.Text = "Unit of Storage:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 63)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 16)
        Me.Label2.TabIndex = 229
        Me.Label2.Text = "Barcode number:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 20)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 16)
        Me.Label1.TabIndex = 227
        Me.Label1.Text = "Stock Code:"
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 185)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(390, 42)
        Me.TableLayoutPanel1.TabIndex = 240
        '
        'ComboUnitOfStorage
        '
        Me.ComboUnitOfStorage.FormattingEnabled = True
        Me.ComboUnitOfStorage.Location = New System.Drawing.Point(125, 101)
        Me.ComboUnitOfStorage.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboUnitOfStorage.Name = "ComboUnitOfStorage"
        Me.ComboUnitOfStorage.Size = New System.Drawing.Size(252, 24)
        Me.ComboUnitOfStorage.TabIndex = 4
        '
        'txtNewQty_Default
        '
        Me.txtNewQty_Default.AllowNothing = False
        Me.txtNewQty_Default.AllowZero = False
        Me.txtNewQty_Default.DecimalPlaces = 0
        Me.txtNewQty_Default.Increments = 0
        Me.txtNewQty_Default.Location = New System.Drawing.Point(125, 145)
        Me.txtNewQty_Default.Margin = New System.Windows.Forms.Padding(4)
        Me.txtNewQty_Default.MaxLength = 9
        Me.txtNewQty_Default.MaxValue = 0
        Me.txtNewQty_Default.Name = "txtNewQty_Default"
        Me.txtNewQty_Default.Size = New System.Drawing.Size(63, 22)
        Me.txtNewQty_Default.TabIndex = 5
        Me.txtNewQty_Default.Text = "0.00"
        '
        'txtStockCode
        '
        Me.txtStockCode.Location = New System.Drawing.Point(125, 17)
        Me.txtStockCode.Margin = New System.Windows.Forms.Padding(4)
        Me.txtStockCode.Name = "txtStockCode"
        Me.txtStockCode.Size = New System.Drawing.Size(252, 22)
        Me.txtStockCode.TabIndex = 1
        Me.txtStockCode.Text = "txtStockCode"
        '
        'btnAddCheckDigit
        '
        Me.btnAddCheckDigit.Location = New System.Drawing.Point(295, 57)
        Me.btnAddCheckDigit.Margin = New System.Windows.Forms.Padding(4)
        Me.btnAddCheckDigit.Name = "btnAddCheckDigit"
        Me.btnAddCheckDigit.Size = New System.Drawing.Size(82, 27)
        Me.btnAddCheckDigit.TabIndex = 3
        Me.btnAddCheckDigit.Text = "check-digit"
        Me.btnAddCheckDigit.UseVisualStyleBackColor = True
        '
        'frmAddBarcode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(390, 227)
        Me.Controls.Add(Me.btnAddCheckDigit)
        Me.Controls.Add(Me.txtStockCode)
        Me.Controls.Add(Me.txtNewQty_Default)
        Me.Controls.Add(Me.ComboUnitOfStorage)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ComboFixed)
        Me.Controls.Add(Me.txtNewBarcode)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddBarcode"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Barcode"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboFixed As System.Windows.Forms.ComboBox
    Friend WithEvents txtNewBarcode As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ComboUnitOfStorage As System.Windows.Forms.ComboBox
    Friend WithEvents txtNewQty_Default As BLControls_2005.BLNumericBox
    Friend WithEvents txtStockCode As System.Windows.Forms.TextBox
    Friend WithEvents btnAddCheckDigit As System.Windows.Forms.Button
End Class
