Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()


        Me.Label10.TabIndex = 14
        Me.Label10.Text = "First Barcode:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtSageUser3Password)
        Me.GroupBox1.Controls.Add(Me.txtSageUser2Password)
        Me.GroupBox1.Controls.Add(Me.txtSageUser1Password)
        Me.GroupBox1.Controls.Add(Me.txtSageUser3)
        Me.GroupBox1.Controls.Add(Me.txtSageUser2)
        Me.GroupBox1.Controls.Add(Me.txtSageUser1)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ComboSageVersion)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(329, 214)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sage 200"
        '
        'txtSageUser3Password
        '
        Me.txtSageUser3Password.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSageUser3Password.Location = New System.Drawing.Point(263, 95)
        Me.txtSageUser3Password.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSageUser3Password.Name = "txtSageUser3Password"
        Me.txtSageUser3Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSageUser3Password.Size = New System.Drawing.Size(58, 22)
        Me.txtSageUser3Password.TabIndex = 13
        Me.txtSageUser3Password.Text = "txtSageUser3Password"
        '
        'txtSageUser2Password
        '
        Me.txtSageUser2Password.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSageUser2Password.Location = New System.Drawing.Point(263, 70)
        Me.txtSageUser2Password.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSageUser2Password.Name = "txtSageUser2Password"
        Me.txtSageUser2Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSageUser2Password.Size = New System.Drawing.Size(58, 22)
        Me.txtSageUser2Password.TabIndex = 12
        Me.txtSageUser2Password.Text = "txtSageUser2Password"
        '
        'txtSageUser1Password
        '
        Me.txtSageUser1Password.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSageUser1Password.Location = New System.Drawing.Point(263, 44)
        Me.txtSageUser1Password.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSageUser1Password.Name = "txtSageUser1Password"
        Me.txtSageUser1Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSageUser1Password.Size = New System.Drawing.Size(58, 22)
        Me.txtSageUser1Password.TabIndex = 11
        Me.txtSageUser1Password.Text = "txtSageUser1Password"
        '
        'txtSageUser3
        '
        Me.txtSageUser3.Location = New System.Drawing.Point(111, 94)
        Me.txtSageUser3.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSageUser3.Name = "txtSageUser3"
        Me.txtSageUser3.Size = New System.Drawing.Size(86, 22)
        Me.txtSageUser3.TabIndex = 10
        Me.txtSageUser3.Text = "txtSageUser3"
        '
        'txtSageUser2
        '
        Me.txtSageUser2.Location = New System.Drawing.Point(111, 70)
        Me.txtSageUser2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSageUser2.Name = "txtSageUser2"
        Me.txtSageUser2.Size = New System.Drawing.Size(86, 22)
        Me.txtSageUser2.TabIndex = 9
        Me.txtSageUser2.Text = "txtSageUser2"
        '
        'txtSageUser1
        '
        Me.txtSageUser1.Location = New System.Drawing.Point(111, 44)
        Me.txtSageUser1.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSageUser1.Name = "txtSageUser1"
        Me.txtSageUser1.Size = New System.Drawing.Size(86, 22)
        Me.txtSageUser1.TabIndex = 8
        Me.txtSageUser1.Text = "txtSageUser1"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(198, 97)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "password"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(198, 73)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "password"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 98)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Sage User #3"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 74)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Sage User #2"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(198, 47)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "password"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 47)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Sage User #1"
        '
        'ComboSageVersion
        '
        Me.ComboSageVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSageVersion.FormattingEnabled = True
        Me.ComboSageVersion.Location = New System.Drawing.Point(111, 15)
        Me.ComboSageVersion.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboSageVersion.Name = "ComboSageVersion"
        Me.ComboSageVersion.Size = New System.Drawing.Size(120, 24)
        Me.ComboSageVersion.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 19)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Sage Version"
        '
        'btnSaveTCSettings
        '
        Me.btnSaveTCSettings.Image = Global.BarcodeAdmin_Sage200.My.Resources.Resources.saveHS
        Me.btnSaveTCSettings.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveTCSettings.Location = New System.Drawing.Point(4, 625)
        Me.btnSaveTCSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSaveTCSettings.Name = "btnSaveTCSettings"
        Me.btnSaveTCSettings.Size = New System.Drawing.Size(91, 34)
        Me.btnSaveTCSettings.TabIndex = 222
        Me.btnSaveTCSettings.Text = "Save"
        Me.btnSaveTCSettings.UseVisualStyleBackColor = True
        '
        'TabAdvancedSettings
        '
        Me.TabAdvancedSettings.Controls.Add(Me.TableLayoutPanel2)
        Me.TabAdvancedSettings.Location = New System.Drawing.Point(4, 25)
        Me.TabAdvancedSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.TabAdvancedSettings.Name = "TabAdvancedSettings"
        Me.TabAdvancedSettings.Size = New System.Drawing.Size(1020, 676)
        Me.TabAdvancedSettings.TabIndex = 4
        Me.TabAdvancedSettings.Text = "Advanced POP/SOP"
        Me.TabAdvancedSettings.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel2.Controls.Add(Me.btnSaveAdvancedSettings, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox_SOPSettings, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox_POPSettings, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox11, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBoxMultipleLocations, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox15, 2, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 118.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1020, 676)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'btnSaveAdvancedSettings
        '
        Me.btnSaveAdvancedSettings.Image = Global.BarcodeAdmin_Sage200.My.Resources.Resources.saveHS
        Me.btnSaveAdvancedSettings.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAdvancedSettings.Location = New System.Drawing.Point(4, 636)
        Me.btnSaveAdvancedSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSaveAdvancedSettings.Name = "btnSaveAdvancedSettings"
        Me.btnSaveAdvancedSettings.Size = New System.Drawing.Size(91, 34)
        Me.btnSaveAdvancedSettings.TabIndex = 224
        Me.btnSaveAdvancedSettings.Text = "Save"
        Me.btnSaveAdvancedSettings.UseVisualStyleBackColor = True
        '
        'GroupBox_SOPSettings
        '
        Me.GroupBox_SOPSettings.Controls.Add(Me.ComboSOPItemQtyInput)
        Me.GroupBox_SOPSettings.Controls.Add(Me.Label122)
        Me.GroupBox_SOPSettings.Controls.Add(Me.ComboGDN_InvoiceWrite)
        Me.GroupBox_SOPSettings.Controls.Add(Me.Label109)
        Me.GroupBox_SOPSettings.Controls.Add(Me.opt_AlwaysHoldDespatchOnSOPsave)
        Me.GroupBox_SOPSettings.Controls.Add(Me.opt_PartDeliverRequiresPIN)
        Me.GroupBox_SOPSettings.Controls.Add(Me.optHeldDespatch_UpdateInvoiceDate)
        Me.GroupBox_SOPSettings.Controls.Add(Me.optLockSOP)
        Me.GroupBox_SOPSettings.Controls.Add(Me.txtDefaultNumberOfParcels)
        Me.GroupBox_SOPSettings.Controls.Add(Me.Label103)
        Me.GroupBox_SOPSettings.Controls.Add(Me.optPromptConsignmentWeight)
        Me.GroupBox_SOPSettings.Controls.Add(Me.optPromptConsignmentNumberOfParcels)
        Me.GroupBox_SOPSettings.Controls.Add(Me.optSOPUnAllocateRemaining)
        Me.GroupBox_SOPSettings.Controls.Add(Me.optPromptConsignmentRef)
        Me.GroupBox_SOPSettings.Controls.Add(Me.ComboSOPShowNotes)
        Me.GroupBox_SOPSettings.Controls.Add(Me.Label86)
        Me.GroupBox_SOPSettings.Controls.Add(Me.optPromptConsignmentBeforeSavingSOP)
        Me.GroupBox_SOPSettings.Controls.Add(Me.optPromptCourier)
        Me.GroupBox_SOPSettings.Controls.Add(Me.ComboSOPTray)
        Me.GroupBox_SOPSettings.Controls.Add(Me.Label84)
        Me.GroupBox_SOPSettings.Controls.Add(Me.optShowSOPRemaining)
        Me.GroupBox_SOPSettings.Controls.Add(Me.ComboSOPJourney)
        Me.GroupBox_SOPSettings.Controls.Add(Me.Label82)
        Me.GroupBox_SOPSettings.Controls.Add(Me.txtDNote_NumberOfCopies)
        Me.GroupBox_SOPSettings.Controls.Add(Me.ComboSOPAutoPrintShippingLabel)
        Me.GroupBox_SOPSettings.Controls.Add(Me.Label63)
        Me.GroupBox_SOPSettings.Controls.Add(Me.Label51)
        Me.GroupBox_SOPSettings.Controls.Add(Me.Label52)
        Me.GroupBox_SOPSettings.Controls.Add(Me.btnBrowse_DNoteFilename)
        Me.GroupBox_SOPSettings.Controls.Add(Me.txtDNote_Filename)
        Me.GroupBox_SOPSettings.Controls.Add(Me.Label53)
        Me.GroupBox_SOPSettings.Controls.Add(Me.ComboSOPVerifyDNote)
        Me.GroupBox_SOPSettings.Controls.Add(Me.Label54)
        Me.GroupBox_SOPSettings.Controls.Add(Me.ComboSOPSortOrder)
        Me.GroupBox_SOPSettings.Controls.Add(Me.Label55)
        Me.GroupBox_SOPSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox_SOPSettings.Location = New System.Drawing.Point(343, 4)
        Me.GroupBox_SOPSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_SOPSettings.Name = "GroupBox_SOPSettings"
        Me.GroupBox_SOPSettings.Padding = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel2.SetRowSpan(Me.GroupBox_SOPSettings, 2)
        Me.GroupBox_SOPSettings.Size = New System.Drawing.Size(332, 624)
        Me.GroupBox_SOPSettings.TabIndex = 3
        Me.GroupBox_SOPSettings.TabStop = False
        Me.GroupBox_SOPSettings.Text = "SOP Settings"
        '
        'ComboSOPItemQtyInput
        '
        Me.ComboSOPItemQtyInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboSOPItemQtyInput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSOPItemQtyInput.FormattingEnabled = True
        Me.ComboSOPItemQtyInput.Location = New System.Drawing.Point(218, 410)
        Me.ComboSOPItemQtyInput.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboSOPItemQtyInput.Name = "ComboSOPItemQtyInput"
        Me.ComboSOPItemQtyInput.Size = New System.Drawing.Size(109, 24)
        Me.ComboSOPItemQtyInput.TabIndex = 64
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(18, 413)
        Me.Label122.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(137, 16)
        Me.Label122.TabIndex = 63
        Me.Label122.Text = "SOP Input Qty screen:"
        '
        'ComboGDN_InvoiceWrite
        '
        Me.ComboGDN_InvoiceWrite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboGDN_InvoiceWrite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboGDN_InvoiceWrite.FormattingEnabled = True
        Me.ComboGDN_InvoiceWrite.Location = New System.Drawing.Point(218, 378)
        Me.ComboGDN_InvoiceWrite.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboGDN_InvoiceWrite.Name = "ComboGDN_InvoiceWrite"
        Me.ComboGDN_InvoiceWrite.Size = New System.Drawing.Size(108, 24)
        Me.ComboGDN_InvoiceWrite.TabIndex = 59
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(18, 381)
        Me.Label109.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(173, 16)
        Me.Label109.TabIndex = 58
        Me.Label109.Text = "Write GDN ID on the Invoice"
        '
        'opt_AlwaysHoldDespatchOnSOPsave
        '
        Me.opt_AlwaysHoldDespatchOnSOPsave.AutoSize = True
        Me.opt_AlwaysHoldDespatchOnSOPsave.Location = New System.Drawing.Point(17, 514)
        Me.opt_AlwaysHoldDespatchOnSOPsave.Name = "opt_AlwaysHoldDespatchOnSOPsave"
        Me.opt_AlwaysHoldDespatchOnSOPsave.Size = New System.Drawing.Size(288, 20)
        Me.opt_AlwaysHoldDespatchOnSOPsave.TabIndex = 57
        Me.opt_AlwaysHoldDespatchOnSOPsave.Text = "Always Hold Despatch every order on Save"
        Me.opt_AlwaysHoldDespatchOnSOPsave.UseVisualStyleBackColor = True
        '
        'opt_PartDeliverRequiresPIN
        '
        Me.opt_PartDeliverRequiresPIN.AutoSize = True
        Me.opt_PartDeliverRequiresPIN.Location = New System.Drawing.Point(17, 533)
        Me.opt_PartDeliverRequiresPIN.Name = "opt_PartDeliverRequiresPIN"
        Me.opt_PartDeliverRequiresPIN.Size = New System.Drawing.Size(229, 20)
        Me.opt_PartDeliverRequiresPIN.TabIndex = 55
        Me.opt_PartDeliverRequiresPIN.Text = "Part Delivery requires PIN number"
        Me.opt_PartDeliverRequiresPIN.UseVisualStyleBackColor = True
        '
        'optHeldDespatch_UpdateInvoiceDate
        '
        Me.optHeldDespatch_UpdateInvoiceDate.AutoSize = True
        Me.optHeldDespatch_UpdateInvoiceDate.Location = New System.Drawing.Point(17, 497)
        Me.optHeldDespatch_UpdateInvoiceDate.Name = "optHeldDespatch_UpdateInvoiceDate"
        Me.optHeldDespatch_UpdateInvoiceDate.Size = New System.Drawing.Size(250, 20)
        Me.optHeldDespatch_UpdateInvoiceDate.TabIndex = 54
        Me.optHeldDespatch_UpdateInvoiceDate.Text = "Held Despatch - Update Invoice Date"
        Me.optHeldDespatch_UpdateInvoiceDate.UseVisualStyleBackColor = True
        '
        'optLockSOP
        '
        Me.optLockSOP.AutoSize = True
        Me.optLockSOP.Location = New System.Drawing.Point(17, 479)
        Me.optLockSOP.Name = "optLockSOP"
        Me.optLockSOP.Size = New System.Drawing.Size(261, 20)
        Me.optLockSOP.TabIndex = 53
        Me.optLockSOP.Text = "Lock SOP Orders in Sage when Picking"
        Me.optLockSOP.UseVisualStyleBackColor = True
        '
        'txtDefaultNumberOfParcels
        '
        Me.txtDefaultNumberOfParcels.AllowNothing = False
        Me.txtDefaultNumberOfParcels.AllowZero = False
        Me.txtDefaultNumberOfParcels.DecimalPlaces = 0
        Me.txtDefaultNumberOfParcels.Increments = 0R
        Me.txtDefaultNumberOfParcels.Location = New System.Drawing.Point(282, 219)
        Me.txtDefaultNumberOfParcels.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDefaultNumberOfParcels.MaxLength = 9
        Me.txtDefaultNumberOfParcels.MaxValue = 0R
        Me.txtDefaultNumberOfParcels.Name = "txtDefaultNumberOfParcels"
        Me.txtDefaultNumberOfParcels.Size = New System.Drawing.Size(23, 22)
        Me.txtDefaultNumberOfParcels.TabIndex = 51
        Me.txtDefaultNumberOfParcels.Text = "0"
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(229, 222)
        Me.Label103.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(57, 16)
        Me.Label103.TabIndex = 50
        Me.Label103.Text = "Default="
        '
        'optPromptConsignmentWeight
        '
        Me.optPromptConsignmentWeight.AutoSize = True
        Me.optPromptConsignmentWeight.Location = New System.Drawing.Point(39, 241)
        Me.optPromptConsignmentWeight.Name = "optPromptConsignmentWeight"
        Me.optPromptConsignmentWeight.Size = New System.Drawing.Size(165, 20)
        Me.optPromptConsignmentWeight.TabIndex = 49
        Me.optPromptConsignmentWeight.Text = "or Consignment Weight"
        Me.optPromptConsignmentWeight.UseVisualStyleBackColor = True
        '
        'optPromptConsignmentNumberOfParcels
        '
        Me.optPromptConsignmentNumberOfParcels.AutoSize = True
        Me.optPromptConsignmentNumberOfParcels.Location = New System.Drawing.Point(20, 221)
        Me.optPromptConsignmentNumberOfParcels.Name = "optPromptConsignmentNumberOfParcels"
        Me.optPromptConsignmentNumberOfParcels.Size = New System.Drawing.Size(202, 20)
        Me.optPromptConsignmentNumberOfParcels.TabIndex = 48
        Me.optPromptConsignmentNumberOfParcels.Text = "Prompt for Number of Parcels"
        Me.optPromptConsignmentNumberOfParcels.UseVisualStyleBackColor = True
        '
        'optSOPUnAllocateRemaining
        '
        Me.optSOPUnAllocateRemaining.AutoSize = True
        Me.optSOPUnAllocateRemaining.Location = New System.Drawing.Point(17, 460)
        Me.optSOPUnAllocateRemaining.Name = "optSOPUnAllocateRemaining"
        Me.optSOPUnAllocateRemaining.Size = New System.Drawing.Size(295, 20)
        Me.optSOPUnAllocateRemaining.TabIndex = 47
        Me.optSOPUnAllocateRemaining.Text = "Auto-UnAllocate remaining items if not picked"
        Me.optSOPUnAllocateRemaining.UseVisualStyleBackColor = True
        '
        'optPromptConsignmentRef
        '
        Me.optPromptConsignmentRef.AutoSize = True
        Me.optPromptConsignmentRef.Location = New System.Drawing.Point(20, 159)
        Me.optPromptConsignmentRef.Name = "optPromptConsignmentRef"
        Me.optPromptConsignmentRef.Size = New System.Drawing.Size(193, 20)
        Me.optPromptConsignmentRef.TabIndex = 46
        Me.optPromptConsignmentRef.Text = "Prompt for Consignment Ref"
        Me.optPromptConsignmentRef.UseVisualStyleBackColor = True
        '
        'ComboSOPShowNotes
        '
        Me.ComboSOPShowNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboSOPShowNotes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSOPShowNotes.FormattingEnabled = True
        Me.ComboSOPShowNotes.Location = New System.Drawing.Point(218, 349)
        Me.ComboSOPShowNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboSOPShowNotes.Name = "ComboSOPShowNotes"
        Me.ComboSOPShowNotes.Size = New System.Drawing.Size(108, 24)
        Me.ComboSOPShowNotes.TabIndex = 45
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(18, 352)
        Me.Label86.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(83, 16)
        Me.Label86.TabIndex = 44
        Me.Label86.Text = "Show Notes:"
        '
        'optPromptConsignmentBeforeSavingSOP
        '
        Me.optPromptConsignmentBeforeSavingSOP.AutoSize = True
        Me.optPromptConsignmentBeforeSavingSOP.Location = New System.Drawing.Point(20, 180)
        Me.optPromptConsignmentBeforeSavingSOP.Name = "optPromptConsignmentBeforeSavingSOP"
        Me.optPromptConsignmentBeforeSavingSOP.Size = New System.Drawing.Size(285, 20)
        Me.optPromptConsignmentBeforeSavingSOP.TabIndex = 43
        Me.optPromptConsignmentBeforeSavingSOP.Text = "Prompt for Consignment before saving SOP"
        Me.optPromptConsignmentBeforeSavingSOP.UseVisualStyleBackColor = True
        '
        'optPromptCourier
        '
        Me.optPromptCourier.AutoSize = True
        Me.optPromptCourier.Location = New System.Drawing.Point(20, 202)
        Me.optPromptCourier.Name = "optPromptCourier"
        Me.optPromptCourier.Size = New System.Drawing.Size(134, 20)
        Me.optPromptCourier.TabIndex = 42
        Me.optPromptCourier.Text = "Prompt for Courier"
        Me.optPromptCourier.UseVisualStyleBackColor = True
        '
        'ComboSOPTray
        '
        Me.ComboSOPTray.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboSOPTray.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSOPTray.FormattingEnabled = True
        Me.ComboSOPTray.Location = New System.Drawing.Point(218, 322)
        Me.ComboSOPTray.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboSOPTray.Name = "ComboSOPTray"
        Me.ComboSOPTray.Size = New System.Drawing.Size(108, 24)
        Me.ComboSOPTray.TabIndex = 41
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(17, 325)
        Me.Label84.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(161, 16)
        Me.Label84.TabIndex = 40
        Me.Label84.Text = "Scan Tray/Trolley identity"
        '
        'optShowSOPRemaining
        '
        Me.optShowSOPRemaining.AutoSize = True
        Me.optShowSOPRemaining.Location = New System.Drawing.Point(17, 443)
        Me.optShowSOPRemaining.Name = "optShowSOPRemaining"
        Me.optShowSOPRemaining.Size = New System.Drawing.Size(321, 20)
        Me.optShowSOPRemaining.TabIndex = 39
        Me.optShowSOPRemaining.Text = "Show Remaining Items Screens when part-picked"
        Me.optShowSOPRemaining.UseVisualStyleBackColor = True
        '
        'ComboSOPJourney
        '
        Me.ComboSOPJourney.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboSOPJourney.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSOPJourney.FormattingEnabled = True
        Me.ComboSOPJourney.Location = New System.Drawing.Point(220, 40)
        Me.ComboSOPJourney.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboSOPJourney.Name = "ComboSOPJourney"
        Me.ComboSOPJourney.Size = New System.Drawing.Size(108, 24)
        Me.ComboSOPJourney.TabIndex = 36
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(17, 43)
        Me.Label82.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(87, 16)
        Me.Label82.TabIndex = 35
        Me.Label82.Text = "SOP Journey"
        '
        'txtDNote_NumberOfCopies
        '
        Me.txtDNote_NumberOfCopies.AllowNothing = False
        Me.txtDNote_NumberOfCopies.AllowZero = False
        Me.txtDNote_NumberOfCopies.DecimalPlaces = 0
        Me.txtDNote_NumberOfCopies.Increments = 0R
        Me.txtDNote_NumberOfCopies.Location = New System.Drawing.Point(59, 132)
        Me.txtDNote_NumberOfCopies.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDNote_NumberOfCopies.MaxLength = 9
        Me.txtDNote_NumberOfCopies.MaxValue = 0R
        Me.txtDNote_NumberOfCopies.Name = "txtDNote_NumberOfCopies"
        Me.txtDNote_NumberOfCopies.Size = New System.Drawing.Size(33, 22)
        Me.txtDNote_NumberOfCopies.TabIndex = 32
        Me.txtDNote_NumberOfCopies.Text = "0.00"
        '
        'ComboSOPAutoPrintShippingLabel
        '
        Me.ComboSOPAutoPrintShippingLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboSOPAutoPrintShippingLabel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSOPAutoPrintShippingLabel.FormattingEnabled = True
        Me.ComboSOPAutoPrintShippingLabel.Location = New System.Drawing.Point(218, 265)
        Me.ComboSOPAutoPrintShippingLabel.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboSOPAutoPrintShippingLabel.Name = "ComboSOPAutoPrintShippingLabel"
        Me.ComboSOPAutoPrintShippingLabel.Size = New System.Drawing.Size(108, 24)
        Me.ComboSOPAutoPrintShippingLabel.TabIndex = 28
        Me.ComboSOPAutoPrintShippingLabel.Visible = False
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(17, 268)
        Me.Label63.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(162, 16)
        Me.Label63.TabIndex = 26
        Me.Label63.Text = "Auto. print Shipping Label:"
        Me.Label63.Visible = False
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(94, 135)
        Me.Label51.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(114, 16)
        Me.Label51.TabIndex = 16
        Me.Label51.Text = "number of copies."
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(18, 135)
        Me.Label52.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(34, 16)
        Me.Label52.TabIndex = 15
        Me.Label52.Text = "Print"
        '
        'btnBrowse_DNoteFilename
        '
        Me.btnBrowse_DNoteFilename.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse_DNoteFilename.Location = New System.Drawing.Point(294, 103)
        Me.btnBrowse_DNoteFilename.Margin = New System.Windows.Forms.Padding(4)
        Me.btnBrowse_DNoteFilename.Name = "btnBrowse_DNoteFilename"
        Me.btnBrowse_DNoteFilename.Size = New System.Drawing.Size(32, 28)
        Me.btnBrowse_DNoteFilename.TabIndex = 14
        Me.btnBrowse_DNoteFilename.Text = "..."
        Me.btnBrowse_DNoteFilename.UseVisualStyleBackColor = True
        '
        'txtDNote_Filename
        '
        Me.txtDNote_Filename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDNote_Filename.Location = New System.Drawing.Point(21, 106)
        Me.txtDNote_Filename.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDNote_Filename.Name = "txtDNote_Filename"
        Me.txtDNote_Filename.Size = New System.Drawing.Size(265, 22)
        Me.txtDNote_Filename.TabIndex = 13
        Me.txtDNote_Filename.Text = "txtDNote_Filename"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(17, 87)
        Me.Label53.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(143, 16)
        Me.Label53.TabIndex = 12
        Me.Label53.Text = "D'Note Filename (*.rpt)"
        '
        'ComboSOPVerifyDNote
        '
        Me.ComboSOPVerifyDNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboSOPVerifyDNote.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSOPVerifyDNote.FormattingEnabled = True
        Me.ComboSOPVerifyDNote.Location = New System.Drawing.Point(218, 293)
        Me.ComboSOPVerifyDNote.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboSOPVerifyDNote.Name = "ComboSOPVerifyDNote"
        Me.ComboSOPVerifyDNote.Size = New System.Drawing.Size(108, 24)
        Me.ComboSOPVerifyDNote.TabIndex = 11
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(17, 293)
        Me.Label54.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(90, 16)
        Me.Label54.TabIndex = 10
        Me.Label54.Text = "Verify D'Note "
        '
        'ComboSOPSortOrder
        '
        Me.ComboSOPSortOrder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboSOPSortOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSOPSortOrder.FormattingEnabled = True
        Me.ComboSOPSortOrder.Location = New System.Drawing.Point(220, 65)
        Me.ComboSOPSortOrder.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboSOPSortOrder.Name = "ComboSOPSortOrder"
        Me.ComboSOPSortOrder.Size = New System.Drawing.Size(108, 24)
        Me.ComboSOPSortOrder.TabIndex = 9
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(17, 65)
        Me.Label55.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(145, 16)
        Me.Label55.TabIndex = 5
        Me.Label55.Text = "Default Sort Sequence:"
        '
        'GroupBox_POPSettings
        '
        Me.GroupBox_POPSettings.Controls.Add(Me.ComboPOPItemQtyInput)
        Me.GroupBox_POPSettings.Controls.Add(Me.Label101)
        Me.GroupBox_POPSettings.Controls.Add(Me.optPromptGRN)
        Me.GroupBox_POPSettings.Controls.Add(Me.ComboPOPAllowAddOrderLines)
        Me.GroupBox_POPSettings.Controls.Add(Me.Label124)
        Me.GroupBox_POPSettings.Controls.Add(Me.optLockPOP)
        Me.GroupBox_POPSettings.Controls.Add(Me.ComboPOPShowNotes)
        Me.GroupBox_POPSettings.Controls.Add(Me.ComboPOPJourney)
        Me.GroupBox_POPSettings.Controls.Add(Me.Label87)
        Me.GroupBox_POPSettings.Controls.Add(Me.Label85)
        Me.GroupBox_POPSettings.Controls.Add(Me.txtGRN_NumberOfCopies)
        Me.GroupBox_POPSettings.Controls.Add(Me.Label48)
        Me.GroupBox_POPSettings.Controls.Add(Me.Label47)
        Me.GroupBox_POPSettings.Controls.Add(Me.btnBrowse_GRNFilename)
        Me.GroupBox_POPSettings.Controls.Add(Me.txtGRN_Filename)
        Me.GroupBox_POPSettings.Controls.Add(Me.Label38)
        Me.GroupBox_POPSettings.Controls.Add(Me.ComboPOPQuantityValidated)
        Me.GroupBox_POPSettings.Controls.Add(Me.Label37)
        Me.GroupBox_POPSettings.Controls.Add(Me.ComboPOPIncludeNonAlloc)
        Me.GroupBox_POPSettings.Controls.Add(Me.Label39)
        Me.GroupBox_POPSettings.Controls.Add(Me.Label41)
        Me.GroupBox_POPSettings.Controls.Add(Me.ComboPOPFetchSortOrder)
        Me.GroupBox_POPSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox_POPSettings.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox_POPSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_POPSettings.Name = "GroupBox_POPSettings"
        Me.GroupBox_POPSettings.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_POPSettings.Size = New System.Drawing.Size(331, 506)
        Me.GroupBox_POPSettings.TabIndex = 1
        Me.GroupBox_POPSettings.TabStop = False
        Me.GroupBox_POPSettings.Text = "POP Settings"
        '
        'ComboPOPItemQtyInput
        '
        Me.ComboPOPItemQtyInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboPOPItemQtyInput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPOPItemQtyInput.FormattingEnabled = True
        Me.ComboPOPItemQtyInput.Location = New System.Drawing.Point(210, 417)
        Me.ComboPOPItemQtyInput.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboPOPItemQtyInput.Name = "ComboPOPItemQtyInput"
        Me.ComboPOPItemQtyInput.Size = New System.Drawing.Size(109, 24)
        Me.ComboPOPItemQtyInput.TabIndex = 63
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(9, 420)
        Me.Label101.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(137, 16)
        Me.Label101.TabIndex = 62
        Me.Label101.Text = "POP Input Qty screen:"
        '
        'optPromptGRN
        '
        Me.optPromptGRN.AutoSize = True
        Me.optPromptGRN.Location = New System.Drawing.Point(12, 394)
        Me.optPromptGRN.Name = "optPromptGRN"
        Me.optPromptGRN.Size = New System.Drawing.Size(121, 20)
        Me.optPromptGRN.TabIndex = 61
        Me.optPromptGRN.Text = "Prompt for GRN"
        Me.optPromptGRN.UseVisualStyleBackColor = True
        '
        'ComboPOPAllowAddOrderLines
        '
        Me.ComboPOPAllowAddOrderLines.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboPOPAllowAddOrderLines.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPOPAllowAddOrderLines.FormattingEnabled = True
        Me.ComboPOPAllowAddOrderLines.Location = New System.Drawing.Point(212, 353)
        Me.ComboPOPAllowAddOrderLines.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboPOPAllowAddOrderLines.Name = "ComboPOPAllowAddOrderLines"
        Me.ComboPOPAllowAddOrderLines.Size = New System.Drawing.Size(109, 24)
        Me.ComboPOPAllowAddOrderLines.TabIndex = 56
        '
        'Label124
        '
        Me.Label124.Location = New System.Drawing.Point(11, 351)
        Me.Label124.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(196, 38)
        Me.Label124.TabIndex = 55
        Me.Label124.Text = "Allow user to book-in additional products not on POP order."
        '
        'optLockPOP
        '
        Me.optLockPOP.AutoSize = True
        Me.optLockPOP.Location = New System.Drawing.Point(15, 331)
        Me.optLockPOP.Name = "optLockPOP"
        Me.optLockPOP.Size = New System.Drawing.Size(279, 20)
        Me.optLockPOP.TabIndex = 54
        Me.optLockPOP.Text = "Lock POP Orders in Sage when booking in"
        Me.optLockPOP.UseVisualStyleBackColor = True
        '
        'ComboPOPShowNotes
        '
        Me.ComboPOPShowNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboPOPShowNotes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPOPShowNotes.FormattingEnabled = True
        Me.ComboPOPShowNotes.Location = New System.Drawing.Point(212, 300)
        Me.ComboPOPShowNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboPOPShowNotes.Name = "ComboPOPShowNotes"
        Me.ComboPOPShowNotes.Size = New System.Drawing.Size(109, 24)
        Me.ComboPOPShowNotes.TabIndex = 47
        '
        'ComboPOPJourney
        '
        Me.ComboPOPJourney.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboPOPJourney.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPOPJourney.FormattingEnabled = True
        Me.ComboPOPJourney.Location = New System.Drawing.Point(212, 48)
        Me.ComboPOPJourney.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboPOPJourney.Name = "ComboPOPJourney"
        Me.ComboPOPJourney.Size = New System.Drawing.Size(107, 24)
        Me.ComboPOPJourney.TabIndex = 38
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(12, 312)
        Me.Label87.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(83, 16)
        Me.Label87.TabIndex = 46
        Me.Label87.Text = "Show Notes:"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(12, 51)
        Me.Label85.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(87, 16)
        Me.Label85.TabIndex = 37
        Me.Label85.Text = "POP Journey"
        '
        'txtGRN_NumberOfCopies
        '
        Me.txtGRN_NumberOfCopies.AllowNothing = False
        Me.txtGRN_NumberOfCopies.AllowZero = False
        Me.txtGRN_NumberOfCopies.DecimalPlaces = 0
        Me.txtGRN_NumberOfCopies.Increments = 0R
        Me.txtGRN_NumberOfCopies.Location = New System.Drawing.Point(53, 242)
        Me.txtGRN_NumberOfCopies.Margin = New System.Windows.Forms.Padding(4)
        Me.txtGRN_NumberOfCopies.MaxLength = 9
        Me.txtGRN_NumberOfCopies.MaxValue = 0R
        Me.txtGRN_NumberOfCopies.Name = "txtGRN_NumberOfCopies"
        Me.txtGRN_NumberOfCopies.Size = New System.Drawing.Size(33, 22)
        Me.txtGRN_NumberOfCopies.TabIndex = 20
        Me.txtGRN_NumberOfCopies.Text = "0.00"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(88, 245)
        Me.Label48.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(114, 16)
        Me.Label48.TabIndex = 16
        Me.Label48.Text = "number of copies."
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(11, 245)
        Me.Label47.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(34, 16)
        Me.Label47.TabIndex = 15
        Me.Label47.Text = "Print"
        '
        'btnBrowse_GRNFilename
        '
        Me.btnBrowse_GRNFilename.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse_GRNFilename.Location = New System.Drawing.Point(287, 213)
        Me.btnBrowse_GRNFilename.Margin = New System.Windows.Forms.Padding(4)
        Me.btnBrowse_GRNFilename.Name = "btnBrowse_GRNFilename"
        Me.btnBrowse_GRNFilename.Size = New System.Drawing.Size(32, 28)
        Me.btnBrowse_GRNFilename.TabIndex = 14
        Me.btnBrowse_GRNFilename.Text = "..."
        Me.btnBrowse_GRNFilename.UseVisualStyleBackColor = True
        '
        'txtGRN_Filename
        '
        Me.txtGRN_Filename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGRN_Filename.Location = New System.Drawing.Point(15, 216)
        Me.txtGRN_Filename.Margin = New System.Windows.Forms.Padding(4)
        Me.txtGRN_Filename.Name = "txtGRN_Filename"
        Me.txtGRN_Filename.Size = New System.Drawing.Size(264, 22)
        Me.txtGRN_Filename.TabIndex = 13
        Me.txtGRN_Filename.Text = "txtGRN_Filename"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(11, 197)
        Me.Label38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(131, 16)
        Me.Label38.TabIndex = 12
        Me.Label38.Text = "GRN Filename (*.rpt)"
        '
        'ComboPOPQuantityValidated
        '
        Me.ComboPOPQuantityValidated.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboPOPQuantityValidated.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPOPQuantityValidated.FormattingEnabled = True
        Me.ComboPOPQuantityValidated.Location = New System.Drawing.Point(212, 159)
        Me.ComboPOPQuantityValidated.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboPOPQuantityValidated.Name = "ComboPOPQuantityValidated"
        Me.ComboPOPQuantityValidated.Size = New System.Drawing.Size(109, 24)
        Me.ComboPOPQuantityValidated.TabIndex = 11
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(11, 157)
        Me.Label37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(191, 49)
        Me.Label37.TabIndex = 10
        Me.Label37.Text = "Quantity of goods is validated against the order-line quantity."
        '
        'ComboPOPIncludeNonAlloc
        '
        Me.ComboPOPIncludeNonAlloc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboPOPIncludeNonAlloc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPOPIncludeNonAlloc.FormattingEnabled = True
        Me.ComboPOPIncludeNonAlloc.Location = New System.Drawing.Point(212, 114)
        Me.ComboPOPIncludeNonAlloc.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboPOPIncludeNonAlloc.Name = "ComboPOPIncludeNonAlloc"
        Me.ComboPOPIncludeNonAlloc.Size = New System.Drawing.Size(109, 24)
        Me.ComboPOPIncludeNonAlloc.TabIndex = 9
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(11, 114)
        Me.Label39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(191, 35)
        Me.Label39.TabIndex = 5
        Me.Label39.Text = "Include orders which are not  'On Order' in the POP list."
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(11, 83)
        Me.Label41.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(145, 16)
        Me.Label41.TabIndex = 4
        Me.Label41.Text = "Default Sort Sequence:"
        '
        'ComboPOPFetchSortOrder
        '
        Me.ComboPOPFetchSortOrder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboPOPFetchSortOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPOPFetchSortOrder.FormattingEnabled = True
        Me.ComboPOPFetchSortOrder.Location = New System.Drawing.Point(212, 79)
        Me.ComboPOPFetchSortOrder.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboPOPFetchSortOrder.Name = "ComboPOPFetchSortOrder"
        Me.ComboPOPFetchSortOrder.Size = New System.Drawing.Size(109, 24)
        Me.ComboPOPFetchSortOrder.TabIndex = 1
        '
        'GroupBox11
        '
        Me.GroupBox11.Location = New System.Drawing.Point(4, 518)
        Me.GroupBox11.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox11.Size = New System.Drawing.Size(331, 110)
        Me.GroupBox11.TabIndex = 20
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Customers settings:"
        '
        'GroupBoxMultipleLocations
        '
        Me.GroupBoxMultipleLocations.Controls.Add(Me.optStockMovementPermitZeroPriority)
        Me.GroupBoxMultipleLocations.Controls.Add(Me.Label9)

    End Sub

End Class
