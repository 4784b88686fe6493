''' <summary>
''' Dialog that reports OK or Cancel through DialogResult; OK is refused while a visible reference
''' box is empty.
''' </summary>
Public Class frmSerialCorrection
    Private Sub frmSerialCorrection_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Chr(27) is Escape, so the key acts like the Cancel button.
        If e.KeyChar = Chr(27) Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub frmSerialCorrection_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Load
        lblError.Text = ""
        txtRef.Text = ""
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' A hidden reference box skips the check, so OK succeeds with empty text; otherwise the
        ' form stays open and shows the error.
        If txtRef.Visible = True And txtRef.Text = "" Then
            lblError.Text = "Reference required."
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

End Class
