Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()

        Me.GroupBoxMultipleLocations.Controls.Add(Me.txtNewLocations_DefaultPutAwayPriority)
        Me.GroupBoxMultipleLocations.Controls.Add(Me.Label81)
        Me.GroupBoxMultipleLocations.Controls.Add(Me.txtNewLocations_DefaultPickingPriority)
        Me.GroupBoxMultipleLocations.Controls.Add(Me.Label127)
        Me.GroupBoxMultipleLocations.Controls.Add(Me.ComboTraceableItem_QtyDefault_SOP)
        Me.GroupBoxMultipleLocations.Controls.Add(Me.Label102)
        Me.GroupBoxMultipleLocations.Controls.Add(Me.ComboSufficientStockLevels)
        Me.GroupBoxMultipleLocations.Controls.Add(Me.optPromptStockMovementRef)
        Me.GroupBoxMultipleLocations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxMultipleLocations.Location = New System.Drawing.Point(683, 4)
        Me.GroupBoxMultipleLocations.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxMultipleLocations.Name = "GroupBoxMultipleLocations"
        Me.GroupBoxMultipleLocations.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBoxMultipleLocations.Size = New System.Drawing.Size(333, 506)
        Me.GroupBoxMultipleLocations.TabIndex = 225
        Me.GroupBoxMultipleLocations.TabStop = False
        Me.GroupBoxMultipleLocations.Text = "Multiple Locations:"
        '
        'optStockMovementPermitZeroPriority
        '
        Me.optStockMovementPermitZeroPriority.Location = New System.Drawing.Point(21, 274)
        Me.optStockMovementPermitZeroPriority.Name = "optStockMovementPermitZeroPriority"
        Me.optStockMovementPermitZeroPriority.Size = New System.Drawing.Size(267, 42)
        Me.optStockMovementPermitZeroPriority.TabIndex = 312
        Me.optStockMovementPermitZeroPriority.Text = "Permit Stock Movements To/From locations with zero priority"
        Me.optStockMovementPermitZeroPriority.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(18, 250)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(251, 16)
        Me.Label9.TabIndex = 311
        Me.Label9.Text = "Default PutAway Priority for new locations"
        '
        'txtNewLocations_DefaultPutAwayPriority
        '
        Me.txtNewLocations_DefaultPutAwayPriority.AllowNothing = False
        Me.txtNewLocations_DefaultPutAwayPriority.AllowZero = False
        Me.txtNewLocations_DefaultPutAwayPriority.DecimalPlaces = 0
        Me.txtNewLocations_DefaultPutAwayPriority.Increments = 0.0R
        Me.txtNewLocations_DefaultPutAwayPriority.Location = New System.Drawing.Point(293, 247)
        Me.txtNewLocations_DefaultPutAwayPriority.MaxLength = 9
        Me.txtNewLocations_DefaultPutAwayPriority.MaxValue = 9.0R
        Me.txtNewLocations_DefaultPutAwayPriority.Name = "txtNewLocations_DefaultPutAwayPriority"
        Me.txtNewLocations_DefaultPutAwayPriority.Size = New System.Drawing.Size(22, 22)
        Me.txtNewLocations_DefaultPutAwayPriority.TabIndex = 309
        Me.txtNewLocations_DefaultPutAwayPriority.Text = "0.00"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(18, 222)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(243, 16)
        Me.Label81.TabIndex = 308
        Me.Label81.Text = "Default Picking Priority for new locations"
        '
        'txtNewLocations_DefaultPickingPriority
        '
        Me.txtNewLocations_DefaultPickingPriority.AllowNothing = False
        Me.txtNewLocations_DefaultPickingPriority.AllowZero = False
        Me.txtNewLocations_DefaultPickingPriority.DecimalPlaces = 0
        Me.txtNewLocations_DefaultPickingPriority.Increments = 0.0R
        Me.txtNewLocations_DefaultPickingPriority.Location = New System.Drawing.Point(293, 219)
        Me.txtNewLocations_DefaultPickingPriority.MaxLength = 9
        Me.txtNewLocations_DefaultPickingPriority.MaxValue = 9.0R
        Me.txtNewLocations_DefaultPickingPriority.Name = "txtNewLocations_DefaultPickingPriority"
        Me.txtNewLocations_DefaultPickingPriority.Size = New System.Drawing.Size(22, 22)
        Me.txtNewLocations_DefaultPickingPriority.TabIndex = 310
        Me.txtNewLocations_DefaultPickingPriority.Text = "0.00"
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(18, 106)
        Me.Label127.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(127, 16)
        Me.Label127.TabIndex = 50
        Me.Label127.Text = "Lots, Default Qty Out"
        '
        'ComboTraceableItem_QtyDefault_SOP
        '
        Me.ComboTraceableItem_QtyDefault_SOP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboTraceableItem_QtyDefault_SOP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTraceableItem_QtyDefault_SOP.FormattingEnabled = True
        Me.ComboTraceableItem_QtyDefault_SOP.Location = New System.Drawing.Point(173, 103)
        Me.ComboTraceableItem_QtyDefault_SOP.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboTraceableItem_QtyDefault_SOP.Name = "ComboTraceableItem_QtyDefault_SOP"
        Me.ComboTraceableItem_QtyDefault_SOP.Size = New System.Drawing.Size(142, 24)
        Me.ComboTraceableItem_QtyDefault_SOP.TabIndex = 49
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(18, 36)
        Me.Label102.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(141, 16)
        Me.Label102.TabIndex = 47
        Me.Label102.Text = "Sufficient Stock Levels"
        '
        'ComboSufficientStockLevels
        '
        Me.ComboSufficientStockLevels.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboSufficientStockLevels.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSufficientStockLevels.FormattingEnabled = True
        Me.ComboSufficientStockLevels.Location = New System.Drawing.Point(173, 33)
        Me.ComboSufficientStockLevels.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboSufficientStockLevels.Name = "ComboSufficientStockLevels"
        Me.ComboSufficientStockLevels.Size = New System.Drawing.Size(142, 24)
        Me.ComboSufficientStockLevels.TabIndex = 46
        '
        'optPromptStockMovementRef
        '
        Me.optPromptStockMovementRef.AutoSize = True
        Me.optPromptStockMovementRef.Location = New System.Drawing.Point(21, 137)
        Me.optPromptStockMovementRef.Name = "optPromptStockMovementRef"
        Me.optPromptStockMovementRef.Size = New System.Drawing.Size(267, 20)
        Me.optPromptStockMovementRef.TabIndex = 43
        Me.optPromptStockMovementRef.Text = "Stock Movements: Prompt for Reference"
        Me.optPromptStockMovementRef.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Label61)
        Me.GroupBox15.Controls.Add(Me.txtInvoice_NumberOfCopies)
        Me.GroupBox15.Controls.Add(Me.btnBrowse_InvoiceFilename)
        Me.GroupBox15.Controls.Add(Me.txtInvoice_Filename)
        Me.GroupBox15.Controls.Add(Me.Label60)
        Me.GroupBox15.Controls.Add(Me.Label50)
        Me.GroupBox15.Location = New System.Drawing.Point(683, 518)
        Me.GroupBox15.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox15.Size = New System.Drawing.Size(333, 110)
        Me.GroupBox15.TabIndex = 226
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Invoice Creation:"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(8, 38)
        Me.Label61.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(144, 16)
        Me.Label61.TabIndex = 18
        Me.Label61.Text = "Invoice Filename (*.rpt)"
        '
        'txtInvoice_NumberOfCopies
        '
        Me.txtInvoice_NumberOfCopies.AllowNothing = False
        Me.txtInvoice_NumberOfCopies.AllowZero = False
        Me.txtInvoice_NumberOfCopies.DecimalPlaces = 0
        Me.txtInvoice_NumberOfCopies.Increments = 0.0R
        Me.txtInvoice_NumberOfCopies.Location = New System.Drawing.Point(50, 83)
        Me.txtInvoice_NumberOfCopies.Margin = New System.Windows.Forms.Padding(4)
        Me.txtInvoice_NumberOfCopies.MaxLength = 9
        Me.txtInvoice_NumberOfCopies.MaxValue = 0.0R
        Me.txtInvoice_NumberOfCopies.Name = "txtInvoice_NumberOfCopies"
        Me.txtInvoice_NumberOfCopies.Size = New System.Drawing.Size(33, 22)
        Me.txtInvoice_NumberOfCopies.TabIndex = 33
        Me.txtInvoice_NumberOfCopies.Text = "0.00"
        '
        'btnBrowse_InvoiceFilename
        '
        Me.btnBrowse_InvoiceFilename.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse_InvoiceFilename.Location = New System.Drawing.Point(283, 53)
        Me.btnBrowse_InvoiceFilename.Margin = New System.Windows.Forms.Padding(4)
        Me.btnBrowse_InvoiceFilename.Name = "btnBrowse_InvoiceFilename"
        Me.btnBrowse_InvoiceFilename.Size = New System.Drawing.Size(32, 28)
        Me.btnBrowse_InvoiceFilename.TabIndex = 30
        Me.btnBrowse_InvoiceFilename.Text = "..."
        Me.btnBrowse_InvoiceFilename.UseVisualStyleBackColor = True
        '
        'txtInvoice_Filename
        '
        Me.txtInvoice_Filename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInvoice_Filename.Location = New System.Drawing.Point(12, 56)
        Me.txtInvoice_Filename.Margin = New System.Windows.Forms.Padding(4)
        Me.txtInvoice_Filename.Name = "txtInvoice_Filename"
        Me.txtInvoice_Filename.Size = New System.Drawing.Size(266, 22)
        Me.txtInvoice_Filename.TabIndex = 19
        Me.txtInvoice_Filename.Text = "txtInvoice_Filename"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(9, 86)
        Me.Label60.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(34, 16)
        Me.Label60.TabIndex = 20
        Me.Label60.Text = "Print"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(85, 86)
        Me.Label50.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(114, 16)
        Me.Label50.TabIndex = 21
        Me.Label50.Text = "number of copies."
        '
        'TabSerials
        '
        Me.TabSerials.Controls.Add(Me.GroupBox21)
        Me.TabSerials.Controls.Add(Me.GroupBox_SerialSettings)
        Me.TabSerials.Location = New System.Drawing.Point(4, 25)
        Me.TabSerials.Name = "TabSerials"
        Me.TabSerials.Size = New System.Drawing.Size(1020, 676)
        Me.TabSerials.TabIndex = 7
        Me.TabSerials.Text = "Serial Numbers & BOM"
        Me.TabSerials.UseVisualStyleBackColor = True
        '
        'GroupBox21
        '
        Me.GroupBox21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox21.Controls.Add(Me.optSOPBOM_Enabled)
        Me.GroupBox21.Controls.Add(Me.optBOM_MakeFinalAssembliesOnly)
        Me.GroupBox21.Controls.Add(Me.optBOM_KitWithOrder_VerifyOnly)
        Me.GroupBox21.Location = New System.Drawing.Point(407, 4)
        Me.GroupBox21.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox21.Size = New System.Drawing.Size(317, 351)
        Me.GroupBox21.TabIndex = 229
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "BOM"
        '
        'optSOPBOM_Enabled
        '
        Me.optSOPBOM_Enabled.AutoSize = True
        Me.optSOPBOM_Enabled.Location = New System.Drawing.Point(11, 55)
        Me.optSOPBOM_Enabled.Margin = New System.Windows.Forms.Padding(4)
        Me.optSOPBOM_Enabled.Name = "optSOPBOM_Enabled"
        Me.optSOPBOM_Enabled.Size = New System.Drawing.Size(142, 20)
        Me.optSOPBOM_Enabled.TabIndex = 58
        Me.optSOPBOM_Enabled.Text = "SOP BOM Enabled"
        Me.optSOPBOM_Enabled.UseVisualStyleBackColor = True
        '
        'optBOM_MakeFinalAssembliesOnly
        '
        Me.optBOM_MakeFinalAssembliesOnly.AutoSize = True
        Me.optBOM_MakeFinalAssembliesOnly.Location = New System.Drawing.Point(11, 95)
        Me.optBOM_MakeFinalAssembliesOnly.Margin = New System.Windows.Forms.Padding(4)
        Me.optBOM_MakeFinalAssembliesOnly.Name = "optBOM_MakeFinalAssembliesOnly"
        Me.optBOM_MakeFinalAssembliesOnly.Size = New System.Drawing.Size(197, 20)
        Me.optBOM_MakeFinalAssembliesOnly.TabIndex = 57
        Me.optBOM_MakeFinalAssembliesOnly.Text = "Make Final Assemblies Only"
        Me.optBOM_MakeFinalAssembliesOnly.UseVisualStyleBackColor = True
        '
        'optBOM_KitWithOrder_VerifyOnly
        '
        Me.optBOM_KitWithOrder_VerifyOnly.AutoSize = True
        Me.optBOM_KitWithOrder_VerifyOnly.Location = New System.Drawing.Point(11, 76)
        Me.optBOM_KitWithOrder_VerifyOnly.Margin = New System.Windows.Forms.Padding(4)
        Me.optBOM_KitWithOrder_VerifyOnly.Name = "optBOM_KitWithOrder_VerifyOnly"
        Me.optBOM_KitWithOrder_VerifyOnly.Size = New System.Drawing.Size(181, 20)
        Me.optBOM_KitWithOrder_VerifyOnly.TabIndex = 56
        Me.optBOM_KitWithOrder_VerifyOnly.Text = "Kit With Order - Verify Only"
        Me.optBOM_KitWithOrder_VerifyOnly.UseVisualStyleBackColor = True
        '
        'GroupBox_SerialSettings
        '
        Me.GroupBox_SerialSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox_SerialSettings.Controls.Add(Me.Label67)
        Me.GroupBox_SerialSettings.Controls.Add(Me.txtSerial_ConcatanatedChars)
        Me.GroupBox_SerialSettings.Controls.Add(Me.txtSerialFormat)
        Me.GroupBox_SerialSettings.Controls.Add(Me.Label66)
        Me.GroupBox_SerialSettings.Controls.Add(Me.CheckBox_SerialConcatanatedChars)
        Me.GroupBox_SerialSettings.Controls.Add(Me.CheckBox_SerialFormat)
        Me.GroupBox_SerialSettings.Controls.Add(Me.Label65)
        Me.GroupBox_SerialSettings.Location = New System.Drawing.Point(9, 4)
        Me.GroupBox_SerialSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_SerialSettings.Name = "GroupBox_SerialSettings"
        Me.GroupBox_SerialSettings.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_SerialSettings.Size = New System.Drawing.Size(390, 632)
        Me.GroupBox_SerialSettings.TabIndex = 22
        Me.GroupBox_SerialSettings.TabStop = False
        Me.GroupBox_SerialSettings.Text = "Serial Numbers"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(49, 162)
        Me.Label67.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(169, 16)
        Me.Label67.TabIndex = 8
        Me.Label67.Text = "e.g.  'BOARD001-SN00123'"
        '
        'txtSerial_ConcatanatedChars
        '
        Me.txtSerial_ConcatanatedChars.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSerial_ConcatanatedChars.Location = New System.Drawing.Point(113, 220)
        Me.txtSerial_ConcatanatedChars.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSerial_ConcatanatedChars.Name = "txtSerial_ConcatanatedChars"
        Me.txtSerial_ConcatanatedChars.Size = New System.Drawing.Size(195, 22)
        Me.txtSerial_ConcatanatedChars.TabIndex = 7
        Me.txtSerial_ConcatanatedChars.Text = "txtSerial_ConcatanatedChars"
        '
        'txtSerialFormat
        '
        Me.txtSerialFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSerialFormat.Location = New System.Drawing.Point(113, 63)
        Me.txtSerialFormat.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSerialFormat.Name = "txtSerialFormat"
        Me.txtSerialFormat.Size = New System.Drawing.Size(195, 22)
        Me.txtSerialFormat.TabIndex = 6
        Me.txtSerialFormat.Text = "txtSerialFormat"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(49, 66)
        Me.Label66.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(53, 16)
        Me.Label66.TabIndex = 5
        Me.Label66.Text = "Format:"
        '
        'CheckBox_SerialConcatanatedChars
        '
        Me.CheckBox_SerialConcatanatedChars.Location = New System.Drawing.Point(30, 121)
        Me.CheckBox_SerialConcatanatedChars.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_SerialConcatanatedChars.Name = "CheckBox_SerialConcatanatedChars"
        Me.CheckBox_SerialConcatanatedChars.Size = New System.Drawing.Size(351, 41)
        Me.CheckBox_SerialConcatanatedChars.TabIndex = 4
        Me.CheckBox_SerialConcatanatedChars.Text = "Enable Stock Code and Serial Number to be concatanated into the same the scanned B" & _
            "arcode"
        Me.CheckBox_SerialConcatanatedChars.UseVisualStyleBackColor = True
        '
        'CheckBox_SerialFormat
        '
        Me.CheckBox_SerialFormat.AutoSize = True
        Me.CheckBox_SerialFormat.Location = New System.Drawing.Point(30, 35)
        Me.CheckBox_SerialFormat.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_SerialFormat.Name = "CheckBox_SerialFormat"
        Me.CheckBox_SerialFormat.Size = New System.Drawing.Size(326, 20)
        Me.CheckBox_SerialFormat.TabIndex = 3
        Me.CheckBox_SerialFormat.Text = "Use this custom format for system generated S/N's"
        Me.CheckBox_SerialFormat.UseVisualStyleBackColor = True
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(49, 200)
        Me.Label65.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(247, 16)
        Me.Label65.TabIndex = 2
        Me.Label65.Text = "Characters seperating Product from S/N:"
        '
        'TabOrderRouting
        '
        Me.TabOrderRouting.Controls.Add(Me.TableLayoutPanel3)
        Me.TabOrderRouting.Location = New System.Drawing.Point(4, 25)
        Me.TabOrderRouting.Margin = New System.Windows.Forms.Padding(4)
        Me.TabOrderRouting.Name = "TabOrderRouting"
        Me.TabOrderRouting.Size = New System.Drawing.Size(1020, 676)
        Me.TabOrderRouting.TabIndex = 5
        Me.TabOrderRouting.Text = "Order Routes"
        Me.TabOrderRouting.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.59885!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.40115!))
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBox9, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBox_OrderRouteProperties, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 676.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(1020, 676)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.btnOrderRoutNew)
        Me.GroupBox9.Controls.Add(Me.listOrderRoutes)
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox9.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox9.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox9.Size = New System.Drawing.Size(304, 668)
        Me.GroupBox9.TabIndex = 1
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Order Routes"
        '
        'btnOrderRoutNew
        '
        Me.btnOrderRoutNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOrderRoutNew.Location = New System.Drawing.Point(29, 623)
        Me.btnOrderRoutNew.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOrderRoutNew.Name = "btnOrderRoutNew"
        Me.btnOrderRoutNew.Size = New System.Drawing.Size(91, 34)
        Me.btnOrderRoutNew.TabIndex = 1
        Me.btnOrderRoutNew.Text = "New"
        Me.btnOrderRoutNew.UseVisualStyleBackColor = True
        '
        'listOrderRoutes
        '
        Me.listOrderRoutes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listOrderRoutes.FormattingEnabled = True
        Me.listOrderRoutes.ItemHeight = 16
        Me.listOrderRoutes.Location = New System.Drawing.Point(29, 37)
        Me.listOrderRoutes.Margin = New System.Windows.Forms.Padding(4)
        Me.listOrderRoutes.Name = "listOrderRoutes"
        Me.listOrderRoutes.Size = New System.Drawing.Size(254, 500)
        Me.listOrderRoutes.TabIndex = 0
        '
        'GroupBox_OrderRouteProperties
        '
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.txtOrderRouteWarehouse)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.Label125)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.GroupBox14)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.txtMaxOrders)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.GroupBox13)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.btnOrderRouteSave)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.btnOrderRouteCancel)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.GroupBox12)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.GroupBox10)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.Label71)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.txtOrderRouteSQLSortOrder)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.Label70)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.btnOrderFilterSQLCheckSyntax)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.PanelFixVistaMultiLine1)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.txtOrderRouteDescription)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.Label68)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.Label69)
        Me.GroupBox_OrderRouteProperties.Controls.Add(Me.Label72)
        Me.GroupBox_OrderRouteProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox_OrderRouteProperties.Location = New System.Drawing.Point(316, 4)
        Me.GroupBox_OrderRouteProperties.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_OrderRouteProperties.Name = "GroupBox_OrderRouteProperties"
        Me.GroupBox_OrderRouteProperties.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_OrderRouteProperties.Size = New System.Drawing.Size(700, 668)
        Me.GroupBox_OrderRouteProperties.TabIndex = 2
        Me.GroupBox_OrderRouteProperties.TabStop = False
        Me.GroupBox_OrderRouteProperties.Text = "Order Route Properties"
        '
        'txtOrderRouteWarehouse
        '
        Me.txtOrderRouteWarehouse.Location = New System.Drawing.Point(105, 48)
        Me.txtOrderRouteWarehouse.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOrderRouteWarehouse.MaxLength = 20
        Me.txtOrderRouteWarehouse.Name = "txtOrderRouteWarehouse"
        Me.txtOrderRouteWarehouse.Size = New System.Drawing.Size(134, 22)
        Me.txtOrderRouteWarehouse.TabIndex = 13
        Me.txtOrderRouteWarehouse.Text = "txtOrderRouteWarehouse"
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(19, 51)
        Me.Label125.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(78, 16)
        Me.Label125.TabIndex = 230
        Me.Label125.Text = "Warehouse"
        '
        'GroupBox14
        '
        Me.GroupBox14.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox14.Controls.Add(Me.ComboConsolidatedPicking)
        Me.GroupBox14.Controls.Add(Me.optConsolidatedPickingEnabled)
        Me.GroupBox14.Location = New System.Drawing.Point(348, 310)
        Me.GroupBox14.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox14.Size = New System.Drawing.Size(334, 79)
        Me.GroupBox14.TabIndex = 229
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Consolidated Picking"
        '
        'ComboConsolidatedPicking
        '
        Me.ComboConsolidatedPicking.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboConsolidatedPicking.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboConsolidatedPicking.FormattingEnabled = True
        Me.ComboConsolidatedPicking.Location = New System.Drawing.Point(50, 48)
        Me.ComboConsolidatedPicking.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboConsolidatedPicking.Name = "ComboConsolidatedPicking"
        Me.ComboConsolidatedPicking.Size = New System.Drawing.Size(276, 24)
        Me.ComboConsolidatedPicking.TabIndex = 10
        '
        'optConsolidatedPickingEnabled
        '
        Me.optConsolidatedPickingEnabled.AutoSize = True
        Me.optConsolidatedPickingEnabled.Location = New System.Drawing.Point(31, 22)
        Me.optConsolidatedPickingEnabled.Name = "optConsolidatedPickingEnabled"
        Me.optConsolidatedPickingEnabled.Size = New System.Drawing.Size(78, 20)
        Me.optConsolidatedPickingEnabled.TabIndex = 5
        Me.optConsolidatedPickingEnabled.Text = "Enabled"
        Me.optConsolidatedPickingEnabled.UseVisualStyleBackColor = True
        '
        'txtMaxOrders
        '
        Me.txtMaxOrders.AllowNothing = False
        Me.txtMaxOrders.AllowZero = False
        Me.txtMaxOrders.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtMaxOrders.DecimalPlaces = 0
        Me.txtMaxOrders.Increments = 0.0R
        Me.txtMaxOrders.Location = New System.Drawing.Point(173, 307)
        Me.txtMaxOrders.MaxLength = 9
        Me.txtMaxOrders.MaxValue = 0.0R
        Me.txtMaxOrders.Name = "txtMaxOrders"
        Me.txtMaxOrders.Size = New System.Drawing.Size(31, 22)
        Me.txtMaxOrders.TabIndex = 17
        Me.txtMaxOrders.Text = "0.00"
        '
        'GroupBox13
        '
        Me.GroupBox13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox13.Controls.Add(Me.ListBoxOrderFilterProducts)
        Me.GroupBox13.Controls.Add(Me.Label74)
        Me.GroupBox13.Controls.Add(Me.ComboOrderFilter)
        Me.GroupBox13.Controls.Add(Me.Label75)
        Me.GroupBox13.Controls.Add(Me.btnOrderFilterAddProduct)
        Me.GroupBox13.Controls.Add(Me.btnOrderFilterRemoveProduct)
        Me.GroupBox13.Location = New System.Drawing.Point(23, 342)
        Me.GroupBox13.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox13.Size = New System.Drawing.Size(317, 273)
        Me.GroupBox13.TabIndex = 227
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Products"
        '
        'ListBoxOrderFilterProducts
        '
        Me.ListBoxOrderFilterProducts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBoxOrderFilterProducts.FormattingEnabled = True
        Me.ListBoxOrderFilterProducts.ItemHeight = 16
        Me.ListBoxOrderFilterProducts.Location = New System.Drawing.Point(11, 82)
        Me.ListBoxOrderFilterProducts.Margin = New System.Windows.Forms.Padding(4)
        Me.ListBoxOrderFilterProducts.Name = "ListBoxOrderFilterProducts"
        Me.ListBoxOrderFilterProducts.Size = New System.Drawing.Size(298, 148)
        Me.ListBoxOrderFilterProducts.TabIndex = 22
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(8, 20)
        Me.Label74.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(88, 16)
        Me.Label74.TabIndex = 20
        Me.Label74.Text = "This route will"
        '
        'ComboOrderFilter
        '
        Me.ComboOrderFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboOrderFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboOrderFilter.FormattingEnabled = True
        Me.ComboOrderFilter.Location = New System.Drawing.Point(111, 16)
        Me.ComboOrderFilter.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboOrderFilter.Name = "ComboOrderFilter"
        Me.ComboOrderFilter.Size = New System.Drawing.Size(198, 24)
        Me.ComboOrderFilter.TabIndex = 9
        '
        'Label75
        '
        Me.Label75.Location = New System.Drawing.Point(8, 46)
        Me.Label75.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(301, 39)
        Me.Label75.TabIndex = 21
        Me.Label75.Text = "all orders containing the following products " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(add % for wildcard e.g. L" & _
            "ike PROD%)"
        '
        'btnOrderFilterAddProduct
        '
        Me.btnOrderFilterAddProduct.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOrderFilterAddProduct.Location = New System.Drawing.Point(11, 231)
        Me.btnOrderFilterAddProduct.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOrderFilterAddProduct.Name = "btnOrderFilterAddProduct"
        Me.btnOrderFilterAddProduct.Size = New System.Drawing.Size(91, 34)
        Me.btnOrderFilterAddProduct.TabIndex = 23
        Me.btnOrderFilterAddProduct.Text = "Add Product"
        Me.btnOrderFilterAddProduct.UseVisualStyleBackColor = True
        '
        'btnOrderFilterRemoveProduct
        '
        Me.btnOrderFilterRemoveProduct.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOrderFilterRemoveProduct.Location = New System.Drawing.Point(218, 231)
        Me.btnOrderFilterRemoveProduct.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOrderFilterRemoveProduct.Name = "btnOrderFilterRemoveProduct"
        Me.btnOrderFilterRemoveProduct.Size = New System.Drawing.Size(91, 34)
        Me.btnOrderFilterRemoveProduct.TabIndex = 24
        Me.btnOrderFilterRemoveProduct.Text = "Remove"
        Me.btnOrderFilterRemoveProduct.UseVisualStyleBackColor = True
        '
        'btnOrderRouteSave
        '
        Me.btnOrderRouteSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOrderRouteSave.Image = Global.BarcodeAdmin_Sage200.My.Resources.Resources.saveHS
        Me.btnOrderRouteSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOrderRouteSave.Location = New System.Drawing.Point(591, 623)
        Me.btnOrderRouteSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOrderRouteSave.Name = "btnOrderRouteSave"
        Me.btnOrderRouteSave.Size = New System.Drawing.Size(91, 34)
        Me.btnOrderRouteSave.TabIndex = 226
        Me.btnOrderRouteSave.Text = "Save"
        Me.btnOrderRouteSave.UseVisualStyleBackColor = True
        '
        'btnOrderRouteCancel
        '
        Me.btnOrderRouteCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOrderRouteCancel.Location = New System.Drawing.Point(492, 623)
        Me.btnOrderRouteCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOrderRouteCancel.Name = "btnOrderRouteCancel"
        Me.btnOrderRouteCancel.Size = New System.Drawing.Size(91, 34)
        Me.btnOrderRouteCancel.TabIndex = 225
        Me.btnOrderRouteCancel.Text = "Cancel"
        Me.btnOrderRouteCancel.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox12.Controls.Add(Me.RadioButton_OrderRoutes_AllInStock)
        Me.GroupBox12.Controls.Add(Me.RadioButton_OrderRoutes_1inStock)
        Me.GroupBox12.Controls.Add(Me.RadioButton_OrderRoutes_IgnoreShortages)
        Me.GroupBox12.Location = New System.Drawing.Point(348, 511)
        Me.GroupBox12.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox12.Size = New System.Drawing.Size(334, 104)
        Me.GroupBox12.TabIndex = 26
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Stock Shortages"
        '
        'RadioButton_OrderRoutes_AllInStock
        '
        Me.RadioButton_OrderRoutes_AllInStock.AutoSize = True
        Me.RadioButton_OrderRoutes_AllInStock.Location = New System.Drawing.Point(31, 80)
        Me.RadioButton_OrderRoutes_AllInStock.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_OrderRoutes_AllInStock.Name = "RadioButton_OrderRoutes_AllInStock"
        Me.RadioButton_OrderRoutes_AllInStock.Size = New System.Drawing.Size(192, 20)
        Me.RadioButton_OrderRoutes_AllInStock.TabIndex = 5
        Me.RadioButton_OrderRoutes_AllInStock.TabStop = True
        Me.RadioButton_OrderRoutes_AllInStock.Text = "Include only if No Shortages"
        Me.RadioButton_OrderRoutes_AllInStock.UseVisualStyleBackColor = True
        '
        'RadioButton_OrderRoutes_1inStock
        '
        Me.RadioButton_OrderRoutes_1inStock.AutoSize = True
        Me.RadioButton_OrderRoutes_1inStock.Location = New System.Drawing.Point(31, 52)
        Me.RadioButton_OrderRoutes_1inStock.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_OrderRoutes_1inStock.Name = "RadioButton_OrderRoutes_1inStock"
        Me.RadioButton_OrderRoutes_1inStock.Size = New System.Drawing.Size(271, 20)
        Me.RadioButton_OrderRoutes_1inStock.TabIndex = 4
        Me.RadioButton_OrderRoutes_1inStock.TabStop = True
        Me.RadioButton_OrderRoutes_1inStock.Text = "Include only if at least 1 product is in stock"
        Me.RadioButton_OrderRoutes_1inStock.UseVisualStyleBackColor = True
        '
        'RadioButton_OrderRoutes_IgnoreShortages
        '
        Me.RadioButton_OrderRoutes_IgnoreShortages.AutoSize = True
        Me.RadioButton_OrderRoutes_IgnoreShortages.Location = New System.Drawing.Point(31, 23)
        Me.RadioButton_OrderRoutes_IgnoreShortages.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_OrderRoutes_IgnoreShortages.Name = "RadioButton_OrderRoutes_IgnoreShortages"
        Me.RadioButton_OrderRoutes_IgnoreShortages.Size = New System.Drawing.Size(298, 20)
        Me.RadioButton_OrderRoutes_IgnoreShortages.TabIndex = 3
        Me.RadioButton_OrderRoutes_IgnoreShortages.TabStop = True
        Me.RadioButton_OrderRoutes_IgnoreShortages.Text = "Include all orders regardless of any shortages"
        Me.RadioButton_OrderRoutes_IgnoreShortages.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox10.Controls.Add(Me.RadioButton_OrderRoutes_PartOnly)
        Me.GroupBox10.Controls.Add(Me.RadioButton_OrderRoutes_NewOnly)
        Me.GroupBox10.Controls.Add(Me.RadioButton_OrderRoutes_NewAndPart)
        Me.GroupBox10.Location = New System.Drawing.Point(348, 388)
        Me.GroupBox10.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox10.Size = New System.Drawing.Size(334, 115)
        Me.GroupBox10.TabIndex = 25
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Order Status"
        '
        'RadioButton_OrderRoutes_PartOnly
        '
        Me.RadioButton_OrderRoutes_PartOnly.AutoSize = True
        Me.RadioButton_OrderRoutes_PartOnly.Location = New System.Drawing.Point(31, 85)
        Me.RadioButton_OrderRoutes_PartOnly.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_OrderRoutes_PartOnly.Name = "RadioButton_OrderRoutes_PartOnly"
        Me.RadioButton_OrderRoutes_PartOnly.Size = New System.Drawing.Size(230, 20)
        Me.RadioButton_OrderRoutes_PartOnly.TabIndex = 2
        Me.RadioButton_OrderRoutes_PartOnly.TabStop = True
        Me.RadioButton_OrderRoutes_PartOnly.Text = "Include Part Delivered orders Only"
        Me.RadioButton_OrderRoutes_PartOnly.UseVisualStyleBackColor = True
        '
        'RadioButton_OrderRoutes_NewOnly
        '
        Me.RadioButton_OrderRoutes_NewOnly.AutoSize = True
        Me.RadioButton_OrderRoutes_NewOnly.Location = New System.Drawing.Point(31, 57)
        Me.RadioButton_OrderRoutes_NewOnly.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_OrderRoutes_NewOnly.Name = "RadioButton_OrderRoutes_NewOnly"
        Me.RadioButton_OrderRoutes_NewOnly.Size = New System.Drawing.Size(171, 20)
        Me.RadioButton_OrderRoutes_NewOnly.TabIndex = 1
        Me.RadioButton_OrderRoutes_NewOnly.TabStop = True
        Me.RadioButton_OrderRoutes_NewOnly.Text = "Include New orders Only"
        Me.RadioButton_OrderRoutes_NewOnly.UseVisualStyleBackColor = True
        '
        'RadioButton_OrderRoutes_NewAndPart
        '
        Me.RadioButton_OrderRoutes_NewAndPart.AutoSize = True
        Me.RadioButton_OrderRoutes_NewAndPart.Location = New System.Drawing.Point(31, 28)
        Me.RadioButton_OrderRoutes_NewAndPart.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton_OrderRoutes_NewAndPart.Name = "RadioButton_OrderRoutes_NewAndPart"
        Me.RadioButton_OrderRoutes_NewAndPart.Size = New System.Drawing.Size(256, 20)
        Me.RadioButton_OrderRoutes_NewAndPart.TabIndex = 0
        Me.RadioButton_OrderRoutes_NewAndPart.TabStop = True
        Me.RadioButton_OrderRoutes_NewAndPart.Text = "Include New and Part Delivered orders"
        Me.RadioButton_OrderRoutes_NewAndPart.UseVisualStyleBackColor = True
        '
        'Label71
        '
        Me.Label71.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(23, 310)
        Me.Label71.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(158, 16)
        Me.Label71.TabIndex = 17
        Me.Label71.Text = "Limit to the maximum top  "
        '
        'txtOrderRouteSQLSortOrder
        '
        Me.txtOrderRouteSQLSortOrder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrderRouteSQLSortOrder.Location = New System.Drawing.Point(111, 278)
        Me.txtOrderRouteSQLSortOrder.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOrderRouteSQLSortOrder.Name = "txtOrderRouteSQLSortOrder"
        Me.txtOrderRouteSQLSortOrder.Size = New System.Drawing.Size(494, 22)
        Me.txtOrderRouteSQLSortOrder.TabIndex = 16
        Me.txtOrderRouteSQLSortOrder.Text = "txtOrderRouteSQLSortOrder"
        '
        'Label70
        '
        Me.Label70.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(19, 281)
        Me.Label70.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(93, 16)
        Me.Label70.TabIndex = 15
        Me.Label70.Text = "SQL Order By:"
        '
        'btnOrderFilterSQLCheckSyntax
        '
        Me.btnOrderFilterSQLCheckSyntax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOrderFilterSQLCheckSyntax.Location = New System.Drawing.Point(612, 101)
        Me.btnOrderFilterSQLCheckSyntax.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOrderFilterSQLCheckSyntax.Name = "btnOrderFilterSQLCheckSyntax"
        Me.btnOrderFilterSQLCheckSyntax.Size = New System.Drawing.Size(69, 42)
        Me.btnOrderFilterSQLCheckSyntax.TabIndex = 15
        Me.btnOrderFilterSQLCheckSyntax.Text = "Check Syntax"
        Me.btnOrderFilterSQLCheckSyntax.UseVisualStyleBackColor = True
        '
        'PanelFixVistaMultiLine1
        '
        Me.PanelFixVistaMultiLine1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelFixVistaMultiLine1.Controls.Add(Me.txtOrderRouteSQLCriteria)
        Me.PanelFixVistaMultiLine1.Location = New System.Drawing.Point(22, 101)
        Me.PanelFixVistaMultiLine1.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelFixVistaMultiLine1.Name = "PanelFixVistaMultiLine1"
        Me.PanelFixVistaMultiLine1.Size = New System.Drawing.Size(582, 169)
        Me.PanelFixVistaMultiLine1.TabIndex = 13
        '
        'txtOrderRouteSQLCriteria
        '
        Me.txtOrderRouteSQLCriteria.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOrderRouteSQLCriteria.Location = New System.Drawing.Point(0, 0)
        Me.txtOrderRouteSQLCriteria.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOrderRouteSQLCriteria.Multiline = True
        Me.txtOrderRouteSQLCriteria.Name = "txtOrderRouteSQLCriteria"
        Me.txtOrderRouteSQLCriteria.Size = New System.Drawing.Size(582, 169)
        Me.txtOrderRouteSQLCriteria.TabIndex = 14
        Me.txtOrderRouteSQLCriteria.Text = "txtOrderRouteSQLCriteria"
        '
        'txtOrderRouteDescription
        '
        Me.txtOrderRouteDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrderRouteDescription.Location = New System.Drawing.Point(105, 22)
        Me.txtOrderRouteDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOrderRouteDescription.Name = "txtOrderRouteDescription"
        Me.txtOrderRouteDescription.Size = New System.Drawing.Size(499, 22)
        Me.txtOrderRouteDescription.TabIndex = 12
        Me.txtOrderRouteDescription.Text = "txtOrderRouteDescription"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(20, 81)
        Me.Label68.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(125, 16)
        Me.Label68.TabIndex = 11
        Me.Label68.Text = "SQL Where Criteria:"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(19, 25)
        Me.Label69.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(79, 16)
        Me.Label69.TabIndex = 10
        Me.Label69.Text = "Description:"
        '
        'Label72
        '
        Me.Label72.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(202, 310)
        Me.Label72.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(119, 16)
        Me.Label72.TabIndex = 18
        Me.Label72.Text = "orders (0 = no limit)"
        '
        'TabUsers
        '
        Me.TabUsers.Controls.Add(Me.TableLayoutPanel4)
        Me.TabUsers.Controls.Add(Me.gridUsers)
        Me.TabUsers.Location = New System.Drawing.Point(4, 25)
        Me.TabUsers.Margin = New System.Windows.Forms.Padding(4)
        Me.TabUsers.Name = "TabUsers"
        Me.TabUsers.Size = New System.Drawing.Size(1020, 676)
        Me.TabUsers.TabIndex = 3
        Me.TabUsers.Text = "Users"
        Me.TabUsers.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 7
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.btnUserAdd, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnUserDelete, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnUserChangePIN, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnLicenseReleaseAllHosts, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnUserSave, 6, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 627)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
    End Sub

End Class
