Option Explicit On

Imports BarcodeAdmin_Sage200.Declarations

Public Class frmNewLot

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmNewLot_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Public Sub Reset()
        Dim SQL As New ClassSQL
        Dim dt As DataTable
        Dim dr As DataRow

        txtLotNo.Text = ""

        txtOBal.DecimalPlaces = QTYDECIMALPLACES
        txtCostPrice.DecimalPlaces = 2

        ' Both boxes are reset to 0 below, so zero must be allowed.
        txtOBal.AllowZero = True
        txtCostPrice.AllowZero = True

        txtOBal.Value = 0
        txtCostPrice.Value = 0

        dt = Nothing
        SQL = Nothing

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim SQL As New ClassSQL

        Dim isValid As Boolean

        ' Uppercased and trimmed before the duplicate check so the check and the saved lot number
        ' use the same text.
        txtLotNo.Text = txtLotNo.Text.ToUpper.Trim
        ' An empty lot number is never written; the dialog stays open as it is.
        If txtLotNo.Text = "" Then Exit Sub

        isValid = ValidateLotNo(CurrentLots_Stock_Code, txtLotNo.Text)

        If isValid = True Then
            isValid = SQL.WriteTraceableItem(SQLAction.Insert, CurrentLots_Stock_Code, txtLotNo.Text, "", "", Nothing, 0, txtCostPrice.Value, False, 0, "")
            ' Only a positive opening balance is booked; zero or less adds the lot alone. When the
            ' insert wrote nothing (the lot number was added earlier in this dialog, so dtLots does
            ' not hold it yet), no balance is booked onto that lot.
            If isValid AndAlso txtOBal.Value > 0 Then
                Call SQL.WriteTraceableItem(SQLAction.StockCorrectionIn, CurrentLots_Stock_Code, txtLotNo.Text, "", "", Nothing, 0, txtCostPrice.Value, False, txtOBal.Value, "O/BAL")
            End If
            ' Clears the fields; the dialog stays open for another lot.
            Call Reset()
        Else
            MessageBox.Show("Duplicate Lot Number", "Duplicate", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End If

        SQL = Nothing

    End Sub

    Private Function ValidateLotNo(ByVal inStockCode As String, ByVal inLotNo As String) As Boolean

        Dim SQL As New ClassSQL

        dtLots.DefaultView.Sort = "LotNo"

        Dim Idx As Integer
        ' Find matches on the view's sort key, so Sort is set to LotNo first; -1 means no row has
        ' this lot number.
        Idx = dtLots.DefaultView.Find(inLotNo)

        If Idx = -1 Then
            Return True
        Else
            Return False
        End If

    End Function

End Class
