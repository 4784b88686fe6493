<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrdersToGo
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
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPriorityOrderSearch = New System.Windows.Forms.TextBox
        Me.btnSearchPriorityOrders = New System.Windows.Forms.Button
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.labOrderNumberNotFound = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboPriorityFilter = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnPriorityRefresh = New System.Windows.Forms.Button
        Me.gridPriorityOrders = New System.Windows.Forms.DataGridView
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.gridPriorityOrders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(493, 33)
        Me.Label3.TabIndex = 193
        Me.Label3.Text = "SOP Order Priority"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 195
        Me.Label1.Text = "Order Number:"
        '
        'txtPriorityOrderSearch
        '
        Me.txtPriorityOrderSearch.Location = New System.Drawing.Point(103, 69)
        Me.txtPriorityOrderSearch.MaxLength = 7
        Me.txtPriorityOrderSearch.Name = "txtPriorityOrderSearch"
        Me.txtPriorityOrderSearch.Size = New System.Drawing.Size(86, 22)
        Me.txtPriorityOrderSearch.TabIndex = 196
        Me.txtPriorityOrderSearch.Text = "txtPriorityOrderSearch"
        '
        'btnSearchPriorityOrders
        '
        Me.btnSearchPriorityOrders.Image = My.Resources.Resources.ZoomHS
        Me.btnSearchPriorityOrders.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSearchPriorityOrders.Location = New System.Drawing.Point(195, 67)
        Me.btnSearchPriorityOrders.Name = "btnSearchPriorityOrders"
        Me.btnSearchPriorityOrders.Size = New System.Drawing.Size(71, 26)
        Me.btnSearchPriorityOrders.TabIndex = 197
        Me.btnSearchPriorityOrders.Text = "Find"
        Me.btnSearchPriorityOrders.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1003, 630)
        Me.TableLayoutPanel1.TabIndex = 201
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.labOrderNumberNotFound)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.ComboPriorityFilter)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.btnPriorityRefresh)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.gridPriorityOrders)
        Me.Panel1.Controls.Add(Me.txtPriorityOrderSearch)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.btnSearchPriorityOrders)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(495, 624)
        Me.Panel1.TabIndex = 0
        '
        'labOrderNumberNotFound
        '
        Me.labOrderNumberNotFound.AutoSize = True
        Me.labOrderNumberNotFound.BackColor = System.Drawing.Color.Transparent
        Me.labOrderNumberNotFound.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labOrderNumberNotFound.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.labOrderNumberNotFound.Location = New System.Drawing.Point(272, 72)
        Me.labOrderNumberNotFound.Name = "labOrderNumberNotFound"
        Me.labOrderNumberNotFound.Size = New System.Drawing.Size(83, 16)
        Me.labOrderNumberNotFound.TabIndex = 207
        Me.labOrderNumberNotFound.Text = "Not Found!"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(3, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 16)
        Me.Label4.TabIndex = 201
        Me.Label4.Text = "Filter:"
        '
        'ComboPriorityFilter
        '
        Me.ComboPriorityFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboPriorityFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPriorityFilter.FormattingEnabled = True
        Me.ComboPriorityFilter.Location = New System.Drawing.Point(103, 36)
        Me.ComboPriorityFilter.Name = "ComboPriorityFilter"
        Me.ComboPriorityFilter.Size = New System.Drawing.Size(373, 24)
        Me.ComboPriorityFilter.TabIndex = 200
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(100, 577)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(296, 16)
        Me.Label2.TabIndex = 199
        Me.Label2.Text = "Scale 0-9; Where 0=Hide; 1 (lowest) to 9 (highest)"
        '
        'btnPriorityRefresh
        '
        Me.btnPriorityRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPriorityRefresh.Location = New System.Drawing.Point(5, 569)
        Me.btnPriorityRefresh.Name = "btnPriorityRefresh"
        Me.btnPriorityRefresh.Size = New System.Drawing.Size(79, 29)
        Me.btnPriorityRefresh.TabIndex = 198
        Me.btnPriorityRefresh.Text = "Refresh"
        Me.btnPriorityRefresh.UseVisualStyleBackColor = True
        '
        'gridPriorityOrders
        '
        Me.gridPriorityOrders.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridPriorityOrders.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridPriorityOrders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridPriorityOrders.Location = New System.Drawing.Point(0, 96)
        Me.gridPriorityOrders.Name = "gridPriorityOrders"
        Me.gridPriorityOrders.Size = New System.Drawing.Size(494, 468)
        Me.gridPriorityOrders.TabIndex = 1
        '
        'frmOrdersToGo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1003, 630)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmOrdersToGo"
        Me.Text = "frmSOPOrders"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.gridPriorityOrders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPriorityOrderSearch As System.Windows.Forms.TextBox
    Friend WithEvents btnSearchPriorityOrders As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents gridPriorityOrders As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnPriorityRefresh As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboPriorityFilter As System.Windows.Forms.ComboBox
    Friend WithEvents labOrderNumberNotFound As System.Windows.Forms.Label
End Class
