Option Explicit On

Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class ClassDESCrypto

    Public Function TripleDESEncode(ByVal value As String, ByVal key As String) As String

        Dim TripleDES As New TripleDESCryptoServiceProvider
        TripleDES.IV = New Byte(7) {}

        ' The key is the MD5 hash of the key text, as CryptDeriveKey("RC2", "MD5", 128) gives it.
        TripleDES.Key = MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(key))

        Dim InStream As MemoryStream
        InStream = New MemoryStream(value.Length * 2)
        Dim encStream As CryptoStream
        encStream = New CryptoStream(InStream, TripleDES.CreateEncryptor, CryptoStreamMode.Write)
        Dim buffer As Byte() = Encoding.UTF8.GetBytes(value)
        encStream.Write(buffer, 0, buffer.Length)
        encStream.FlushFinalBlock()
        Dim bytReadData As Byte() = New Byte(InStream.Length - 1) {}
        InStream.Position = 0
        InStream.Read(bytReadData, 0, InStream.Length)
        encStream.Close()

        Return Convert.ToBase64String(bytReadData)

    End Function

    Public Function TripleDESDecode(ByVal value As String, ByVal key As String) As String
        Dim TripleDES As New TripleDESCryptoServiceProvider
        TripleDES.IV = New Byte(7) {}
        Dim buffer As Byte()

        ' The key is the MD5 hash of the key text, as CryptDeriveKey("RC2", "MD5", 128) gives it.
        TripleDES.Key = MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(key))
        buffer = Convert.FromBase64String(value)

        Dim ms As MemoryStream
        ms = New MemoryStream(value.Length)
        Dim encStream As New CryptoStream(ms, TripleDES.CreateDecryptor, CryptoStreamMode.Write)
        encStream.Write(buffer, 0, buffer.Length)
        encStream.FlushFinalBlock()
        Dim bytReadData As Byte() = New Byte(ms.Length - 1) {}
        ms.Position = 0
        ms.Read(bytReadData, 0, ms.Length)
        encStream.Close()

        Return Encoding.UTF8.GetString(bytReadData)

    End Function

    Function simplekeycheck(ByVal key As String) As Integer

        'takes a simple key and creates an integer from it, used as a basic check of the user inputed key to compare.

        Dim checkstr As String
        Dim check As Integer
        Dim nLen As Integer
        Dim i As Integer
        Dim y As Integer

        y = 1
        nLen = Len(key)

        For i = y To nLen
            checkstr = Mid(key, i, 1)
            check = check + Asc((checkstr))
        Next

        simplekeycheck = check

    End Function
End Class
