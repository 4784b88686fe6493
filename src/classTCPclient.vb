''' <summary>
''' Holds one server link. tcpClient and networkStrm being Nothing means there is no connection, and
''' each method reconnects through these fields.
''' </summary>
Public Class classTCPclient

    Public tcpClient As Net.Sockets.TcpClient
    Public networkStrm As Net.Sockets.NetworkStream
    Private moThread As System.Threading.Thread
    Private mbRunning As Boolean

    Public Sub New()

    End Sub

    Public Function WriteMsg(ByVal inMsg As String) As String

        Dim count As Integer
        Dim BytesToSend(inMsg.Length) As Byte
        Dim ReturnMsg As String


        ' With no server address or port configured, nothing is sent and Nothing is returned.
        If SERVERIPADDRESS = "" Or SERVERIPPORT = 0 Then
            ReturnMsg = Nothing
            Exit Function
        End If

        If IsNothing(networkStrm) Then
            'no connection so attempt to connect
            Dim bresult As Boolean
            ' Disconnect runs first because Connect returns True without connecting whenever
            ' tcpClient is still set, as it is after a failed write.
            bresult = Me.Disconnect()
            bresult = Me.Connect()
        End If

        If Not IsNothing(networkStrm) Then
            ' Every message gets the "!#!" prefix and is sent as ASCII, so "ABC" goes out as 6
            ' bytes and characters outside ASCII are replaced by "?".
            BytesToSend = System.Text.Encoding.ASCII.GetBytes("!#!" & inMsg)
            If networkStrm.CanWrite Then
                'Sending the message

                Try
                    networkStrm.Write(BytesToSend, 0, BytesToSend.Length)
                    count = 99

                Catch ex As System.IO.IOException
                    ' Clearing the stream makes the next WriteMsg call reconnect.
                    networkStrm = Nothing

                End Try
            Else
                networkStrm = Nothing
            End If
        End If
        count = count + 1

        ' The reply is not returned here; callers read it with WaitForResponse.
        Return ReturnMsg

    End Function

    Public Function WaitForResponse() As String
        Dim bytes As Integer = 0
        Dim BytesToRead(1024) As Byte
        Dim returnData As String = ""
        Dim ReturnMsg As String

        If Not IsNothing(networkStrm) Then
            If networkStrm.CanRead Then
                'wait for the response
                Try
                    Do
                        ' A reply may come in several pieces, so reads repeat until no more bytes
                        ' wait and the text is a whole XML document; a read of 0 bytes means the
                        ' link has closed.
                        bytes = networkStrm.Read(BytesToRead, 0, BytesToRead.Length)
                        returnData = returnData & System.Text.Encoding.ASCII.GetString(BytesToRead, 0, bytes)
                        If bytes = 0 Or returnData = "ERROR" Then Exit Do
                        If Not networkStrm.DataAvailable Then
                            Try
                                Dim replyDoc As New Xml.XmlDocument
                                replyDoc.LoadXml(returnData.Replace(vbNullChar, ""))
                                Exit Do
                            Catch ex As Xml.XmlException
                            End Try
                        End If
                    Loop
                Catch ex As System.Net.Sockets.SocketException
                    ' Socket and IO failures reach the caller as the text "ERROR".
                    returnData = "ERROR"
                Catch ex As System.IO.IOException
                    returnData = "ERROR"
                End Try

                returnData = returnData.Replace(vbNullChar, "")
                'Returning the response ("ERROR" if a problem)
                If returnData <> "" Then
                    ReturnMsg = returnData
                Else
                    'something went wrong with the socket connection
                    Dim bresult As Boolean
                    ' An empty reply is taken as a dropped link, so the connection is rebuilt and
                    ' Nothing is returned.
                    bresult = Me.Disconnect()
                    bresult = Me.Connect()
                End If
            Else
                'cannot read from the network stream
            End If
        Else
            'network stream object doesnt exist
        End If

        Return ReturnMsg

    End Function

    Public Function Connect() As Boolean
        'on successful connection the variables, tcpClient and networkStrm, will hold object references to track the socket connection.
        'the instance of this class needs to be passed to each method that requires it.

        Connect = False
        Dim result As String

        If IsNothing(tcpClient) Then
            'no existing connection so let's try and create one
            Try
                ' The client stays assigned even if the connect below throws, so a later Connect
                ' would report success until Disconnect clears it.
                tcpClient = New Net.Sockets.TcpClient()
                tcpClient.Connect(SERVERIPADDRESS, SERVERIPPORT)
                networkStrm = tcpClient.GetStream
                Connect = True
            Catch ex As ObjectDisposedException

            Catch ex As Net.Sockets.SocketException
                result = ex.Message.ToString()
                ' Known failures are matched on their exact message text and pass without notice;
                ' any other text opens a message box.
                If result = "No connection could be made because the target machine actively refused it" Then
                    'no server connection


                ElseIf result = "A socket operation encountered a dead network" Then
                    'no server connection

                ElseIf result = "A blocking operation was interrupted by a call to WSACancelBlockingCall" Then


                ElseIf result = "No such host is known" Then


                ElseIf result = "A connection attempt failed because the connected party did not properly respond after a period of time, or established connection failed because connected host has failed to respond" Then


                ElseIf result = "An operation was attempted on something that is not a socket" Then


                Else
                    'unknown error
                    MsgBox(ex.Message.ToString, MsgBoxStyle.Information, "No Connection")

                End If

            End Try
        Else
            'connection already exists
            Return True
        End If


    End Function

    Public Function Disconnect() As Boolean
        'disconect the existing socket connection and nullify/destroy the related objects

        Disconnect = False
        If Not IsNothing(networkStrm) Then
            Try
                Dim bytesToSend("<QUIT></QUIT>".Length + 1) As Byte

                bytesToSend = System.Text.Encoding.ASCII.GetBytes("<QUIT></QUIT>")
                ' A "<QUIT></QUIT>" message is written before the stream is closed.
                networkStrm.Write(bytesToSend, 0, bytesToSend.Length)
                networkStrm.Close()
            Catch ex As System.IO.IOException

            Finally
                networkStrm = Nothing
            End Try
        End If

        If Not IsNothing(tcpClient) Then
            tcpClient.Close()
            tcpClient = Nothing
            ' Returns True only when a client object existed to close.
            Return True
        End If


    End Function

End Class
