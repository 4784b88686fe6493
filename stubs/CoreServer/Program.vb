' Stands in for the Core Server, the program's TCP server: it listens on a loopback port and
' answers each message that classTCPclient sends, one reply per message, on a link that stays open.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program

    ''' <summary>The database connection string (CORESERVER_SQL or the second argument).</summary>
    Public ConnectionString As String

    ''' <summary>
    ''' Usage: CoreServer.exe [port] [connection string]. An argument wins over its environment
    ''' variable (CORESERVER_PORT, CORESERVER_SQL); the port defaults to 8558.
    ''' </summary>
    Function Main(ByVal args() As String) As Integer
        Dim port As Integer = 8558
        Dim portText As String = Environment.GetEnvironmentVariable("CORESERVER_PORT")
        If args.Length > 0 Then portText = args(0)
        If Not String.IsNullOrEmpty(portText) AndAlso Not Integer.TryParse(portText, port) Then
            Console.Error.WriteLine("CoreServer: not a port number: " & portText)
            Return 2
        End If

        ConnectionString = Environment.GetEnvironmentVariable("CORESERVER_SQL")
        If args.Length > 1 Then ConnectionString = args(1)
        If String.IsNullOrEmpty(ConnectionString) Then
            Console.Error.WriteLine("CoreServer: no connection string (CORESERVER_SQL); database replies will carry an error")
        End If

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("CoreServer listening on 127.0.0.1:" & port)

        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Thread(AddressOf Serve)
            t.IsBackground = True
            t.Start(client)
        Loop
    End Function

    ''' <summary>
    ''' Serves one client until it sends QUIT or closes. The client writes "!#!" and the message in
    ''' ASCII with no terminator (its Disconnect writes "&lt;QUIT&gt;&lt;/QUIT&gt;" without the
    ''' prefix), so a message ends where its root element closes. Each reply is one ASCII write
    ''' with no terminator and no XML declaration, since the client reads until the reply is a whole
    ''' XML document and parses its first node.
    ''' </summary>
    Sub Serve(ByVal state As Object)
        Dim client As TcpClient = CType(state, TcpClient)
        Dim stream As NetworkStream = client.GetStream()
        Dim buffer(4095) As Byte
        Dim pending As New StringBuilder
        Dim quit As Boolean = False

        Try
            Do While Not quit
                Dim n As Integer = stream.Read(buffer, 0, buffer.Length)
                If n = 0 Then Exit Do
                pending.Append(Encoding.ASCII.GetString(buffer, 0, n))

                Do
                    Dim text As String = pending.ToString()
                    Dim start As Integer = 0
                    ' Anything before the first "<" (the "!#!" prefix, stray bytes) is skipped.
                    Do While start < text.Length AndAlso text(start) <> "<"c
                        start += 1
                    Loop
                    Dim finish As Integer = ElementEnd(text, start)
                    If finish < 0 Then
                        pending.Remove(0, start)
                        Exit Do
                    End If
                    pending.Remove(0, finish)

                    Dim reply As String = Messages.Answer(text.Substring(start, finish - start), quit)
                    If quit Then Exit Do
                    Dim bytes() As Byte = Encoding.ASCII.GetBytes(reply)
                    stream.Write(bytes, 0, bytes.Length)
                Loop
            Loop
        Catch ex As Exception
            ' A dropped link ends this client only.
        End Try

        stream.Close()
        client.Close()
    End Sub

    ''' <summary>
    ''' Returns the index just after the element that opens at start (counting nested start and
    ''' end tags, skipping quoted attribute values), or -1 while it is still incomplete.
    ''' </summary>
    Function ElementEnd(ByVal text As String, ByVal start As Integer) As Integer
        Dim depth As Integer = 0
        Dim i As Integer = start
        Do While i < text.Length
            If text(i) <> "<"c Then
                i += 1
                Continue Do
            End If
            Dim j As Integer = i + 1
            Dim quote As Char = Nothing
            Do While j < text.Length
                If quote <> Nothing Then
                    If text(j) = quote Then quote = Nothing
                ElseIf text(j) = """"c OrElse text(j) = "'"c Then
                    quote = text(j)
                ElseIf text(j) = ">"c Then
                    Exit Do
                End If
                j += 1
            Loop
            If j >= text.Length Then Return -1

            Dim tag As String = text.Substring(i, j - i + 1)
            If tag.StartsWith("</") Then
                depth -= 1
            ElseIf tag.StartsWith("<?") OrElse tag.StartsWith("<!") OrElse tag.EndsWith("/>") Then
                ' Declarations, comments and empty elements leave the depth as it is.
            Else
                depth += 1
            End If
            i = j + 1
            If depth <= 0 AndAlso Not (tag.StartsWith("<?") OrElse tag.StartsWith("<!")) Then Return i
        Loop
        Return -1
    End Function

End Module
