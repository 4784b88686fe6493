Imports BarcodeAdmin_Sage200.ClassSystemSettings.SystemSettings.SettingsTypes
Imports BarcodeAdmin_Sage200.ClassSystemSettings.Objects.PrinterCopies
Imports Sage.Accounting.SOP
Imports Sage.Accounting.StockItems
Imports Sage.Accounting.SystemManager
Imports Sage.Common.Data
Imports BarcodeAdmin_Sage200.ClassSystemSettings.SystemSettings
Imports BarcodeAdmin_Sage200.ClassSystemSettings.General
Imports BarcodeAdmin_Sage200.ClassSystemSettings.Objects
Imports BarcodeAdmin_Sage200.Settings

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Shown only while the task type combo reads "EXCHRATE YAHOO";
    ''' comboTaskType_SelectedIndexChanged hides it for every other type, including an unrecognised
    ''' one.
    ''' </summary>
    Friend WithEvents GroupBoxTaskCurrency As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The two percentage boxes use BLNumericBox as well, while the currency code list beside them
    ''' is a plain TextBox. Only the percentages get the numeric control's handling.
    ''' </summary>
    Friend WithEvents txtTaskCurrencyAddPercent As BLControls_2005.BLNumericBox
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    ''' <summary>
    ''' Save reads the Text property first to tell a blank box from a zero. Only a non-blank box has
    ''' its Value passed on. A blank box leaves the -1 that btnTaskSchedulerSave_Click starts with.
    ''' </summary>
    Friend WithEvents txtTaskCurrencyVariationPercent As BLControls_2005.BLNumericBox
    Friend WithEvents Label92 As System.Windows.Forms.Label
    ''' <summary>
    ''' Passed unchanged to WriteTaskScheduler as the currency list. Nothing on this form splits or
    ''' checks the codes.
    ''' </summary>
    Friend WithEvents txtTaskCurrenctCodes As System.Windows.Forms.TextBox
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    ''' <summary>
    ''' Passed with txtTaskExportFilename to WriteTaskScheduler, and not checked here.
    ''' </summary>
    Friend WithEvents txtTaskExportFiletype As System.Windows.Forms.TextBox
    Friend WithEvents Label106 As System.Windows.Forms.Label
    ''' <summary>
    ''' Its Checked state is the last argument of WriteTaskScheduler, paired with
    ''' txtTaskOutputFilename.
    ''' </summary>
    Friend WithEvents optTaskOutputfilenameAppendDatetime As System.Windows.Forms.CheckBox
    Friend WithEvents txtTaskOutputFilename As System.Windows.Forms.TextBox
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Resets the queue entry of the grid's current row, then reloads the grid. With no current
    ''' row, it only reloads.
    ''' </summary>
    Friend WithEvents btnPrintQueueReTry As System.Windows.Forms.Button
    ''' <summary>
    ''' Deletes the current row's queue entry without asking for confirmation, then reloads the
    ''' grid.
    ''' </summary>
    Friend WithEvents btnPrintQueueDelete As System.Windows.Forms.Button
    ''' <summary>
    ''' The grid has the same thread rule as the progress bar. Refreshing it from a worker thread
    ''' without marshalling raises a cross-thread exception when debugging and gives unpredictable
    ''' results otherwise.
    ''' </summary>
    Friend WithEvents gridPrintQueue As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Each click fetches a new print queue table into the shared dtPrintQueue and rebinds the grid
    ''' to its DefaultView, so the current row position starts again.
    ''' </summary>
    Friend WithEvents btnPrintQueueRefresh As System.Windows.Forms.Button
    ''' <summary>
    ''' Sends a RESTARTSERVICE request through frmMain and returns at once, without waiting for the
    ''' reply.
    ''' </summary>
    Friend WithEvents btnPrintQueueRestartService As System.Windows.Forms.Button
    ''' <summary>
    ''' Windows Forms controls belong to the thread that created them. Progress from any background
    ''' work must be marshalled with Invoke or BeginInvoke before it touches this bar or the label
    ''' below.
    ''' </summary>
    Friend WithEvents ProgressBarRestartService As System.Windows.Forms.ProgressBar
    Friend WithEvents lblRestartProgress As System.Windows.Forms.Label
    Friend WithEvents GroupBox24 As System.Windows.Forms.GroupBox
    Friend WithEvents lblOneWayExpiryDate As System.Windows.Forms.Label
    Friend WithEvents btnOneWaySerialSave As System.Windows.Forms.Button
    ''' <summary>
    ''' The text is written only when Class1way.ValidateSerial accepts it.
    ''' </summary>
    Friend WithEvents txtOneWaySerial As System.Windows.Forms.TextBox
    Friend WithEvents ComboGDN_InvoiceWrite As System.Windows.Forms.ComboBox
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents opt_AlwaysHoldDespatchOnSOPsave As System.Windows.Forms.CheckBox
    Friend WithEvents Combo_Pallet_Label As System.Windows.Forms.ComboBox
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' Both default-priority boxes are numeric controls. The checkbox that follows them sits beside
    ''' these values and should be read together with them when priorities are handled.
    ''' </summary>
    Friend WithEvents txtNewLocations_DefaultPutAwayPriority As BLControls_2005.BLNumericBox
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents txtNewLocations_DefaultPickingPriority As BLControls_2005.BLNumericBox
    Friend WithEvents optStockMovementPermitZeroPriority As System.Windows.Forms.CheckBox
    Friend WithEvents ComboSOPItemQtyInput As System.Windows.Forms.ComboBox
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents ComboPOPItemQtyInput As System.Windows.Forms.ComboBox
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents optPromptGRN As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Cleared to empty for a new route by btnOrderRoutNew_Click.
    ''' </summary>
    Friend WithEvents txtOrderRouteWarehouse As System.Windows.Forms.TextBox
    Friend WithEvents Label125 As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level makes these private instance fields. They are not initialised here, so
    ''' any use before assignment throws a NullReferenceException.
    ''' </summary>
    Dim ClassSupport As ClassSupport
    ''' <summary>
    ''' The handlers shown here each create their own local ClassSQL and ClassSupport and never read
    ''' these two fields.
    ''' </summary>
    Dim ClassSQL As ClassSQL

