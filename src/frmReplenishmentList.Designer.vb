<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReplenishmentList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.optHistory = New System.Windows.Forms.RadioButton()
        Me.optFixed = New System.Windows.Forms.RadioButton()
        Me.optNone = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.PanelHistory = New System.Windows.Forms.Panel()
        Me.txtSoldMultiplier = New BLControls_2005.BLNumericBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSoldDays = New BLControls_2005.BLNumericBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelStockLevels = New System.Windows.Forms.Panel()
        Me.txtMax = New BLControls_2005.BLNumericBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMin = New BLControls_2005.BLNumericBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTransitLocation = New System.Windows.Forms.TextBox()
        Me.PanelTransitLocation = New System.Windows.Forms.Panel()
        Me.optTransitLocation = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.PanelHistory.SuspendLayout()
        Me.PanelStockLevels.SuspendLayout()
        Me.PanelTransitLocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'optHistory
        '
        Me.optHistory.AutoSize = True
        Me.optHistory.Location = New System.Drawing.Point(10, 41)
        Me.optHistory.Margin = New System.Windows.Forms.Padding(4)
        Me.optHistory.Name = "optHistory"
        Me.optHistory.Size = New System.Drawing.Size(314, 20)
        Me.optHistory.TabIndex = 0
        Me.optHistory.TabStop = True
        Me.optHistory.Text = "Replenishment based on historical Sales Orders"
        Me.optHistory.UseVisualStyleBackColor = True
        '
        'optFixed
        '
        Me.optFixed.AutoSize = True
        Me.optFixed.Location = New System.Drawing.Point(10, 121)
        Me.optFixed.Margin = New System.Windows.Forms.Padding(4)
        Me.optFixed.Name = "optFixed"
        Me.optFixed.Size = New System.Drawing.Size(269, 20)
        Me.optFixed.TabIndex = 1
        Me.optFixed.TabStop = True
        Me.optFixed.Text = "Replenishment based on fixed Quantities"
        Me.optFixed.UseVisualStyleBackColor = True
        '
        'optNone
        '
        Me.optNone.AutoSize = True
        Me.optNone.Location = New System.Drawing.Point(10, 13)
        Me.optNone.Margin = New System.Windows.Forms.Padding(4)
        Me.optNone.Name = "optNone"
        Me.optNone.Size = New System.Drawing.Size(243, 20)
        Me.optNone.TabIndex = 2
        Me.optNone.TabStop = True
        Me.optNone.Text = "This list is not used for replenishment"
        Me.optNone.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 66.34799!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.44359!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.01721!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.btnOK, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 238)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(5)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(554, 52)
        Me.TableLayoutPanel2.TabIndex = 242
        '
        'btnOK
        '
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(464, 5)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(5)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 42)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(373, 5)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(81, 42)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'PanelHistory
        '
        Me.PanelHistory.Controls.Add(Me.txtSoldMultiplier)
        Me.PanelHistory.Controls.Add(Me.Label2)
        Me.PanelHistory.Controls.Add(Me.txtSoldDays)
        Me.PanelHistory.Controls.Add(Me.Label1)
        Me.PanelHistory.Location = New System.Drawing.Point(64, 72)
        Me.PanelHistory.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelHistory.Name = "PanelHistory"
        Me.PanelHistory.Size = New System.Drawing.Size(477, 42)
        Me.PanelHistory.TabIndex = 243
        '
        'txtSoldMultiplier
        '
        Me.txtSoldMultiplier.AllowNothing = False
        Me.txtSoldMultiplier.AllowZero = False
        Me.txtSoldMultiplier.DecimalPlaces = 0
        Me.txtSoldMultiplier.Increments = 0.0R
        Me.txtSoldMultiplier.Location = New System.Drawing.Point(419, 9)
        Me.txtSoldMultiplier.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSoldMultiplier.MaxLength = 9
        Me.txtSoldMultiplier.MaxValue = 999.0R
        Me.txtSoldMultiplier.MinValue = 0.25R
        Me.txtSoldMultiplier.Name = "txtSoldMultiplier"
        Me.txtSoldMultiplier.Size = New System.Drawing.Size(37, 22)
        Me.txtSoldMultiplier.TabIndex = 3
        Me.txtSoldMultiplier.Text = "0.00"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(224, 12)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(180, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "days, multiplied by a factor of"
        '
        'txtSoldDays
        '
        Me.txtSoldDays.AllowNothing = False
        Me.txtSoldDays.AllowZero = False
        Me.txtSoldDays.DecimalPlaces = 0
        Me.txtSoldDays.Increments = 0.0R
        Me.txtSoldDays.Location = New System.Drawing.Point(184, 9)
        Me.txtSoldDays.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSoldDays.MaxLength = 9
        Me.txtSoldDays.MaxValue = 365.0R
        Me.txtSoldDays.Name = "txtSoldDays"
        Me.txtSoldDays.Size = New System.Drawing.Size(31, 22)
        Me.txtSoldDays.TabIndex = 1
        Me.txtSoldDays.Text = "0.00"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 12)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(169, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "On quantity sold in the past "
        '
        'PanelStockLevels
        '
        Me.PanelStockLevels.Controls.Add(Me.txtMax)
        Me.PanelStockLevels.Controls.Add(Me.Label3)
        Me.PanelStockLevels.Controls.Add(Me.txtMin)
        Me.PanelStockLevels.Controls.Add(Me.Label4)
        Me.PanelStockLevels.Location = New System.Drawing.Point(64, 140)
        Me.PanelStockLevels.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelStockLevels.Name = "PanelStockLevels"
        Me.PanelStockLevels.Size = New System.Drawing.Size(477, 42)
        Me.PanelStockLevels.TabIndex = 244
        '
        'txtMax
        '
        Me.txtMax.AllowNothing = False
        Me.txtMax.AllowZero = False
        Me.txtMax.DecimalPlaces = 0
        Me.txtMax.Increments = 0.0R
        Me.txtMax.Location = New System.Drawing.Point(391, 9)
        Me.txtMax.Margin = New System.Windows.Forms.Padding(4)
        Me.txtMax.MaxLength = 9
        Me.txtMax.MaxValue = 999999.0R
        Me.txtMax.MinValue = 1.0R
        Me.txtMax.Name = "txtMax"
        Me.txtMax.Size = New System.Drawing.Size(37, 22)
        Me.txtMax.TabIndex = 3
        Me.txtMax.Text = "0.00"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(244, 12)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "units, top back up to"
        '
        'txtMin
        '
        Me.txtMin.AllowNothing = False
        Me.txtMin.AllowZero = False
        Me.txtMin.DecimalPlaces = 0
        Me.txtMin.Increments = 0.0R
        Me.txtMin.Location = New System.Drawing.Point(204, 9)
        Me.txtMin.Margin = New System.Windows.Forms.Padding(4)
        Me.txtMin.MaxLength = 9
        Me.txtMin.MaxValue = 999999.0R
        Me.txtMin.Name = "txtMin"
        Me.txtMin.Size = New System.Drawing.Size(31, 22)
        Me.txtMin.TabIndex = 1
        Me.txtMin.Text = "0.00"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 12)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(187, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "When stock level drops below"
        '
        'txtTransitLocation
        '
        Me.txtTransitLocation.Location = New System.Drawing.Point(233, 9)
        Me.txtTransitLocation.Name = "txtTransitLocation"
        Me.txtTransitLocation.Size = New System.Drawing.Size(184, 22)
        Me.txtTransitLocation.TabIndex = 246
        '
        'PanelTransitLocation
        '
        Me.PanelTransitLocation.Controls.Add(Me.optTransitLocation)
        Me.PanelTransitLocation.Controls.Add(Me.txtTransitLocation)
        Me.PanelTransitLocation.Location = New System.Drawing.Point(10, 189)
        Me.PanelTransitLocation.Name = "PanelTransitLocation"
        Me.PanelTransitLocation.Size = New System.Drawing.Size(531, 36)
        Me.PanelTransitLocation.TabIndex = 247
        '
        'optTransitLocation
        '
        Me.optTransitLocation.AutoSize = True
        Me.optTransitLocation.Location = New System.Drawing.Point(17, 11)
        Me.optTransitLocation.Name = "optTransitLocation"
        Me.optTransitLocation.Size = New System.Drawing.Size(210, 20)
        Me.optTransitLocation.TabIndex = 247
        Me.optTransitLocation.Text = "Initially pick into transit location:"
        Me.optTransitLocation.UseVisualStyleBackColor = True
        '
        'frmReplenishmentList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(554, 290)
        Me.Controls.Add(Me.PanelTransitLocation)
        Me.Controls.Add(Me.PanelStockLevels)
        Me.Controls.Add(Me.PanelHistory)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.optNone)
        Me.Controls.Add(Me.optFixed)
        Me.Controls.Add(Me.optHistory)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReplenishmentList"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Replenishment of Picking Bins"
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.PanelHistory.ResumeLayout(False)
        Me.PanelHistory.PerformLayout()
        Me.PanelStockLevels.ResumeLayout(False)
        Me.PanelStockLevels.PerformLayout()
        Me.PanelTransitLocation.ResumeLayout(False)
        Me.PanelTransitLocation.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optHistory As System.Windows.Forms.RadioButton
    Friend WithEvents optFixed As System.Windows.Forms.RadioButton
    Friend WithEvents optNone As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents PanelHistory As System.Windows.Forms.Panel
    Friend WithEvents txtSoldMultiplier As BLControls_2005.BLNumericBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSoldDays As BLControls_2005.BLNumericBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelStockLevels As System.Windows.Forms.Panel
    Friend WithEvents txtMax As BLControls_2005.BLNumericBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMin As BLControls_2005.BLNumericBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTransitLocation As System.Windows.Forms.TextBox
    Friend WithEvents PanelTransitLocation As System.Windows.Forms.Panel
    Friend WithEvents optTransitLocation As System.Windows.Forms.CheckBox
End Class
