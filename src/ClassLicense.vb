Imports System.IO
Imports System.Data

Imports System.Data.SqlClient


Public Class ClassLicense
    Public Sub PopulateListBox()

        Dim Encoding As New System.Text.ASCIIEncoding

        'clear the box
        ffrmSettings.listLicense.Items.Clear()
        ffrmSettings.txtCompanyLicense.Text = "MISSING"    'used to capture registered company from license file
        ffrmSettings.labCompanyLicenseUpdate.Text = ""
        ffrmSettings.lblOneWayExpiryDate.Text = ""
        ffrmSettings.txtOneWaySerial.Text = ""


        Try

            Dim sqlBL As New ClassSQL
            Dim IsConn As Boolean

            IsConn = sqlBL.OpenSQLConnection

            'read the Admin table for each Cashier's Licence Key. eg LMV2-TUNG
            'then store it in the frm Settings listbox
            If IsConn = True Then
                Dim sqlCmd As New SqlCommand

                sqlCmd.Connection = CONN

                sqlCmd.CommandText = "SELECT * FROM Admin"
                sqlCmd.CommandType = Data.CommandType.Text

                Dim sqlReader As SqlDataReader
                sqlReader = sqlCmd.ExecuteReader

                'read thru the Admin records
                Dim strEnc As String
                Dim decode As String

                Do While sqlReader.Read 'read thru each record

                    Console.WriteLine(sqlReader("RecType"))

                    'read the COMPANY, LICENSE and ONEWAY records
                    Select Case sqlReader("RecType")


                        Case "COMPANY"

                            If IsNothing(SAGECOMPANY) = False Then
                                EncryptedByteArray = sqlReader("Admin_Value")
                                Dim dec As String = DecryptData(SAGECOMPANY)

                                If dec = "LINK" Then
                                    ffrmSettings.txtCompanyLicense.Text = ConvertByteArrayToString()
                                Else
                                End If
                            End If

                        Case "LICENSE"
                            If IsNothing(SAGECOMPANY) = False Then
                                'read each License key in the ADMIN table
                                EncryptedByteArray = sqlReader("Admin_Value")
                                strEnc = DecryptData("STAT")
                                decode = DecodeKey(strEnc)

                                If decode <> "INVALID" Then
                                    'returns the Licence key. eg LMV2-TUNG
                                    Dim userlicence As String = EncryptData(strEnc, SAGECOMPANY)

                                    'append the Licence key + type of licence to the LISTBOX in Settings
                                    ffrmSettings.listLicense.Items.Add(userlicence & Chr(9) & decode)

                                Else
                                End If
                            End If

                        Case "ONEWAY"
                            ffrmSettings.txtOneWaySerial.Text = Encoding.GetString(sqlReader("Admin_Value"))

                        Case Else
                            'leave here no other case

                    End Select
                Loop

                'close Admin table
                sqlReader.Close()

                'close DB connection
                CONN.Close()
            End If

        Catch ex As Exception

        End Try

    End Sub
    Public Sub CompanySave()

        Try
            'first remove the '-' and split the company name
            Dim inKey As String = Replace(ffrmSettings.txtCompanyLicense.Text, "-", "")

            Dim strAsc As String
            Dim iLen As Integer

            'Convert the registration key into ASCII
            For iLen = 1 To Len(inKey) Step 2
                strAsc = strAsc & Chr(Int32.Parse(Mid(inKey, iLen, 2), System.Globalization.NumberStyles.HexNumber))
            Next

            Dim Encoding As New System.Text.ASCIIEncoding
            EncryptedByteArray = Encoding.GetBytes(strAsc)

            'makesure company name
            If IsNothing(SAGECOMPANY) = False Then
                If DecryptData(SAGECOMPANY) <> "LINK" Then
                    MsgBox("License Key is invalid", MsgBoxStyle.Information, "Registration")
                    Exit Sub
                End If
            End If

            Dim rowsAffected As Integer

            'also open a connection to the Multi-Cashier Create database 
            Try

                'start SQL routines
                Dim sqlBL As New ClassSQL
                Dim IsOpen As Boolean

                'log into SQL
                IsOpen = sqlBL.OpenSQLConnection


                'OPEN THE Template DB and delete any old LICENSES first
                Dim sqlCmd As New SqlCommand
                sqlCmd.Connection = CONN


                'first make sure the ADMIN record exists. It should exist even if the multi-company DB did not exist
                sqlCmd.CommandText = "DELETE FROM Admin WHERE RecType = 'COMPANY'"
                sqlCmd.CommandType = Data.CommandType.Text
                sqlCmd.ExecuteNonQuery()


                'store the ENCRYPTED License key in the Admin file
                sqlCmd = New SqlCommand
                sqlCmd.Connection = CONN
                sqlCmd.CommandText = "INSERT INTO Admin (RecType, Admin_Value, Admin_Desc ) VALUES (@p1, @p2, @p3)"
                sqlCmd.CommandType = Data.CommandType.Text

                Dim myP1 As New SqlParameter
                myP1.ParameterName = "@p1"
                myP1.Value = "COMPANY"

                Dim myP2 As New SqlParameter
                myP2.ParameterName = "@p2"
                myP2.Value = EncryptedByteArray


                Dim myP3 As New SqlParameter
                myP3.ParameterName = "@p3"

                If IsNothing(SAGECOMPANY) = False Then
                    myP3.Value = Encoding.GetBytes(SAGECOMPANY)
                Else
                    myP3.Value = Encoding.GetBytes("NEW")
                End If

                sqlCmd.Parameters.Add(myP1)
                sqlCmd.Parameters.Add(myP2)
                sqlCmd.Parameters.Add(myP3)

                rowsAffected = 0
                rowsAffected = sqlCmd.ExecuteNonQuery()


            Catch ex As Exception

            End Try

            If rowsAffected <> 1 Then
                MsgBox("Failed to Insert Company License to Admin Table")
            Else
                ffrmSettings.labCompanyLicenseUpdate.Text = "Updated."
            End If
        Catch ex As Exception

            ffrmSettings.labCompanyLicenseUpdate.Text = "Error. License key is incorrect."
        End Try

        CONN.Close()
    End Sub

    Public Sub AddLicense()
        'add the NEW key to the listbox
        'then call DECRYPT 

        Dim outLicense As String
        Dim inLicense As String

        'get the license key eg LMV2-TUNG
        inLicense = InputBox("Enter New License Key", "Add", "")

        If inLicense <> "" Then

            If Len(inLicense) = 9 Then

                Try

                    'first remove the '-' and split the company name
                    Dim inKey As String = Replace(inLicense, "-", "")

                    Dim strAsc As String
                    Dim iLen As Integer

                    'Convert the registration key into ASCII
                    For iLen = 1 To Len(inKey) Step 2
                        strAsc = strAsc & Chr(Int32.Parse(Mid(inKey, iLen, 2), System.Globalization.NumberStyles.HexNumber))
                    Next

                    Dim Encoding As New System.Text.ASCIIEncoding
                    EncryptedByteArray = Encoding.GetBytes(strAsc)

                    'decrypt the entered License key
                    Dim strLicense As String = DecryptData(SAGECOMPANY)

                    'decode the strLicense into upgrade level eg 'Payroll' or 'Equipment'
                    outLicense = DecodeKey(strLicense)

                Catch ex As Exception
                    outLicense = "INVALID"
                End Try

                If outLicense <> "INVALID" Then
                    'append the un-ENCRYPTED licence key + type of licence to the LISTBOX in Settings 
                    ffrmSettings.listLicense.Items.Add(inLicense & Chr(9) & outLicense)
                Else

                    MsgBox("Sorry. Key is invalid", MsgBoxStyle.Exclamation, "Terminal Controller")

                End If

            Else
                'user has NOT entered the key
                MsgBox("Sorry. Key is incorrect length", MsgBoxStyle.Exclamation, "Terminal Controller")

            End If


        End If


    End Sub
    Function EncryptData(ByVal inPlainText As String, ByVal inPassword As String) As String
        'using a dictionary word encode the plaintext
        Dim iPass As Integer = 1
        Dim i As Integer
        Dim iHex As Integer
        Dim j, k As Integer
        Dim password As String
        Dim strAsc As String
        Dim strEncrypt As String
        Dim hexEncrypt As String


        'encrypt
        For i = 1 To Len(inPlainText)
            ' Convert the letter into ascii
            j = Asc(Mid(inPlainText, i, 1))

            ' Convert the letters or numbers in the password into ascii
            If iPass > Len(inPassword) Then
                iPass = 1
            End If
            password = Mid(inPassword, iPass, 1)
            iPass += 1
            k = j Xor Asc(password)

            ' Convert the ascii back into a character
            strAsc = Chr(k)

            ' Append the character
            strEncrypt = strEncrypt & strAsc
        Next 'Go to the next letter

        ' Convert to hex format
        Dim Encoding As New System.Text.ASCIIEncoding
        EncryptedByteArray = Encoding.GetBytes(strEncrypt)

        For iHex = 0 To Encoding.GetCharCount(EncryptedByteArray) - 1
            hexEncrypt = hexEncrypt & Hex(Asc(Encoding.GetChars(EncryptedByteArray)(iHex))).PadLeft(2, "0")
            If iHex Mod 2 = 1 Then
                hexEncrypt = hexEncrypt & "-"
            End If
        Next
        'remove the last '-'
        hexEncrypt = Mid(hexEncrypt, 1, Len(hexEncrypt) - 1)

        Return (hexEncrypt)

    End Function
    Function DecryptData(ByVal inPassword As String) As String
        'convert the byte array into text string and then ascii code
        Dim plainText As String
        Dim j, i As Integer
        Dim k, strAsc As Integer
        Dim password As String

        'decrypt
        j = 1

        'first convert the byte array into character string
        Dim Encoding As New System.Text.ASCIIEncoding
        Dim strEncrypt As String = Encoding.GetString(EncryptedByteArray)

        For i = 1 To Len(strEncrypt)

            ' Convert the letters in the file into ascii
            k = Asc(Mid(strEncrypt, i, 1))

            ' Convert the letters or numbers in the password into ascii as well
            If j > Len(inPassword) Then
                j = 1
            End If
            password = Mid(inPassword, j, 1)
            j = j + 1
            strAsc = k Xor Asc(password)

            ' Convert the ascii back into a character
            plainText = plainText & Chr(strAsc)

        Next i   ' Go to the next letter

        'return the original plaintext
        Return (plainText)

    End Function

    Public Sub LicenseSave()

        If ffrmSettings.listLicense.Items.Count > 0 Then

            Dim sqlBL As New ClassSQL

            sqlBL.OpenSQLConnection()


            Dim sqlCmd As New SqlCommand
            sqlCmd.Connection = CONN

            sqlCmd.CommandText = "DELETE FROM Admin WHERE RecType = 'LICENSE'"
            sqlCmd.CommandType = Data.CommandType.Text
            sqlCmd.ExecuteNonQuery()


            Dim lineAsc As String
            Dim lineStr As String
            Dim iLen As Integer
            Dim rowsAffected As Integer

            For i As Integer = 0 To ffrmSettings.listLicense.Items.Count - 1 Step 1
                'write each licence item that has been registered

                'convert the [licence key][max users/addon] into array then into ASCII and then assign to EncryptedByteArray prior to write to ADMIN table
                Try
                    'insert each License key in the ADMIN table

                    sqlCmd = New SqlCommand
                    sqlCmd.Connection = CONN
                    sqlCmd.CommandText = "INSERT INTO Admin (RecType, Admin_Value ) VALUES (@p1, @p2)"
                    sqlCmd.CommandType = Data.CommandType.Text

                    Dim myP1 As New SqlParameter
                    myP1.ParameterName = "@p1"
                    myP1.Value = "LICENSE"
                    Dim myP2 As New SqlParameter
                    myP2.ParameterName = "@p2"

                    'note licence key + type eg LMV2-TUNG Accounting x10 comes in as LMV2TUNG

                    lineAsc = Mid(ffrmSettings.listLicense.Items(i).ToString, 1, 4) & Mid(ffrmSettings.listLicense.Items(i).ToString, 6, 4)

                    'convert lineAsc in Hex
                    lineStr = ""

                    For iLen = 1 To Len(lineAsc) Step 2
                        'convert the key into the ASCII code (in 2 hex bytes)
                        lineStr = lineStr & Chr(Int32.Parse(Mid(lineAsc, iLen, 2), System.Globalization.NumberStyles.HexNumber))
                    Next

                    Dim Encoding As New System.Text.ASCIIEncoding
                    EncryptedByteArray = Encoding.GetBytes(lineStr)
                    myP2.Value = EncryptedByteArray

                    sqlCmd.Parameters.Add(myP1)
                    sqlCmd.Parameters.Add(myP2)


                    rowsAffected = 0
                    rowsAffected = sqlCmd.ExecuteNonQuery()

                Catch ex As Exception
                End Try
            Next

            If rowsAffected = 0 Then
                MsgBox("Failed to Insert User Licenses to Admin Table")
            End If
        Else
            'user has deleted all the licensekeys but continue on
        End If

        MsgBox("Please stop and restart the server's Windows Service for changes to take effect.", MsgBoxStyle.Information, "Terminal Controller")
        CONN.Close()

    End Sub
    Private Function DecodeKey(ByVal inKey As String) As String


        Select Case inKey

            Case "FB31"
                Return ("1 Universal client license")
            Case "P3Q4"
                Return ("2 Universal client licenses")
            Case "77C9"
                Return ("3 Universal client licenses")
            Case "6EX8"
                Return ("4 Universal client licenses")
            Case "DQE3"
                Return ("5 Universal client licenses")
            Case "1AAD"
                Return ("6 Universal client licenses")
            Case "473E"
                Return ("7 Universal client licenses")
            Case "29C9"
                Return ("8 Universal client licenses")
            Case "9989"
                Return ("9 Universal client licenses")
            Case "28EB"
                Return ("10 Universal client licenses")
            Case "6CE0"
                Return ("11 Universal client licenses")
            Case "FD25"
                Return ("12 Universal client licenses")
            Case "6EBB"
                Return ("13 Universal client licenses")
            Case "BCTE"
                Return ("14 Universal client licenses")
            Case "1A29"
                Return ("15 Universal client licenses")
            Case "3137"
                Return ("16 Universal client licenses")
            Case "7W0E"
                Return ("17 Universal client licenses")
            Case "6325"
                Return ("18 Universal client licenses")
            Case "6T47"
                Return ("19 Universal client licenses")
            Case "CEEE"
                Return ("20 Universal client licenses")


                'LICENSES FOR MOBILE
            Case "86R3"
                Return ("1 Mobile user license")
            Case "73E2"
                Return ("2 Mobile user licenses")
            Case "98YT"
                Return ("3 Mobile user licenses")
            Case "TG45"
                Return ("4 Mobile user licenses")
            Case "K08F"
                Return ("5 Mobile user licenses")
            Case "F8AN"
                Return ("6 Mobile user licenses")
            Case "MG4K"
                Return ("7 Mobile user licenses")
            Case "Z6HE"
                Return ("8 Mobile user licenses")
            Case "FKDS"
                Return ("9 Mobile user licenses")
            Case "DK2S"
                Return ("10 Mobile user licenses")
            Case "95DE"
                Return ("11 Mobile user licenses")
            Case "IUDS"
                Return ("12 Mobile user licenses")
            Case "8SL1"
                Return ("13 Mobile user licenses")
            Case "118E"
                Return ("14 Mobile user licenses")
            Case "DD8J"
                Return ("15 Mobile user licenses")
            Case "L5PD"
                Return ("16 Mobile user licenses")
            Case "8UDQ"
                Return ("17 Mobile user licenses")
            Case "99SD"
                Return ("18 Mobile user licenses")
            Case "5KSQ"
                Return ("19 Mobile user licenses")
            Case "DJKW"
                Return ("20 Mobile user licenses")

            Case "L8DQ"
                Return ("1 Mobile Advanced user license")
            Case "19S2"
                Return ("2 Mobile Advanced user licenses")
            Case "7HJS"
                Return ("3 Mobile Advanced user licenses")
            Case "9UDW"
                Return ("4 Mobile Advanced user licenses")
            Case "0DHJ"
                Return ("5 Mobile Advanced user licenses")
            Case "LKJS"
                Return ("6 Mobile Advanced user licenses")
            Case "PAE3"
                Return ("7 Mobile Advanced user licenses")
            Case "Y7DW"
                Return ("8 Mobile Advanced user licenses")
            Case "K8WC"
                Return ("9 Mobile Advanced user licenses")
            Case "8FDH"
                Return ("10 Mobile Advanced user licenses")
            Case "8FFR"
                Return ("11 Mobile Advanced user licenses")
            Case "FDSR"
                Return ("12 Mobile Advanced user licenses")
            Case "RR3R"
                Return ("13 Mobile Advanced user licenses")
            Case "FKDS"
                Return ("14 Mobile Advanced user licenses")
            Case "EDKL"
                Return ("15 Mobile Advanced user licenses")
            Case "FFEW"
                Return ("16 Mobile Advanced user licenses")
            Case "38FK"
                Return ("17 Mobile Advanced user licenses")
            Case "2FFE"
                Return ("18 Mobile Advanced user licenses")

                'MODULES
            Case "JK87"
                Return ("POP Module")
            Case "ZX81"
                Return ("SOP Module")

            Case "SN42"
                Return ("Serial Numbers")

            Case "W9KF"
                Return ("Traceability")
            Case "7CSP"
                Return ("Remote Order Entry")
            Case "TYOP"
                Return ("StockTake")


                'NEW MOBILE SALES LICENSES
            Case "VT42"
                Return ("Trade Counter Sales")

                'BOM KITTING
            Case "B1K8"
                Return ("BOM Kitting")
            Case "SV14"
                Return ("Sage V2008")
            Case "X09X"
                Return ("Sage V2009")
            Case "109S"
                Return ("Sage V2010/11")
            Case "ML65"
                Return ("Multiple Locations")
            Case "EM4L"
                Return ("Despatch Emails")

            Case Else
                Return ("INVALID")

        End Select

    End Function

    Public Sub ReleaseAllHostNames()

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Try
            'Unbind all cashiers' 
            Dim sqlBL As New ClassSQL
            sqlBL.OpenSQLConnection()



            Dim sqlCmd As New SqlCommand
            sqlCmd.Connection = CONN

            sqlCmd.CommandText = "Sage200_Update_User_ReleaseAllHosts"
            sqlCmd.CommandType = Data.CommandType.StoredProcedure

            Dim rowsAffected As Integer
            rowsAffected = sqlCmd.ExecuteNonQuery()

        Catch ex As Exception
        End Try


        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

        CONN.Close()
    End Sub
    Public Sub InsertCompanyLicence(ByVal inCompanyName As String)

        Dim Encoding As New System.Text.ASCIIEncoding

        Dim ENCRYPTION_PHRASE As String = "LINK"

        Try
            Dim sqlBL As New ClassSQL
            sqlBL.OpenSQLConnection()

            'OPEN THE Template DB and delete any old LICENSES first
            Dim sqlCmd As New SqlCommand
            sqlCmd.Connection = CONN


            'first make sure the ADMIN record exists. It should exist even if the multi-comapny DB did not exist
            sqlCmd.CommandText = "DELETE FROM Admin WHERE RecType = 'COMPANY'"
            sqlCmd.CommandType = Data.CommandType.Text
            sqlCmd.ExecuteNonQuery()

            'store the ENCRYPTED License key in the Admin file
            sqlCmd = New SqlCommand
            sqlCmd.Connection = CONN
            sqlCmd.CommandText = "INSERT INTO Admin (RecType, Admin_Value, Admin_Desc ) VALUES (@p1, @p2, @p3)"
            sqlCmd.CommandType = Data.CommandType.Text

            Dim myP1 As New SqlParameter
            myP1.ParameterName = "@p1"
            myP1.Value = "COMPANY"

            Dim myP2 As New SqlParameter
            myP2.ParameterName = "@p2"

            Dim encrypted As String = EncryptData(ENCRYPTION_PHRASE, inCompanyName)
            myP2.Value = EncryptedByteArray

            Dim myP3 As New SqlParameter
            myP3.ParameterName = "@p3"
            EncryptedByteArray = Encoding.GetBytes(inCompanyName)
            myP3.Value = EncryptedByteArray

            sqlCmd.Parameters.Add(myP1)
            sqlCmd.Parameters.Add(myP2)
            sqlCmd.Parameters.Add(myP3)

            Dim rowsAffected As Integer = 0
            rowsAffected = sqlCmd.ExecuteNonQuery()


        Catch ex As Exception
        End Try


        CONN.Close()

    End Sub
    Public Function DeleteCompanyLicence()

        Dim sqlCmd As New SqlCommand

        Try
            Dim sqlBL As New ClassSQL
            sqlBL.OpenSQLConnection()

            sqlCmd = New SqlCommand
            sqlCmd.Connection = CONN
            sqlCmd.CommandText = "DELETE FROM Admin WHERE RecType = 'COMPANY'"
            sqlCmd.CommandType = Data.CommandType.Text

            Dim rowsAffected As Integer
            rowsAffected = sqlCmd.ExecuteNonQuery()

        Catch ex As Exception
        End Try


        CONN.Close()

    End Function

    Private Function ConvertByteArrayToString() As String
        'CONVERT THE BYTE ARRAY (DB) into the original HEX encrypted string 
        Dim i As Integer
        Dim Encrypt As String


        For i = 0 To EncryptedByteArray.Length - 1
            Encrypt = Encrypt & Hex(EncryptedByteArray(i)).PadLeft(2, "0")
            If i Mod 2 = 1 Then
                Encrypt = Encrypt & "-"
            End If
        Next
        'remove the last '-' and return
        Return Mid(Encrypt, 1, Len(Encrypt) - 1)

    End Function
End Class
