''' <summary>
''' Shows up to three attribute text boxes, each with a label, and returns OK or Cancel to the
''' caller through DialogResult; a text box is visible only when its matching label string is
''' non-empty.
''' </summary>
Public Class frmEditAttributes

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The caller reads DialogResult after the form closes, so it must be set before Close.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmEditAttributes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' ChrW(27) is the Escape character, so pressing Esc acts the same as Cancel.
        If e.KeyChar = ChrW(27) Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub frmEditAttributes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An empty label string blanks the label and hides its text box; the same rule repeats for
        ' attributes 4 and 7.
        If Attribute_1_Label <> "" Then
            lblAttribute_1.Text = Attribute_1_Label
            txtAttribute_1.Visible = True
        Else
            lblAttribute_1.Text = ""
            txtAttribute_1.Visible = False
        End If

        If Attribute_4_Label <> "" Then
            lblAttribute_4.Text = Attribute_4_Label
            txtAttribute_4.Visible = True
        Else
            lblAttribute_4.Text = ""
            txtAttribute_4.Visible = False
        End If

        If Attribute_7_Label <> "" Then
            lblAttribute_7.Text = Attribute_7_Label
            txtAttribute_7.Visible = True
        Else
            lblAttribute_7.Text = ""
            txtAttribute_7.Visible = False
        End If
    End Sub

End Class
