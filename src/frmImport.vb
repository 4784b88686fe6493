''' <summary>
''' Imports a CSV file of barcodes or serial numbers, chosen by _Filetype before ShowDialog.
''' </summary>
Public Class frmImport

    Public Enum CSVFileType
        Barcodes
        Serials
    End Enum

    Public _Filetype As CSVFileType

    ' The serial rows read by the last import.
    Private dtImport As DataTable

    Private Sub frmImport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFilename.Text = ""
        Select Case _Filetype
            Case CSVFileType.Barcodes
                Me.Text = "Import Barcodes"
                ' ImportBarcodesCSV reads every line as a barcode, so there is no header choice.
                chkFirstRowIsHeader.Visible = False
            Case CSVFileType.Serials
                Me.Text = "Import Serial Numbers"
        End Select
    End Sub

    Private Sub frmImport_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(27) Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim objCSV As New ClassCSV
        Dim strFilename As String

        ' An empty name means the file dialog was cancelled, which keeps the current name.
        strFilename = objCSV.PromptCSVFilename()
        If strFilename <> "" Then
            txtFilename.Text = strFilename
        End If

        objCSV = Nothing
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        If Not IO.File.Exists(txtFilename.Text.Trim) Then
            MessageBox.Show("Please choose the file to import.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Select Case _Filetype
            Case CSVFileType.Barcodes
                ' Adds the file's barcodes to the existing ones and shows its own summary.
                Dim objBarcodes As New ClassBarcodes
                objBarcodes.ImportBarcodesCSV(txtFilename.Text.Trim, False)
                objBarcodes = Nothing

            Case CSVFileType.Serials
                ' Reads the file into rows of the Serials table and books each serial into Sage
                ' as the Serials screen books a typed one.
                Dim objCSV As New ClassCSV
                Dim sage200 As New ClassSage200SDK
                Dim iImported As Integer
                dtImport = objCSV.ReadSerialsCSV(txtFilename.Text.Trim, chkFirstRowIsHeader.Checked)
                If IsNothing(dtImport) Then Exit Sub
                For Each drSerial As DataRow In dtImport.Rows
                    If sage200.InsertSerialNumbers(drSerial("Stock_Code") & "", "WAREHOUSE", "Unspecified", drSerial("In_Ref"), New String() {drSerial("Serial_Number")}) Then iImported += 1
                Next
                objCSV = Nothing
                sage200 = Nothing
                MessageBox.Show("Number of records read: " & dtImport.Rows.Count & vbNewLine & "Number of records imported: " & iImported, "File Import Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select
    End Sub

End Class
