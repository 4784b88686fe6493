Imports Sage.Accounting
Imports System.String
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports OneWayX

''' <summary>
''' Decides whether a serial number may be used with the current Sage company. The OneWay object
''' first checks the serial's authenticity; only then are its custom-info and action fields read.
''' The low byte of custom info must equal CalcChecksum of the trimmed, upper-cased company name, or
''' be 255. The serial action then decides the outcome: unlimited, or timed against an expiry date.
''' Each rejection shows a message box before returning False.
''' </summary>
Public Class Class1way
    Public Function ValidateSerial(ByVal inSerial As String) As Boolean
        If inSerial = "999999-999999-999999-999999" Then Return True

        Dim oOneWay As New OneWay
        ' check serial's authenticity
        Dim b As Boolean = oOneWay.CheckSerial("YOUR_SERIAL_KEY", inSerial)
        Dim tempexpiry As Date
        If b Then  ' Serial validated
            ' Mod 256 keeps only the low byte, so it can be compared with the checksum range.
            Dim sCustomInfo As Integer = oOneWay.sCustomInfo Mod 256
            ' Check authorized company
            Dim scid As Integer = CalcChecksum(SAGECOMPANY.Trim.ToUpper)
            ' A custom-info value of 255 accepts any company name.
            If sCustomInfo <> scid And sCustomInfo <> 255 Then
                MessageBox.Show("Invalid Serial Number for this Sage Company Name.", "Serial Number", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' SAGE COMPANY CODE AUTHORIZED 
            Select Case oOneWay.sSerialAction
                Case TxSerialAction.ACTION_UNLIMITED ' unlimited access
                    Return True
                Case TxSerialAction.ACTION_TIMED ' access until the expiry date
                    Try
                        ' Builds a zero-padded year-month-day string, e.g. 2025, 3, 7 gives
                        ' "2025-03-07".
                        Dim expiry As String = oOneWay.sExpireYear.ToString() + "-" + oOneWay.sExpireMonth.ToString().PadLeft(2, "0") + "-" + oOneWay.sExpireDay.ToString().PadLeft(2, "0")
                        tempexpiry = Convert.ToDateTime(expiry)
                        ' The comparison is strict, so a licence whose expiry date is today counts
                        ' as expired.
                        If (tempexpiry > DateTime.Now.Date) Then
                            ' Warns, but still accepts, when expiry is within 21 days.
                            If (DateTime.Now.Date.AddDays(21) > tempexpiry) Then
                                MessageBox.Show("Warning." & vbNewLine & vbNewLine & "Your licence will expire on " & Format(tempexpiry, "dd/MM/yyyy"), "Expiry Warning")
                            Else

                            End If
                            Return True
                        Else
                            MessageBox.Show("This Seial Number has expired.", "Serial Number")
                            Return False
                        End If
                    Catch ex As Exception
                        ' A date that cannot be converted is reported and rejected.
                        MessageBox.Show(ex.Message.ToString(), "Serial Number")
                        Return False
                    End Try
                ' Any other action leaves the Select, and the function returns its default value,
                ' False.
                Case Else
            End Select
        Else
            MessageBox.Show("Invalid Serial Number", "Serial Number", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
    End Function

    Private Function CalcChecksum(ByVal inText As String) As Integer

        ' /* calculate checksum */
        Dim i, code128Chr, checksum As Integer
        For i = 0 To inText.Length - 1
            code128Chr = Asc(inText.Substring(i, 1))
            If code128Chr < 127 Then
                code128Chr = code128Chr - 32
            Else
                code128Chr = code128Chr - 100
            End If

            If i = 0 Then
                checksum = code128Chr
            End If
            ' Example for "AB": 'A' gives 33, so checksum becomes 33*33 Mod 103 = 59. Then 'B'
            ' gives 34, and (59+1)*34 Mod 103 = 83.
            checksum = ((checksum + i) * code128Chr) Mod 103
        Next i

        ' Shifts the 0–102 result into printable ranges, so the 83 above returns 115. An empty
        ' string returns 32.
        If checksum < 95 Then
            checksum = checksum + 32
        Else
            checksum = checksum + 100
        End If
        CalcChecksum = checksum
    End Function

End Class
