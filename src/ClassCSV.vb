Option Explicit On

Public Class ClassCSV
    ''' <summary>
    ''' Returns one entry per non-blank line of the file, each an Object array of field strings, or
    ''' Nothing if opening or reading the file throws. Doubled quotes are first swapped for a
    ''' #QUOTE# marker so the regex only sees unescaped quotes. For example, `a,"b,c",,"say ""hi"""`
    ''' yields a, b,c, an empty field and say "hi".
    ''' </summary>
    Private Function ReadCSV(ByVal inFilename As String) As ArrayList
        ' Tracks the widest row seen; the result does not use it.
        Dim expectedFieldCount As Integer = 0
        Dim fieldCount As Integer = 0
        Dim field As String = ""
        Dim matchText As String = ""
        Dim thisMatch As System.Text.RegularExpressions.Match
        Dim results As System.Text.RegularExpressions.MatchCollection
        Dim objReader As IO.StreamReader
        Dim strCurrentLine As String
        Dim strWorkLine As String
        Dim thisRex As System.Text.RegularExpressions.Regex
        Dim lineArray As ArrayList
        Dim resultArray As ArrayList

        Try
            objReader = New System.IO.StreamReader(inFilename)

            strCurrentLine = objReader.ReadLine()

            resultArray = New ArrayList()

            ' Blank or whitespace-only lines are skipped and produce no row.
            Do Until strCurrentLine Is Nothing
                If Not (strCurrentLine.Trim = "") Then
                    strWorkLine = Replace(strCurrentLine, """""", "#QUOTE#")
                    ' The pattern tries three forms in order: a quoted run with an optional
                    ' trailing comma, an unquoted run up to a comma, or a lone comma. The lone
                    ' comma stands for an empty field, so `a,,b` gives three fields. A trailing
                    ' comma ends the previous field and adds none, so `a,b,` gives two.
                    thisRex = New System.Text.RegularExpressions.Regex("\""([^\""]+?)\"",?|([^,]+),?|,")

                    results = thisRex.Matches(strWorkLine)

                    lineArray = New ArrayList()
                    fieldCount = 0

                    For Each thisMatch In results
                        matchText = thisMatch.Value
                        If matchText.Length > 1 Then
                            If matchText.Substring(matchText.Length - 1, 1) = "," Then
                                matchText = matchText.Substring(0, matchText.Length - 1)
                            End If
                        End If
                        If matchText.Length >= 2 Then
                            If matchText.Substring(0, 1) = """" And matchText.Substring(matchText.Length - 1, 1) = """" Then
                                matchText = matchText.Substring(1, matchText.Length - 2)
                            End If
                        End If
                        If matchText = "," Then
                            matchText = ""
                        End If
                        ' Restores escaped quotes only after unwrapping. This keeps a field such
                        ' as `"say ""hi"""` from losing its real inner quotes.
                        If matchText.IndexOf("#QUOTE#") > -1 Then
                            matchText = Replace(matchText, "#QUOTE#", """")
                        End If
                        If matchText.Length = 2 Then
                            If matchText(0) = Chr(34) And matchText(1) = Chr(34) Then
                                matchText = ""
                            End If
                        End If
                        ' An empty quoted field `""` is turned into #QUOTE# before matching. The
                        ' unquoted form then captures it, it is restored to a single quote, and
                        ' this step clears it to an empty string.
                        If matchText.Length = 1 Then
                            If matchText(0) = Chr(34) Then
                                matchText = ""
                            End If
                        End If
                        lineArray.Add(matchText)
                        fieldCount += 1
                    Next

                    If fieldCount > 0 Then
                        ' Rows keep their own field count, so later callers must check each
                        ' array's Length before indexing.
                        resultArray.Add(lineArray.ToArray)
                        If fieldCount > expectedFieldCount Then
                            expectedFieldCount = fieldCount
                        End If
                    End If

                Else
                End If

                strCurrentLine = objReader.ReadLine()
            Loop

            objReader.Close()
            objReader = Nothing
        Catch ex As Exception
            resultArray = Nothing
        End Try

        Return resultArray
    End Function

    ''' <summary>
    ''' Returns the chosen path, or an empty string if the dialog is cancelled or closed.
    ''' </summary>
    Public Function PromptCSVFilename() As String
        Dim ofdResult As Windows.Forms.OpenFileDialog
        ofdResult = New Windows.Forms.OpenFileDialog()

        Dim strResponse As String
        strResponse = ""

        ofdResult.Title = "Open CSV File"
        ofdResult.InitialDirectory = SHAREDPATH
        ofdResult.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
        ' FilterIndex is 1-based, so this preselects "All files" rather than the CSV filter.
        ofdResult.FilterIndex = 2
        ' Puts the process's current directory back after the dialog closes.
        ofdResult.RestoreDirectory = True

        ' Display the Open dialog box. If the user clicks OK, 
        ' return the selected file name. Otherwise, do nothing.
        If ofdResult.ShowDialog() = Windows.Forms.DialogResult.OK Then
            strResponse = ofdResult.FileName
        Else
        End If

        ofdResult = Nothing

        Return strResponse
    End Function

    ''' <summary>
    ''' Turns a CSV of barcode definitions into a DataTable shaped like the Barcodes table, plus
    ''' Status_Icon and ErrorText columns. Columns are read by position: barcode, stock code,
    ''' default quantity, Y/N fixed flag and unit of storage. Rows are added to the table but not
    ''' saved to the database.
    ''' </summary>
    Public Function ReadBarcodesCSV(ByVal inFilename As String, ByVal inFirstRowIsHeaderRecord As Boolean) As DataTable
        Dim resultDT As DataTable
        Dim objSQL As New ClassSQL
        Dim itemArray As Array
        ' fieldStart and fieldEnd index rows of the parsed file, not fields.
        Dim fieldStart As Integer
        Dim fieldEnd As Integer
        Dim dtRow As DataRow
        Dim arFields As ArrayList
        ' Counts rows whose conversion threw and were therefore left out.
        Dim idx As Integer

        arFields = ReadCSV(inFilename)

        If Not IsNothing(arFields) Then
            ' With a header row, parsing starts at row 1 so row 0 is never imported.
            If inFirstRowIsHeaderRecord Then
                fieldStart = 1
            Else
                fieldStart = 0
            End If

            ' When the file holds only a header, no table is built, no message is shown, and
            ' resultDT is returned unassigned.
            If Not (inFirstRowIsHeaderRecord And arFields.Count = 1) Then
                ' The always-false condition returns the Barcodes column schema with no rows, so
                ' NewRow gets the real column names and types.
                resultDT = objSQL.GetSQLTable_DataTable("SELECT * FROM Barcodes WHERE 1 = 0", CommandType.Text)

                Dim objColIcon As New DataColumn("Status_Icon")

                objColIcon.DataType = System.Type.GetType("System.Int32")
                objColIcon.AllowDBNull = False
                ' AllowDBNull False with these defaults lets rows be added without setting these
                ' columns.
                objColIcon.DefaultValue = 0

                resultDT.Columns.Add(objColIcon)

                objColIcon = Nothing

                Dim objColText As New DataColumn("ErrorText")

                objColText.DataType = System.Type.GetType("System.String")
                objColText.AllowDBNull = False
                objColText.DefaultValue = ""

                resultDT.Columns.Add(objColText)

                objColText = Nothing


                For fieldEnd = fieldStart To arFields.Count - 1
                    itemArray = arFields.Item(fieldEnd)

                    Try
                        dtRow = resultDT.NewRow

                        If itemArray.Length > 0 Then
                            ' Truncates to 30 characters; a 35-character barcode keeps only its
                            ' first 30.
                            If itemArray(0).ToString.Length > 30 Then
                                dtRow("Barcode") = itemArray(0).ToString.Substring(0, 30)
                            Else
                                dtRow("Barcode") = itemArray(0)
                            End If
                        End If

                        If itemArray.Length > 1 Then
                            If itemArray(1).ToString.Length > 30 Then
                                dtRow("Stock_Code") = itemArray(1).ToString.Substring(0, 30)
                            Else
                                dtRow("Stock_Code") = itemArray(1)
                            End If
                        End If

                        If itemArray.Length > 2 Then
                            ' Anything IsNumeric rejects, such as "abc", falls back to a quantity
                            ' of 1, the same as a missing column.
                            If IsNumeric(itemArray(2)) Then
                                dtRow("Qty_Default") = CDbl(itemArray(2))
                            Else
                                dtRow("Qty_Default") = 1
                            End If
                        Else
                            dtRow("Qty_Default") = 1
                        End If

                        If itemArray.Length > 3 Then
                            ' The comparison is case-sensitive, so "y" or "Yes" falls back to the
                            ' default chosen on the settings form.
                            If itemArray(3) = "Y" Or itemArray(3) = "N" Then
                                dtRow("Qty_Set") = itemArray(3)
                            Else
                                dtRow("Qty_Set") = ffrmSettings.ComboDefaultBarcodeFixed1.Text
                            End If
                        Else
                            dtRow("Qty_Set") = ffrmSettings.ComboDefaultBarcodeFixed1.Text
                        End If

                        If itemArray.Length > 4 Then
                            If itemArray(4).ToString.Length > 10 Then
                                dtRow("Unit_Of_Storage") = itemArray(4).ToString.Substring(0, 10)
                            Else
                                dtRow("Unit_Of_Storage") = itemArray(4)
                            End If

                        Else
                            dtRow("Unit_Of_Storage") = DBNull.Value
                        End If

                        ' Rows without a barcode are dropped silently.
                        If dtRow("Barcode") <> "" Then
                            resultDT.Rows.Add(dtRow)
                        Else
                        End If
                    Catch ex As Exception
                        ' Any failure while filling a row, such as a value the column type
                        ' rejects, skips only that row.
                        idx += 1
                    End Try
                Next
            Else
            End If
        Else
            ' ReadCSV returns Nothing only when opening or reading the file threw. In that case
            ' this function returns Nothing after the message.
            Windows.Forms.MessageBox.Show("Failed to read file", "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End If

        objSQL = Nothing

        Return resultDT
    End Function

    ''' <summary>
    ''' Mirrors ReadBarcodesCSV for the Serials table. Columns are read by position: stock code,
    ''' serial number, inbound reference, inbound date, lot number and notes. Missing or invalid
    ''' reference and date values are filled with defaults.
    ''' </summary>
    Public Function ReadSerialsCSV(ByVal inFilename As String, ByVal inFirstRowIsHeaderRecord As Boolean) As DataTable
        Dim resultDT As DataTable
        Dim objSQL As New ClassSQL
        Dim itemArray As Array
        Dim fieldStart As Integer
        Dim fieldEnd As Integer
        Dim dtRow As DataRow
        Dim arFields As ArrayList
        Dim idx As Integer

        arFields = ReadCSV(inFilename)

        If Not IsNothing(arFields) Then
            If inFirstRowIsHeaderRecord Then
                fieldStart = 1
            Else
                fieldStart = 0
            End If

            ' As in ReadBarcodesCSV, a header-only file yields no table and no message.
            If Not (inFirstRowIsHeaderRecord And arFields.Count = 1) Then
                ' Loads the Serials column schema with no rows.
                resultDT = objSQL.GetSQLTable_DataTable("SELECT * FROM Serials WHERE 1 = 0", CommandType.Text)

                Dim objColIcon As New DataColumn("Status_Icon")

                objColIcon.DataType = System.Type.GetType("System.Int32")
                objColIcon.AllowDBNull = False
                objColIcon.DefaultValue = 0

                resultDT.Columns.Add(objColIcon)

                objColIcon = Nothing

                Dim objColText As New DataColumn("ErrorText")

                objColText.DataType = System.Type.GetType("System.String")
                objColText.AllowDBNull = False
                objColText.DefaultValue = ""

                resultDT.Columns.Add(objColText)

                objColText = Nothing


                For fieldEnd = fieldStart To arFields.Count - 1
                    itemArray = arFields.Item(fieldEnd)

                    Try
                        dtRow = resultDT.NewRow

                        If itemArray.Length > 0 Then
                            If itemArray(0).ToString.Length > 30 Then
                                dtRow("Stock_Code") = itemArray(0).ToString.Substring(0, 30)
                            Else
                                dtRow("Stock_Code") = itemArray(0)
                            End If
                        End If

                        If itemArray.Length > 1 Then
                            If itemArray(1).ToString.Length > 30 Then
                                dtRow("Serial_Number") = itemArray(1).ToString.Substring(0, 30)
                            Else
                                dtRow("Serial_Number") = itemArray(1)
                            End If
                        End If

                        If itemArray.Length > 2 Then
                            ' In_Ref is cut to 8 characters; a missing column gets "IMPORTED",
                            ' which also fits in 8.
                            If itemArray(2).ToString.Length > 8 Then
                                dtRow("In_Ref") = itemArray(2).ToString.Substring(0, 8)
                            Else
                                dtRow("In_Ref") = itemArray(2)
                            End If
                        Else
                            dtRow("In_Ref") = "IMPORTED"
                        End If

                        If itemArray.Length > 3 Then
                            ' IsDate and CDate use the current culture, so "03/04/2024" may land
                            ' in March or April depending on the machine.
                            If IsDate(itemArray(3)) Then
                                dtRow("In_DateTime") = CDate(itemArray(3))
                            Else
                                ' Now.Date is today at midnight, used when the date is absent or
                                ' unparseable.
                                dtRow("In_DateTime") = Now.Date
                            End If
                        Else
                            dtRow("In_DateTime") = Now.Date
                        End If

                        If itemArray.Length > 4 Then
                            ' LotNo is cut to 20 characters and Notes to 50. When those columns
                            ' are absent, both keep the schema's default.
                            If itemArray(4).ToString.Length > 20 Then
                                dtRow("LotNo") = itemArray(4).ToString.Substring(0, 20)
                            Else
                                dtRow("LotNo") = itemArray(4)
                            End If
                        End If

                        If itemArray.Length > 5 Then
                            If itemArray(5).ToString.Length > 50 Then
                                dtRow("Notes") = itemArray(5).ToString.Substring(0, 50)
                            Else
                                dtRow("Notes") = itemArray(5)
                            End If
                        End If

                        ' Unlike the barcode import, the key checked here is the serial number, so
                        ' rows with a stock code but no serial are discarded.
                        If dtRow("Serial_Number") <> "" Then
                            resultDT.Rows.Add(dtRow)
                        Else
                        End If
                    Catch ex As Exception
                        ' A failed row is skipped and counted, and the loop continues with the
                        ' next line.
                        idx += 1
                    End Try
                Next
            Else
            End If
        Else
            Windows.Forms.MessageBox.Show("Failed to read file", "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End If

        objSQL = Nothing

        Return resultDT
    End Function
End Class
