Option Explicit On

Public Class frmDropDown

    ''' <summary>
    ''' Selects what OK, Enter and double-click do. Expected values are "AddInner",
    ''' "SelectSerialStockCode", "SelectLocationStockCode", "AddOrderRoute" and
    ''' "SelectTransitLocation". Any other value makes those actions do nothing, and Add and Delete
    ''' only act for "SelectTransitLocation".
    ''' </summary>
    Public dropdownFunction As String
    Private ClassSerials As New ClassSerials
    ''' <summary>
    ''' Set only when a row is current and OK is returned. Otherwise it keeps whatever value it held
    ''' before.
    ''' </summary>
    Public SelectedStockCode As String
    Public SelectedLocationID As String

    ''' <summary>
    ''' KeyPreview is set on the form, so these keys reach the form even while the grid has focus.
    ''' </summary>
    Private Sub frmDropDown_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        ' respond to key press
        If e.KeyChar = ChrW(Keys.Escape) Then
            ' DialogResult is set before closing so the caller sees Cancel for Escape.
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If

        ' Enter does the same as OK and a double-click on the grid.
        If e.KeyChar = ChrW(Keys.Enter) Then
            ProcessSelection()
        End If

    End Sub

    Private Sub frmDropDown_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        btnOK.Visible = True
        btnCancel.Visible = True

    End Sub

    ''' <summary>
    ''' The data source must supply "Stock_Code" and "SageDesc" columns. ProcessSelection and
    ''' AddOrderRoute read "Stock_Code" from the bound row.
    ''' </summary>
    Public Sub resetGridDropDown()
        ' each time gridDropDown is to be populated, it is reset
        With gridDropDown

            ' ----------------------------------------------------------------------------------------
            Dim headerStyle As New DataGridViewCellStyle
            headerStyle.BackColor = SystemColors.Highlight
            headerStyle.ForeColor = SystemColors.HighlightText
            headerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)

            ' ----------------------------------------------------------------------------------------
            ' initialise add code and description columns
            Dim colCode As New DataGridViewTextBoxColumn
            Dim colDesc As New DataGridViewTextBoxColumn

            colCode.Name = "colCode"
            colDesc.Name = "colDesc"

            ' ----------------------------------------------------------------------------------------
            ' display headers
            colCode.HeaderText = "Stock Code"
            colDesc.HeaderText = "Description"

            colCode.DataPropertyName = "Stock_Code"
            colDesc.DataPropertyName = "SageDesc"

            colCode.DisplayIndex = 1
            colDesc.DisplayIndex = 2

            ' ----------------------------------------------------------------------------------------
            ' resize column widths
            colCode.Width = 90
            colDesc.Width = 200

            ' ----------------------------------------------------------------------------------------
            ' set cell attributes
            colCode.ReadOnly = True
            colDesc.ReadOnly = True

            colCode.Visible = True
            colDesc.Visible = True

            'set column widths to fill all avaialable space
            colDesc.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            colDesc.FillWeight = 100

            ' ----------------------------------------------------------------------------------------
            ' set the grid properties
            .AllowDrop = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal

            ' datagrid does not auto-generate the columns - columns are individually added below
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            'display column headers
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = headerStyle

            'hide row headers
            .RowHeadersVisible = False

            ' SelectionMode is Cell with MultiSelect false - when user selects a cell - returns the whole barcode
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            ' required for autosizing rows
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            ' set row height
            .RowTemplate.Height = 20

            '------------------------------------------------------------------------------------------------
            ' add Code and Description cols
            .Columns.Clear()
            .Columns.Add(colCode)
            .Columns.Add(colDesc)
        End With

    End Sub

    ''' <summary>
    ''' The data source must supply "LocationID". Delete also reads "CountInUse", which must be in
    ''' the source although it is not shown.
    ''' </summary>
    Public Sub resetGridTransitLocations()
        ' each time gridDropDown is to be populated, it is reset
        With gridDropDown

            Dim headerStyle As New DataGridViewCellStyle
            headerStyle.BackColor = SystemColors.Highlight
            headerStyle.ForeColor = SystemColors.HighlightText
            headerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)

            '------------------------------------------------------------------------------------------------
            ' initialise add location column
            Dim colLoc As New DataGridViewTextBoxColumn

            colLoc.Name = "colLoc"

            '------------------------------------------------------------------------------------------------
            ' display header
            colLoc.HeaderText = "Location"

            colLoc.DataPropertyName = "LocationID"

            colLoc.DisplayIndex = 1

            '------------------------------------------------------------------------------------------------
            ' resize column width
            colLoc.Width = 90

            '------------------------------------------------------------------------------------------------
            ' set cell attributes
            colLoc.ReadOnly = True

            colLoc.Visible = True

            'set column widths to fill all avaialable space
            colLoc.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            colLoc.FillWeight = 100

            '------------------------------------------------------------------------------------------------
            ' set the grid properties
            .AllowDrop = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal

            ' datagrid does not auto-generate the columns - columns are individually added below
            .AutoGenerateColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            'display column headers
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle = headerStyle

            'hide row headers
            .RowHeadersVisible = False

            ' SelectionMode is Cell with MultiSelect false - when user selects a cell - returns the whole barcode
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            ' required for autosizing rows
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            ' set row height
            .RowTemplate.Height = 20

            '------------------------------------------------------------------------------------------------
            ' add location col
            .Columns.Clear()
            .Columns.Add(colLoc)

        End With

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub gridDropDown_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ProcessSelection()
    End Sub

    Private Sub ProcessSelection()

        Dim success As Boolean
        Dim cmStock As CurrencyManager
        Dim dvStock As DataView
        Dim cmTransits As CurrencyManager
        Dim dvTransitLocations As DataView

        ' process the displayed dropdown, passed by the calling form
        Select Case dropdownFunction

            Case "AddInner"

                ' add the selected inner stock code to the outer stock code's pack list
                success = ValidateInnerSelected()
                If success Then
                    ' Closes without setting DialogResult. On a failed check the dialog stays open
                    ' so another code can be picked.
                    Me.Close()
                End If

            Case "SelectSerialStockCode", "SelectLocationStockCode"

                ' return the selected stock code
                cmStock = BindingContext.Item(gridDropDown.DataSource, gridDropDown.DataMember)
                ' Indexing the view by Position follows the view's current sort order, so a sorted
                ' grid still maps to the row the user sees.
                dvStock = cmStock.List
                If cmStock.Position > -1 Then
                    SelectedStockCode = dvStock(cmStock.Position).Item("Stock_Code")
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                End If

            Case "AddOrderRoute"

                ' add the selected product/service stock code to the order routing list
                AddOrderRoute()

            Case "SelectTransitLocation"

                ' return the selected transit location
                cmTransits = BindingContext.Item(gridDropDown.DataSource, gridDropDown.DataMember)
                dvTransitLocations = cmTransits.List
                If cmTransits.Position > -1 Then
                    SelectedLocationID = dvTransitLocations(cmTransits.Position).Item("LocationID")
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                End If

        End Select

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ProcessSelection()
    End Sub

    Private Function ValidateInnerSelected() As Boolean

        Dim cmGrid As CurrencyManager = BindingContext.Item(gridDropDown.DataSource, gridDropDown.DataMember)
        Dim dvGrid As DataView = cmGrid.List
        Dim clsBarcodes As New ClassBarcodes

        ' With an empty list Position is -1 and nothing can be added.
        If cmGrid.Position < 0 Then
            Return False
        End If

        ' The chosen inner must differ from the current outer code, so an item is never added as a
        ' pack of itself.
        If dvGrid(cmGrid.Position).Item("Stock_Code").ToString() <> CurrentStock_Code Then

            clsBarcodes.AddPack(dvGrid(cmGrid.Position).Item("Stock_Code").ToString(), 1)

        Else

            MsgBox("Warning. The Inner and Outer cannot be the same code.", MsgBoxStyle.Exclamation, "Purchase Packs")
            Return False

        End If

        Return True

    End Function

    Private Sub AddOrderRoute()

        Dim checkExistingCount As Integer
        Dim codeNotPresent As Boolean
        Dim cmGrid As CurrencyManager = BindingContext.Item(gridDropDown.DataSource, gridDropDown.DataMember)
        Dim dvGrid As DataView = cmGrid.List

        ' display the selected product/service stock code in the order routes list
        If cmGrid.Position > -1 Then

            checkExistingCount = 0
            ' Exact text match against every entry already in the settings list.
            Do While checkExistingCount <= (ffrmSettings.ListBoxOrderFilterProducts.Items.Count - 1)

                If ffrmSettings.ListBoxOrderFilterProducts.Items(checkExistingCount).ToString() = dvGrid(cmGrid.Position).Item("Stock_Code").ToString() Then
                    ' True here means the code is already listed, so the Add below is skipped and
                    ' duplicates are never added.
                    codeNotPresent = True
                    Exit Do
                End If

                checkExistingCount = checkExistingCount + 1
            Loop

            If Not codeNotPresent Then
                ffrmSettings.ListBoxOrderFilterProducts.Items.Add(dvGrid(cmGrid.Position).Item("Stock_Code").ToString())
            End If

            ' Setting DialogResult ends the modal dialog (hidden, not disposed, as Hide did); under
            ' Mono Hide left the owner disabled. It is only reached when a row was current.
            Me.DialogResult = DialogResult.OK

        End If

    End Sub

    Private Sub gridDropDown_DoubleClick1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridDropDown.DoubleClick
        ProcessSelection()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Select Case dropdownFunction

            Case "SelectTransitLocation" ' add transit location

                Dim dtLocation As DataTable
                Dim success As Integer
                Dim clsSQL As New ClassSQL
                Dim newLocationID As String

                newLocationID = InputBox("Transit LocationID:", "Add Location")

                ' InputBox returns an empty string both on Cancel and on blank input, so neither
                ' one writes anything.
                If newLocationID <> "" Then

                    ' The ID is looked up before writing, and any existing match blocks the add.
                    dtLocation = clsSQL.Fetch(Declarations.SQLFetchTable.SearchLocation, "", -1, "", -1, -1, newLocationID, "", "")

                    If dtLocation.Rows.Count = 0 Then

                        success = clsSQL.WriteStock(Declarations.SQLAction.AddTransitLocation, Nothing, newLocationID, "", 0, "", 0, 0, "", 0, 0, "")

                        ' The whole list is refetched so the grid shows the new location. This
                        ' updates dtTransitLocations as well as the grid, so both hold the same
                        ' refreshed table.
                        dtTransitLocations = clsSQL.Fetch(Declarations.SQLFetchTable.TransitLocations, "", -1, "", -1, -1, "", "", "")
                        Me.gridDropDown.DataSource = dtTransitLocations

                    Else

                        MessageBox.Show("Error. Location in use.", "Add Transit Location", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    End If

                End If

                clsSQL = Nothing
                dtLocation = Nothing

        End Select

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Dim cmGrid As CurrencyManager = BindingContext.Item(gridDropDown.DataSource, gridDropDown.DataMember)
        Dim dvGrid As DataView = cmGrid.List

        ' With an empty list Position is -1 and nothing is deleted.
        If cmGrid.Position > -1 Then

            Select Case dropdownFunction

                Case "SelectTransitLocation" ' delete transit location

                    ' Only a location with CountInUse of 0 may be deleted. Any other count shows
                    ' the message and leaves the data as it was.
                    If dvGrid(cmGrid.Position).Item("CountInUse") = 0 Then

                        ' item not in use, so can be deleted
                        Dim clsSQL As New ClassSQL
                        Dim selectedLocation As String = dvGrid(cmGrid.Position).Item("LocationID").ToString()

                        clsSQL.WriteStock(Declarations.SQLAction.DeleteTransitLocation, Nothing, selectedLocation, "", 0, "", 0, 0, "", 0, 0, "")

                        ' Refetched after the delete so the grid and dtTransitLocations no longer
                        ' hold the removed row.
                        dtTransitLocations = clsSQL.Fetch(Declarations.SQLFetchTable.TransitLocations, "", -1, "", -1, -1, "", "", "")
                        Me.gridDropDown.DataSource = dtTransitLocations

                        clsSQL = Nothing

                    Else

                        ' location is in use, so show error message
                        MessageBox.Show("Cannot delete. This location is not empty.", "Delete Location", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    End If

            End Select

        End If

    End Sub

End Class
