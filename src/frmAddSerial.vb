''' <summary>
''' A modal dialog that collects a quantity, a reference and up to three optional attribute values.
''' On load it sets default values and shows each attribute input only when its label text is
''' non-empty. Escape, Cancel and OK each set DialogResult before closing, and OK does so only after
''' validation passes.
''' </summary>
Public Class frmAddSerial

    Private Sub frmAddSerial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then
            MyBase.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub frmAddSerial_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Initialise controls
        txtQty.Value = 1
        ' The reference starts filled, so OK passes the reference check unless the user clears it.
        txtRef.Text = "O/Bal"
        labError.Text = ""

        txtAttribute_1.Text = ""
        txtAttribute_4.Value = Nothing
        txtAttribute_7.Value = 0

        ' Initialise attributes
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

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        MyBase.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        labError.Text = ""

        ' Both limits are inclusive, so 0 and 100 fail while 1 and 99 pass. The checks stop at the
        ' first failure, so only one message shows.
        If txtQty.Value < 1 Or txtQty.Value > 99 Then
            labError.Text = "Quantity between 1 and 99."
            Exit Sub
        End If

        If txtRef.Text = "" Then
            labError.Text = "Reference required."
            Exit Sub
        End If

        ' OK is reached only when both checks pass.
        MyBase.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

End Class