#Region "Variables"
    ''' <summary>
    ''' Managed printing service name
    ''' </summary>
    Dim _PrintingServiceName As String
    ''' <summary>
    ''' These are plain fields without WithEvents, so no Handles clause can bind to these menus and
    ''' handlers must be attached with AddHandler. Being Public, other code can replace them, and
    ''' both stay Nothing until something assigns them.
    ''' </summary>
    Public ContextMenu_ListOrderRoutes As ContextMenu
    ''' <summary>
    ''' The MouseDown handlers of both lists test for Nothing first. Until a menu is assigned, a
    ''' right-click does nothing.
    ''' </summary>
    Public ContextMenu_ListTaskScheduler As ContextMenu
#End Region

#Region "Initialisation"
    ''' <summary>
    ''' Public and never set in this class, so it starts as False and any code holding the form can
    ''' change it. Nothing here resets it, so whatever sets it to True must also set it back.
    ''' </summary>
    Public IsLoading As Boolean
#End Region

    ''' <summary>
    ''' Core Server replies, shown as frmMain.TCPResponse shows the RESTARTSERVICE reply.
    ''' </summary>
    Public Sub LogoffTC2_Complete(ByVal inReply As Object)
        ' Only the caption differs between these reply callbacks. The parsing and the silent
        ' handling of failures are shared through ShowReplyResponse.
        ShowReplyResponse(inReply, "Log Off TC2")
    End Sub

    Public Sub LockOrder_Complete(ByVal inReply As Object)
        ShowReplyResponse(inReply, "Lock Order")
    End Sub

    ''' <summary>
    ''' Loads the reply as XML and shows the "response" attribute of its first node. For example,
    ''' &lt;X response="Done"/&gt; shows "Done" under the given caption. A reply that is not XML,
    ''' starts with an XML declaration or lacks the attribute throws. The exception is caught, and
    ''' the user sees nothing.
    ''' </summary>
    Private Sub ShowReplyResponse(ByVal inReply As Object, ByVal inCaption As String)
        If IsNothing(inReply) Then Exit Sub
        Try
            Dim doc As New Xml.XmlDocument
            doc.LoadXml(inReply)
            MessageBox.Show(doc.FirstChild.Attributes("response").Value, inCaption, MessageBoxButtons.OK, MessageBoxIcon.None)
        Catch ex As Exception
        End Try
    End Sub

#Region "General, Advanced POP/SOP and Serial Numbers"
    Private Sub btnSaveTCSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveTCSettings.Click
        Dim oSQL As New ClassSQL
        ' Captured before the save, because GetTCSettings below reloads SERVERIPADDRESS and
        ' SERVERIPPORT. Afterwards, a change such as port 3000 to 3001 makes the two
        ' "address:port" strings differ.
        Dim strOldServer As String = SERVERIPADDRESS & ":" & SERVERIPPORT

        ' GetTCSettings lists the label templates from the shared folder, so it must exist.
        If txtSharedPath.Text = "" OrElse Not IO.Directory.Exists(txtSharedPath.Text) Then
            MessageBox.Show("Please choose the shared folder.", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' A failed row save exits here, so the three Sage passwords below are not written either.
        If Not oSQL.SaveTCSettings() Then
            MessageBox.Show("Error with Save. The port, decimal places and refresh rate must be numbers.", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Each password is written under its own key, separately from the settings row. The return
        ' values are not checked, and "Settings saved." appears regardless.
        oSQL.WriteSagePassword("SAGEUSER1", txtSageUser1Password.Text)
        oSQL.WriteSagePassword("SAGEUSER2", txtSageUser2Password.Text)
        oSQL.WriteSagePassword("SAGEUSER3", txtSageUser3Password.Text)

        ' Reloads the globals from the saved settings. This must come before the address
        ' comparison, or it would compare the old value with itself.
        GetTCSettings()

        ' The next request to the Core Server connects to the new address.
        If strOldServer <> SERVERIPADDRESS & ":" & SERVERIPPORT And Not IsNothing(ffrmMain) Then
            If Not IsNothing(ffrmMain.classTCPclient) Then ffrmMain.classTCPclient.Disconnect()
        End If

        MessageBox.Show("Settings saved.", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Writes the chosen template name straight into the global default, and nothing is saved to
    ''' the database here. The IsLoading guard stops the form from filling the list during load and
    ''' so overwriting the global.
    ''' </summary>
    Private Sub Combo_Default_Barcode_Label_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo_Default_Barcode_Label.SelectedIndexChanged
        If IsLoading Then Exit Sub
        DEFAULT_BARCODE_LABEL = Combo_Default_Barcode_Label.Text
    End Sub

    Private Sub Combo_Default_Shelf_Label_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo_Default_Shelf_Label.SelectedIndexChanged
        If IsLoading Then Exit Sub
        DEFAULT_SHELF_LABEL = Combo_Default_Shelf_Label.Text
    End Sub

    Private Sub Combo_Default_Serial_Label_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo_Default_Serial_Label.SelectedIndexChanged
        If IsLoading Then Exit Sub
        DEFAULT_SERIAL_LABEL = Combo_Default_Serial_Label.Text
    End Sub

    ''' <summary>
    ''' Each Browse button delegates to a fresh ClassSupport, which handles the dialog and where the
    ''' chosen path goes.
    ''' </summary>
    Private Sub btnBrowse_SharedFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse_SharedFolder.Click
        Dim cSupport As New ClassSupport
        cSupport.BrowseForSageAccFolder()
    End Sub

    Private Sub btnBrowse_DNoteFilename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse_DNoteFilename.Click
        Dim cSupport As New ClassSupport
        cSupport.BrowseForDNoteFilename()
    End Sub

    Private Sub btnBrowse_GRNFilename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse_GRNFilename.Click
        Dim cSupport As New ClassSupport
        cSupport.BrowseForGRNFilename()
    End Sub

    Private Sub btnBrowse_InvoiceFilename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse_InvoiceFilename.Click
        Dim cSupport As New ClassSupport
        cSupport.BrowseForInvoiceFilename()
    End Sub

    ''' <summary>
    ''' All three saves run, whatever the earlier ones returned. Each call is placed before "And
    ''' bolSaved", and And does not short-circuit anyway. Any single False gives the error message.
    ''' For example, True, False, True ends as False.
    ''' </summary>
    Private Sub btnSaveAdvancedSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAdvancedSettings.Click
        Dim oSQL As New ClassSQL
        Dim bolSaved As Boolean

        bolSaved = oSQL.SaveAdvancedSettings()
        bolSaved = oSQL.SaveAdvancedSettings_Locations() And bolSaved
        bolSaved = oSQL.SaveAdvancedSettings_BOM() And bolSaved

        ' Reloads the report file names and the other globals read from the settings row.
        GetTCSettings()

        If bolSaved Then
            MessageBox.Show("Settings saved.", "Save Advanced Settings", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Error with Save.", "Save Advanced Settings", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub CheckBox_SerialFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_SerialFormat.CheckedChanged
        ' The format text can only be edited while its checkbox is ticked.
        txtSerialFormat.Enabled = CheckBox_SerialFormat.Checked
    End Sub

    Private Sub CheckBox_SerialConcatanatedChars_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_SerialConcatanatedChars.CheckedChanged
        txtSerial_ConcatanatedChars.Enabled = CheckBox_SerialConcatanatedChars.Checked
    End Sub
#End Region

#Region "Users"
    ''' <summary>
    ''' The logon finds a user by PIN alone, so a PIN must be digits and no other user may hold it.
    ''' </summary>
    Private Function ValidPIN(ByVal inPIN As String, ByVal inUserID As String) As Boolean
        ' Rejects empty input and any non-digit character, so "12a4" fails. Char.IsDigit also
        ' accepts Unicode decimal digits outside 0-9.
        If inPIN = "" OrElse Not inPIN.All(Function(c) Char.IsDigit(c)) Then
            MessageBox.Show("The PIN must be a number.", "User PIN", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        ' Checks against dtUsers as last loaded by RefreshUsers. Rows of the same UserID are
        ' skipped, so a user may keep their own PIN. The comparison is exact on text, so "0123"
        ' and "123" count as different PINs.
        For Each row As DataRow In dtUsers.Rows
            If row("PIN").ToString = inPIN And row("UserID").ToString <> inUserID Then
                MessageBox.Show("This PIN is in use by another user.", "User PIN", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' The user of the grid's current row, or Nothing.
    ''' </summary>
    Private Function CurrentUserRow() As DataRow
        ' Gets the binding manager for the grid's source and member. It assumes the list is a
        ' DataView, which is what RefreshUsers binds. Position is -1 when the grid has no rows,
        ' and then Nothing is returned.
        Dim cmCurrent As CurrencyManager = CType(BindingContext(gridUsers.DataSource, gridUsers.DataMember), CurrencyManager)
        If cmCurrent.Position > -1 Then Return CType(cmCurrent.List, DataView).Item(cmCurrent.Position).Row
        Return Nothing
    End Function

    ''' <summary>
    ''' Replaces the shared dtUsers that ValidPIN and btnUserAdd_Click scan, then rebinds the grid
    ''' to the new table's DefaultView.
    ''' </summary>
    Private Sub RefreshUsers()
        Dim oSQL As New ClassSQL
        dtUsers = oSQL.Fetch(SQLFetchTable.Users)
        gridUsers.DataSource = dtUsers.DefaultView
    End Sub

    Private Sub btnUserAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserAdd.Click
        ' InputBox returns "" on Cancel, so Cancel and a blank entry both end the add at the next
        ' line.
        Dim strUserID As String = InputBox("Enter the new User ID", "Add User", "").Trim
        If strUserID = "" Then Exit Sub
        For Each row As DataRow In dtUsers.Rows
            ' The comparison ignores case, so "admin" is refused when "ADMIN" exists.
            If String.Compare(row("UserID").ToString, strUserID, True) = 0 Then
                MessageBox.Show("This User ID already exists.", "Add User", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Next

        Dim strPIN As String = InputBox("Enter the PIN of " & strUserID, "Add User", "").Trim
        If Not ValidPIN(strPIN, strUserID) Then Exit Sub

        Dim newRow As DataRow = dtUsers.NewRow
        newRow("UserID") = strUserID
        newRow("PIN") = strPIN
        ' New users start in the "DESPATCH" SOP mode.
        newRow("SOPMode") = "DESPATCH"
        dtUsers.Rows.Add(newRow)

        Dim cSupport As New ClassSupport
        ' SaveUsers writes the table. RefreshUsers then reloads it from the database, so the grid
        ' shows what was stored.
        cSupport.SaveUsers()
        RefreshUsers()
    End Sub

    Private Sub btnUserChangePIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserChangePIN.Click
        Dim row As DataRow = CurrentUserRow()
        If IsNothing(row) Then Exit Sub

        Dim strPIN As String = InputBox("Enter the new PIN of " & row("UserID").ToString, "Change PIN", "").Trim
        ' Cancel or a blank entry on the first prompt ends without a message.
        If strPIN = "" Then Exit Sub
        ' Both entries are trimmed before comparing, so " 1234" and "1234" match.
        If InputBox("Enter the new PIN again", "Change PIN", "").Trim <> strPIN Then
            MessageBox.Show("The two PINs differ.", "Change PIN", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The row's own UserID is passed, so that user's current PIN does not count as a clash.
        If Not ValidPIN(strPIN, row("UserID").ToString) Then Exit Sub

        ' The new PIN goes into the loaded row. SaveUsers then persists dtUsers, and RefreshUsers
        ' reloads it.
        row("PIN") = strPIN
        Dim cSupport As New ClassSupport
        cSupport.SaveUsers()
        RefreshUsers()
    End Sub

    Private Sub btnUserDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserDelete.Click
        Dim row As DataRow = CurrentUserRow()
        If IsNothing(row) Then Exit Sub

        ' The logged-on user is matched by UserID text against CURRENTUSERID.
        If row("UserID").ToString = CURRENTUSERID Then
            MessageBox.Show("You cannot delete the user who is logged on.", "Delete User", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If MessageBox.Show("Delete the user " & row("UserID").ToString & " ?", "Delete User", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

        Dim oSQL As New ClassSQL
        ' Deletes through ClassSQL directly rather than removing the DataRow. The refresh then
        ' drops the row from the grid.
        oSQL.DeleteUser(row("UserID").ToString)
        RefreshUsers()
    End Sub

    Private Sub btnUserSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserSave.Click
        ' Commits any cell still in edit into the bound view first, so SaveUsers sees the typed
        ' value.
        gridUsers.EndEdit()
        Dim cSupport As New ClassSupport
        cSupport.SaveUsers()
        RefreshUsers()
    End Sub

    Private Sub gridUsers_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gridUsers.DataError
        ' Trap Error here so it doesnt get to the front
    End Sub

    ''' <summary>
    ''' Any exception from the licence library is caught, and neither success nor failure is
    ''' reported to the user.
    ''' </summary>
    Private Sub btnLicenseReleaseAllHosts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLicenseReleaseAllHosts.Click
        If MessageBox.Show("Log off all users ?", "Logoff all Users", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Try
            Dim lic As New ClassLicense
            lic.ReleaseAllHostNames()
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "E-mails, Licences and Printing"
    Private Sub btnEmailsSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmailsSave.Click
        Dim oSQL As New ClassSQL
        Dim bolSaved As Boolean

        ' WriteSalesReps empties the table and stops at the first deleted row, so the grid's
        ' deletes are accepted first.
        gridSalesReps.EndEdit()
        dtSalesReps.AcceptChanges()

        ' Only this return value chooses the message. The results of WriteSalesReps and the SMTP
        ' password write do not affect it.
        bolSaved = oSQL.SaveAdvancedSettings_Email()
        oSQL.WriteSalesReps(dtSalesReps)
        oSQL.WriteSagePassword("SMTP", txtSMTPPassword.Text)

        If bolSaved Then
            MessageBox.Show("Settings saved.", "Save E-mail Settings", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Error with Save.", "Save E-mail Settings", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub optSMTPLogon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSMTPLogon.CheckedChanged
        ' The credential fields are shown only while SMTP logon is ticked. Their values stay in
        ' place when hidden.
        PanelSMTPCredentials.Visible = optSMTPLogon.Checked
    End Sub

    ''' <summary>
    ''' One handler serves both grids, and sender carries which grid ended the edit into the posted
    ''' call.
    ''' </summary>
    Private Sub gridSalesRepsAndPrinters_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridSalesReps.CellEndEdit, gridCrystalDefaultPrinters.CellEndEdit
        ' Posted, so that it runs after Mono's own end of the edit.
        BeginInvoke(New MethodInvoker(Sub() KeepBlankRow(sender)))
    End Sub

    Private Sub gridSalesReps_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gridSalesReps.DataError
        ' Trap Error here so it doesnt get to the front
    End Sub

    ''' <summary>
    ''' Exceptions from CompanySave are swallowed here. Any message comes from ClassLicense itself.
    ''' </summary>
    Private Sub btnCompanySave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompanySave.Click
        Try
            Dim lic As New ClassLicense
            lic.CompanySave()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtCompanyLicense_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCompanyLicense.KeyPress
        ' The key is pairs of hex digits joined by dashes.
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            btnCompanySave.PerformClick()
        ElseIf "0123456789ABCDEF-".Contains(Char.ToUpper(e.KeyChar)) Then
            e.KeyChar = Char.ToUpper(e.KeyChar)
        ElseIf Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnLicenseAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLicenseAddNew.Click
        Dim lic As New ClassLicense
        ' Unlike the other licence buttons, this call has no Try, so its exceptions reach the
        ' caller.
        lic.AddLicense()
    End Sub

    Private Sub btnLicenseSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLicenseSave.Click
        Try
            Dim lic As New ClassLicense
            lic.LicenseSave()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnOneWaySerialSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOneWaySerialSave.Click
        Dim lic1way As New Class1way
        ' The serial is stored only when the licence library accepts it.
        If lic1way.ValidateSerial(txtOneWaySerial.Text) Then
            Try
                Dim oSQL As New ClassSQL
                oSQL.WriteOneWay(txtOneWaySerial.Text)
            Catch ex As Exception
            End Try
            ' The shared connection is closed after the write when it exists. This runs only when
            ' the serial was accepted; a rejected serial leaves CONN as it was.
            If Not IsNothing(CONN) Then CONN.Close()
        End If
    End Sub

    Private Sub btnSaveCrystalDefaultPrinters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveCrystalDefaultPrinters.Click
        Dim oSQL As New ClassSQL

        ' As for the sales reps, the grid's deletes are accepted before the table is rewritten.
        gridCrystalDefaultPrinters.EndEdit()
        dtCrystalDefaultPrinters.AcceptChanges()
        ' The write's result is not checked, and no message follows either way.
        oSQL.WriteCrystalDefaultPrinters(dtCrystalDefaultPrinters)
    End Sub

    Private Sub gridCrystalDefaultPrinters_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gridCrystalDefaultPrinters.DataError
        ' Trap Error here so it doesnt get to the front
    End Sub

    ''' <summary>
    ''' The ID of the print queue grid's current row, or -1.
    ''' </summary>
    Private Function CurrentPrintQueueID() As Integer
        Dim cmCurrent As CurrencyManager = CType(BindingContext(gridPrintQueue.DataSource, gridPrintQueue.DataMember), CurrencyManager)
        If cmCurrent.Position > -1 Then Return CType(cmCurrent.List, DataView).Item(cmCurrent.Position).Item("ID")
        Return -1
    End Function

    Private Sub btnPrintQueueRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintQueueRefresh.Click
        Dim oSQL As New ClassSQL
        dtPrintQueue = oSQL.Fetch(SQLFetchTable.PrintQueue)
        gridPrintQueue.DataSource = dtPrintQueue.DefaultView
    End Sub

    Private Sub btnPrintQueueReTry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintQueueReTry.Click
        Dim oSQL As New ClassSQL
        Dim intID As Integer = CurrentPrintQueueID()
        ' -1 means no current row, so nothing is reset, but the grid is still refreshed.
        If intID > -1 Then oSQL.WritePrintQueue(SQLAction.Reset, intID)
        btnPrintQueueRefresh_Click(sender, e)
    End Sub

    Private Sub btnPrintQueueDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintQueueDelete.Click
        Dim oSQL As New ClassSQL
        Dim intID As Integer = CurrentPrintQueueID()
        If intID > -1 Then oSQL.WritePrintQueue(SQLAction.Delete, intID)
        btnPrintQueueRefresh_Click(sender, e)
    End Sub

    Private Sub btnPrintQueueRestartService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintQueueRestartService.Click
        ' frmMain.TCPResponse shows the reply and hides the bar again.
        ProgressBarRestartService.Visible = True
        ' The bar is made visible before sending, so it shows while the service restarts. This
        ' relies on ffrmMain having been set.
        ffrmMain.TCPSendRequest("RESTARTSERVICE", "<RESTARTSERVICE></RESTARTSERVICE>")
    End Sub
#End Region

#Region "Task Scheduler"
    Private Sub ListTaskScheduler_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListTaskScheduler.MouseDown
        ' Only a right-click with a menu assigned goes further. Or evaluates both sides, which is
        ' harmless here.
        If e.Button <> MouseButtons.Right Or IsNothing(ContextMenu_ListTaskScheduler) Then Exit Sub
        ' Selects the item under the pointer first, so the menu acts on the clicked item. A click
        ' on empty space keeps the previous selection.
        Dim i As Integer = ListTaskScheduler.IndexFromPoint(e.Location)
        If i > -1 Then ListTaskScheduler.SelectedIndex = i
        ContextMenu_ListTaskScheduler.Show(ListTaskScheduler, e.Location)
    End Sub

    Private Sub btnTaskSchedulerAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTaskSchedulerAddNew.Click
        Dim cSupport As New ClassSupport
        Dim dtParams As New DataTable

        ' Clears the editor fields. CurrentTaskID "" marks the task as new, so the Save handler
        ' inserts and txtTaskID stays editable.
        cSupport.ResetTaskScheduler()
        CurrentTaskID = ""

        ' Nine empty parameter rows, as EditTaskScheduler gives a saved task.
        dtParams.Columns.Add("Name", GetType(String))
        dtParams.Columns.Add("Value", GetType(String))
        For i As Integer = 1 To 9
            dtParams.Rows.Add(dtParams.NewRow)
        Next
        ' The parameter grid is bound to a plain DataTable. The Save handler relies on this when
        ' it casts DataSource back to DataTable.
        gridTaskSQLParameters.DataSource = dtParams

        ' The right-hand panel holds the task editor, and focus goes to the ID that a new task
        ' must have.
        SplitContainer1.Panel2.Visible = True
        txtTaskID.Focus()
    End Sub

    Private Sub btnTaskSchedulerCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTaskSchedulerCancel.Click
        Dim cSupport As New ClassSupport
        ' Hides the editor and clears it, so a later Save without Add New cannot reuse the old
        ' fields.
        SplitContainer1.Panel2.Visible = False
        cSupport.ResetTaskScheduler()
        CurrentTaskID = ""
    End Sub

    Private Sub btnTaskSchedulerSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTaskSchedulerSave.Click
        Dim oSQL As New ClassSQL
        Dim cSupport As New ClassSupport
        ' The action starts as Update, and an empty CurrentTaskID turns it into Insert.
        Dim action As SQLAction = SQLAction.Update
        ' -1 is what WriteTaskScheduler receives for a blank percentage.
        Dim dblVariation As Double = -1
        Dim dblAdd As Double = -1
        ' Starts as the text of the shared procedure box. For a STORED PROC task it is blanked
        ' below, because the same text already goes in as the procedure argument.
        Dim strDataSource As String = txtTaskSQLStoredProcedure.Text

        If txtTaskID.Text.Trim = "" Or comboTaskType.SelectedIndex = -1 Then
            MessageBox.Show("Please enter the Task ID and choose its type.", "Save Task", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If CurrentTaskID = "" Then action = SQLAction.Insert

        ' Commits a parameter cell still being edited, so the DataTable passed below holds its
        ' value.
        gridTaskSQLParameters.EndEdit()
        ' A blank percentage is stored as NULL.
        If txtTaskCurrencyVariationPercent.Text <> "" Then dblVariation = txtTaskCurrencyVariationPercent.Value
        If txtTaskCurrencyAddPercent.Text <> "" Then dblAdd = txtTaskCurrencyAddPercent.Value
        ' The one box holds the procedure of a STORED PROC task and the Crystal data source of the others.
        If comboTaskType.Text = "STORED PROC" Then strDataSource = ""

        ' Only a successful write clears CurrentTaskID and repopulates the list. On failure, the
        ' fields and the Insert or Update state stay unchanged for another try.
        If oSQL.WriteTaskScheduler(action, txtTaskID.Text.Trim, comboTaskType.Text, txtTaskDescription.Text,
                                   txtTaskEmailTo.Text, txtTaskEmailCc.Text, txtTaskEmailBcc.Text, txtTaskEmailSubject.Text, txtTaskEmailBody.Text,
                                   txtTaskEmailFrom.Text, txtTaskEmailFromDisplayName.Text, ComboTaskSalesReps_ToCcBcc.Text,
                                   optTaskEmailAttachments_GDN.Checked, optTaskEmailAttachments_Invoice.Checked,
                                   txtTaskPrinterName.Text, txtTaskArchiveFolder.Text, strDataSource, txtTaskCrystalReport.Text,
                                   txtTaskCurrenctCodes.Text, dblVariation, dblAdd, txtTaskSQLStoredProcedure.Text,
                                   CType(gridTaskSQLParameters.DataSource, DataTable),
                                   txtTaskExportFilename.Text, txtTaskExportFiletype.Text,
                                   txtTaskOutputFilename.Text, optTaskOutputfilenameAppendDatetime.Checked) Then
            CurrentTaskID = ""
            cSupport.PopulateTaskScheduler()
        End If
    End Sub

    Private Sub comboTaskType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboTaskType.SelectedIndexChanged
        ' Only the group boxes that the chosen type uses are shown.
        Dim strType As String = comboTaskType.Text
        ' For example, "GRN" shows the Email and Crystal boxes, hides the despatch options and
        ' disables both attachment ticks. "REPORT PDF" shows only Crystal and SQL. An unknown type
        ' hides every box.
        Dim bolDespatch As Boolean = (strType = "DESPATCH EMAIL" Or strType = "SOP EMAIL")

        GroupBoxTaskEmail.Visible = (strType = "DESPATCH EMAIL" Or strType = "SOP EMAIL" Or strType = "GRN" Or strType = "GRN2" Or strType = "EMAIL REPORT PDF")
        GroupBoxTaskDespatchEmail.Visible = bolDespatch
        GroupBoxTaskCrystal.Visible = (strType = "GRN" Or strType = "GRN2" Or strType = "EMAIL REPORT PDF" Or strType = "REPORT PDF")
        GroupBoxTaskSQL.Visible = (strType = "EMAIL REPORT PDF" Or strType = "REPORT PDF" Or strType = "STORED PROC")
        GroupBoxTaskExport.Visible = (strType = "STORED PROC" Or strType = "COST PRICES" Or strType = "IMPORT GEOPOST")
        GroupBoxTaskCurrency.Visible = (strType = "EXCHRATE YAHOO")
        optTaskEmailAttachments_GDN.Enabled = bolDespatch
        optTaskEmailAttachments_Invoice.Enabled = bolDespatch
    End Sub

    Private Sub txtTaskID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTaskID.KeyDown
        ' The Task ID is the key of a saved task, so it stays as it is.
        If CurrentTaskID <> "" Then e.SuppressKeyPress = True
    End Sub
#End Region

#Region "Order Routes"
    ''' <summary>
    ''' Works like the task list: a right-click selects the item under the pointer, then shows the
    ''' route menu if one is assigned.
    ''' </summary>
    Private Sub listOrderRoutes_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles listOrderRoutes.MouseDown
        If e.Button <> MouseButtons.Right Or IsNothing(ContextMenu_ListOrderRoutes) Then Exit Sub
        Dim i As Integer = listOrderRoutes.IndexFromPoint(e.Location)
        If i > -1 Then listOrderRoutes.SelectedIndex = i
        ContextMenu_ListOrderRoutes.Show(listOrderRoutes, e.Location)
    End Sub

    Private Sub btnOrderRoutNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrderRoutNew.Click
        ' A new route is written with ID -1, and Sage200_WriteOrderRoute returns its new ID. The
        ' defaults are those OrderFilterEdit shows for empty fields.
        CurrentOrderRouteID = -1
        txtOrderRouteDescription.Text = ""
        txtOrderRouteSQLCriteria.Text = ""
        txtOrderRouteSQLSortOrder.Text = "ORDER_NUMBER"
        ComboOrderFilter.SelectedIndex = 0
        ListBoxOrderFilterProducts.Items.Clear()
        RadioButton_OrderRoutes_NewAndPart.Checked = True
        RadioButton_OrderRoutes_IgnoreShortages.Checked = True
        ' A new route starts with a maximum of zero orders.
        txtMaxOrders.Value = 0
        optConsolidatedPickingEnabled.Checked = False
        ' Set directly, because unticking an already unticked box raises no CheckedChanged, so the
        ' handler that disables the combo would not run.
        ComboConsolidatedPicking.Enabled = False
        txtOrderRouteWarehouse.Text = ""
        ' Showing the properties box is what opens the route for editing. Save and Cancel hide it
        ' again.
        GroupBox_OrderRouteProperties.Visible = True
    End Sub

    Private Sub btnOrderRouteSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrderRouteSave.Click
        Dim oSQL As New ClassSQL
        Dim cSupport As New ClassSupport
        Dim intOrderRouteID As Integer

        If txtOrderRouteDescription.Text.Trim = "" Then
            MessageBox.Show("Please enter a description of the route.", "Save Order Route", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' SaveOrderRoute receives the current ID, which is -1 for a new route. Only a positive
        ' result replaces CurrentOrderRouteID. For example, a new route saved as 12 becomes route
        ' 12, while a result of 0 leaves -1 in place.
        intOrderRouteID = oSQL.SaveOrderRoute(CurrentOrderRouteID)
        If intOrderRouteID > 0 Then CurrentOrderRouteID = intOrderRouteID
        cSupport.PopulateOrderRoutes()
        ' The box is hidden after every save attempt, whatever ID came back.
        GroupBox_OrderRouteProperties.Visible = False
    End Sub

    Private Sub btnOrderRouteCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrderRouteCancel.Click
        GroupBox_OrderRouteProperties.Visible = False
    End Sub

    Private Sub optConsolidatedPickingEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optConsolidatedPickingEnabled.CheckedChanged
        ComboConsolidatedPicking.Enabled = optConsolidatedPickingEnabled.Checked
        ' Ticking the box with nothing chosen selects the first entry, so an enabled combo has a
        ' value. Unticking keeps the existing choice.
        If optConsolidatedPickingEnabled.Checked And ComboConsolidatedPicking.SelectedIndex = -1 Then ComboConsolidatedPicking.SelectedIndex = 0
    End Sub

    Private Sub btnOrderFilterAddProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrderFilterAddProduct.Click
        Dim ffrmDropdown As New frmDropDown

        ' The dropdown adds the chosen code to ListBoxOrderFilterProducts itself.
        ffrmDropdown.resetGridDropDown()
        ffrmDropdown.gridDropDown.DataSource = New DataView(dtProducts)
        ffrmDropdown.dropdownFunction = "AddOrderRoute"
        ffrmDropdown.Text = "Select Stock Code"
        ffrmDropdown.btnAdd.Visible = False
        ffrmDropdown.btnDelete.Visible = False
        ffrmDropdown.ShowDialog()
        ffrmDropdown.Dispose()
    End Sub

    Private Sub btnOrderFilterRemoveProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrderFilterRemoveProduct.Click
        ' Removes only the selected product. With no selection, it does nothing.
        If ListBoxOrderFilterProducts.SelectedIndex > -1 Then ListBoxOrderFilterProducts.Items.RemoveAt(ListBoxOrderFilterProducts.SelectedIndex)
    End Sub

    Private Sub btnOrderFilterSQLCheckSyntax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrderFilterSQLCheckSyntax.Click
        Dim cSupport As New ClassSupport
        ' The check is made with the current route ID, which is -1 for a route not yet saved.
        If cSupport.ValidateSLQCriteria(CurrentOrderRouteID) Then
            MessageBox.Show("The SQL criteria are valid.", "Check Syntax", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("The SQL criteria are not valid.", "Check Syntax", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
#End Region

End Class
