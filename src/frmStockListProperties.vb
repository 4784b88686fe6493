''' <summary>
''' The properties of one stock list: name, type, sort order, which products, and the perpetual
''' options. ClassListBuilder fills it (ResetListBoxes for a new list, Populate_StockListEdit for
''' an existing one) and on OK reads the boxes, _StockCodes and, after setting it from the type
''' box, _ListType.
''' </summary>
Public Class frmStockListProperties

    Public _ListType As StockTakeListType
    ' "ALL", "CATEGORIES" or "INDIVIDUAL", the texts DecodeStockTakeStockCodes reads.
    Public _StockCodes As String

    Private Const NEW_LIST_NAME As String = "<Name of your new List>"

    ''' <summary>
    ''' Puts every box back to the settings of a new Manager list of all products.
    ''' </summary>
    Public Sub ResetListBoxes()
        txtStockTakeEditListName.Text = ""
        ' The type box's positions are the StockTakeListType values, Empty (0) to Batches (5).
        comboStockListType.SelectedIndex = StockTakeListType.Manager
        comboStockListSortOrder.SelectedIndex = 0
        optAllProducts.Checked = True
        optAllBarcodesAreNonFixed.Checked = False
        txtExcludePastDays.Value = 0
        optPerpetualRandom.Checked = False
        txtPerpetualRandom10.Value = 10
        labCreatedDate.Text = ""
        labLastStockTakeDate.Text = ""
        labStockListID.Text = ""

        _ListType = StockTakeListType.Manager
        _StockCodes = "ALL"
    End Sub

    ''' <summary>
    ''' Fills the boxes from the stored list. A list id with no row leaves the boxes reset.
    ''' </summary>
    Public Sub Populate_StockListEdit(ByVal inListID As Integer)
        Dim cls_Stock_Take As New ClassSQL
        Dim dtEdit As DataTable

        ResetListBoxes()
        labStockListID.Text = inListID.ToString

        dtEdit = cls_Stock_Take.Fetch(SQLFetchTable.StockTakeList, , , , inListID)
        If dtEdit.Rows.Count > 0 Then
            With dtEdit.Rows(0)
                If Not IsDBNull(.Item("ListName")) Then txtStockTakeEditListName.Text = CStr(.Item("ListName"))

                ' Stored as the type's name, as StockBuilder_Edit parses it.
                _ListType = [Enum].Parse(GetType(StockTakeListType), CType(.Item("ListType"), String), True)
                comboStockListType.SelectedIndex = _ListType

                ' The same sort keys, in the same order, as ShowStockListProperties writes.
                If Not IsDBNull(.Item("SortOrder")) Then
                    Select Case CStr(.Item("SortOrder"))
                        Case "STOCK_CODE"
                            comboStockListSortOrder.SelectedIndex = 0
                        Case "SAGEDESC"
                            comboStockListSortOrder.SelectedIndex = 1
                        Case "SAGELOCATION"
                            comboStockListSortOrder.SelectedIndex = 2
                        Case "STOCK_CODE BY BIN"
                            comboStockListSortOrder.SelectedIndex = 3
                    End Select
                End If

                If Not IsDBNull(.Item("StockCodes")) Then
                    _StockCodes = CStr(.Item("StockCodes"))
                Else
                    _StockCodes = ""
                End If
                Select Case _StockCodes
                    Case "CATEGORIES"
                        optCategories.Checked = True
                    Case "INDIVIDUAL"
                        optIndividual.Checked = True
                    Case Else
                        optAllProducts.Checked = True
                End Select

                If Not IsDBNull(.Item("AllBarcodesAreNonFixed")) Then
                    optAllBarcodesAreNonFixed.Checked = (CStr(.Item("AllBarcodesAreNonFixed")) = "Y")
                End If

                If Not IsDBNull(.Item("Perpetual_ExcludePastDays")) Then
                    txtExcludePastDays.Value = .Item("Perpetual_ExcludePastDays")
                End If

                ' A stored NULL means the random selection is off.
                If Not IsDBNull(.Item("Perpetual_Random_10")) Then
                    optPerpetualRandom.Checked = True
                    txtPerpetualRandom10.Value = .Item("Perpetual_Random_10")
                End If

                If Not IsDBNull(.Item("CreatedDateTime")) Then
                    labCreatedDate.Text = CDate(.Item("CreatedDateTime")).ToString("dd MMM yyyy  HH:mm")
                End If
                If Not IsDBNull(.Item("LastStockTakeDateTime")) Then
                    labLastStockTakeDate.Text = CDate(.Item("LastStockTakeDateTime")).ToString("dd MMM yyyy  HH:mm")
                End If
            End With
        End If

        dtEdit = Nothing
        cls_Stock_Take = Nothing
    End Sub

    Private Sub frmStockListProperties_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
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
        If txtStockTakeEditListName.Text.Trim = "" Or txtStockTakeEditListName.Text = NEW_LIST_NAME Then
            MessageBox.Show("Please enter a name for the list.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtStockTakeEditListName.Focus()
            Exit Sub
        End If

        ' The caller keeps this for Manager, SN and Batches lists and clears it for the others.
        If optCategories.Checked Then
            _StockCodes = "CATEGORIES"
        ElseIf optIndividual.Checked Then
            _StockCodes = "INDIVIDUAL"
        Else
            _StockCodes = "ALL"
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the grey prompt that NewStockList puts in the name box, so typing starts an empty
    ''' name.
    ''' </summary>
    Private Sub txtStockTakeEditListName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStockTakeEditListName.GotFocus
        If txtStockTakeEditListName.Text = NEW_LIST_NAME Then
            txtStockTakeEditListName.Text = ""
            txtStockTakeEditListName.ForeColor = System.Drawing.SystemColors.ControlText
            txtStockTakeEditListName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular)
        End If
    End Sub

End Class
