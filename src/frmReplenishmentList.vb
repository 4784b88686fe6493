''' <summary>
''' Lets the user pick one of three replenishment options, shows only the panels that option needs,
''' and closes with OK or Cancel for the caller to read through DialogResult. Each option handler
''' runs both when its option gains a check and when it loses one, so the panels shown come from
''' both handlers together.
''' </summary>
Public Class frmReplenishmentList

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Unchecking hides only PanelHistory and leaves the transit panel for whichever option is
    ''' checked next to set.
    ''' </summary>
    Private Sub optHistory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHistory.CheckedChanged
        If optHistory.Checked = True Then
            PanelHistory.Visible = True
            PanelTransitLocation.Visible = True
            PanelStockLevels.Visible = False
        Else
            PanelHistory.Visible = False
        End If
    End Sub

    Private Sub optFixed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFixed.CheckedChanged
        If optFixed.Checked = True Then
            PanelHistory.Visible = False
            PanelStockLevels.Visible = True
            PanelTransitLocation.Visible = True
        Else
            PanelStockLevels.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Nothing happens on uncheck here, because the newly checked option shows its own panels.
    ''' </summary>
    Private Sub optNone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNone.CheckedChanged
        If optNone.Checked = True Then
            PanelHistory.Visible = False
            PanelStockLevels.Visible = False
            PanelTransitLocation.Visible = False
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
