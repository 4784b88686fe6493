<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSerials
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
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.labSerial_Mode = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnSearchSerialNumber = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.labSerialNumberNotFound = New System.Windows.Forms.Label()
        Me.txtSerialsSelectStockCode = New System.Windows.Forms.TextBox()
        Me.btnSearchProducts = New System.Windows.Forms.Button()
        Me.txtSearchSerialNumber = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gridSerials = New System.Windows.Forms.DataGridView()
        Me.labSerialsTotalQtyStock_Header = New System.Windows.Forms.Label()
        Me.labSerialsTotalQtySage_Header = New System.Windows.Forms.Label()
        Me.labSerialsTotalQtyDiff_Header = New System.Windows.Forms.Label()
        Me.PanelFooter = New System.Windows.Forms.Panel()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.labSerialsTotalQtyDiff = New System.Windows.Forms.TextBox()
        Me.labSerialsTotalQtySage = New System.Windows.Forms.TextBox()
        Me.labSerialsTotalQtyStock = New System.Windows.Forms.TextBox()
        Me.pictureSerialsTotalQtyDiff = New System.Windows.Forms.PictureBox()
        Me.btnSerialAdd = New System.Windows.Forms.Button()
        Me.btnSerialPrint = New System.Windows.Forms.Button()
        Me.btnSerialRefresh = New System.Windows.Forms.Button()
        Me.PanelTop.SuspendLayout()
        CType(Me.gridSerials, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFooter.SuspendLayout()
        CType(Me.pictureSerialsTotalQtyDiff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelTop
        '
        Me.PanelTop.BackColor = System.Drawing.Color.Transparent
        Me.PanelTop.Controls.Add(Me.btnClear)
        Me.PanelTop.Controls.Add(Me.labSerial_Mode)
        Me.PanelTop.Controls.Add(Me.Label3)
        Me.PanelTop.Controls.Add(Me.btnSearchSerialNumber)
        Me.PanelTop.Controls.Add(Me.Label1)
        Me.PanelTop.Controls.Add(Me.labSerialNumberNotFound)
        Me.PanelTop.Controls.Add(Me.txtSerialsSelectStockCode)
        Me.PanelTop.Controls.Add(Me.btnSearchProducts)
        Me.PanelTop.Controls.Add(Me.txtSearchSerialNumber)
        Me.PanelTop.Controls.Add(Me.Label4)
        Me.PanelTop.Controls.Add(Me.Label2)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(1039, 89)
        Me.PanelTop.TabIndex = 199
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.Lime
        Me.btnClear.BackgroundImage = Global.BarcodeAdmin_Sage200.My.Resources.Resources.dropdown_clear
        Me.btnClear.FlatAppearance.BorderColor = System.Drawing.Color.SteelBlue
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear.Location = New System.Drawing.Point(260, 47)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(22, 22)
        Me.btnClear.TabIndex = 207
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'labSerial_Mode
        '
        Me.labSerial_Mode.Location = New System.Drawing.Point(366, 46)
        Me.labSerial_Mode.Margin = New System.Windows.Forms.Padding(4)
        Me.labSerial_Mode.Name = "labSerial_Mode"
        Me.labSerial_Mode.Size = New System.Drawing.Size(92, 22)
        Me.labSerial_Mode.TabIndex = 0
        Me.labSerial_Mode.TabStop = False
        Me.labSerial_Mode.Text = "labSerial_Mode"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(1337, 41)
        Me.Label3.TabIndex = 193
        Me.Label3.Text = "Serial Numbers"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSearchSerialNumber
        '
        Me.btnSearchSerialNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearchSerialNumber.Image = Global.BarcodeAdmin_Sage200.My.Resources.Resources.ZoomHS
        Me.btnSearchSerialNumber.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSearchSerialNumber.Location = New System.Drawing.Point(961, 44)
        Me.btnSearchSerialNumber.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSearchSerialNumber.Name = "btnSearchSerialNumber"
        Me.btnSearchSerialNumber.Size = New System.Drawing.Size(65, 26)
        Me.btnSearchSerialNumber.TabIndex = 4
        Me.btnSearchSerialNumber.Text = "Find"
        Me.btnSearchSerialNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSearchSerialNumber.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 49)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 16)
        Me.Label1.TabIndex = 195
        Me.Label1.Text = "Stock Code"
        '
        'labSerialNumberNotFound
        '
        Me.labSerialNumberNotFound.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labSerialNumberNotFound.AutoSize = True
        Me.labSerialNumberNotFound.BackColor = System.Drawing.Color.Transparent
        Me.labSerialNumberNotFound.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labSerialNumberNotFound.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.labSerialNumberNotFound.Location = New System.Drawing.Point(776, 71)
        Me.labSerialNumberNotFound.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labSerialNumberNotFound.Name = "labSerialNumberNotFound"
        Me.labSerialNumberNotFound.Size = New System.Drawing.Size(83, 16)
        Me.labSerialNumberNotFound.TabIndex = 206
        Me.labSerialNumberNotFound.Text = "Not Found!"
        '
        'txtSerialsSelectStockCode
        '
        Me.txtSerialsSelectStockCode.Location = New System.Drawing.Point(82, 47)
        Me.txtSerialsSelectStockCode.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSerialsSelectStockCode.Name = "txtSerialsSelectStockCode"
        Me.txtSerialsSelectStockCode.Size = New System.Drawing.Size(179, 22)
        Me.txtSerialsSelectStockCode.TabIndex = 1
        Me.txtSerialsSelectStockCode.Text = "txtSerialsSelectStockCode"
        '
        'btnSearchProducts
        '
        Me.btnSearchProducts.FlatAppearance.BorderColor = System.Drawing.Color.SteelBlue
        Me.btnSearchProducts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearchProducts.Image = Global.BarcodeAdmin_Sage200.My.Resources.Resources.image_dropdown
        Me.btnSearchProducts.Location = New System.Drawing.Point(281, 47)
        Me.btnSearchProducts.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSearchProducts.Name = "btnSearchProducts"
        Me.btnSearchProducts.Size = New System.Drawing.Size(22, 22)
        Me.btnSearchProducts.TabIndex = 2
        Me.btnSearchProducts.UseVisualStyleBackColor = True
        '
        'txtSearchSerialNumber
        '
        Me.txtSearchSerialNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchSerialNumber.Location = New System.Drawing.Point(779, 45)
        Me.txtSearchSerialNumber.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSearchSerialNumber.MaxLength = 30
        Me.txtSearchSerialNumber.Name = "txtSearchSerialNumber"
        Me.txtSearchSerialNumber.Size = New System.Drawing.Size(178, 22)
        Me.txtSearchSerialNumber.TabIndex = 3
        Me.txtSearchSerialNumber.Text = "txtSearchSerialNumber"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(674, 50)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 16)
        Me.Label4.TabIndex = 203
        Me.Label4.Text = "Serial Number"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(321, 49)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 16)
        Me.Label2.TabIndex = 201
        Me.Label2.Text = "Mode:"
        '
        'gridSerials
        '
        Me.gridSerials.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridSerials.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridSerials.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridSerials.Location = New System.Drawing.Point(0, 89)
        Me.gridSerials.Margin = New System.Windows.Forms.Padding(4)
        Me.gridSerials.Name = "gridSerials"
        Me.gridSerials.Size = New System.Drawing.Size(1039, 342)
        Me.gridSerials.TabIndex = 200
        '
        'labSerialsTotalQtyStock_Header
        '
        Me.labSerialsTotalQtyStock_Header.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labSerialsTotalQtyStock_Header.AutoSize = True
        Me.labSerialsTotalQtyStock_Header.BackColor = System.Drawing.Color.Transparent
        Me.labSerialsTotalQtyStock_Header.Location = New System.Drawing.Point(776, 13)
        Me.labSerialsTotalQtyStock_Header.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labSerialsTotalQtyStock_Header.Name = "labSerialsTotalQtyStock_Header"
        Me.labSerialsTotalQtyStock_Header.Size = New System.Drawing.Size(138, 16)
        Me.labSerialsTotalQtyStock_Header.TabIndex = 207
        Me.labSerialsTotalQtyStock_Header.Text = "Total Serial Numbers:"
        '
        'labSerialsTotalQtySage_Header
        '
        Me.labSerialsTotalQtySage_Header.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labSerialsTotalQtySage_Header.AutoSize = True
        Me.labSerialsTotalQtySage_Header.BackColor = System.Drawing.Color.Transparent
        Me.labSerialsTotalQtySage_Header.Location = New System.Drawing.Point(776, 37)
        Me.labSerialsTotalQtySage_Header.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labSerialsTotalQtySage_Header.Name = "labSerialsTotalQtySage_Header"
        Me.labSerialsTotalQtySage_Header.Size = New System.Drawing.Size(182, 16)
        Me.labSerialsTotalQtySage_Header.TabIndex = 208
        Me.labSerialsTotalQtySage_Header.Text = "Quantity in Stock (from Sage):"
        '
        'labSerialsTotalQtyDiff_Header
        '
        Me.labSerialsTotalQtyDiff_Header.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labSerialsTotalQtyDiff_Header.AutoSize = True
        Me.labSerialsTotalQtyDiff_Header.BackColor = System.Drawing.Color.Transparent
        Me.labSerialsTotalQtyDiff_Header.Location = New System.Drawing.Point(776, 62)
        Me.labSerialsTotalQtyDiff_Header.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labSerialsTotalQtyDiff_Header.Name = "labSerialsTotalQtyDiff_Header"
        Me.labSerialsTotalQtyDiff_Header.Size = New System.Drawing.Size(72, 16)
        Me.labSerialsTotalQtyDiff_Header.TabIndex = 209
        Me.labSerialsTotalQtyDiff_Header.Text = "Difference:"
        '
        'PanelFooter
        '
        Me.PanelFooter.Controls.Add(Me.btnImport)
        Me.PanelFooter.Controls.Add(Me.labSerialsTotalQtyDiff)
        Me.PanelFooter.Controls.Add(Me.labSerialsTotalQtySage)
        Me.PanelFooter.Controls.Add(Me.labSerialsTotalQtyStock)
        Me.PanelFooter.Controls.Add(Me.pictureSerialsTotalQtyDiff)
        Me.PanelFooter.Controls.Add(Me.btnSerialAdd)
        Me.PanelFooter.Controls.Add(Me.btnSerialPrint)
        Me.PanelFooter.Controls.Add(Me.btnSerialRefresh)
        Me.PanelFooter.Controls.Add(Me.labSerialsTotalQtyStock_Header)
        Me.PanelFooter.Controls.Add(Me.labSerialsTotalQtySage_Header)
        Me.PanelFooter.Controls.Add(Me.labSerialsTotalQtyDiff_Header)
        Me.PanelFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelFooter.Location = New System.Drawing.Point(0, 431)
        Me.PanelFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelFooter.Name = "PanelFooter"
        Me.PanelFooter.Size = New System.Drawing.Size(1039, 87)
        Me.PanelFooter.TabIndex = 213
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(302, 13)
        Me.btnImport.Margin = New System.Windows.Forms.Padding(4)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(91, 34)
        Me.btnImport.TabIndex = 220
        Me.btnImport.Text = "Import File"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'labSerialsTotalQtyDiff
        '
        Me.labSerialsTotalQtyDiff.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labSerialsTotalQtyDiff.Location = New System.Drawing.Point(961, 59)
        Me.labSerialsTotalQtyDiff.Margin = New System.Windows.Forms.Padding(4)
        Me.labSerialsTotalQtyDiff.Name = "labSerialsTotalQtyDiff"
        Me.labSerialsTotalQtyDiff.Size = New System.Drawing.Size(65, 22)
        Me.labSerialsTotalQtyDiff.TabIndex = 219
        Me.labSerialsTotalQtyDiff.TabStop = False
        Me.labSerialsTotalQtyDiff.Text = "labSerialsTotalQtyDiff"
        '
        'labSerialsTotalQtySage
        '
        Me.labSerialsTotalQtySage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labSerialsTotalQtySage.Location = New System.Drawing.Point(961, 34)
        Me.labSerialsTotalQtySage.Margin = New System.Windows.Forms.Padding(4)
        Me.labSerialsTotalQtySage.Name = "labSerialsTotalQtySage"
        Me.labSerialsTotalQtySage.Size = New System.Drawing.Size(65, 22)
        Me.labSerialsTotalQtySage.TabIndex = 218
        Me.labSerialsTotalQtySage.TabStop = False
        Me.labSerialsTotalQtySage.Text = "labSerialsTotalQtySage"
        '
        'labSerialsTotalQtyStock
        '
        Me.labSerialsTotalQtyStock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labSerialsTotalQtyStock.Location = New System.Drawing.Point(961, 10)
        Me.labSerialsTotalQtyStock.Margin = New System.Windows.Forms.Padding(4)
        Me.labSerialsTotalQtyStock.Name = "labSerialsTotalQtyStock"
        Me.labSerialsTotalQtyStock.Size = New System.Drawing.Size(65, 22)
        Me.labSerialsTotalQtyStock.TabIndex = 217
        Me.labSerialsTotalQtyStock.TabStop = False
        Me.labSerialsTotalQtyStock.Text = "labSerialsTotalQtyStock"
        '
        'pictureSerialsTotalQtyDiff
        '
        Me.pictureSerialsTotalQtyDiff.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pictureSerialsTotalQtyDiff.Location = New System.Drawing.Point(929, 59)
        Me.pictureSerialsTotalQtyDiff.Margin = New System.Windows.Forms.Padding(4)
        Me.pictureSerialsTotalQtyDiff.Name = "pictureSerialsTotalQtyDiff"
        Me.pictureSerialsTotalQtyDiff.Size = New System.Drawing.Size(24, 24)
        Me.pictureSerialsTotalQtyDiff.TabIndex = 216
        Me.pictureSerialsTotalQtyDiff.TabStop = False
        '
        'btnSerialAdd
        '
        Me.btnSerialAdd.Location = New System.Drawing.Point(203, 11)
        Me.btnSerialAdd.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSerialAdd.Name = "btnSerialAdd"
        Me.btnSerialAdd.Size = New System.Drawing.Size(91, 34)
        Me.btnSerialAdd.TabIndex = 7
        Me.btnSerialAdd.Text = "Add S/N's"
        Me.btnSerialAdd.UseVisualStyleBackColor = True
        '
        'btnSerialPrint
        '
        Me.btnSerialPrint.Location = New System.Drawing.Point(104, 11)
        Me.btnSerialPrint.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSerialPrint.Name = "btnSerialPrint"
        Me.btnSerialPrint.Size = New System.Drawing.Size(91, 34)
        Me.btnSerialPrint.TabIndex = 6
        Me.btnSerialPrint.Text = "Print"
        Me.btnSerialPrint.UseVisualStyleBackColor = True
        '
        'btnSerialRefresh
        '
        Me.btnSerialRefresh.Location = New System.Drawing.Point(5, 11)
        Me.btnSerialRefresh.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSerialRefresh.Name = "btnSerialRefresh"
        Me.btnSerialRefresh.Size = New System.Drawing.Size(91, 34)
        Me.btnSerialRefresh.TabIndex = 5
        Me.btnSerialRefresh.Text = "Refresh"
        Me.btnSerialRefresh.UseVisualStyleBackColor = True
        '
        'frmSerials
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1039, 518)
        Me.Controls.Add(Me.gridSerials)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.PanelFooter)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmSerials"
        Me.Text = "frmSerials"
        Me.PanelTop.ResumeLayout(False)
        Me.PanelTop.PerformLayout()
        CType(Me.gridSerials, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFooter.ResumeLayout(False)
        Me.PanelFooter.PerformLayout()
        CType(Me.pictureSerialsTotalQtyDiff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnSearchProducts As System.Windows.Forms.Button
    Friend WithEvents txtSerialsSelectStockCode As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gridSerials As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSearchSerialNumber As System.Windows.Forms.Button
    Friend WithEvents txtSearchSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents labSerialNumberNotFound As System.Windows.Forms.Label
    Friend WithEvents labSerialsTotalQtyStock_Header As System.Windows.Forms.Label
    Friend WithEvents labSerialsTotalQtySage_Header As System.Windows.Forms.Label
    Friend WithEvents labSerialsTotalQtyDiff_Header As System.Windows.Forms.Label
    Friend WithEvents PanelFooter As System.Windows.Forms.Panel
    Friend WithEvents btnSerialAdd As System.Windows.Forms.Button
    Friend WithEvents btnSerialPrint As System.Windows.Forms.Button
    Friend WithEvents btnSerialRefresh As System.Windows.Forms.Button
    Friend WithEvents pictureSerialsTotalQtyDiff As System.Windows.Forms.PictureBox
    Friend WithEvents labSerialsTotalQtyDiff As System.Windows.Forms.TextBox
    Friend WithEvents labSerialsTotalQtySage As System.Windows.Forms.TextBox
    Friend WithEvents labSerialsTotalQtyStock As System.Windows.Forms.TextBox
    Friend WithEvents labSerial_Mode As System.Windows.Forms.TextBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button

End Class
