' Keeps user preferences as string key-value pairs in a sorted in-memory list backed by an XML
' file under DATAPATH. Construction sets the file path and calls Read, which loads any supplied
' defaults first and then overlays the file's add elements. SetValue updates the list and, while
' AutoWrite is on, rewrites the whole file through Write; the typed getters all go through
' GetString.
Imports System.Xml
Imports System.IO
Imports System.Reflection

Public Class classSettings

    ''' <summary>
    ''' Maps each key to its value; being sorted, Write emits the entries in key order rather than
    ''' in the order they were set.
    ''' </summary>
    Private _list As New SortedList
    Private _filePath As String = ""
    Private _autoWrite As Boolean = True
    Private _defaultValues As String(,)

    Public Property AutoWrite() As Boolean
        Get
            Return _autoWrite
        End Get
        Set(ByVal Value As Boolean)
            _autoWrite = Value
        End Set
    End Property

    Public Property FilePath() As String
        Get
            Return _filePath
        End Get

        Set(ByVal Value As String)
            _filePath = Value
        End Set
    End Property


    Sub New()
        FilePath = DATAPATH & "\user preferences.xml"
        If File.Exists(FilePath) Then
            Read()
        End If
    End Sub

    Sub New(ByVal defaultValues As String(,))
        FilePath = DATAPATH & "\user preferences.xml"
        _defaultValues = defaultValues
        Read()
    End Sub

    Public Sub SetValue(ByVal key As String, ByVal value As Object)
        ' Each call rewrites the full file when AutoWrite is true; turn it off for a batch of
        ' changes and call Write once afterwards.
        _list(key) = value
        If _autoWrite Then
            Write()
        End If
    End Sub

    Public Function GetString(ByVal key As String) As String
        ' A missing key gives Nothing from the SortedList indexer, so unknown keys read as ""
        ' instead of throwing.
        Dim value As Object = _list(key)
        If value Is Nothing Then
            Return ""
        Else
            Return value.ToString()
        End If
    End Function

    Public Function GetInt(ByVal key As String) As Integer
        Dim s As String = GetString(key)
        ' Empty or missing maps to -1; text like "abc" or a number beyond Int32 makes
        ' Convert.ToInt32 throw.
        If s = "" Then
            Return -1
        Else
            Return Convert.ToInt32(s)
        End If
    End Function

    Public Function GetBool(ByVal key As String) As Boolean
        Dim s As String = GetString(key)
        If s = "" Then
            Return False
        Else
            Return Convert.ToBoolean(s)
        End If
    End Function


    Public Sub Read()

        _list.Clear()

        If _defaultValues IsNot Nothing Then
            For i As Integer = 0 To _defaultValues.GetLength(0) - 1
                _list(_defaultValues(i, 0)) = _defaultValues(i, 1)
            Next
        End If

        If File.Exists(FilePath) Then

            Dim Reader As XmlTextReader = Nothing
            ' Any read or parse error is swallowed, keeping the pairs loaded before the failure;
            ' Finally closes the reader only when the Try did not reach its own Close.
            Try
                Reader = New XmlTextReader(FilePath)
                Reader.DtdProcessing = DtdProcessing.Prohibit
                Do While Reader.Read()
                    ' A saved value attribute replaces any default under the same key, even when
                    ' it is "".
                    If Reader.NodeType = XmlNodeType.Element And Reader.Name = "add" Then _list(Reader.GetAttribute("key")) = Reader.GetAttribute("value")
                Loop
                Reader.Close()
                Reader = Nothing
            Catch ex As Exception
            Finally
                If Reader IsNot Nothing Then Reader.Close()
            End Try
        End If
    End Sub

    Public Sub Write()
        Dim writer As StreamWriter
        Dim enumerator As IDictionaryEnumerator
        writer = File.CreateText(FilePath)
        writer.WriteLine("<configuration>")
        writer.WriteLine(vbTab & "<appSettings>")
        enumerator = _list.GetEnumerator()
        While enumerator.MoveNext()
            writer.WriteLine(vbTab & vbTab & "<add key=""{0}"" value=""{1}"" />", System.Security.SecurityElement.Escape(enumerator.Key.ToString()), System.Security.SecurityElement.Escape(Convert.ToString(enumerator.Value)))
        End While
        writer.WriteLine(vbTab & "</appSettings>")
        writer.WriteLine("</configuration>")
        writer.Close()
    End Sub

    Public Sub RestoreDefaults()
        Try
            File.Delete(FilePath)
            Read()
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        End Try
    End Sub

    Public Function GetFilePath() As String
        Dim str As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase + ".config"
        str = Mid(str, 9, Len(str) - 8)
        str = str.Replace("/", "\")
        Return str
    End Function


    Public Function GetFileName() As String
        Return System.Reflection.Assembly.GetExecutingAssembly.GetName.Name + ".exe.config"
    End Function

    Public Function GetDefaultValue(ByVal Key As String) As Object
        Dim ResultValue As Object = Nothing
        For i As Integer = 0 To _defaultValues.GetLength(0) - 1
            If _defaultValues(i, 0) = Key Then
                ResultValue = _defaultValues(i, 1)
                Exit For
            End If
        Next
        Return ResultValue
    End Function

End Class
