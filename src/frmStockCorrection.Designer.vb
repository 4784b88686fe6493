<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStockCorrection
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
        Me.lblStockCode = New System.Windows.Forms.Label()
        Me.lblLocationID_Header = New System.Windows.Forms.Label()
        Me.txtLocationID = New System.Windows.Forms.TextBox()
        Me.lblLocationFrom_Header = New System.Windows.Forms.Label()
        Me.txtLocationFrom = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtQty = New BLControls_2005.BLNumericBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRef = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDetails = New System.Windows.Forms.TextBox()
        Me.lblMoveTo = New System.Windows.Forms.Label()
        Me.gridLocationTo = New System.Windows.Forms.DataGridView()
        Me.colLocationID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colQtyInStock = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        CType(Me.gridLocationTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 16)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Stock Code:"
        '
        'lblStockCode
        '
        Me.lblStockCode.AutoSize = True
        Me.lblStockCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStockCode.Location = New System.Drawing.Point(150, 15)
        Me.lblStockCode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStockCode.Name = "lblStockCode"
        Me.lblStockCode.Size = New System.Drawing.Size(92, 16)
        Me.lblStockCode.TabIndex = 21
        Me.lblStockCode.Text = "lblStockCode"
        '
        'lblLocationID_Header
        '
        Me.lblLocationID_Header.AutoSize = True
        Me.lblLocationID_Header.Location = New System.Drawing.Point(12, 48)
        Me.lblLocationID_Header.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLocationID_Header.Name = "lblLocationID_Header"
        Me.lblLocationID_Header.Size = New System.Drawing.Size(58, 16)
        Me.lblLocationID_Header.TabIndex = 22
        Me.lblLocationID_Header.Text = "Location"
        '
        'txtLocationID
        '
        Me.txtLocationID.Location = New System.Drawing.Point(150, 45)
        Me.txtLocationID.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLocationID.Name = "txtLocationID"
        Me.txtLocationID.Size = New System.Drawing.Size(160, 22)
        Me.txtLocationID.TabIndex = 0
        '
        'lblLocationFrom_Header
        '
        Me.lblLocationFrom_Header.AutoSize = True
        Me.lblLocationFrom_Header.Location = New System.Drawing.Point(12, 48)
        Me.lblLocationFrom_Header.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLocationFrom_Header.Name = "lblLocationFrom_Header"
        Me.lblLocationFrom_Header.Size = New System.Drawing.Size(94, 16)
        Me.lblLocationFrom_Header.TabIndex = 23
        Me.lblLocationFrom_Header.Text = "Location From"
        '
        'txtLocationFrom
        '
        Me.txtLocationFrom.Location = New System.Drawing.Point(150, 45)
        Me.txtLocationFrom.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLocationFrom.Name = "txtLocationFrom"
        Me.txtLocationFrom.ReadOnly = True
        Me.txtLocationFrom.Size = New System.Drawing.Size(160, 22)
        Me.txtLocationFrom.TabIndex = 1
        Me.txtLocationFrom.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 81)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 16)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Quantity:"
        '
        'txtQty
        '
        Me.txtQty.AllowNothing = False
        Me.txtQty.AllowZero = True
        Me.txtQty.DecimalPlaces = 2
        Me.txtQty.Increments = 0.0R
        Me.txtQty.Location = New System.Drawing.Point(150, 78)
        Me.txtQty.Margin = New System.Windows.Forms.Padding(4)
        Me.txtQty.MaxLength = 12
        Me.txtQty.MaxValue = 0.0R
        Me.txtQty.MinValue = 0.0R
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(100, 22)
        Me.txtQty.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 114)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 16)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Reference:"
        '
        'txtRef
        '
        Me.txtRef.Location = New System.Drawing.Point(150, 111)
        Me.txtRef.Margin = New System.Windows.Forms.Padding(4)
        Me.txtRef.Name = "txtRef"
        Me.txtRef.Size = New System.Drawing.Size(160, 22)
        Me.txtRef.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 147)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 16)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Details:"
        '
        'txtDetails
        '
        Me.txtDetails.Location = New System.Drawing.Point(150, 144)
        Me.txtDetails.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.Size = New System.Drawing.Size(260, 22)
        Me.txtDetails.TabIndex = 4
        '
        'lblMoveTo
        '
        Me.lblMoveTo.AutoSize = True
        Me.lblMoveTo.Location = New System.Drawing.Point(12, 180)
        Me.lblMoveTo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMoveTo.Name = "lblMoveTo"
        Me.lblMoveTo.Size = New System.Drawing.Size(118, 16)
        Me.lblMoveTo.TabIndex = 27
        Me.lblMoveTo.Text = "Move To Location:"
        '
        'gridLocationTo
        '
        Me.gridLocationTo.AllowUserToAddRows = False
        Me.gridLocationTo.AllowUserToDeleteRows = False
        Me.gridLocationTo.AllowUserToResizeRows = False
        Me.gridLocationTo.BackgroundColor = System.Drawing.Color.White
        Me.gridLocationTo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridLocationTo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLocationID, Me.colQtyInStock})
        Me.gridLocationTo.Location = New System.Drawing.Point(150, 177)
        Me.gridLocationTo.Margin = New System.Windows.Forms.Padding(4)
        Me.gridLocationTo.MultiSelect = False
        Me.gridLocationTo.Name = "gridLocationTo"
        Me.gridLocationTo.ReadOnly = True
        Me.gridLocationTo.RowHeadersVisible = False
        Me.gridLocationTo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridLocationTo.Size = New System.Drawing.Size(260, 150)
        Me.gridLocationTo.TabIndex = 5
        '
        'colLocationID
        '
        Me.colLocationID.DataPropertyName = "LocationID"
        Me.colLocationID.HeaderText = "Location"
        Me.colLocationID.Name = "colLocationID"
        Me.colLocationID.ReadOnly = True
        Me.colLocationID.Width = 140
        '
        'colQtyInStock
        '
        Me.colQtyInStock.DataPropertyName = "Qty_In_Stock"
        Me.colQtyInStock.HeaderText = "In Stock"
        Me.colQtyInStock.Name = "colQtyInStock"
        Me.colQtyInStock.ReadOnly = True
        Me.colQtyInStock.Width = 100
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 340)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(424, 45)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(234, 4)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(87, 34)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(329, 4)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(87, 34)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmStockCorrection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 385)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.gridLocationTo)
        Me.Controls.Add(Me.lblMoveTo)
        Me.Controls.Add(Me.txtDetails)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtRef)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLocationFrom)
        Me.Controls.Add(Me.lblLocationFrom_Header)
        Me.Controls.Add(Me.txtLocationID)
        Me.Controls.Add(Me.lblLocationID_Header)
        Me.Controls.Add(Me.lblStockCode)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStockCorrection"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Stock Correction"
        CType(Me.gridLocationTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblStockCode As System.Windows.Forms.Label
    Friend WithEvents lblLocationID_Header As System.Windows.Forms.Label
    Friend WithEvents txtLocationID As System.Windows.Forms.TextBox
    Friend WithEvents lblLocationFrom_Header As System.Windows.Forms.Label
    Friend WithEvents txtLocationFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtQty As BLControls_2005.BLNumericBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRef As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDetails As System.Windows.Forms.TextBox
    Friend WithEvents lblMoveTo As System.Windows.Forms.Label
    Friend WithEvents gridLocationTo As System.Windows.Forms.DataGridView
    Friend WithEvents colLocationID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colQtyInStock As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
