' A modal dialog where the user enters a new barcode and a default quantity; it closes with OK
' only after validation passes. The barcode box holds a grey italic prompt in its Text whenever it
' is empty. Focus or a key press clears the prompt, and KeyUp puts it back when the box is
' emptied. Keys typed into the barcode box are upper-cased, and the stock code box ignores the
' keyboard. The check-digit button is enabled only for numeric entries of 12 or 7 characters.
Imports Sage.Accounting.Stock
Imports BarcodeAdmin_Sage200.ClassSQL
Imports System.Data.SqlClient
Imports ClassCommon

Public Class frmAddBarcode


    Private Sub frmAddBarcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape (Chr(27)) cancels the dialog in the same way as the Cancel button.
        If e.KeyChar = Chr(27) Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim blnOK As Boolean

        blnOK = ValidateNewBarcode()
        ' When validation fails, the dialog stays open so the user can correct the entry.
        ' ValidateNewBarcode has already shown the reason.
        If blnOK = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Function ValidateNewBarcode() As Boolean
        Dim lSQL As ClassSQL
        Dim strStockcode As String

        ' The result starts as True. Each failing check sets it to False and exits, so a later
        ' check runs only when every earlier one has passed.
        ValidateNewBarcode = True
        ' The prompt text counts as empty because the placeholder is stored in Text itself.
        If txtNewBarcode.Text = "" Or txtNewBarcode.Text = "<Scan or Type Barcode>" Then
            MessageBox.Show("Error. Barcode missing!", "Add New Barcode", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ValidateNewBarcode = False
            Exit Function
        End If

        ' validate barcode does not exist
        lSQL = New ClassSQL
        ' The lookup returns the stock code that already uses this barcode. A result other than
        ' Nothing is treated as a duplicate and names that product.
        strStockcode = lSQL.GetSQLString("Validate New Barcode", txtNewBarcode.Text, "", -1, "", "", "", "")
        lSQL = Nothing
        If Not IsNothing(strStockcode) Then
            MessageBox.Show("Duplication. This Barcode is already assigned to the product " & strStockcode, "Add New Barcode", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ValidateNewBarcode = False
            Exit Function
        End If

        ' IsNumeric also accepts text such as "2.5" or "-1", so this check rejects only text that
        ' is not numeric at all.
        If Not IsNumeric(txtNewQty_Default.Text) Then
            MessageBox.Show("Error. Default Quantity must be numeric", "Add New Barcode", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ValidateNewBarcode = False
            Exit Function
        End If

    End Function

    Private Sub txtNewBarcode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewBarcode.GotFocus
        If txtNewBarcode.Text = "<Scan or Type Barcode>" Then
            txtNewBarcode.Text = ""
            txtNewBarcode.ForeColor = System.Drawing.SystemColors.ControlText
            txtNewBarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular)
        End If
    End Sub

    Private Sub txtNewBarcode_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNewBarcode.KeyUp
        ' A key release that leaves the box empty, such as Backspace over the last character,
        ' restores the prompt while the box keeps focus. Tab is excluded from this.
        If txtNewBarcode.Text = "" And (e.KeyCode <> Keys.Tab) Then
            txtNewBarcode.Text = "<Scan or Type Barcode>"
            txtNewBarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic)
            txtNewBarcode.ForeColor = System.Drawing.SystemColors.GrayText
        End If
    End Sub

    Private Sub txtNewBarcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewBarcode.KeyPress
        ' Each typed character is upper-cased before it is inserted. Text that is set in code
        ' bypasses this.
        e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
    End Sub

    Private Sub txtStockCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStockCode.KeyDown
        ' Suppressing every key press stops typing into the stock code box.
        e.SuppressKeyPress = True
    End Sub

    Private Sub frmAddBarcode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtNewBarcode.Text = "<Scan or Type Barcode>"
        txtNewBarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic)
        txtNewBarcode.ForeColor = System.Drawing.SystemColors.GrayText
        ' The button stays disabled until TextChanged sees a qualifying entry.
        btnAddCheckDigit.Enabled = False
    End Sub

    Private Sub btnAddCheckDigit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCheckDigit.Click
        ' The case is chosen from the length minus 7. Twelve characters give 5 and an EAN-13 check
        ' digit is added; seven characters give 0 and an EAN-8 check digit is added. Any other
        ' length does nothing.
        Select Case txtNewBarcode.Text.Length - 7
            Case 5
                Dim lBarcode As New ClassBarcodes
                txtNewBarcode.Text = lBarcode.AddEAN13CheckDigit(txtNewBarcode.Text)
                lBarcode = Nothing

            Case 0
                Dim lBarcode As New ClassBarcodes
                txtNewBarcode.Text = lBarcode.AddEAN8CheckDigit(txtNewBarcode.Text)
                lBarcode = Nothing
        End Select
    End Sub

    Private Sub txtNewBarcode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewBarcode.TextChanged
        ' For example, "501234567890" (12 digits) enables the button. The prompt text is not
        ' numeric, so it keeps the button disabled.
        If IsNumeric(txtNewBarcode.Text) And (txtNewBarcode.Text.Length = 12 Or txtNewBarcode.Text.Length = 7) Then
            btnAddCheckDigit.Enabled = True
        Else
            btnAddCheckDigit.Enabled = False
        End If
    End Sub

    Private Sub txtNewBarcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNewBarcode.KeyDown
        ' This repeats the GotFocus clearing, because KeyUp may have restored the prompt while the
        ' box still has focus.
        If txtNewBarcode.Text = "<Scan or Type Barcode>" Then
            txtNewBarcode.Text = ""
            txtNewBarcode.ForeColor = System.Drawing.SystemColors.ControlText
            txtNewBarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular)
        End If
    End Sub
End Class
