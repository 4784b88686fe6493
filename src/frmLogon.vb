Public Class frmLogon
    'Var for storing the number of invalid login attempts
    Private InvalidLogonAttempts As Integer
    'Var set when the logon could not be checked
    Private LogonCheckFailed As Boolean

    Private Sub frmLogon_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(27) Then
            ' trap escape to quit
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub frmLogon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtPIN.Text = ""
        labLogonError.Text = ""
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        labLogonError.Text = ""
        'set the cursor while the logon is checked
        Cursor.Current = Cursors.WaitCursor

        'check the PIN number exists
        ValidateLogon(txtPIN.Text)
        If CURRENTUSERID <> "" Then
            'valid logon, close the form and proceed to the main form
            Me.Close()
        ElseIf LogonCheckFailed Then
            'logon could not be checked, try again without counting the attempt
            labLogonError.Text = "Unable to check PIN number, please try again"
        Else
            'invalid logon, try again
            InvalidLogonAttempts = InvalidLogonAttempts + 1
            txtPIN.Text = ""
            labLogonError.Text = "Invalid PIN number"
        End If

        'reset the cursor to default (standard) state
        Cursor.Current = Cursors.Default

        If InvalidLogonAttempts >= 3 Then
            'three invalid logins, close down
            CURRENTUSERID = ""
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub txtPIN_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPIN.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            Dim ke As New KeyEventArgs(Keys.Enter)
            btnOK_Click(sender, ke)
        End If
    End Sub

    Public Sub ValidateLogon(ByVal inPIN As String)
        ' lets try and see if the PIN is one we know about
        Dim coData As New ClassSQL
        Cursor.Current = Cursors.WaitCursor
        CURRENTUSERID = ""      ' flag is user not found
        CURRENTUSERID_ISADMIN = False 'flag that user is not an admin user
        CURRENTUSERID_LABELSPRINTER = "" 'no default printer returned yet
        CURRENTUSERID_SOPMODE = "" 'no Single Item Only mode returned yet
        LogonCheckFailed = False
        Dim thisData As DataTable = Nothing

        Try
            thisData = coData.Fetch(Declarations.SQLFetchTable.ValidateLogon, "", -1, txtPIN.Text, -1, -1, "", "", "")
            If Not IsNothing(thisData) Then
                'a table with no columns means the users could not be read
                LogonCheckFailed = (thisData.Columns.Count = 0)
                If thisData.Rows.Count > 0 Then

                    'set the logged on user id to be the found record
                    If Not IsDBNull(thisData.Rows(0).Item("UserID")) Then
                        CURRENTUSERID = thisData.Rows(0).Item("UserID")
                    End If

                    'set the Admin flag
                    If Not IsDBNull(thisData.Rows(0).Item("IsAdmin")) Then
                        CURRENTUSERID_ISADMIN = True
                    Else
                        CURRENTUSERID_ISADMIN = False
                    End If

                    'set the users default printer as dictated by the selected form
                    If Not IsDBNull(thisData.Rows(0).Item("BarTenderLabels_FolderName")) Then
                        CURRENTUSERID_LABELSPRINTER = thisData.Rows(0).Item("BarTenderLabels_FolderName")
                    End If

                    ' for retail reasons, and to reduce the number of clicks. Get the default SOP Mode for the user. This is a Single Item Only (S) or no Single Item Only (blank) indicator.
                    If Not IsDBNull(thisData.Rows(0).Item("SOPMode")) Then
                        CURRENTUSERID_SOPMODE = thisData.Rows(0).Item("SOPMode")
                    End If

                End If
            End If
        Catch ex As Exception
            CURRENTUSERID = ""
            CURRENTUSERID_ISADMIN = False
            LogonCheckFailed = True
        End Try

        Cursor.Current = Cursors.Default
        thisData = Nothing
        coData = Nothing
    End Sub

End Class
