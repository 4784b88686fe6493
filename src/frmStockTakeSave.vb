Public Class frmStockTakeSave

    Private Sub frmStockTakeSave_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' KeyPreview is set, so Escape reaches here even when a child control has focus.
        If e.KeyChar = Chr(Keys.Escape) Then Me.DialogResult = Windows.Forms.DialogResult.Cancel : Me.Close()
    End Sub

    Private Sub lblStockTakeAdjustmentCount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Without a date the dialog stays open showing the error, so OK is returned only with a
        ' date set.
        If IsNothing(dtStockTakeDate.Value) Then
            lblError.Text = "Missing Date of the Stock-Take (dd/mm/yyyy)"
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub frmStockTakeSave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Clears the designer placeholder text.
        lblError.Text = ""
        dtStockTakeDate.Value = Date.Now.Date
    End Sub
End Class
