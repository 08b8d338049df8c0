''' <summary>
''' Derives from TcpClient, so socket options are set directly on this object, and only one command
''' and its reply are handled at a time.
''' </summary>
Public Class clsPop3
    Inherits System.Net.Sockets.TcpClient

    ''' <summary>
    ''' Carries the running total of bytes received during Retrieve; at the end it carries the size
    ''' the server announced.
    ''' </summary>
    Public Event Descargados(BytesDescargados As Integer)

    Private NetStream As Net.Sockets.NetworkStream
    ''' <summary>
    ''' Decides whether Read, Submit and Retrieve go through the SSL stream or the plain network
    ''' stream.
    ''' </summary>
    Private UsingSSL As Boolean = False    'Are we using SSL?
    Private SSL As Net.Security.SslStream  'SSL Stream
    Private IsDisposed As Boolean = False

    Public YaConectado As Boolean = False      'Has CONNECT or CONNECT/LOGIN succeeded?
    Public LastLineRead As String = Nothing  'Last line read from stream
    ''' <summary>
    ''' Becomes True only after the greeting and any USER and PASS replies are accepted.
    ''' </summary>
    Public Conectado As Boolean = False


    'Connect to server
    Public Sub Connect(Server As String, Username As String, Password As String, Optional InPort As Integer = 110, Optional UseSSL As Boolean = False, Optional MinutosEspera As Integer = 0)

        If Connected Then Disconnect() 'Disconnect before reconnecting
        ' A socket that has been connected once cannot connect again, so a new one takes its place.
        If Active Then Client = New Net.Sockets.Socket(Net.Sockets.AddressFamily.InterNetwork, Net.Sockets.SocketType.Stream, Net.Sockets.ProtocolType.Tcp) : Active = False

        UsingSSL = UseSSL  'Check if we will use SSL

        Try
            With Me
                .ExclusiveAddressUse = True
                .LingerState = New System.Net.Sockets.LingerOption(True, 10)
                .NoDelay = True
                .SendBufferSize = 40960
                .ReceiveBufferSize = 40960
                If MinutosEspera > 0 Then
                    ' Minutes become milliseconds: 2 minutes gives 2 * 60 * 1000 = 120000.
                    .ReceiveTimeout = MinutosEspera * 60 * 1000 ' Timeout milliseconds, not seconds. 1000 = 1 sec.
                    .SendTimeout = MinutosEspera * 60 * 1000
                Else
                    .ReceiveTimeout = 30000
                    .SendTimeout = 60000

                End If
                MyBase.Connect(Server, InPort)
            End With       'Connect
        Catch ex As Exception
            ' On failure the exception text is kept in LastLineRead and Conectado stays False.
            LastLineRead = ex.Message
            Exit Sub
        End Try

        NetStream = New Net.Sockets.NetworkStream(Client, True)   'Get stream of this connection's socket

        If UsingSSL Then
            ' The SSL stream wraps the network stream, so the handshake must finish before the
            ' greeting is read through it.
            SSL = New Net.Security.SslStream(NetStream)
            SSL.AuthenticateAsClient(Server)
        End If

        If Not CheckResponse(True) Then Exit Sub   'Check response

        'If CONNECT/LOGIN connect
        If Len(Username) Then
            Submit("USER " & Username & vbCrLf) 'Send USER
            If Not CheckResponse(True) Then Exit Sub       'Check response
        End If

        'If CONNECT/LOGIN connect
        If Len(Password) Then
            Submit("PASS " & Password & vbCrLf) 'send PASS
            If Not CheckResponse(True) Then Exit Sub       'Check response
        End If

        Conectado = True

    End Sub


    'Check for OK Response
    Public Function CheckResponse(Detener As Boolean) As Boolean
        If Not IsConnected(True) Then Return False
        Dim mSegundo As DateTime = Now.AddSeconds(60)

        Do

            LastLineRead = Response()

            ' With Detener, lines are read until one starts with "+OK" or 60 seconds pass; without
            ' it, a single line is read and True is returned.
            If Detener Then
                If Not Mid(LastLineRead, 1, 3) = "+OK" Then
                    If mSegundo > Now Then Continue Do
                    Return False
                End If
            End If
            Exit Do
        Loop 'Read Response until a Non Multiline response occurs, either +OK or -ERR

        Return True  'Return function success

    End Function


    'Check if Connected
    Public Function IsConnected(Forzar As Boolean) As Boolean
        If Forzar Then
            Return True
        End If

        If Not Connected Then Throw New POP3Exception("Not currently connected to server")
        Return True
    End Function

    'Read response from server
    Public Function Response() As String
        ' Reads one byte at a time up to and including the LF, so the returned line keeps its CR
        ' LF.
        Dim ServerResponse As New System.Text.ASCIIEncoding()
        Dim b() As Byte = {}
        Dim i As Integer = 0

        ReDim b(4096)

        Do
            Dim aux() As Byte = Read()
            If aux.Length <= 0 Then Exit Do

            b(i) = aux(0)
            If b(i) = -1 Then Exit Do

            i += 1
            If b(i - 1) = &HA Then Exit Do

            ' The buffer starts at 4097 bytes and grows by 256 each time it fills.
            If i > UBound(b) Then
                ReDim Preserve b(i + 255)
            End If
        Loop

        Return (ServerResponse.GetString(b, 0, i))
    End Function


    Private Function Read() As Byte()
        Dim b() As Byte

        ' Read errors are swallowed and retried for up to 60 seconds; after that an empty array
        ' ends the line in Response.
        Dim mSegundo As DateTime = Now.AddSeconds(60)

        Do While mSegundo > Now
            Try
                If UsingSSL Then
                    ReDim b(0)
                    b(0) = CByte(SSL.ReadByte())
                    Return b
                Else
                    ReDim b(0)
                    b(0) = CByte(NetStream.ReadByte())
                    Return b
                End If
            Catch
            End Try
            Threading.Thread.Sleep(0)
            Threading.Thread.Sleep(AppUtilities.SessionNumber)
        Loop

        ' Throws POP3Exception if the socket is no longer connected; otherwise the empty array is
        ' returned.
        IsConnected(False)
        Return {}
    End Function


    'Send data to server
    Public Sub Submit(message As String)
        ' ASCII encoding turns any non-ASCII character into "?".
        Dim ClientCommand As New System.Text.ASCIIEncoding()
        Dim bBuffer() As Byte = ClientCommand.GetBytes(message)
        If UsingSSL Then
            SSL.Write(bBuffer, 0, bBuffer.Length)
        Else
            NetStream.Write(bBuffer, 0, bBuffer.Length)
        End If
    End Sub


    Public Sub Disconnect()
        Conectado = False
        ' QUIT is sent before the streams are disposed; the SSL stream is disposed before the
        ' network stream under it. Only the socket is closed, so Connect can use this object again.
        Submit("QUIT" & vbCrLf)
        CheckResponse(False)
        If UsingSSL Then
            SSL.Dispose()    'Dispose SSL object if needed
            IsDisposed = True
        End If
        NetStream.Dispose()     'Dispose streams
        Client.Close()
    End Sub


    '=================================== POP3 COMMANDS ===================================


    'STAT command
    'Returns the number of messages and total size in bytes in an array
    Public Function Statistics() As Integer()
        If Not IsConnected(True) Then Return Nothing

        Submit("STAT" & vbCrLf)

        LastLineRead = Response()

        If Not Mid(LastLineRead, 1, 3) = "+OK" Then Throw New POP3Exception(LastLineRead)


        'Extract the number of messages and total size in bytes
        Dim msgStats() As String = Split(LastLineRead, " ")
        Dim iStats(1) As Integer
        With iStats
            .SetValue(Integer.Parse(msgStats(1)), 0)
            .SetValue(Integer.Parse(msgStats(2)), 1)
        End With

        Return iStats

    End Function

    'LIST command
    'No parameter returns an ArrayList of POP3Message Classes with the ID and byte size of messages
    Public Function List() As ArrayList
        If Not IsConnected(True) Then Return Nothing

        Submit("LIST" & vbCrLf)

        If Not CheckResponse(True) Then Return Nothing

        'Get values and add to ArrayList
        Dim msgArray As New ArrayList
        Do
            Dim line As String = Response()

            If line = "." & vbCrLf Or line = "-ERR" Then Exit Do 'No more data

            'Extract the ID and byte count for each message and store in array
            Dim newMsg As New POP3Message
            Dim msgList() As String = Split(line, " ")
            newMsg.MailID = Integer.Parse(msgList(0))
            newMsg.ByteCount = Integer.Parse(msgList(1))
            newMsg.Retrieved = False
            msgArray.Add(newMsg)
        Loop

        ' Set only after the whole listing has been read.
        YaConectado = True

        Return msgArray 'return array with msg info
    End Function

    'UIDL command
    'No parameter returns an ArrayList of POP3Message Classes with the ID and UID of messages
    Public Function UIDL() As ArrayList
        If Not IsConnected(True) Then Return Nothing

        Submit("UIDL" & vbCrLf) 'send UIDL
        If Not CheckResponse(True) Then Return Nothing 'check response

        'Get values and add to ArrayList
        Dim msgArray As New ArrayList
        Do
            Dim line As String = Response()

            If line = "." & vbCrLf Or line = "-ERR" Then Exit Do 'No more data

            'Extract the ID and unique ID for each message and store in array
            Dim newMsg As New POP3Message
            Dim msgList() As String = Split(line, " ")
            newMsg.MailID = Integer.Parse(msgList(0))  'Numerical ID for each message
            newMsg.ID = msgList(1)                     'Unique ID for each message
            msgArray.Add(newMsg)
        Loop

        Return msgArray 'Return array with msg info

    End Function

    'TOP command
    'Returns a given number of lines of a message without marking the message as read
    Public Function GetHeader(ByRef msg As POP3Message, Optional BodyLines As Integer = 0) As POP3Message
        If Not IsConnected(True) Then Return Nothing

        ' With BodyLines at 0, TOP returns only the headers; msg is filled in place and also
        ' returned.
        Submit("TOP " & msg.MailID.ToString & " " & BodyLines.ToString & vbCrLf)

        If Not CheckResponse(True) Then Return Nothing

        msg.Message = Nothing

        Do
            Dim line As String = Response()

            If line = "." & vbCrLf Or line = "+OK" Or line = "-ERR" Then Exit Do
            msg.Message &= line
            ' Headers over 500000 characters are dropped and Message is left as Nothing.
            If msg.Message.Length > 500000 Then

                msg.Message = Nothing
                Exit Do
            End If
        Loop

        Return msg 'Return array

    End Function


    'RETR command
    'Takes a POP3Message Class and fills the Body
    Public Function Retrieve(ByRef msg As POP3Message) As POP3Message
        If Not IsConnected(True) Then
            Return Nothing
        End If
        Submit("RETR " & msg.MailID.ToString & vbCrLf)

        If Not CheckResponse(True) Then Return Nothing

        msg.Message = String.Empty
        Dim nRecibido As Integer = msg.ByteCount
        Dim bLeidosTotales As Integer
        Dim Tiempo As DateTime = Now
        Dim oEncoder As New System.Text.ASCIIEncoding
        Dim Validar As Boolean = True

        Using MS As New System.IO.MemoryStream()
            Do
                Try
                    Dim bLeer As Integer = 0
                    bLeidosTotales = 0
                    Do
                        bLeer = 0
                        ' Reads in blocks of ReceiveBufferSize, which Connect sets to 40960.
                        Dim MensajeB() As Byte = New Byte(ReceiveBufferSize - 1) {}

                        If UsingSSL Then
                            bLeer = Me.SSL.Read(MensajeB, 0, MensajeB.Length)
                        Else
                            bLeer = NetStream.Read(MensajeB, 0, MensajeB.Length)
                        End If
                        If bLeer = 0 Then
                            Exit Do
                        End If

                        Validar = False
                        bLeidosTotales += bLeer
                        MS.Write(MensajeB, 0, bLeer)
                        RaiseEvent Descargados(CInt(MS.Length))
                        ' The terminator CR LF . CR LF is 5 bytes, so a block of 4 bytes or fewer
                        ' cannot hold it alone and the whole buffer is checked instead.
                        If bLeer > 4 Then
                            If oEncoder.GetString(MensajeB, 0, bLeer).EndsWith(vbCrLf & "." & vbCrLf) Then
                                Exit Do
                            End If
                        Else
                            If System.Text.Encoding.Default.GetString(MS.ToArray).EndsWith(vbCrLf & "." & vbCrLf) Then
                                Exit Do
                            End If
                        End If

                        ' Waits up to 30 seconds after the last block for more data before ending
                        ' the download.
                        While Not NetStream.DataAvailable
                            Threading.Thread.Sleep(AppUtilities.SessionNumber)

                            If Tiempo.AddSeconds(30) < Now Then
                                Exit Do
                            End If

                        End While
                        Tiempo = Now
                    Loop
                    Exit Do
                Catch ex As Exception
                    ' Validar stays True until the first block arrives; an error before that waits
                    ' up to 60 seconds for data, then returns "COMUNICAR" so the caller connects
                    ' again.
                    If Validar Then
                        Do While Not NetStream.DataAvailable
                            Threading.Thread.Sleep(AppUtilities.SessionNumber)
                            If Tiempo.AddSeconds(60) < Now Then
                                msg.Message = "COMUNICAR" ' Si la descarga no ha comenzado a los 60 segundos pido conecxion otra vez.
                                Return msg
                            End If
                        Loop
                    Else
                        ' An error after data has started arriving is raised again with only its
                        ' message.
                        Throw New Exception(ex.Message)
                    End If
                End Try
            Loop
            ' Read with the system code page, as the message parser turns its text back into bytes.
            msg.Message = System.Text.Encoding.Default.GetString(MS.ToArray)
        End Using
        ' Brings the progress count up to the announced size; ByteCount is then replaced by the
        ' length of the decoded text.
        RaiseEvent Descargados(msg.ByteCount)
        msg.ByteCount = msg.Message.Length

        Return msg 'Return message


    End Function


    'DELE command
    'Takes POP3Message object and removes relating message from the server
    Public Sub Delete(msgHdr As POP3Message)
        If Not IsConnected(True) Then Exit Sub
        ' POP3 only removes messages marked by DELE when the session ends with QUIT.
        Submit("DELE " & msgHdr.MailID.ToString & vbCrLf)

        ' The reply is read but not checked.
        CheckResponse(False)

    End Sub


    'RSET command
    'Resets the connection in the event of an error
    Public Sub Reset()
        With Me

            If Not IsConnected(True) Then Exit Sub
            ' The reply to RSET is read here, so the next command reads its own reply.
            Submit("RSET" & vbCrLf)
            CheckResponse(False)

        End With
    End Sub


    'NOOP command
    'Normally used just to keep the server from closing the connection
    Public Function NOOP() As Boolean
        With Me

            If Not IsConnected(True) Then Return False
            Submit("NOOP" & vbCrLf)
            Return CheckResponse(False)

        End With
    End Function

    Protected Overrides Sub Finalize()
        MyBase.Finalize()

    End Sub

End Class
