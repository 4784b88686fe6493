''' <summary>
''' The Batches screen. ClassLots fills its boxes and grids.
''' </summary>
Public Class frmLots
    Private ClassLots As New ClassLots

    Public Sub New()
        InitializeComponent()

        ' Right-clicking the lot list offers the lot jobs.
        Dim objContextMenu As New ContextMenuStrip
        objContextMenu.Items.Add("&New Lot", Nothing, AddressOf Lots_NewLot)
        objContextMenu.Items.Add("Edit &Attributes", Nothing, AddressOf Lots_EditAttributes)
        objContextMenu.Items.Add("&Edit Lot No", My.Resources.EditTableHS, AddressOf Lots_EditLotNo)
        gridLots.ContextMenuStrip = objContextMenu
    End Sub

#Region "Product Fields"
    Private Sub txtLotsStockCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLotsStockCode.KeyPress
        ' Enter loads the typed stock code when it is batch-traceable. Any other code, or none,
        ' opens the product picker instead.
        If e.KeyChar = Chr(13) Then
            Dim dvLookup As New DataView
            dvLookup.Table = dtProducts
            dvLookup.RowFilter = "TraceableItem_Mode = 'IN + OUT'"
            dvLookup.Sort = "Stock_Code"

            If dvLookup.Find(txtLotsStockCode.Text.Trim.ToUpper) > -1 Then
                ClassLots.PopulateProduct(txtLotsStockCode.Text.Trim.ToUpper)
            Else
                ClassLots.PromptForProduct()
            End If
        End If
    End Sub

    Private Sub optInStockOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optInStockOnly.CheckedChanged
        If CurrentLots_Stock_Code <> "" Then
            ClassLots.PopulateProduct(CurrentLots_Stock_Code)
        End If
    End Sub
#End Region

#Region "Lots Grid"
    Private Sub gridLots_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridLots.RowEnter
        ' Entering a lot shows its movements below.
        If e.RowIndex > -1 Then
            Dim drv As DataRowView = gridLots.Rows(e.RowIndex).DataBoundItem
            ClassLots.PopulateHistory(CurrentLots_Stock_Code, drv("LotNo"))
        End If
    End Sub

    Private Sub gridLots_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gridLots.DataError
        ' Trap Error here so it doesnt get to the front
    End Sub

    Private Sub Lots_NewLot(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A lot belongs to the chosen stock code, so nothing opens before one is chosen. The list
        ' is read again when the dialog closes, to show the lots it added.
        If CurrentLots_Stock_Code <> "" Then
            ClassLots.NewLot(CurrentLots_Stock_Code)
            ClassLots.PopulateProduct(CurrentLots_Stock_Code)
        End If
    End Sub

    Private Sub Lots_EditAttributes(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not IsNothing(gridLots.CurrentRow) Then
            Dim drv As DataRowView = gridLots.CurrentRow.DataBoundItem
            ClassLots.EditAttributes(CurrentLots_Stock_Code, drv("LotNo"), drv.Row)
        End If
    End Sub

    Private Sub Lots_EditLotNo(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not IsNothing(gridLots.CurrentRow) Then
            Dim drv As DataRowView = gridLots.CurrentRow.DataBoundItem
            ClassLots.EditLotNo(CurrentLots_Stock_Code, drv("LotNo"))
            ClassLots.PopulateProduct(CurrentLots_Stock_Code)
        End If
    End Sub
#End Region

End Class
