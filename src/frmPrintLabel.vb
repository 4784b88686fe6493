''' <summary>
''' A dialog that picks a label template and quantity, then sends one print request for a shelf,
''' barcode or serial-number label. A caller is expected to run Initalise first, since it clears the
''' public code and template fields, and then fill those fields and tick an option or call one of
''' the Set methods. Each Set method shows the matching read-only text box, selects that label's
''' template in the combo and decides whether OK is enabled. btnOK_Click reads the combo text and
''' ticked option and builds a PRINTLABEL XML request from them.
''' </summary>
Public Class frmPrintLabel

    Public ThisBarcode As String
    Public ThisStockCode As String
    Public ThisSN As String
    Public Shelf_Label_Template As String
    Public Barcode_Label_Template As String
    Public Serial_Label_Template As String

    Public Sub New()
        InitializeComponent()
        ' btnOK_Click has no Handles clause, so it is wired only here; adding Handles as well
        ' would send each print request twice.
        AddHandler btnOK.Click, AddressOf btnOK_Click
    End Sub

    Private Sub frmPrintLabel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Chr(27) is Escape, which closes the dialog the same way as Cancel.
        If e.KeyChar = Chr(27) Then
            DialogResult = DialogResult.Cancel
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Clears every public field, so values set before this call are lost; set them afterwards.
    ''' </summary>
    Public Sub Initalise()

        Dim pSupport As New ClassSupport
        ' The combo's items are the strings returned here, and the Set methods look templates up
        ' among them by exact match.
        ComboFormatFileName.DataSource = pSupport.GetAllBartenderFiles(True, False)
        pSupport = Nothing

        optBarcodeLabel.Enabled = False
        optShelfLabel.Enabled = False
        optSNLabel.Enabled = False
        ComboFormatFileName.Enabled = False

        ThisStockCode = ""
        ThisBarcode = ""
        ThisSN = ""

        Shelf_Label_Template = ""
        Barcode_Label_Template = ""
        Serial_Label_Template = ""

        txtCopies.Value = 1

    End Sub

    Private Sub txtStockCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStockCode.KeyDown, txtBarcode.KeyDown, txtSerialNumber.KeyDown
        ' Swallows every key, so these boxes only display the values the caller put in the fields.
        e.SuppressKeyPress = True
    End Sub

    Public Sub SetShelfLabel()

        txtStockCode.Visible = True
        txtBarcode.Visible = False
        txtSerialNumber.Visible = False
        ComboFormatFileName.Enabled = True

        ' A template name that is not in the list still leaves OK enabled here, with the message
        ' shown in black.
        If Not Shelf_Label_Template = "" Then

            labPrinting.Text = ""
            Dim pos As Integer = ComboFormatFileName.Items.IndexOf(Shelf_Label_Template)

            If pos > -1 Then
                ComboFormatFileName.SelectedIndex = pos
            Else
                labPrinting.Text = "The file '" & Shelf_Label_Template & "' does not exist"
            End If
            labPrinting.ForeColor = Color.Black
            btnOK.Enabled = True

        Else

            ' If "[NONE]" is not in the list, IndexOf gives -1 and the combo is simply cleared.
            ComboFormatFileName.SelectedIndex = ComboFormatFileName.Items.IndexOf("[NONE]")
            labPrinting.Text = "No label specified for this Stock Code"
            labPrinting.ForeColor = Color.Red
            btnOK.Enabled = False

        End If

    End Sub

    Public Sub SetBarcodeLabel()

        txtBarcode.Visible = True
        txtStockCode.Visible = False
        txtSerialNumber.Visible = False
        ComboFormatFileName.Enabled = True

        If Not Barcode_Label_Template = "" Then

            labPrinting.Text = ""
            Dim pos As Integer = ComboFormatFileName.Items.IndexOf(Barcode_Label_Template)

            If pos > -1 Then
                ComboFormatFileName.SelectedIndex = pos
            Else
                labPrinting.Text = "The file '" & Barcode_Label_Template & "' does not exist"
            End If
            labPrinting.ForeColor = Color.Black
            btnOK.Enabled = True

        Else

            ComboFormatFileName.SelectedIndex = ComboFormatFileName.Items.IndexOf("[NONE]")
            labPrinting.Text = "No label specified for this Barcode"
            labPrinting.ForeColor = Color.Red
            btnOK.Enabled = False

        End If

    End Sub

    Public Sub SetSerialLabel()

        txtBarcode.Visible = False
        txtStockCode.Visible = False
        txtSerialNumber.Visible = True
        ' Unlike the shelf and barcode cases, the template cannot be changed for serial labels.
        ComboFormatFileName.Enabled = False

        If Not Serial_Label_Template = "" Then

            labPrinting.Text = ""
            Dim pos As Integer = ComboFormatFileName.Items.IndexOf(Serial_Label_Template)

            If pos > -1 Then
                ComboFormatFileName.SelectedIndex = pos
            Else
                labPrinting.Text = "The file '" & Serial_Label_Template & "' does not exist"
            End If
            labPrinting.ForeColor = Color.Black
            ' The template is locked, so OK is enabled only when it was actually found.
            btnOK.Enabled = (pos > -1)

        Else

            ComboFormatFileName.SelectedIndex = ComboFormatFileName.Items.IndexOf("[NONE]")
            labPrinting.Text = "No Serial Label specified for this stock code"
            labPrinting.ForeColor = Color.Red
            btnOK.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Reacting only to Checked avoids running twice, since the option being unticked raises the
    ''' event too.
    ''' </summary>
    Private Sub optShelfLabel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optShelfLabel.CheckedChanged
        If optShelfLabel.Checked Then SetShelfLabel()
    End Sub

    Private Sub optBarcodeLabel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBarcodeLabel.CheckedChanged
        If optBarcodeLabel.Checked Then SetBarcodeLabel()
    End Sub

    Private Sub optSNLabel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSNLabel.CheckedChanged
        If optSNLabel.Checked Then SetSerialLabel()
    End Sub

    ''' <summary>
    ''' Sends the label of the ticked option to the Core Server's print queue, the default
    ''' template resolved where one is set; the caller stores the chosen template once the dialog closes with OK.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strTemplate As String = ComboFormatFileName.Text

        ' For example, with the barcode option ticked and a non-empty DEFAULT_BARCODE_LABEL, that
        ' name is sent instead of the placeholder.
        If strTemplate = "[USE DEFAULT LABEL]" Then
            Dim strDefault As String
            If optBarcodeLabel.Checked Then
                strDefault = DEFAULT_BARCODE_LABEL
            ElseIf optSNLabel.Checked Then
                strDefault = DEFAULT_SERIAL_LABEL
            Else
                strDefault = DEFAULT_SHELF_LABEL
            End If
            ' An empty default leaves the placeholder text itself as the template sent.
            If strDefault <> "" Then strTemplate = strDefault
        End If

        ' The stock code is always sent, but the barcode and serial number go only with their own
        ' option. Appending "" turns a Nothing field into an empty string.
        ffrmMain.TCPSendRequest("PRINTLABEL", New XElement("PRINTLABEL", _
            New XAttribute("template", strTemplate), _
            New XAttribute("copies", txtCopies.Value), _
            New XAttribute("stock_code", ThisStockCode & ""), _
            New XAttribute("barcode", If(optBarcodeLabel.Checked, ThisBarcode & "", "")), _
            New XAttribute("serial_number", If(optSNLabel.Checked, ThisSN & "", "")), _
            New XAttribute("printer", CURRENTUSERID_LABELSPRINTER & "")).ToString)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex in the Set methods also raises this event, but their own later btnOK
    ''' assignment is the one that stays.
    ''' </summary>
    Private Sub ComboFormatFileName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFormatFileName.SelectedIndexChanged

        Dim str As String = ComboFormatFileName.Text

        If str = "[NONE]" OrElse str = "" Then
            btnOK.Enabled = False
        Else
            btnOK.Enabled = True
        End If

    End Sub

End Class
