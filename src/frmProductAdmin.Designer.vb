<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductAdmin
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ComboShelf_Label = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox_SerialSettings = New System.Windows.Forms.GroupBox
        Me.optTraceabilityDisabled = New System.Windows.Forms.RadioButton
        Me.PanelSerials = New System.Windows.Forms.Panel
        Me.txtSerialMaxLength = New BLControls_2005.BLNumericBox
        Me.lblSerialMode = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.OptSerialGenerated = New System.Windows.Forms.CheckBox
        Me.txtSerialMinLength = New BLControls_2005.BLNumericBox
        Me.ComboSerial_Label = New System.Windows.Forms.ComboBox
        Me.lblSerialLabel = New System.Windows.Forms.Label
        Me.ComboSerial_ScanMode = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.optTraceableItemsEnabled = New System.Windows.Forms.RadioButton
        Me.optSerialsEnabled = New System.Windows.Forms.RadioButton
        Me.PanelTraceableItems = New System.Windows.Forms.Panel
        Me.ComboLotNoSageColumn = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboTraceableItemMode = New System.Windows.Forms.ComboBox
        Me.GroupBox_BOMKitting = New System.Windows.Forms.GroupBox
        Me.optBOMPrintBarcodeLabel = New System.Windows.Forms.CheckBox
        Me.opt_BOM_Either = New System.Windows.Forms.RadioButton
        Me.opt_BOM_KitWithOrder = New System.Windows.Forms.RadioButton
        Me.opt_BOM_PreAssemble = New System.Windows.Forms.RadioButton
        Me.optHasBOM = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ComboBarcode_Label = New System.Windows.Forms.ComboBox
        Me.optPOPPrintBarcodeLabel = New System.Windows.Forms.CheckBox
        Me.lblBarcodeLabel = New System.Windows.Forms.Label
        Me.GroupBox_PurchasePacks = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.btnPackAdd = New System.Windows.Forms.Button
        Me.btnPackDelete = New System.Windows.Forms.Button
        Me.gridPacks = New System.Windows.Forms.DataGridView
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabProperties = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox_SerialSettings.SuspendLayout()
        Me.PanelSerials.SuspendLayout()
        Me.PanelTraceableItems.SuspendLayout()
        Me.GroupBox_BOMKitting.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox_PurchasePacks.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.gridPacks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabProperties.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox_SerialSettings, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox_BOMKitting, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox_PurchasePacks, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 17.24138!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 21.45594!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 61.49425!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(738, 522)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ComboShelf_Label)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(361, 81)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Shelf Label printing"
        '
        'ComboShelf_Label
        '
        Me.ComboShelf_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboShelf_Label.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboShelf_Label.FormattingEnabled = True
        Me.ComboShelf_Label.Location = New System.Drawing.Point(121, 23)
        Me.ComboShelf_Label.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboShelf_Label.Name = "ComboShelf_Label"
        Me.ComboShelf_Label.Size = New System.Drawing.Size(231, 24)
        Me.ComboShelf_Label.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 27)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Shelf Label"
        '
        'GroupBox_SerialSettings
        '
        Me.GroupBox_SerialSettings.Controls.Add(Me.optTraceabilityDisabled)
        Me.GroupBox_SerialSettings.Controls.Add(Me.PanelSerials)
        Me.GroupBox_SerialSettings.Controls.Add(Me.optTraceableItemsEnabled)
        Me.GroupBox_SerialSettings.Controls.Add(Me.optSerialsEnabled)
        Me.GroupBox_SerialSettings.Controls.Add(Me.PanelTraceableItems)
        Me.GroupBox_SerialSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox_SerialSettings.Location = New System.Drawing.Point(373, 204)
        Me.GroupBox_SerialSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_SerialSettings.Name = "GroupBox_SerialSettings"
        Me.GroupBox_SerialSettings.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_SerialSettings.Size = New System.Drawing.Size(361, 314)
        Me.GroupBox_SerialSettings.TabIndex = 3
        Me.GroupBox_SerialSettings.TabStop = False
        Me.GroupBox_SerialSettings.Text = "Serial and Batch Numbers"
        '
        'optTraceabilityDisabled
        '
        Me.optTraceabilityDisabled.AutoSize = True
        Me.optTraceabilityDisabled.Location = New System.Drawing.Point(8, 22)
        Me.optTraceabilityDisabled.Margin = New System.Windows.Forms.Padding(4)
        Me.optTraceabilityDisabled.Name = "optTraceabilityDisabled"
        Me.optTraceabilityDisabled.Size = New System.Drawing.Size(81, 20)
        Me.optTraceabilityDisabled.TabIndex = 19
        Me.optTraceabilityDisabled.TabStop = True
        Me.optTraceabilityDisabled.Text = "Disabled"
        Me.optTraceabilityDisabled.UseVisualStyleBackColor = True
        '
        'PanelSerials
        '
        Me.PanelSerials.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelSerials.Controls.Add(Me.txtSerialMaxLength)
        Me.PanelSerials.Controls.Add(Me.lblSerialMode)
        Me.PanelSerials.Controls.Add(Me.Label1)
        Me.PanelSerials.Controls.Add(Me.OptSerialGenerated)
        Me.PanelSerials.Controls.Add(Me.txtSerialMinLength)
        Me.PanelSerials.Controls.Add(Me.ComboSerial_Label)
        Me.PanelSerials.Controls.Add(Me.lblSerialLabel)
        Me.PanelSerials.Controls.Add(Me.ComboSerial_ScanMode)
        Me.PanelSerials.Controls.Add(Me.Label4)
        Me.PanelSerials.Location = New System.Drawing.Point(42, 67)
        Me.PanelSerials.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelSerials.Name = "PanelSerials"
        Me.PanelSerials.Size = New System.Drawing.Size(307, 136)
        Me.PanelSerials.TabIndex = 16
        '
        'txtSerialMaxLength
        '
        Me.txtSerialMaxLength.AllowNothing = False
        Me.txtSerialMaxLength.AllowZero = False
        Me.txtSerialMaxLength.DecimalPlaces = 0
        Me.txtSerialMaxLength.Increments = 0.0R
        Me.txtSerialMaxLength.Location = New System.Drawing.Point(257, 110)
        Me.txtSerialMaxLength.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSerialMaxLength.MaxLength = 9
        Me.txtSerialMaxLength.MaxValue = 0
        Me.txtSerialMaxLength.Name = "txtSerialMaxLength"
        Me.txtSerialMaxLength.Size = New System.Drawing.Size(33, 22)
        Me.txtSerialMaxLength.TabIndex = 19
        Me.txtSerialMaxLength.Text = "0.00"
        '
        'lblSerialMode
        '
        Me.lblSerialMode.AutoSize = True
        Me.lblSerialMode.Location = New System.Drawing.Point(27, 11)
        Me.lblSerialMode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSerialMode.Name = "lblSerialMode"
        Me.lblSerialMode.Size = New System.Drawing.Size(135, 16)
        Me.lblSerialMode.TabIndex = 5
        Me.lblSerialMode.Text = "Scan Serial Numbers"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(223, 113)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 16)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "and"
        '
        'OptSerialGenerated
        '
        Me.OptSerialGenerated.AutoSize = True
        Me.OptSerialGenerated.Location = New System.Drawing.Point(31, 39)
        Me.OptSerialGenerated.Margin = New System.Windows.Forms.Padding(4)
        Me.OptSerialGenerated.Name = "OptSerialGenerated"
        Me.OptSerialGenerated.Size = New System.Drawing.Size(211, 20)
        Me.OptSerialGenerated.TabIndex = 11
        Me.OptSerialGenerated.Text = "Each S/N is system generated."
        Me.OptSerialGenerated.UseVisualStyleBackColor = True
        '
        'txtSerialMinLength
        '
        Me.txtSerialMinLength.AllowNothing = False
        Me.txtSerialMinLength.AllowZero = False
        Me.txtSerialMinLength.DecimalPlaces = 0
        Me.txtSerialMinLength.Increments = 0.0R
        Me.txtSerialMinLength.Location = New System.Drawing.Point(187, 110)
        Me.txtSerialMinLength.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSerialMinLength.MaxLength = 9
        Me.txtSerialMinLength.MaxValue = 0
        Me.txtSerialMinLength.Name = "txtSerialMinLength"
        Me.txtSerialMinLength.Size = New System.Drawing.Size(33, 22)
        Me.txtSerialMinLength.TabIndex = 17
        Me.txtSerialMinLength.Text = "0.00"
        '
        'ComboSerial_Label
        '
        Me.ComboSerial_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboSerial_Label.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSerial_Label.FormattingEnabled = True
        Me.ComboSerial_Label.Location = New System.Drawing.Point(30, 83)
        Me.ComboSerial_Label.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboSerial_Label.Name = "ComboSerial_Label"
        Me.ComboSerial_Label.Size = New System.Drawing.Size(257, 24)
        Me.ComboSerial_Label.TabIndex = 13
        '
        'lblSerialLabel
        '
        Me.lblSerialLabel.AutoSize = True
        Me.lblSerialLabel.Location = New System.Drawing.Point(27, 63)
        Me.lblSerialLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSerialLabel.Name = "lblSerialLabel"
        Me.lblSerialLabel.Size = New System.Drawing.Size(134, 16)
        Me.lblSerialLabel.TabIndex = 12
        Me.lblSerialLabel.Text = "Serial Number Label:"
        '
        'ComboSerial_ScanMode
        '
        Me.ComboSerial_ScanMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboSerial_ScanMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSerial_ScanMode.FormattingEnabled = True
        Me.ComboSerial_ScanMode.Location = New System.Drawing.Point(166, 6)
        Me.ComboSerial_ScanMode.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboSerial_ScanMode.Name = "ComboSerial_ScanMode"
        Me.ComboSerial_ScanMode.Size = New System.Drawing.Size(121, 24)
        Me.ComboSerial_ScanMode.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(27, 113)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(145, 16)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Valid length is between"
        '
        'optTraceableItemsEnabled
        '
        Me.optTraceableItemsEnabled.AutoSize = True
        Me.optTraceableItemsEnabled.Location = New System.Drawing.Point(8, 211)
        Me.optTraceableItemsEnabled.Margin = New System.Windows.Forms.Padding(4)
        Me.optTraceableItemsEnabled.Name = "optTraceableItemsEnabled"
        Me.optTraceableItemsEnabled.Size = New System.Drawing.Size(183, 20)
        Me.optTraceableItemsEnabled.TabIndex = 18
        Me.optTraceableItemsEnabled.TabStop = True
        Me.optTraceableItemsEnabled.Text = "Enable Batch/Lot numbers"
        Me.optTraceableItemsEnabled.UseVisualStyleBackColor = True
        '
        'optSerialsEnabled
        '
        Me.optSerialsEnabled.AutoSize = True
        Me.optSerialsEnabled.Location = New System.Drawing.Point(8, 45)
        Me.optSerialsEnabled.Margin = New System.Windows.Forms.Padding(4)
        Me.optSerialsEnabled.Name = "optSerialsEnabled"
        Me.optSerialsEnabled.Size = New System.Drawing.Size(183, 20)
        Me.optSerialsEnabled.TabIndex = 17
        Me.optSerialsEnabled.TabStop = True
        Me.optSerialsEnabled.Text = "Enable for Serial Numbers"
        Me.optSerialsEnabled.UseVisualStyleBackColor = True
        '
        'PanelTraceableItems
        '
        Me.PanelTraceableItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelTraceableItems.Controls.Add(Me.ComboLotNoSageColumn)
        Me.PanelTraceableItems.Controls.Add(Me.Label5)
        Me.PanelTraceableItems.Controls.Add(Me.Label2)
        Me.PanelTraceableItems.Controls.Add(Me.ComboTraceableItemMode)
        Me.PanelTraceableItems.Location = New System.Drawing.Point(42, 235)
        Me.PanelTraceableItems.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelTraceableItems.Name = "PanelTraceableItems"
        Me.PanelTraceableItems.Size = New System.Drawing.Size(307, 67)
        Me.PanelTraceableItems.TabIndex = 16
        '
        'ComboLotNoSageColumn
        '
        Me.ComboLotNoSageColumn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboLotNoSageColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboLotNoSageColumn.FormattingEnabled = True
        Me.ComboLotNoSageColumn.Location = New System.Drawing.Point(166, 31)
        Me.ComboLotNoSageColumn.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboLotNoSageColumn.Name = "ComboLotNoSageColumn"
        Me.ComboLotNoSageColumn.Size = New System.Drawing.Size(121, 24)
        Me.ComboLotNoSageColumn.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(27, 34)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(131, 16)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "SOP column in Sage"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(28, 6)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Mode"
        '
        'ComboTraceableItemMode
        '
        Me.ComboTraceableItemMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboTraceableItemMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTraceableItemMode.FormattingEnabled = True
        Me.ComboTraceableItemMode.Location = New System.Drawing.Point(166, 3)
        Me.ComboTraceableItemMode.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboTraceableItemMode.Name = "ComboTraceableItemMode"
        Me.ComboTraceableItemMode.Size = New System.Drawing.Size(121, 24)
        Me.ComboTraceableItemMode.TabIndex = 14
        '
        'GroupBox_BOMKitting
        '
        Me.GroupBox_BOMKitting.Controls.Add(Me.optBOMPrintBarcodeLabel)
        Me.GroupBox_BOMKitting.Controls.Add(Me.opt_BOM_Either)
        Me.GroupBox_BOMKitting.Controls.Add(Me.opt_BOM_KitWithOrder)
        Me.GroupBox_BOMKitting.Controls.Add(Me.opt_BOM_PreAssemble)
        Me.GroupBox_BOMKitting.Controls.Add(Me.optHasBOM)
        Me.GroupBox_BOMKitting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox_BOMKitting.Location = New System.Drawing.Point(4, 204)
        Me.GroupBox_BOMKitting.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_BOMKitting.Name = "GroupBox_BOMKitting"
        Me.GroupBox_BOMKitting.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_BOMKitting.Size = New System.Drawing.Size(361, 314)
        Me.GroupBox_BOMKitting.TabIndex = 2
        Me.GroupBox_BOMKitting.TabStop = False
        Me.GroupBox_BOMKitting.Text = "BOM Kitting"
        '
        'optBOMPrintBarcodeLabel
        '
        Me.optBOMPrintBarcodeLabel.AutoSize = True
        Me.optBOMPrintBarcodeLabel.Location = New System.Drawing.Point(11, 151)
        Me.optBOMPrintBarcodeLabel.Margin = New System.Windows.Forms.Padding(4)
        Me.optBOMPrintBarcodeLabel.Name = "optBOMPrintBarcodeLabel"
        Me.optBOMPrintBarcodeLabel.Size = New System.Drawing.Size(265, 20)
        Me.optBOMPrintBarcodeLabel.TabIndex = 9
        Me.optBOMPrintBarcodeLabel.Text = "Print barcode labels for new assemblies"
        Me.optBOMPrintBarcodeLabel.UseVisualStyleBackColor = True
        '
        'opt_BOM_Either
        '
        Me.opt_BOM_Either.AutoSize = True
        Me.opt_BOM_Either.Location = New System.Drawing.Point(47, 52)
        Me.opt_BOM_Either.Margin = New System.Windows.Forms.Padding(4)
        Me.opt_BOM_Either.Name = "opt_BOM_Either"
        Me.opt_BOM_Either.Size = New System.Drawing.Size(235, 20)
        Me.opt_BOM_Either.TabIndex = 6
        Me.opt_BOM_Either.TabStop = True
        Me.opt_BOM_Either.Text = "Either pre-assemble or Kit with SOP"
        Me.opt_BOM_Either.UseVisualStyleBackColor = True
        '
        'opt_BOM_KitWithOrder
        '
        Me.opt_BOM_KitWithOrder.AutoSize = True
        Me.opt_BOM_KitWithOrder.Location = New System.Drawing.Point(47, 107)
        Me.opt_BOM_KitWithOrder.Margin = New System.Windows.Forms.Padding(4)
        Me.opt_BOM_KitWithOrder.Name = "opt_BOM_KitWithOrder"
        Me.opt_BOM_KitWithOrder.Size = New System.Drawing.Size(142, 20)
        Me.opt_BOM_KitWithOrder.TabIndex = 5
        Me.opt_BOM_KitWithOrder.TabStop = True
        Me.opt_BOM_KitWithOrder.Text = "Always Kit with SOP"
        Me.opt_BOM_KitWithOrder.UseVisualStyleBackColor = True
        '
        'opt_BOM_PreAssemble
        '
        Me.opt_BOM_PreAssemble.AutoSize = True
        Me.opt_BOM_PreAssemble.Location = New System.Drawing.Point(47, 79)
        Me.opt_BOM_PreAssemble.Margin = New System.Windows.Forms.Padding(4)
        Me.opt_BOM_PreAssemble.Name = "opt_BOM_PreAssemble"
        Me.opt_BOM_PreAssemble.Size = New System.Drawing.Size(241, 20)
        Me.opt_BOM_PreAssemble.TabIndex = 4
        Me.opt_BOM_PreAssemble.TabStop = True
        Me.opt_BOM_PreAssemble.Text = "Pre-assemble only (No Kit with SOP)"
        Me.opt_BOM_PreAssemble.UseVisualStyleBackColor = True
        '
        'optHasBOM
        '
        Me.optHasBOM.AutoSize = True
        Me.optHasBOM.Location = New System.Drawing.Point(12, 23)
        Me.optHasBOM.Margin = New System.Windows.Forms.Padding(4)
        Me.optHasBOM.Name = "optHasBOM"
        Me.optHasBOM.Size = New System.Drawing.Size(159, 20)
        Me.optHasBOM.TabIndex = 3
        Me.optHasBOM.Text = "This product has BOM"
        Me.optHasBOM.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboBarcode_Label)
        Me.GroupBox1.Controls.Add(Me.optPOPPrintBarcodeLabel)
        Me.GroupBox1.Controls.Add(Me.lblBarcodeLabel)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(4, 93)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(361, 103)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Barcode Label printing"
        '
        'ComboBarcode_Label
        '
        Me.ComboBarcode_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBarcode_Label.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBarcode_Label.FormattingEnabled = True
        Me.ComboBarcode_Label.Location = New System.Drawing.Point(121, 20)
        Me.ComboBarcode_Label.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBarcode_Label.Name = "ComboBarcode_Label"
        Me.ComboBarcode_Label.Size = New System.Drawing.Size(231, 24)
        Me.ComboBarcode_Label.TabIndex = 4
        '
        'optPOPPrintBarcodeLabel
        '
        Me.optPOPPrintBarcodeLabel.Location = New System.Drawing.Point(12, 52)
        Me.optPOPPrintBarcodeLabel.Margin = New System.Windows.Forms.Padding(4)
        Me.optPOPPrintBarcodeLabel.Name = "optPOPPrintBarcodeLabel"
        Me.optPOPPrintBarcodeLabel.Size = New System.Drawing.Size(323, 23)
        Me.optPOPPrintBarcodeLabel.TabIndex = 2
        Me.optPOPPrintBarcodeLabel.Text = "Auto print labels when new stock is booked-in."
        Me.optPOPPrintBarcodeLabel.UseVisualStyleBackColor = True
        '
        'lblBarcodeLabel
        '
        Me.lblBarcodeLabel.AutoSize = True
        Me.lblBarcodeLabel.Location = New System.Drawing.Point(12, 24)
        Me.lblBarcodeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblBarcodeLabel.Name = "lblBarcodeLabel"
        Me.lblBarcodeLabel.Size = New System.Drawing.Size(97, 16)
        Me.lblBarcodeLabel.TabIndex = 1
        Me.lblBarcodeLabel.Text = "Barcode Label"
        '
        'GroupBox_PurchasePacks
        '
        Me.GroupBox_PurchasePacks.Controls.Add(Me.TableLayoutPanel3)
        Me.GroupBox_PurchasePacks.Controls.Add(Me.gridPacks)
        Me.GroupBox_PurchasePacks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox_PurchasePacks.Location = New System.Drawing.Point(373, 4)
        Me.GroupBox_PurchasePacks.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_PurchasePacks.Name = "GroupBox_PurchasePacks"
        Me.GroupBox_PurchasePacks.Padding = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.SetRowSpan(Me.GroupBox_PurchasePacks, 2)
        Me.GroupBox_PurchasePacks.Size = New System.Drawing.Size(361, 192)
        Me.GroupBox_PurchasePacks.TabIndex = 1
        Me.GroupBox_PurchasePacks.TabStop = False
        Me.GroupBox_PurchasePacks.Text = "Purchase Packs"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 26.75159!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 31.66667!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 41.66667!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.btnPackAdd, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnPackDelete, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(4, 146)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(353, 42)
        Me.TableLayoutPanel3.TabIndex = 243
        '
        'btnPackAdd
        '
        Me.btnPackAdd.Location = New System.Drawing.Point(4, 4)
        Me.btnPackAdd.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPackAdd.Name = "btnPackAdd"
        Me.btnPackAdd.Size = New System.Drawing.Size(86, 34)
        Me.btnPackAdd.TabIndex = 238
        Me.btnPackAdd.Text = "Add Inner"
        Me.btnPackAdd.UseVisualStyleBackColor = True
        '
        'btnPackDelete
        '
        Me.btnPackDelete.Location = New System.Drawing.Point(98, 4)
        Me.btnPackDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPackDelete.Name = "btnPackDelete"
        Me.btnPackDelete.Size = New System.Drawing.Size(103, 34)
        Me.btnPackDelete.TabIndex = 239
        Me.btnPackDelete.Text = "Remove Inner"
        Me.btnPackDelete.UseVisualStyleBackColor = True
        '
        'gridPacks
        '
        Me.gridPacks.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridPacks.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridPacks.Location = New System.Drawing.Point(8, 23)
        Me.gridPacks.Margin = New System.Windows.Forms.Padding(4)
        Me.gridPacks.Name = "gridPacks"
        Me.gridPacks.Size = New System.Drawing.Size(345, 116)
        Me.gridPacks.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 72.07447!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 13.43085!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.3617!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnOK, 2, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 557)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(752, 42)
        Me.TableLayoutPanel2.TabIndex = 242
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(546, 4)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(91, 34)
        Me.btnCancel.TabIndex = 238
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Image = My.Resources.Resources.saveHS
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(647, 4)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(91, 34)
        Me.btnOK.TabIndex = 239
        Me.btnOK.Text = "Save"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabProperties)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(752, 557)
        Me.TabControl1.TabIndex = 243
        '
        'TabProperties
        '
        Me.TabProperties.Controls.Add(Me.TableLayoutPanel1)
        Me.TabProperties.Location = New System.Drawing.Point(4, 25)
        Me.TabProperties.Name = "TabProperties"
        Me.TabProperties.Padding = New System.Windows.Forms.Padding(3)
        Me.TabProperties.Size = New System.Drawing.Size(744, 528)
        Me.TabProperties.TabIndex = 0
        Me.TabProperties.Text = "Properties"
        Me.TabProperties.UseVisualStyleBackColor = True
        '
        'frmProductAdmin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(752, 599)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProductAdmin"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Product Properties"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox_SerialSettings.ResumeLayout(False)
        Me.GroupBox_SerialSettings.PerformLayout()
        Me.PanelSerials.ResumeLayout(False)
        Me.PanelSerials.PerformLayout()
        Me.PanelTraceableItems.ResumeLayout(False)
        Me.PanelTraceableItems.PerformLayout()
        Me.GroupBox_BOMKitting.ResumeLayout(False)
        Me.GroupBox_BOMKitting.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox_PurchasePacks.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        CType(Me.gridPacks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabProperties.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox_SerialSettings As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_BOMKitting As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_PurchasePacks As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optPOPPrintBarcodeLabel As System.Windows.Forms.CheckBox
    Friend WithEvents lblBarcodeLabel As System.Windows.Forms.Label
    Friend WithEvents optHasBOM As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnPackAdd As System.Windows.Forms.Button
    Friend WithEvents btnPackDelete As System.Windows.Forms.Button
    Friend WithEvents gridPacks As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBarcode_Label As System.Windows.Forms.ComboBox
    Friend WithEvents optBOMPrintBarcodeLabel As System.Windows.Forms.CheckBox
    Friend WithEvents opt_BOM_Either As System.Windows.Forms.RadioButton
    Friend WithEvents opt_BOM_KitWithOrder As System.Windows.Forms.RadioButton
    Friend WithEvents opt_BOM_PreAssemble As System.Windows.Forms.RadioButton
    Friend WithEvents ComboSerial_ScanMode As System.Windows.Forms.ComboBox
    Friend WithEvents ComboSerial_Label As System.Windows.Forms.ComboBox
    Friend WithEvents lblSerialLabel As System.Windows.Forms.Label
    Friend WithEvents OptSerialGenerated As System.Windows.Forms.CheckBox
    Friend WithEvents lblSerialMode As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSerialMinLength As BLControls_2005.BLNumericBox
    Friend WithEvents PanelSerials As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSerialMaxLength As BLControls_2005.BLNumericBox
    Friend WithEvents PanelTraceableItems As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboTraceableItemMode As System.Windows.Forms.ComboBox
    Friend WithEvents ComboLotNoSageColumn As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboShelf_Label As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabProperties As System.Windows.Forms.TabPage
    Friend WithEvents optTraceableItemsEnabled As System.Windows.Forms.RadioButton
    Friend WithEvents optSerialsEnabled As System.Windows.Forms.RadioButton
    Friend WithEvents optTraceabilityDisabled As System.Windows.Forms.RadioButton
End Class
