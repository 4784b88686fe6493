Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponentPart4()

        ' 
        ' TableLayoutPanel4
        ' 
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0F))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(1020, 49)
        Me.TableLayoutPanel4.TabIndex = 222
        ' 
        ' btnUserAdd
        ' 
        Me.btnUserAdd.Location = New System.Drawing.Point(4, 4)
        Me.btnUserAdd.Margin = New System.Windows.Forms.Padding(4)
        Me.btnUserAdd.Name = "btnUserAdd"
        Me.btnUserAdd.Size = New System.Drawing.Size(99, 41)
        Me.btnUserAdd.TabIndex = 216
        Me.btnUserAdd.Text = "Add User"
        Me.btnUserAdd.UseVisualStyleBackColor = True
        ' 
        ' btnUserDelete
        ' 
        Me.btnUserDelete.Location = New System.Drawing.Point(114, 4)
        Me.btnUserDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.btnUserDelete.Name = "btnUserDelete"
        Me.btnUserDelete.Size = New System.Drawing.Size(99, 41)
        Me.btnUserDelete.TabIndex = 217
        Me.btnUserDelete.Text = "Delete"
        Me.btnUserDelete.UseVisualStyleBackColor = True
        ' 
        ' btnUserChangePIN
        ' 
        Me.btnUserChangePIN.Location = New System.Drawing.Point(224, 4)
        Me.btnUserChangePIN.Margin = New System.Windows.Forms.Padding(4)
        Me.btnUserChangePIN.Name = "btnUserChangePIN"
        Me.btnUserChangePIN.Size = New System.Drawing.Size(99, 41)
        Me.btnUserChangePIN.TabIndex = 218
        Me.btnUserChangePIN.Text = "Change PIN"
        Me.btnUserChangePIN.UseVisualStyleBackColor = True
        ' 
        ' btnLicenseReleaseAllHosts
        ' 
        Me.btnLicenseReleaseAllHosts.Location = New System.Drawing.Point(334, 4)
        Me.btnLicenseReleaseAllHosts.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLicenseReleaseAllHosts.Name = "btnLicenseReleaseAllHosts"
        Me.btnLicenseReleaseAllHosts.Size = New System.Drawing.Size(102, 41)
        Me.btnLicenseReleaseAllHosts.TabIndex = 219
        Me.btnLicenseReleaseAllHosts.Text = "Logoff all Users"
        Me.btnLicenseReleaseAllHosts.UseVisualStyleBackColor = True
        ' 
        ' btnUserSave
        ' 
        Me.btnUserSave.Image = My.Resources.Resources.saveHS
        Me.btnUserSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUserSave.Location = New System.Drawing.Point(914, 4)
        Me.btnUserSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnUserSave.Name = "btnUserSave"
        Me.btnUserSave.Size = New System.Drawing.Size(99, 41)
        Me.btnUserSave.TabIndex = 220
        Me.btnUserSave.Text = "Save"
        Me.btnUserSave.UseVisualStyleBackColor = True
        ' 
        ' gridUsers
        ' 
        Me.gridUsers.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.gridUsers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridUsers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridUsers.Location = New System.Drawing.Point(11, 17)
        Me.gridUsers.Margin = New System.Windows.Forms.Padding(4)
        Me.gridUsers.Name = "gridUsers"
        Me.gridUsers.Size = New System.Drawing.Size(1199, 605)
        Me.gridUsers.TabIndex = 221
        ' 
        ' TabEmails
        ' 
        Me.TabEmails.Controls.Add(Me.TableLayoutPanel5)
        Me.TabEmails.Location = New System.Drawing.Point(4, 25)
        Me.TabEmails.Name = "TabEmails"
        Me.TabEmails.Size = New System.Drawing.Size(1020, 676)
        Me.TabEmails.TabIndex = 8
        Me.TabEmails.Text = "Emails"
        Me.TabEmails.UseVisualStyleBackColor = True
        ' 
        ' TableLayoutPanel5
        ' 
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0F))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0F))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0F))
        Me.TableLayoutPanel5.Controls.Add(Me.btnEmailsSave, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.GroupBox17, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.GroupBox18, 0, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 3
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0F))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 147.0F))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0F))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(1020, 676)
        Me.TableLayoutPanel5.TabIndex = 226
        ' 
        ' btnEmailsSave
        ' 
        Me.btnEmailsSave.Image = My.Resources.Resources.saveHS
        Me.btnEmailsSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmailsSave.Location = New System.Drawing.Point(4, 639)
        Me.btnEmailsSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnEmailsSave.Name = "btnEmailsSave"
        Me.btnEmailsSave.Size = New System.Drawing.Size(74, 31)
        Me.btnEmailsSave.TabIndex = 14
        Me.btnEmailsSave.Text = "Save"
        Me.btnEmailsSave.UseVisualStyleBackColor = True
        ' 
        ' GroupBox17
        ' 
        Me.GroupBox17.Controls.Add(Me.optDespatchEmail_UseCustomersEmail)
        Me.GroupBox17.Controls.Add(Me.comboDespatchEmail_SalesReps_ToCcBcc)
        Me.GroupBox17.Controls.Add(Me.gridSalesReps)
        Me.GroupBox17.Controls.Add(Me.Label96)
        Me.GroupBox17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox17.Location = New System.Drawing.Point(412, 4)
        Me.GroupBox17.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox17.Size = New System.Drawing.Size(400, 480)
        Me.GroupBox17.TabIndex = 34
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Sales Reps"
        ' 
        ' optDespatchEmail_UseCustomersEmail
        ' 
        Me.optDespatchEmail_UseCustomersEmail.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles))
        Me.optDespatchEmail_UseCustomersEmail.AutoSize = True
        Me.optDespatchEmail_UseCustomersEmail.Location = New System.Drawing.Point(8, 451)
        Me.optDespatchEmail_UseCustomersEmail.Name = "optDespatchEmail_UseCustomersEmail"
        Me.optDespatchEmail_UseCustomersEmail.Size = New System.Drawing.Size(301, 20)
        Me.optDespatchEmail_UseCustomersEmail.TabIndex = 7
        Me.optDespatchEmail_UseCustomersEmail.Text = "Use E_Mail field on the Sage Customer record"
        Me.optDespatchEmail_UseCustomersEmail.UseVisualStyleBackColor = True
        ' 
        ' comboDespatchEmail_SalesReps_ToCcBcc
        ' 
        Me.comboDespatchEmail_SalesReps_ToCcBcc.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.comboDespatchEmail_SalesReps_ToCcBcc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboDespatchEmail_SalesReps_ToCcBcc.FormattingEnabled = True
        Me.comboDespatchEmail_SalesReps_ToCcBcc.Location = New System.Drawing.Point(330, 420)
        Me.comboDespatchEmail_SalesReps_ToCcBcc.Margin = New System.Windows.Forms.Padding(4)
        Me.comboDespatchEmail_SalesReps_ToCcBcc.Name = "comboDespatchEmail_SalesReps_ToCcBcc"
        Me.comboDespatchEmail_SalesReps_ToCcBcc.Size = New System.Drawing.Size(62, 24)
        Me.comboDespatchEmail_SalesReps_ToCcBcc.TabIndex = 20
        ' 
        ' gridSalesReps
        ' 
        Me.gridSalesReps.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.gridSalesReps.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridSalesReps.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridSalesReps.Location = New System.Drawing.Point(8, 23)
        Me.gridSalesReps.Margin = New System.Windows.Forms.Padding(4)
        Me.gridSalesReps.Name = "gridSalesReps"
        Me.gridSalesReps.Size = New System.Drawing.Size(384, 389)
        Me.gridSalesReps.TabIndex = 13
        ' 
        ' Label96
        ' 
        Me.Label96.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles))
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(10, 423)
        Me.Label96.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(277, 16)
        Me.Label96.TabIndex = 32
        Me.Label96.Text = "Method to send these emails to Sales Reps ?"
        ' 
        ' GroupBox18
        ' 
        Me.GroupBox18.Controls.Add(Me.PanelSMTPCredentials)
        Me.GroupBox18.Controls.Add(Me.optSMTPLogon)
        Me.GroupBox18.Controls.Add(Me.txtSMTPport)
        Me.GroupBox18.Controls.Add(Me.Label89)
        Me.GroupBox18.Controls.Add(Me.txtSMTPServer)
        Me.GroupBox18.Controls.Add(Me.Label88)
        Me.GroupBox18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox18.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox18.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox18.Size = New System.Drawing.Size(400, 480)
        Me.GroupBox18.TabIndex = 224
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "SMTP Mail Server"
        ' 
        ' PanelSMTPCredentials
        ' 
        Me.PanelSMTPCredentials.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.PanelSMTPCredentials.Controls.Add(Me.Label94)
        Me.PanelSMTPCredentials.Controls.Add(Me.Label90)
        Me.PanelSMTPCredentials.Controls.Add(Me.txtSMTPPassword)
        Me.PanelSMTPCredentials.Controls.Add(Me.txtSMTPUserName)
        Me.PanelSMTPCredentials.Location = New System.Drawing.Point(26, 102)
        Me.PanelSMTPCredentials.Name = "PanelSMTPCredentials"
        Me.PanelSMTPCredentials.Size = New System.Drawing.Size(370, 30)
        Me.PanelSMTPCredentials.TabIndex = 38
        ' 
        ' Label94
        ' 
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(2, 7)
        Me.Label94.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(74, 16)
        Me.Label94.TabIndex = 33
        Me.Label94.Text = "Username:"
        ' 
        ' Label90
        ' 
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(199, 7)
        Me.Label90.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(68, 16)
        Me.Label90.TabIndex = 34
        Me.Label90.Text = "Password"
        ' 
        ' txtSMTPPassword
        ' 
        Me.txtSMTPPassword.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.txtSMTPPassword.Location = New System.Drawing.Point(269, 4)
        Me.txtSMTPPassword.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSMTPPassword.MaxLength = 50
        Me.txtSMTPPassword.Name = "txtSMTPPassword"
        Me.txtSMTPPassword.PasswordChar = "*"c
        Me.txtSMTPPassword.Size = New System.Drawing.Size(97, 22)
        Me.txtSMTPPassword.TabIndex = 12
        Me.txtSMTPPassword.Text = "TextBox1"
        ' 
        ' txtSMTPUserName
        ' 
        Me.txtSMTPUserName.Location = New System.Drawing.Point(84, 4)
        Me.txtSMTPUserName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSMTPUserName.MaxLength = 50
        Me.txtSMTPUserName.Name = "txtSMTPUserName"
        Me.txtSMTPUserName.Size = New System.Drawing.Size(107, 22)
        Me.txtSMTPUserName.TabIndex = 11
        Me.txtSMTPUserName.Text = "txtSMTPUserName"
        ' 
        ' optSMTPLogon
        ' 
        Me.optSMTPLogon.AutoSize = True
        Me.optSMTPLogon.Location = New System.Drawing.Point(26, 79)
        Me.optSMTPLogon.Name = "optSMTPLogon"
        Me.optSMTPLogon.Size = New System.Drawing.Size(136, 20)
        Me.optSMTPLogon.TabIndex = 10
        Me.optSMTPLogon.Text = "Logon Credentials"
        Me.optSMTPLogon.UseVisualStyleBackColor = True
        ' 
        ' txtSMTPport
        ' 
        Me.txtSMTPport.AllowNothing = False
        Me.txtSMTPport.AllowZero = False
        Me.txtSMTPport.Anchor = (CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.txtSMTPport.DecimalPlaces = 0
        Me.txtSMTPport.Increments = 0.0R
        Me.txtSMTPport.Location = New System.Drawing.Point(348, 50)
        Me.txtSMTPport.MaxLength = 9
        Me.txtSMTPport.MaxValue = 0.0R
        Me.txtSMTPport.Name = "txtSMTPport"
        Me.txtSMTPport.Size = New System.Drawing.Size(48, 22)
        Me.txtSMTPport.TabIndex = 9
        Me.txtSMTPport.Text = "0.00"
        ' 
        ' Label89
        ' 
        Me.Label89.Anchor = (CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(306, 53)
        Me.Label89.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(35, 16)
        Me.Label89.TabIndex = 31
        Me.Label89.Text = "Port:"
        ' 
        ' txtSMTPServer
        ' 
        Me.txtSMTPServer.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.txtSMTPServer.Location = New System.Drawing.Point(26, 50)
        Me.txtSMTPServer.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSMTPServer.MaxLength = 50
        Me.txtSMTPServer.Name = "txtSMTPServer"
        Me.txtSMTPServer.Size = New System.Drawing.Size(272, 22)
        Me.txtSMTPServer.TabIndex = 8
        Me.txtSMTPServer.Text = "txtSMTPServer"
        ' 
        ' Label88
        ' 
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(23, 30)
        Me.Label88.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(92, 16)
        Me.Label88.TabIndex = 29
        Me.Label88.Text = "SMTP Server:"
        ' 
        ' TabLicenses
        ' 
        Me.TabLicenses.Controls.Add(Me.GroupBox24)
        Me.TabLicenses.Controls.Add(Me.GroupBox8)
        Me.TabLicenses.Controls.Add(Me.GroupBox7)
        Me.TabLicenses.Controls.Add(Me.Label40)
        Me.TabLicenses.Location = New System.Drawing.Point(4, 25)
        Me.TabLicenses.Margin = New System.Windows.Forms.Padding(4)
        Me.TabLicenses.Name = "TabLicenses"
        Me.TabLicenses.Size = New System.Drawing.Size(1020, 676)
        Me.TabLicenses.TabIndex = 2
        Me.TabLicenses.Text = "Licences"
        Me.TabLicenses.UseVisualStyleBackColor = True
        ' 
        ' GroupBox24
        ' 
        Me.GroupBox24.Controls.Add(Me.lblOneWayExpiryDate)
        Me.GroupBox24.Controls.Add(Me.btnOneWaySerialSave)
        Me.GroupBox24.Controls.Add(Me.txtOneWaySerial)
        Me.GroupBox24.Location = New System.Drawing.Point(9, 188)
        Me.GroupBox24.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox24.Size = New System.Drawing.Size(535, 86)
        Me.GroupBox24.TabIndex = 225
        Me.GroupBox24.TabStop = False
        Me.GroupBox24.Text = "Subscription Licence"
        ' 
        ' lblOneWayExpiryDate
        ' 
        Me.lblOneWayExpiryDate.AutoSize = True
        Me.lblOneWayExpiryDate.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblOneWayExpiryDate.Location = New System.Drawing.Point(14, 60)
        Me.lblOneWayExpiryDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOneWayExpiryDate.Name = "lblOneWayExpiryDate"
        Me.lblOneWayExpiryDate.Size = New System.Drawing.Size(141, 16)
        Me.lblOneWayExpiryDate.TabIndex = 224
        Me.lblOneWayExpiryDate.Text = "lblOneWayExpiryDate"
        ' 
        ' btnOneWaySerialSave
        ' 
        Me.btnOneWaySerialSave.Location = New System.Drawing.Point(428, 26)
        Me.btnOneWaySerialSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOneWaySerialSave.Name = "btnOneWaySerialSave"
        Me.btnOneWaySerialSave.Size = New System.Drawing.Size(91, 34)
        Me.btnOneWaySerialSave.TabIndex = 223
        Me.btnOneWaySerialSave.Text = "Save"
        Me.btnOneWaySerialSave.UseVisualStyleBackColor = True
        ' 
        ' txtOneWaySerial
        ' 
        Me.txtOneWaySerial.Font = New System.Drawing.Font("Courier New", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Me.txtOneWaySerial.Location = New System.Drawing.Point(16, 32)
        Me.txtOneWaySerial.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOneWaySerial.MaxLength = 27
        Me.txtOneWaySerial.Name = "txtOneWaySerial"
        Me.txtOneWaySerial.Size = New System.Drawing.Size(394, 24)
        Me.txtOneWaySerial.TabIndex = 22
        Me.txtOneWaySerial.Text = "txtOneWaySerial"
        ' 
        ' GroupBox8
        ' 
        Me.GroupBox8.Controls.Add(Me.listLicense)
        Me.GroupBox8.Controls.Add(Me.btnLicenseSave)
        Me.GroupBox8.Controls.Add(Me.btnLicenseAddNew)
        Me.GroupBox8.Location = New System.Drawing.Point(9, 282)
        Me.GroupBox8.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox8.Size = New System.Drawing.Size(535, 292)
        Me.GroupBox8.TabIndex = 224
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Licences for Additional Modules"
        ' 
        ' listLicense
        ' 
        Me.listLicense.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.listLicense.Font = New System.Drawing.Font("Courier New", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Me.listLicense.FormattingEnabled = True
        Me.listLicense.ItemHeight = 17
        Me.listLicense.Location = New System.Drawing.Point(16, 23)
        Me.listLicense.Margin = New System.Windows.Forms.Padding(4)
        Me.listLicense.Name = "listLicense"
        Me.listLicense.Size = New System.Drawing.Size(503, 208)
        Me.listLicense.TabIndex = 225
        ' 
        ' btnLicenseSave
        ' 
        Me.btnLicenseSave.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.btnLicenseSave.Image = My.Resources.Resources.saveHS
        Me.btnLicenseSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLicenseSave.Location = New System.Drawing.Point(428, 250)
        Me.btnLicenseSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLicenseSave.Name = "btnLicenseSave"
        Me.btnLicenseSave.Size = New System.Drawing.Size(91, 34)
        Me.btnLicenseSave.TabIndex = 224
        Me.btnLicenseSave.Text = "Save"
        Me.btnLicenseSave.UseVisualStyleBackColor = True
        ' 
        ' btnLicenseAddNew
        ' 
        Me.btnLicenseAddNew.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles))
        Me.btnLicenseAddNew.Location = New System.Drawing.Point(15, 250)
        Me.btnLicenseAddNew.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLicenseAddNew.Name = "btnLicenseAddNew"
        Me.btnLicenseAddNew.Size = New System.Drawing.Size(91, 34)
        Me.btnLicenseAddNew.TabIndex = 223
        Me.btnLicenseAddNew.Text = "Add Licence"
        Me.btnLicenseAddNew.UseVisualStyleBackColor = True
        ' 
        ' GroupBox7
        ' 
        Me.GroupBox7.Controls.Add(Me.labCompanyLicenseUpdate)
        Me.GroupBox7.Controls.Add(Me.btnCompanySave)
        Me.GroupBox7.Controls.Add(Me.Label43)
        Me.GroupBox7.Controls.Add(Me.labCompanyName)
        Me.GroupBox7.Controls.Add(Me.txtCompanyLicense)
        Me.GroupBox7.Controls.Add(Me.Label44)
        Me.GroupBox7.Location = New System.Drawing.Point(9, 8)
        Me.GroupBox7.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox7.Size = New System.Drawing.Size(535, 172)
        Me.GroupBox7.TabIndex = 3
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Sage Company"
        ' 
        ' labCompanyLicenseUpdate
        ' 
        Me.labCompanyLicenseUpdate.AutoSize = True
        Me.labCompanyLicenseUpdate.ForeColor = System.Drawing.SystemColors.Highlight
        Me.labCompanyLicenseUpdate.Location = New System.Drawing.Point(178, 113)
        Me.labCompanyLicenseUpdate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labCompanyLicenseUpdate.Name = "labCompanyLicenseUpdate"
        Me.labCompanyLicenseUpdate.Size = New System.Drawing.Size(177, 16)
        Me.labCompanyLicenseUpdate.TabIndex = 224
        Me.labCompanyLicenseUpdate.Text = "labCompanyLicenseUpdate"
        ' 
        ' btnCompanySave
        ' 
        Me.btnCompanySave.Location = New System.Drawing.Point(428, 43)
        Me.btnCompanySave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCompanySave.Name = "btnCompanySave"
        Me.btnCompanySave.Size = New System.Drawing.Size(91, 34)
        Me.btnCompanySave.TabIndex = 223
        Me.btnCompanySave.Text = "Save"
        Me.btnCompanySave.UseVisualStyleBackColor = True
        ' 
        ' Label43
        ' 
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(14, 88)
        Me.Label43.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(145, 16)
        Me.Label43.TabIndex = 212
        Me.Label43.Text = "Company License Key:"
        ' 
        ' labCompanyName
        ' 
        Me.labCompanyName.BackColor = System.Drawing.SystemColors.Window
        Me.labCompanyName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labCompanyName.Location = New System.Drawing.Point(16, 49)
        Me.labCompanyName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labCompanyName.Name = "labCompanyName"
        Me.labCompanyName.Size = New System.Drawing.Size(394, 22)
        Me.labCompanyName.TabIndex = 211
        Me.labCompanyName.Text = "labCompanyName"
        Me.labCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' txtCompanyLicense
        ' 
        Me.txtCompanyLicense.Font = New System.Drawing.Font("Courier New", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Me.txtCompanyLicense.Location = New System.Drawing.Point(182, 85)
        Me.txtCompanyLicense.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCompanyLicense.Name = "txtCompanyLicense"
        Me.txtCompanyLicense.Size = New System.Drawing.Size(228, 24)
        Me.txtCompanyLicense.TabIndex = 22
        Me.txtCompanyLicense.Text = "txtCompanyLicense"
        ' 
        ' Label44
        ' 
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(12, 21)
        Me.Label44.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(142, 16)
        Me.Label44.TabIndex = 14
        Me.Label44.Text = "Sage Company Name"
        ' 
        ' Label40
        ' 
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(569, 8)
        Me.Label40.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(218, 16)
        Me.Label40.TabIndex = 16
        Me.Label40.Text = "For Sales please call 01632 960000"
        ' 
        ' TabPrinting
        ' 
        Me.TabPrinting.Controls.Add(Me.GroupBox19)
        Me.TabPrinting.Controls.Add(Me.GroupBox20)
        Me.TabPrinting.Location = New System.Drawing.Point(4, 25)
        Me.TabPrinting.Name = "TabPrinting"
        Me.TabPrinting.Size = New System.Drawing.Size(1020, 676)
        Me.TabPrinting.TabIndex = 9
        Me.TabPrinting.Text = "Printing"
        Me.TabPrinting.UseVisualStyleBackColor = True
        ' 
        ' GroupBox19
        ' 
        Me.GroupBox19.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.GroupBox19.Controls.Add(Me.lblRestartProgress)
        Me.GroupBox19.Controls.Add(Me.ProgressBarRestartService)
        Me.GroupBox19.Controls.Add(Me.btnPrintQueueRestartService)
        Me.GroupBox19.Controls.Add(Me.btnPrintQueueRefresh)
        Me.GroupBox19.Controls.Add(Me.btnPrintQueueReTry)
        Me.GroupBox19.Controls.Add(Me.btnPrintQueueDelete)
        Me.GroupBox19.Controls.Add(Me.gridPrintQueue)
        Me.GroupBox19.Location = New System.Drawing.Point(9, 201)
        Me.GroupBox19.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox19.Size = New System.Drawing.Size(1002, 466)
        Me.GroupBox19.TabIndex = 36
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Print Queue"
        ' 
        ' lblRestartProgress
        ' 
        Me.lblRestartProgress.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles))
        Me.lblRestartProgress.AutoSize = True
        Me.lblRestartProgress.Location = New System.Drawing.Point(347, 445)
        Me.lblRestartProgress.Name = "lblRestartProgress"
        Me.lblRestartProgress.Size = New System.Drawing.Size(120, 16)
        Me.lblRestartProgress.TabIndex = 20
        Me.lblRestartProgress.Text = "lblRestartProgress"
        ' 
        ' ProgressBarRestartService
        ' 
        Me.ProgressBarRestartService.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles))
        Me.ProgressBarRestartService.Location = New System.Drawing.Point(347, 433)
        Me.ProgressBarRestartService.Name = "ProgressBarRestartService"
        Me.ProgressBarRestartService.Size = New System.Drawing.Size(92, 12)
        Me.ProgressBarRestartService.TabIndex = 19
        ' 
        ' btnPrintQueueRestartService
        ' 
        Me.btnPrintQueueRestartService.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles))
        Me.btnPrintQueueRestartService.Image = My.Resources.Resources.windows_services
        Me.btnPrintQueueRestartService.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintQueueRestartService.Location = New System.Drawing.Point(260, 430)
        Me.btnPrintQueueRestartService.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPrintQueueRestartService.Name = "btnPrintQueueRestartService"
        Me.btnPrintQueueRestartService.Size = New System.Drawing.Size(80, 31)
        Me.btnPrintQueueRestartService.TabIndex = 18
        Me.btnPrintQueueRestartService.Text = "Restart"
        Me.btnPrintQueueRestartService.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrintQueueRestartService.UseVisualStyleBackColor = True
        ' 
        ' btnPrintQueueRefresh
        ' 
        Me.btnPrintQueueRefresh.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles))
        Me.btnPrintQueueRefresh.Image = My.Resources.Resources.refresh
        Me.btnPrintQueueRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintQueueRefresh.Location = New System.Drawing.Point(172, 430)
        Me.btnPrintQueueRefresh.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPrintQueueRefresh.Name = "btnPrintQueueRefresh"
        Me.btnPrintQueueRefresh.Size = New System.Drawing.Size(80, 31)
        Me.btnPrintQueueRefresh.TabIndex = 17
        Me.btnPrintQueueRefresh.Text = "Refresh"
        Me.btnPrintQueueRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrintQueueRefresh.UseVisualStyleBackColor = True
        ' 
        ' btnPrintQueueReTry
        ' 
        Me.btnPrintQueueReTry.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles))
        Me.btnPrintQueueReTry.Image = My.Resources.Resources.PrintHS
        Me.btnPrintQueueReTry.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintQueueReTry.Location = New System.Drawing.Point(90, 430)
        Me.btnPrintQueueReTry.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPrintQueueReTry.Name = "btnPrintQueueReTry"
        Me.btnPrintQueueReTry.Size = New System.Drawing.Size(74, 31)
        Me.btnPrintQueueReTry.TabIndex = 16
        Me.btnPrintQueueReTry.Text = "Re-try"
        Me.btnPrintQueueReTry.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrintQueueReTry.UseVisualStyleBackColor = True
        ' 
        ' btnPrintQueueDelete
        ' 
        Me.btnPrintQueueDelete.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles))
        Me.btnPrintQueueDelete.Image = My.Resources.Resources.DeleteHS
        Me.btnPrintQueueDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintQueueDelete.Location = New System.Drawing.Point(8, 430)
        Me.btnPrintQueueDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPrintQueueDelete.Name = "btnPrintQueueDelete"
        Me.btnPrintQueueDelete.Size = New System.Drawing.Size(74, 31)
        Me.btnPrintQueueDelete.TabIndex = 15
        Me.btnPrintQueueDelete.Text = "Delete"
        Me.btnPrintQueueDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrintQueueDelete.UseVisualStyleBackColor = True
        ' 
        ' gridPrintQueue
        ' 
        Me.gridPrintQueue.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.gridPrintQueue.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridPrintQueue.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridPrintQueue.Location = New System.Drawing.Point(9, 23)
        Me.gridPrintQueue.Margin = New System.Windows.Forms.Padding(4)
        Me.gridPrintQueue.Name = "gridPrintQueue"
        Me.gridPrintQueue.Size = New System.Drawing.Size(986, 403)
        Me.gridPrintQueue.TabIndex = 13
        ' 
        ' GroupBox20
        ' 
        Me.GroupBox20.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.GroupBox20.Controls.Add(Me.btnSaveCrystalDefaultPrinters)
        Me.GroupBox20.Controls.Add(Me.gridCrystalDefaultPrinters)
        Me.GroupBox20.Location = New System.Drawing.Point(9, 4)
        Me.GroupBox20.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox20.Size = New System.Drawing.Size(1002, 189)
        Me.GroupBox20.TabIndex = 35
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Default Printers for Labels && Reports"
        ' 
        ' btnSaveCrystalDefaultPrinters
        ' 
        Me.btnSaveCrystalDefaultPrinters.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles))
        Me.btnSaveCrystalDefaultPrinters.Image = My.Resources.Resources.saveHS
        Me.btnSaveCrystalDefaultPrinters.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveCrystalDefaultPrinters.Location = New System.Drawing.Point(8, 153)
        Me.btnSaveCrystalDefaultPrinters.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSaveCrystalDefaultPrinters.Name = "btnSaveCrystalDefaultPrinters"
        Me.btnSaveCrystalDefaultPrinters.Size = New System.Drawing.Size(74, 31)
        Me.btnSaveCrystalDefaultPrinters.TabIndex = 15
        Me.btnSaveCrystalDefaultPrinters.Text = "Save"
        Me.btnSaveCrystalDefaultPrinters.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveCrystalDefaultPrinters.UseVisualStyleBackColor = True
        ' 
        ' gridCrystalDefaultPrinters
        ' 
        Me.gridCrystalDefaultPrinters.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.gridCrystalDefaultPrinters.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridCrystalDefaultPrinters.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridCrystalDefaultPrinters.Location = New System.Drawing.Point(9, 23)
        Me.gridCrystalDefaultPrinters.Margin = New System.Windows.Forms.Padding(4)
        Me.gridCrystalDefaultPrinters.Name = "gridCrystalDefaultPrinters"
        Me.gridCrystalDefaultPrinters.Size = New System.Drawing.Size(986, 126)
        Me.gridCrystalDefaultPrinters.TabIndex = 13
        ' 
        ' TabSupport
        ' 
        Me.TabSupport.Controls.Add(Me.PanelCheckForUpdates)
        Me.TabSupport.Location = New System.Drawing.Point(4, 25)
        Me.TabSupport.Margin = New System.Windows.Forms.Padding(4)
        Me.TabSupport.Name = "TabSupport"
        Me.TabSupport.Size = New System.Drawing.Size(1020, 676)
        Me.TabSupport.TabIndex = 6
        Me.TabSupport.Text = "Support"
        Me.TabSupport.UseVisualStyleBackColor = True
        ' 
        ' PanelCheckForUpdates
        ' 
        Me.PanelCheckForUpdates.Anchor = (CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.PanelCheckForUpdates.Controls.Add(Me.Label78)
        Me.PanelCheckForUpdates.Controls.Add(Me.Label79)
        Me.PanelCheckForUpdates.Controls.Add(Me.labSettingsTCversion)
        Me.PanelCheckForUpdates.Location = New System.Drawing.Point(732, 16)
        Me.PanelCheckForUpdates.Name = "PanelCheckForUpdates"
        Me.PanelCheckForUpdates.Size = New System.Drawing.Size(280, 85)
        Me.PanelCheckForUpdates.TabIndex = 30
        ' 
        ' Label78
        ' 
        Me.Label78.Location = New System.Drawing.Point(9, 9)
        Me.Label78.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(267, 46)
        Me.Label78.TabIndex = 26
        Me.Label78.Text = "For help and assistance please call Example Support Co. Tel: 01632 960000"
        ' 
        ' Label79
        ' 
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(9, 55)
        Me.Label79.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(100, 16)
        Me.Label79.TabIndex = 27
        Me.Label79.Text = "Server Version:"
        ' 
        ' labSettingsTCversion
        ' 
        Me.labSettingsTCversion.AutoSize = True
        Me.labSettingsTCversion.Location = New System.Drawing.Point(122, 55)
        Me.labSettingsTCversion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labSettingsTCversion.Name = "labSettingsTCversion"
        Me.labSettingsTCversion.Size = New System.Drawing.Size(137, 16)
        Me.labSettingsTCversion.TabIndex = 28
        Me.labSettingsTCversion.Text = "labSettingsTCversion"
        ' 
        ' TabTaskScheduler
        ' 
        Me.TabTaskScheduler.Controls.Add(Me.SplitContainer1)
        Me.TabTaskScheduler.Location = New System.Drawing.Point(4, 25)
        Me.TabTaskScheduler.Name = "TabTaskScheduler"
        Me.TabTaskScheduler.Size = New System.Drawing.Size(1020, 676)
        Me.TabTaskScheduler.TabIndex = 10
        Me.TabTaskScheduler.Text = "Task Scheduler"
        Me.TabTaskScheduler.UseVisualStyleBackColor = True
        ' 
        ' SplitContainer1
        ' 
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        ' 
        ' SplitContainer1.Panel1
        ' 
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox22)
        ' 
        ' SplitContainer1.Panel2
        ' 
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox23)
        Me.SplitContainer1.Size = New System.Drawing.Size(1020, 676)
        Me.SplitContainer1.SplitterDistance = 340
        Me.SplitContainer1.TabIndex = 0
        ' 
        ' GroupBox22
        ' 
        Me.GroupBox22.Controls.Add(Me.btnTaskSchedulerAddNew)
        Me.GroupBox22.Controls.Add(Me.ListTaskScheduler)
        Me.GroupBox22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox22.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox22.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox22.Size = New System.Drawing.Size(340, 676)
        Me.GroupBox22.TabIndex = 2
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "Tasks"
        ' 
        ' btnTaskSchedulerAddNew
        ' 
        Me.btnTaskSchedulerAddNew.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles))
        Me.btnTaskSchedulerAddNew.Location = New System.Drawing.Point(29, 631)
        Me.btnTaskSchedulerAddNew.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTaskSchedulerAddNew.Name = "btnTaskSchedulerAddNew"
        Me.btnTaskSchedulerAddNew.Size = New System.Drawing.Size(91, 34)
        Me.btnTaskSchedulerAddNew.TabIndex = 1
        Me.btnTaskSchedulerAddNew.Text = "New"
        Me.btnTaskSchedulerAddNew.UseVisualStyleBackColor = True
        ' 
        ' ListTaskScheduler
        ' 
        Me.ListTaskScheduler.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.ListTaskScheduler.FormattingEnabled = True
        Me.ListTaskScheduler.ItemHeight = 16
        Me.ListTaskScheduler.Location = New System.Drawing.Point(9, 27)
        Me.ListTaskScheduler.Margin = New System.Windows.Forms.Padding(4)
        Me.ListTaskScheduler.Name = "ListTaskScheduler"
        Me.ListTaskScheduler.Size = New System.Drawing.Size(323, 548)
        Me.ListTaskScheduler.TabIndex = 0
        ' 
        ' GroupBox23
        ' 
        Me.GroupBox23.Controls.Add(Me.TableLayoutPanel6)
        Me.GroupBox23.Controls.Add(Me.Label116)
        Me.GroupBox23.Controls.Add(Me.comboTaskType)
        Me.GroupBox23.Controls.Add(Me.txtTaskID)
        Me.GroupBox23.Controls.Add(Me.Label111)
        Me.GroupBox23.Controls.Add(Me.btnTaskSchedulerSave)
        Me.GroupBox23.Controls.Add(Me.btnTaskSchedulerCancel)
        Me.GroupBox23.Controls.Add(Me.txtTaskDescription)
        Me.GroupBox23.Controls.Add(Me.Label110)
        Me.GroupBox23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox23.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox23.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox23.Size = New System.Drawing.Size(676, 676)
        Me.GroupBox23.TabIndex = 3
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "Task Details"
        ' 
        ' TableLayoutPanel6
        ' 
        Me.TableLayoutPanel6.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 42.25352F))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 57.74648F))
        Me.TableLayoutPanel6.Controls.Add(Me.GroupBoxTaskCurrency, 1, 4)
        Me.TableLayoutPanel6.Controls.Add(Me.GroupBoxTaskEmail, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.GroupBoxTaskDespatchEmail, 1, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.GroupBoxTaskSQL, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.GroupBoxTaskCrystal, 1, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.GroupBoxTaskExport, 1, 3)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(19, 82)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 5
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0F))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0F))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 128.0F))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 74.0F))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0F))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0F))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(639, 542)
        Me.TableLayoutPanel6.TabIndex = 236
        ' 
        ' GroupBoxTaskCurrency
        ' 
        Me.GroupBoxTaskCurrency.Controls.Add(Me.txtTaskCurrencyAddPercent)
        Me.GroupBoxTaskCurrency.Controls.Add(Me.Label83)
        Me.GroupBoxTaskCurrency.Controls.Add(Me.Label91)
        Me.GroupBoxTaskCurrency.Controls.Add(Me.txtTaskCurrencyVariationPercent)
        Me.GroupBoxTaskCurrency.Controls.Add(Me.Label92)
        Me.GroupBoxTaskCurrency.Controls.Add(Me.txtTaskCurrenctCodes)
        Me.GroupBoxTaskCurrency.Controls.Add(Me.Label93)
        Me.GroupBoxTaskCurrency.Controls.Add(Me.Label95)
        Me.GroupBoxTaskCurrency.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxTaskCurrency.Location = New System.Drawing.Point(273, 471)
        Me.GroupBoxTaskCurrency.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxTaskCurrency.Name = "GroupBoxTaskCurrency"
        Me.GroupBoxTaskCurrency.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBoxTaskCurrency.Size = New System.Drawing.Size(362, 67)
        Me.GroupBoxTaskCurrency.TabIndex = 236
        Me.GroupBoxTaskCurrency.TabStop = False
        Me.GroupBoxTaskCurrency.Text = "Auto update Sage exchange rate"
        ' 
        ' txtTaskCurrencyAddPercent
        ' 
        Me.txtTaskCurrencyAddPercent.AllowNothing = False
        Me.txtTaskCurrencyAddPercent.AllowZero = False
        Me.txtTaskCurrencyAddPercent.DecimalPlaces = 0
        Me.txtTaskCurrencyAddPercent.Increments = 0.0R
        Me.txtTaskCurrencyAddPercent.Location = New System.Drawing.Point(254, 42)
        Me.txtTaskCurrencyAddPercent.MaxLength = 9
        Me.txtTaskCurrencyAddPercent.MaxValue = 100.0R
        Me.txtTaskCurrencyAddPercent.Name = "txtTaskCurrencyAddPercent"
        Me.txtTaskCurrencyAddPercent.Size = New System.Drawing.Size(46, 22)
        Me.txtTaskCurrencyAddPercent.TabIndex = 244
        Me.txtTaskCurrencyAddPercent.Text = "0.00"
        ' 
        ' Label83
        ' 
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(298, 45)
        Me.Label83.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(20, 16)
        Me.Label83.TabIndex = 245
        Me.Label83.Text = "%"
        ' 
        ' Label91
        ' 
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(214, 45)
        Me.Label91.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(33, 16)
        Me.Label91.TabIndex = 243
        Me.Label91.Text = "Add"
        ' 
        ' txtTaskCurrencyVariationPercent
        ' 
        Me.txtTaskCurrencyVariationPercent.AllowNothing = False
        Me.txtTaskCurrencyVariationPercent.AllowZero = False
        Me.txtTaskCurrencyVariationPercent.DecimalPlaces = 0
        Me.txtTaskCurrencyVariationPercent.Increments = 0.0R
        Me.txtTaskCurrencyVariationPercent.Location = New System.Drawing.Point(134, 42)
        Me.txtTaskCurrencyVariationPercent.MaxLength = 9
        Me.txtTaskCurrencyVariationPercent.MaxValue = 100.0R
        Me.txtTaskCurrencyVariationPercent.Name = "txtTaskCurrencyVariationPercent"
        Me.txtTaskCurrencyVariationPercent.Size = New System.Drawing.Size(46, 22)
        Me.txtTaskCurrencyVariationPercent.TabIndex = 241
        Me.txtTaskCurrencyVariationPercent.Text = "0.00"
        ' 
        ' Label92
        ' 
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(15, 45)
        Me.Label92.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(105, 16)
        Me.Label92.TabIndex = 240
        Me.Label92.Text = "Update when +/-"
        ' 
        ' txtTaskCurrenctCodes
        ' 
        Me.txtTaskCurrenctCodes.Location = New System.Drawing.Point(134, 17)
        Me.txtTaskCurrenctCodes.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTaskCurrenctCodes.MaxLength = 100
        Me.txtTaskCurrenctCodes.Name = "txtTaskCurrenctCodes"
        Me.txtTaskCurrenctCodes.Size = New System.Drawing.Size(166, 22)
        Me.txtTaskCurrenctCodes.TabIndex = 51
        Me.txtTaskCurrenctCodes.Text = "txtTaskCurrenctCodes"
        ' 
        ' Label93
        ' 
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(15, 20)
        Me.Label93.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label93.Name = "Label93"
    End Sub

End Class
