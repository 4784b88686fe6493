Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        '
        'Label93
        '
        Me.Label93.Size = New System.Drawing.Size(107, 16)
        Me.Label93.TabIndex = 239
        Me.Label93.Text = "Currency Codes:"
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(178, 45)
        Me.Label95.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(20, 16)
        Me.Label95.TabIndex = 242
        Me.Label95.Text = "%"
        '
        'GroupBoxTaskEmail
        '
        Me.TableLayoutPanel6.SetColumnSpan(Me.GroupBoxTaskEmail, 2)
        Me.GroupBoxTaskEmail.Controls.Add(Me.txtTaskEmailFromDisplayName)
        Me.GroupBoxTaskEmail.Controls.Add(Me.Label118)
        Me.GroupBoxTaskEmail.Controls.Add(Me.Label117)
        Me.GroupBoxTaskEmail.Controls.Add(Me.txtTaskEmailFrom)
        Me.GroupBoxTaskEmail.Controls.Add(Me.Label114)
        Me.GroupBoxTaskEmail.Controls.Add(Me.txtTaskEmailBody)
        Me.GroupBoxTaskEmail.Controls.Add(Me.Label107)
        Me.GroupBoxTaskEmail.Controls.Add(Me.Label115)
        Me.GroupBoxTaskEmail.Controls.Add(Me.txtTaskEmailTo)
        Me.GroupBoxTaskEmail.Controls.Add(Me.txtTaskEmailSubject)
        Me.GroupBoxTaskEmail.Controls.Add(Me.txtTaskEmailCc)
        Me.GroupBoxTaskEmail.Controls.Add(Me.txtTaskEmailBcc)
        Me.GroupBoxTaskEmail.Controls.Add(Me.Label113)
        Me.GroupBoxTaskEmail.Controls.Add(Me.Label112)
        Me.GroupBoxTaskEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxTaskEmail.Location = New System.Drawing.Point(4, 4)
        Me.GroupBoxTaskEmail.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxTaskEmail.Name = "GroupBoxTaskEmail"
        Me.GroupBoxTaskEmail.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBoxTaskEmail.Size = New System.Drawing.Size(631, 202)
        Me.GroupBoxTaskEmail.TabIndex = 230
        Me.GroupBoxTaskEmail.TabStop = False
        Me.GroupBoxTaskEmail.Text = "Email"
        '
        'txtTaskEmailFromDisplayName
        '
        Me.txtTaskEmailFromDisplayName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaskEmailFromDisplayName.Location = New System.Drawing.Point(409, 123)
        Me.txtTaskEmailFromDisplayName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskEmailFromDisplayName.MaxLength = 100
        Me.txtTaskEmailFromDisplayName.Name = "txtTaskEmailFromDisplayName"
        Me.txtTaskEmailFromDisplayName.Size = New System.Drawing.Size(213, 22)
        Me.txtTaskEmailFromDisplayName.TabIndex = 16
        Me.txtTaskEmailFromDisplayName.Text = "txtTaskEmailFromDisplayName"
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(312, 126)
        Me.Label118.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(97, 16)
        Me.Label118.TabIndex = 240
        Me.Label118.Text = "Display Name:"
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(6, 126)
        Me.Label117.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(42, 16)
        Me.Label117.TabIndex = 238
        Me.Label117.Text = "From:"
        '
        'txtTaskEmailFrom
        '
        Me.txtTaskEmailFrom.Location = New System.Drawing.Point(69, 123)
        Me.txtTaskEmailFrom.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskEmailFrom.MaxLength = 100
        Me.txtTaskEmailFrom.Name = "txtTaskEmailFrom"
        Me.txtTaskEmailFrom.Size = New System.Drawing.Size(241, 22)
        Me.txtTaskEmailFrom.TabIndex = 15
        Me.txtTaskEmailFrom.Text = "txtTaskEmailFrom"
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(8, 26)
        Me.Label114.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(56, 16)
        Me.Label114.TabIndex = 234
        Me.Label114.Text = "Subject:"
        '
        'txtTaskEmailBody
        '
        Me.txtTaskEmailBody.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaskEmailBody.Location = New System.Drawing.Point(69, 153)
        Me.txtTaskEmailBody.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskEmailBody.MaxLength = 500
        Me.txtTaskEmailBody.Multiline = True
        Me.txtTaskEmailBody.Name = "txtTaskEmailBody"
        Me.txtTaskEmailBody.Size = New System.Drawing.Size(553, 41)
        Me.txtTaskEmailBody.TabIndex = 17
        Me.txtTaskEmailBody.Text = "txtTaskEmailBody"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(7, 56)
        Me.Label107.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(28, 16)
        Me.Label107.TabIndex = 11
        Me.Label107.Text = "To:"
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(7, 156)
        Me.Label115.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(43, 16)
        Me.Label115.TabIndex = 236
        Me.Label115.Text = "Body:"
        '
        'txtTaskEmailTo
        '
        Me.txtTaskEmailTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaskEmailTo.Location = New System.Drawing.Point(69, 53)
        Me.txtTaskEmailTo.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskEmailTo.MaxLength = 500
        Me.txtTaskEmailTo.Multiline = True
        Me.txtTaskEmailTo.Name = "txtTaskEmailTo"
        Me.txtTaskEmailTo.Size = New System.Drawing.Size(553, 43)
        Me.txtTaskEmailTo.TabIndex = 12
        Me.txtTaskEmailTo.Text = "txtTaskEmailTo"
        '
        'txtTaskEmailSubject
        '
        Me.txtTaskEmailSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaskEmailSubject.Location = New System.Drawing.Point(69, 23)
        Me.txtTaskEmailSubject.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskEmailSubject.MaxLength = 100
        Me.txtTaskEmailSubject.Name = "txtTaskEmailSubject"
        Me.txtTaskEmailSubject.Size = New System.Drawing.Size(553, 22)
        Me.txtTaskEmailSubject.TabIndex = 11
        Me.txtTaskEmailSubject.Text = "txtTaskEmailSubject"
        '
        'txtTaskEmailCc
        '
        Me.txtTaskEmailCc.Location = New System.Drawing.Point(69, 101)
        Me.txtTaskEmailCc.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskEmailCc.MaxLength = 500
        Me.txtTaskEmailCc.Multiline = True
        Me.txtTaskEmailCc.Name = "txtTaskEmailCc"
        Me.txtTaskEmailCc.Size = New System.Drawing.Size(241, 19)
        Me.txtTaskEmailCc.TabIndex = 13
        Me.txtTaskEmailCc.Text = "txtTaskEmailCc"
        '
        'txtTaskEmailBcc
        '
        Me.txtTaskEmailBcc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaskEmailBcc.Location = New System.Drawing.Point(410, 101)
        Me.txtTaskEmailBcc.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskEmailBcc.MaxLength = 500
        Me.txtTaskEmailBcc.Multiline = True
        Me.txtTaskEmailBcc.Name = "txtTaskEmailBcc"
        Me.txtTaskEmailBcc.Size = New System.Drawing.Size(213, 19)
        Me.txtTaskEmailBcc.TabIndex = 14
        Me.txtTaskEmailBcc.Text = "txtTaskEmailBcc"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(313, 104)
        Me.Label113.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(34, 16)
        Me.Label113.TabIndex = 233
        Me.Label113.Text = "Bcc:"
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(8, 104)
        Me.Label112.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(27, 16)
        Me.Label112.TabIndex = 232
        Me.Label112.Text = "Cc:"
        '
        'GroupBoxTaskDespatchEmail
        '
        Me.GroupBoxTaskDespatchEmail.Controls.Add(Me.ComboTaskSalesReps_ToCcBcc)
        Me.GroupBoxTaskDespatchEmail.Controls.Add(Me.optTaskEmailAttachments_Invoice)
        Me.GroupBoxTaskDespatchEmail.Controls.Add(Me.optTaskEmailAttachments_GDN)
        Me.GroupBoxTaskDespatchEmail.Controls.Add(Me.Label120)
        Me.GroupBoxTaskDespatchEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxTaskDespatchEmail.Location = New System.Drawing.Point(273, 214)
        Me.GroupBoxTaskDespatchEmail.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxTaskDespatchEmail.Name = "GroupBoxTaskDespatchEmail"
        Me.GroupBoxTaskDespatchEmail.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBoxTaskDespatchEmail.Size = New System.Drawing.Size(362, 47)
        Me.GroupBoxTaskDespatchEmail.TabIndex = 229
        Me.GroupBoxTaskDespatchEmail.TabStop = False
        Me.GroupBoxTaskDespatchEmail.Text = "Despatch Emails"
        '
        'ComboTaskSalesReps_ToCcBcc
        '
        Me.ComboTaskSalesReps_ToCcBcc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboTaskSalesReps_ToCcBcc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTaskSalesReps_ToCcBcc.FormattingEnabled = True
        Me.ComboTaskSalesReps_ToCcBcc.Location = New System.Drawing.Point(250, 23)
        Me.ComboTaskSalesReps_ToCcBcc.Name = "ComboTaskSalesReps_ToCcBcc"
        Me.ComboTaskSalesReps_ToCcBcc.Size = New System.Drawing.Size(97, 24)
        Me.ComboTaskSalesReps_ToCcBcc.TabIndex = 33
        '
        'optTaskEmailAttachments_Invoice
        '
        Me.optTaskEmailAttachments_Invoice.AutoSize = True
        Me.optTaskEmailAttachments_Invoice.Location = New System.Drawing.Point(134, 19)
        Me.optTaskEmailAttachments_Invoice.Name = "optTaskEmailAttachments_Invoice"
        Me.optTaskEmailAttachments_Invoice.Size = New System.Drawing.Size(110, 20)
        Me.optTaskEmailAttachments_Invoice.TabIndex = 32
        Me.optTaskEmailAttachments_Invoice.Text = "Attach Invoice"
        Me.optTaskEmailAttachments_Invoice.UseVisualStyleBackColor = True
        '
        'optTaskEmailAttachments_GDN
        '
        Me.optTaskEmailAttachments_GDN.AutoSize = True
        Me.optTaskEmailAttachments_GDN.Location = New System.Drawing.Point(7, 19)
        Me.optTaskEmailAttachments_GDN.Name = "optTaskEmailAttachments_GDN"
        Me.optTaskEmailAttachments_GDN.Size = New System.Drawing.Size(127, 20)
        Me.optTaskEmailAttachments_GDN.TabIndex = 31
        Me.optTaskEmailAttachments_GDN.Text = "Attach GDN (pdf)"
        Me.optTaskEmailAttachments_GDN.UseVisualStyleBackColor = True
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(245, 4)
        Me.Label120.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(120, 16)
        Me.Label120.TabIndex = 240
        Me.Label120.Text = "Send Sales Reps: "
        '
        'GroupBoxTaskSQL
        '
        Me.GroupBoxTaskSQL.Controls.Add(Me.txtTaskSQLStoredProcedure)
        Me.GroupBoxTaskSQL.Controls.Add(Me.gridTaskSQLParameters)
        Me.GroupBoxTaskSQL.Controls.Add(Me.Label46)
        Me.GroupBoxTaskSQL.Controls.Add(Me.Label59)
        Me.GroupBoxTaskSQL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxTaskSQL.Location = New System.Drawing.Point(4, 214)
        Me.GroupBoxTaskSQL.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxTaskSQL.Name = "GroupBoxTaskSQL"
        Me.GroupBoxTaskSQL.Padding = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel6.SetRowSpan(Me.GroupBoxTaskSQL, 4)
        Me.GroupBoxTaskSQL.Size = New System.Drawing.Size(261, 324)
        Me.GroupBoxTaskSQL.TabIndex = 227
        Me.GroupBoxTaskSQL.TabStop = False
        Me.GroupBoxTaskSQL.Text = "Report Parameters"
        '
        'txtTaskSQLStoredProcedure
        '
        Me.txtTaskSQLStoredProcedure.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaskSQLStoredProcedure.Location = New System.Drawing.Point(121, 23)
        Me.txtTaskSQLStoredProcedure.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskSQLStoredProcedure.MaxLength = 100
        Me.txtTaskSQLStoredProcedure.Name = "txtTaskSQLStoredProcedure"
        Me.txtTaskSQLStoredProcedure.Size = New System.Drawing.Size(132, 22)
        Me.txtTaskSQLStoredProcedure.TabIndex = 21
        Me.txtTaskSQLStoredProcedure.Text = "txtTaskSQLStoredProcedure"
        '
        'gridTaskSQLParameters
        '
        Me.gridTaskSQLParameters.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridTaskSQLParameters.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridTaskSQLParameters.Location = New System.Drawing.Point(11, 78)
        Me.gridTaskSQLParameters.Name = "gridTaskSQLParameters"
        Me.gridTaskSQLParameters.Size = New System.Drawing.Size(242, 238)
        Me.gridTaskSQLParameters.TabIndex = 25
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(8, 26)
        Me.Label46.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(114, 16)
        Me.Label46.TabIndex = 20
        Me.Label46.Text = "SQL Stored Proc.:"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(7, 54)
        Me.Label59.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(110, 16)
        Me.Label59.TabIndex = 21
        Me.Label59.Text = "SQL Parameters:"
        '
        'GroupBoxTaskCrystal
        '
        Me.GroupBoxTaskCrystal.Controls.Add(Me.txtTaskOutputFilename)
        Me.GroupBoxTaskCrystal.Controls.Add(Me.Label108)
        Me.GroupBoxTaskCrystal.Controls.Add(Me.optTaskOutputfilenameAppendDatetime)
        Me.GroupBoxTaskCrystal.Controls.Add(Me.txtTaskCrystalReport)
        Me.GroupBoxTaskCrystal.Controls.Add(Me.txtTaskArchiveFolder)
        Me.GroupBoxTaskCrystal.Controls.Add(Me.Label104)
        Me.GroupBoxTaskCrystal.Controls.Add(Me.Label119)
        Me.GroupBoxTaskCrystal.Controls.Add(Me.txtTaskPrinterName)
        Me.GroupBoxTaskCrystal.Controls.Add(Me.Label105)
        Me.GroupBoxTaskCrystal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxTaskCrystal.Location = New System.Drawing.Point(273, 269)
        Me.GroupBoxTaskCrystal.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxTaskCrystal.Name = "GroupBoxTaskCrystal"
        Me.GroupBoxTaskCrystal.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBoxTaskCrystal.Size = New System.Drawing.Size(362, 120)
        Me.GroupBoxTaskCrystal.TabIndex = 25
        Me.GroupBoxTaskCrystal.TabStop = False
        Me.GroupBoxTaskCrystal.Text = "Crystal Reports"
        '
        'txtTaskOutputFilename
        '
        Me.txtTaskOutputFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaskOutputFilename.Location = New System.Drawing.Point(73, 94)
        Me.txtTaskOutputFilename.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskOutputFilename.MaxLength = 255
        Me.txtTaskOutputFilename.Name = "txtTaskOutputFilename"
        Me.txtTaskOutputFilename.Size = New System.Drawing.Size(171, 22)
        Me.txtTaskOutputFilename.TabIndex = 242
        Me.txtTaskOutputFilename.Text = "txtTaskOutputFilename"
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(15, 97)
        Me.Label108.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(62, 16)
        Me.Label108.TabIndex = 241
        Me.Label108.Text = "Output fn:"
        '
        'optTaskOutputfilenameAppendDatetime
        '
        Me.optTaskOutputfilenameAppendDatetime.AutoSize = True
        Me.optTaskOutputfilenameAppendDatetime.Location = New System.Drawing.Point(245, 96)
        Me.optTaskOutputfilenameAppendDatetime.Name = "optTaskOutputfilenameAppendDatetime"
        Me.optTaskOutputfilenameAppendDatetime.Size = New System.Drawing.Size(107, 20)
        Me.optTaskOutputfilenameAppendDatetime.TabIndex = 240
        Me.optTaskOutputfilenameAppendDatetime.Text = "Append Date"
        Me.optTaskOutputfilenameAppendDatetime.UseVisualStyleBackColor = True
        '
        'txtTaskCrystalReport
        '
        Me.txtTaskCrystalReport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaskCrystalReport.Location = New System.Drawing.Point(134, 17)
        Me.txtTaskCrystalReport.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskCrystalReport.MaxLength = 100
        Me.txtTaskCrystalReport.Name = "txtTaskCrystalReport"
        Me.txtTaskCrystalReport.Size = New System.Drawing.Size(218, 22)
        Me.txtTaskCrystalReport.TabIndex = 41
        Me.txtTaskCrystalReport.Text = "txtTaskCrystalReport"
        '
        'txtTaskArchiveFolder
        '
        Me.txtTaskArchiveFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaskArchiveFolder.Location = New System.Drawing.Point(134, 42)
        Me.txtTaskArchiveFolder.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskArchiveFolder.MaxLength = 100
        Me.txtTaskArchiveFolder.Name = "txtTaskArchiveFolder"
        Me.txtTaskArchiveFolder.Size = New System.Drawing.Size(218, 22)
        Me.txtTaskArchiveFolder.TabIndex = 42
        Me.txtTaskArchiveFolder.Text = "txtTaskArchiveFolder"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(15, 20)
        Me.Label104.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(111, 16)
        Me.Label104.TabIndex = 237
        Me.Label104.Text = "Report Filename:"
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(15, 45)
        Me.Label119.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(115, 16)
        Me.Label119.TabIndex = 239
        Me.Label119.Text = "Save PDF Folder:"
        '
        'txtTaskPrinterName
        '
        Me.txtTaskPrinterName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaskPrinterName.Location = New System.Drawing.Point(134, 67)
        Me.txtTaskPrinterName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskPrinterName.MaxLength = 100
        Me.txtTaskPrinterName.Name = "txtTaskPrinterName"
        Me.txtTaskPrinterName.Size = New System.Drawing.Size(218, 22)
        Me.txtTaskPrinterName.TabIndex = 43
        Me.txtTaskPrinterName.Text = "txtTaskPrinterName"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(15, 70)
        Me.Label105.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(98, 16)
        Me.Label105.TabIndex = 239
        Me.Label105.Text = "Send to Printer:"
        '
        'GroupBoxTaskExport
        '
        Me.GroupBoxTaskExport.Controls.Add(Me.txtTaskExportFiletype)
        Me.GroupBoxTaskExport.Controls.Add(Me.Label106)
        Me.GroupBoxTaskExport.Controls.Add(Me.txtTaskExportFilename)
        Me.GroupBoxTaskExport.Controls.Add(Me.Label121)
        Me.GroupBoxTaskExport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxTaskExport.Location = New System.Drawing.Point(273, 397)
        Me.GroupBoxTaskExport.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxTaskExport.Name = "GroupBoxTaskExport"
        Me.GroupBoxTaskExport.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBoxTaskExport.Size = New System.Drawing.Size(362, 66)
        Me.GroupBoxTaskExport.TabIndex = 235
        Me.GroupBoxTaskExport.TabStop = False
        Me.GroupBoxTaskExport.Text = "File Export"
        '
        'txtTaskExportFiletype
        '
        Me.txtTaskExportFiletype.Location = New System.Drawing.Point(93, 43)
        Me.txtTaskExportFiletype.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskExportFiletype.MaxLength = 12
        Me.txtTaskExportFiletype.Name = "txtTaskExportFiletype"
        Me.txtTaskExportFiletype.Size = New System.Drawing.Size(105, 22)
        Me.txtTaskExportFiletype.TabIndex = 241
        Me.txtTaskExportFiletype.Text = "txtTaskExportFiletype"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(15, 46)
        Me.Label106.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(62, 16)
        Me.Label106.TabIndex = 240
        Me.Label106.Text = "File type:"
        '
        'txtTaskExportFilename
        '
        Me.txtTaskExportFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaskExportFilename.Location = New System.Drawing.Point(93, 17)
        Me.txtTaskExportFilename.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskExportFilename.MaxLength = 255
        Me.txtTaskExportFilename.Name = "txtTaskExportFilename"
        Me.txtTaskExportFilename.Size = New System.Drawing.Size(259, 22)
        Me.txtTaskExportFilename.TabIndex = 51
        Me.txtTaskExportFilename.Text = "txtTaskExportFilename"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(15, 20)
        Me.Label121.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(70, 16)
        Me.Label121.TabIndex = 239
        Me.Label121.Text = "File name:"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(112, 55)
        Me.Label116.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(77, 16)
        Me.Label116.TabIndex = 234
        Me.Label116.Text = "Task Type:"
        '
        'comboTaskType
        '
        Me.comboTaskType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboTaskType.FormattingEnabled = True
        Me.comboTaskType.Location = New System.Drawing.Point(199, 52)
        Me.comboTaskType.Name = "comboTaskType"
        Me.comboTaskType.Size = New System.Drawing.Size(191, 24)
        Me.comboTaskType.TabIndex = 233
        '
        'txtTaskID
        '
        Me.txtTaskID.Location = New System.Drawing.Point(77, 23)
        Me.txtTaskID.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskID.MaxLength = 100
        Me.txtTaskID.Name = "txtTaskID"
        Me.txtTaskID.Size = New System.Drawing.Size(27, 22)
        Me.txtTaskID.TabIndex = 232
        Me.txtTaskID.Text = "txtTaskID"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(16, 26)
        Me.Label111.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(58, 16)
        Me.Label111.TabIndex = 231
        Me.Label111.Text = "Task ID:"
        '
        'btnTaskSchedulerSave
        '
        Me.btnTaskSchedulerSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTaskSchedulerSave.Image = My.Resources.Resources.saveHS
        Me.btnTaskSchedulerSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTaskSchedulerSave.Location = New System.Drawing.Point(567, 631)
        Me.btnTaskSchedulerSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTaskSchedulerSave.Name = "btnTaskSchedulerSave"
        Me.btnTaskSchedulerSave.Size = New System.Drawing.Size(91, 34)
        Me.btnTaskSchedulerSave.TabIndex = 102
        Me.btnTaskSchedulerSave.Text = "Save"
        Me.btnTaskSchedulerSave.UseVisualStyleBackColor = True
        '
        'btnTaskSchedulerCancel
        '
        Me.btnTaskSchedulerCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTaskSchedulerCancel.Location = New System.Drawing.Point(468, 631)
        Me.btnTaskSchedulerCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTaskSchedulerCancel.Name = "btnTaskSchedulerCancel"
        Me.btnTaskSchedulerCancel.Size = New System.Drawing.Size(91, 34)
        Me.btnTaskSchedulerCancel.TabIndex = 101
        Me.btnTaskSchedulerCancel.Text = "Cancel"
        Me.btnTaskSchedulerCancel.UseVisualStyleBackColor = True
        '
        'txtTaskDescription
        '
        Me.txtTaskDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaskDescription.Location = New System.Drawing.Point(199, 23)
        Me.txtTaskDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskDescription.MaxLength = 100
        Me.txtTaskDescription.Name = "txtTaskDescription"
        Me.txtTaskDescription.Size = New System.Drawing.Size(458, 22)
        Me.txtTaskDescription.TabIndex = 12
        Me.txtTaskDescription.Text = "txtTaskDescription"
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(112, 26)
        Me.Label110.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(79, 16)
        Me.Label110.TabIndex = 10
        Me.Label110.Text = "Description:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(1028, 41)
        Me.Label3.TabIndex = 194
        Me.Label3.Text = "Settings"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 746)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label3)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmSettings"
        Me.Text = "frmSettings"
        Me.TabControl1.ResumeLayout(False)
        Me.TabTCSettings.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabAdvancedSettings.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.GroupBox_SOPSettings.ResumeLayout(False)
        Me.GroupBox_SOPSettings.PerformLayout()
        Me.GroupBox_POPSettings.ResumeLayout(False)
        Me.GroupBox_POPSettings.PerformLayout()
        Me.GroupBoxMultipleLocations.ResumeLayout(False)
        Me.GroupBoxMultipleLocations.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.TabSerials.ResumeLayout(False)
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        Me.GroupBox_SerialSettings.ResumeLayout(False)
        Me.GroupBox_SerialSettings.PerformLayout()
        Me.TabOrderRouting.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox_OrderRouteProperties.ResumeLayout(False)
        Me.GroupBox_OrderRouteProperties.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.PanelFixVistaMultiLine1.ResumeLayout(False)
        Me.PanelFixVistaMultiLine1.PerformLayout()
        Me.TabUsers.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        CType(Me.gridUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabEmails.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        CType(Me.gridSalesReps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.PanelSMTPCredentials.ResumeLayout(False)
        Me.PanelSMTPCredentials.PerformLayout()
        Me.TabLicenses.ResumeLayout(False)
        Me.TabLicenses.PerformLayout()
        Me.GroupBox24.ResumeLayout(False)
        Me.GroupBox24.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TabPrinting.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        CType(Me.gridPrintQueue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox20.ResumeLayout(False)
        CType(Me.gridCrystalDefaultPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSupport.ResumeLayout(False)
        Me.PanelCheckForUpdates.ResumeLayout(False)
        Me.PanelCheckForUpdates.PerformLayout()
        Me.TabTaskScheduler.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.GroupBoxTaskCurrency.ResumeLayout(False)
        Me.GroupBoxTaskCurrency.PerformLayout()
        Me.GroupBoxTaskEmail.ResumeLayout(False)
        Me.GroupBoxTaskEmail.PerformLayout()
        Me.GroupBoxTaskDespatchEmail.ResumeLayout(False)
        Me.GroupBoxTaskDespatchEmail.PerformLayout()
        Me.GroupBoxTaskSQL.ResumeLayout(False)
        Me.GroupBoxTaskSQL.PerformLayout()
        CType(Me.gridTaskSQLParameters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxTaskCrystal.ResumeLayout(False)
        Me.GroupBoxTaskCrystal.PerformLayout()
        Me.GroupBoxTaskExport.ResumeLayout(False)
        Me.GroupBoxTaskExport.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
