''' <summary>
''' Gets a single code from a scanner or keyboard and returns it as this dialog's DialogResult,
''' while the caller reads txtSN afterward. The caller sets mode and pre-fills txtSN before showing
''' the form. Load keeps that starting value so ProcessOK can compare against it, and then shows a
''' grey italic placeholder in every mode except "SAGELOCATION". The key handlers on txtSN clear and
''' restore the placeholder, convert typed characters to upper case, and send Enter to ProcessOK and
''' Escape to Cancel. ProcessOK checks the text against the rules for the current mode.
''' </summary>
Public Class frmEditSerial

    Private original_serial_number As String
    Public mode As String

    Private Sub frmEditSerial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(27) Then
            DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub frmEditSerial_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        labError.Text = ""
        ' This must run before the placeholder is written, because ProcessOK treats an unchanged
        ' value as Cancel.
        original_serial_number = txtSN.Text

        Select Case mode
            ' The caller's starting value stays visible and editable in this mode.
            Case "SAGELOCATION"

            Case Else
                txtSN.Text = "<Scan or Type>"
                txtSN.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Italic)
                txtSN.ForeColor = System.Drawing.SystemColors.GrayText
        End Select
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ProcessOK()
    End Sub

    Private Sub txtSN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSN.KeyDown
        ' KeyDown fires before the character is inserted, so the placeholder is removed first and
        ' the typed key goes into an empty box.
        If txtSN.Text = "<Scan or Type>" Then
            txtSN.Text = ""
            txtSN.ForeColor = System.Drawing.SystemColors.ControlText
            txtSN.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular)
        End If
    End Sub

    Private Sub txtSN_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSN.KeyUp
        ' After a key empties the box, the placeholder comes back. Tab is excluded so that tabbing
        ' through an empty box leaves it empty.
        If txtSN.Text = "" And e.KeyCode <> Keys.Tab Then
            txtSN.Text = "<Scan or Type>"
            txtSN.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Italic)
            txtSN.ForeColor = System.Drawing.SystemColors.GrayText
        End If
    End Sub

    Private Sub txtSN_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSN.KeyPress
        ' The character is changed before the TextBox inserts it, so the stored code is always
        ' upper case.
        e.KeyChar = CChar(e.KeyChar.ToString().ToUpper())

        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            ProcessOK()
        End If
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Escape) Then
            DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' In SN, LOCATIONID and LOTNO modes, blank or placeholder input does nothing and the dialog
    ''' stays open. If the trimmed text matches the starting value, the result is Cancel. For
    ''' example, starting "A1" and typed " A1 " gives Cancel. A mode with no Case here does nothing.
    ''' </summary>
    Private Sub ProcessOK()
        Dim sEditSN As New ClassSerials
        Dim PosLocation As Integer
        Dim isValid As Boolean

        Select Case mode
            Case "SN"
                If txtSN.Text.Trim() <> "" And txtSN.Text.Trim() <> "<Scan or Type>" Then
                    If txtSN.Text.Trim() <> original_serial_number Then
                        'Check to see if its been used
                        isValid = sEditSN.ValidateSerialNumber(CurrentSerials_Stock_Code, txtSN.Text.Trim(), CurrentSerials_SerialMode)
                        If isValid Then
                            DialogResult = Windows.Forms.DialogResult.OK
                            Me.Close()
                        Else
                            labError.Text = "Duplicate or invalid length"
                        End If

                    Else
                        DialogResult = Windows.Forms.DialogResult.Cancel
                        Me.Close()
                    End If
                End If

            Case "LOCATIONID"
                If txtSN.Text.Trim() <> "" And txtSN.Text.Trim() <> "<Scan or Type>" Then
                    If txtSN.Text.Trim() <> original_serial_number Then
                        ' DataView.Find searches on the sort key, so the view must be sorted by
                        ' LocationID first.
                        dtLocations.DefaultView.Sort = "LocationID"
                        PosLocation = dtLocations.DefaultView.Find(txtSN.Text.Trim())

                        ' -1 means no row already has this LocationID, so the new value is
                        ' accepted.
                        If PosLocation = -1 Then
                            DialogResult = Windows.Forms.DialogResult.OK
                            Me.Close()
                        Else
                            labError.Text = "Duplicate Location"
                        End If
                    Else
                        DialogResult = Windows.Forms.DialogResult.Cancel
                        Me.Close()
                    End If
                End If

            Case "LOTNO"
                If txtSN.Text.Trim() <> "" And txtSN.Text.Trim() <> "<Scan or Type>" Then
                    If txtSN.Text.Trim() <> original_serial_number Then
                        DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    Else
                        DialogResult = Windows.Forms.DialogResult.Cancel
                        Me.Close()
                    End If
                End If

            Case "SAGELOCATION"
                ' KeyUp can put the placeholder back after the user deletes everything. It is
                ' cleared here so the caller gets an empty string, which this mode accepts.
                If txtSN.Text = "<Scan or Type>" Then
                    txtSN.Text = ""
                End If
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
        End Select

        sEditSN = Nothing
    End Sub

End Class
