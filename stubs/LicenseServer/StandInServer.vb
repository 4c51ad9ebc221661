' Stand-in for the licence (activation) server that VelmeNex.Licensing.ActivationClient talks to. It answers
' every request the client sends, in the format the client reads, and grants nothing: no licence, no
' activatable item, no deactivation, no provider request. Its test page answers "ack" as a live server does.

''' <summary>A plain HTTP/1.1 listener on one address and port, one request a connection.</summary>
Public NotInheritable Class StandInServer
    Implements IDisposable

    Private ReadOnly _Listener As TcpListener

    Public Sub New(ByVal Address As String, ByVal Port As Integer)
        _Listener = New TcpListener(IPAddress.Parse(Address), Port)
        _Listener.Start()
        Url = "http://" & Address & ":" & Port & "/"
        Dim acceptLoop As New Threading.Thread(AddressOf Accept) With {.IsBackground = True}
        acceptLoop.Start()
    End Sub

    ''' <summary>The server's base URL, e.g. "http://127.0.0.1:80/".</summary>
    Public ReadOnly Property Url As String

    Public Sub Dispose() Implements IDisposable.Dispose
        _Listener.Stop()
    End Sub

    Private Sub Accept()
        Do
            Dim client As TcpClient
            Try
                client = _Listener.AcceptTcpClient()
            Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
                Return 'stopped
            End Try
            Threading.ThreadPool.QueueUserWorkItem(Sub() Serve(client))
        Loop
    End Sub

    Private Shared Sub Serve(ByVal Client As TcpClient)
        Using Client
            Try
                Dim stream As NetworkStream = Client.GetStream()
                Dim head As String = ReadHead(stream)
                If head Is Nothing Then Return 'a bare port check
                Dim lines As String() = head.Split({vbCrLf}, StringSplitOptions.None)
                Dim path As String = lines(0).Split(" "c)(1)
                Dim length As Integer = 0
                For Each line As String In lines
                    Dim pair As String() = line.Split({":"c}, 2)
                    If pair(0).Equals("Content-Length", StringComparison.OrdinalIgnoreCase) Then length = CInt(pair(1).Trim())
                    If pair(0).Equals("Expect", StringComparison.OrdinalIgnoreCase) Then Send(stream, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
                Next
                Dim body(length - 1) As Byte
                Dim read As Integer = 0
                While read < length
                    Dim count As Integer = stream.Read(body, read, length - read)
                    If count = 0 Then Return
                    read += count
                End While
                Dim reply As Byte() = Answer(path.Substring(path.LastIndexOf("/"c) + 1).ToLowerInvariant(), body)
                Send(stream, If(reply Is Nothing, "HTTP/1.1 404 Not Found", "HTTP/1.1 200 OK") & vbCrLf &
                     "Content-Length: " & If(reply Is Nothing, 0, reply.Length) & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                If reply IsNot Nothing Then stream.Write(reply, 0, reply.Length)
            Catch ex As IOException
                'the client went away
            End Try
        End Using
    End Sub

    ' The request line and headers up to the blank line, or Nothing when the connection closes first.
    Private Shared Function ReadHead(ByVal Stream As NetworkStream) As String
        Dim head As New StringBuilder
        Do Until head.Length >= 4 AndAlso head.ToString(head.Length - 4, 4) = vbCrLf & vbCrLf
            Dim b As Integer = Stream.ReadByte()
            If b < 0 Then Return Nothing
            head.Append(ChrW(b))
        Loop
        Return head.ToString(0, head.Length - 4)
    End Function

    Private Shared Sub Send(ByVal Stream As NetworkStream, ByVal Text As String)
        Dim bytes As Byte() = Encoding.ASCII.GetBytes(Text)
        Stream.Write(bytes, 0, bytes.Length)
    End Sub

    ' The reply to a request for one of the server's pages, or Nothing for a page it does not have.
    Private Shared Function Answer(ByVal Page As String, ByVal Body As Byte()) As Byte()
        Select Case Page
            Case "testhandler.ashx"
                Return Encoding.ASCII.GetBytes("ack")
            Case "clienthandler.ashx"
                Return AnswerClient(Body)
            Case "provideractivation.ashx", "providerhandler.ashx"
                Return Encoding.UTF8.GetBytes(AnswerProvider(Encoding.UTF8.GetString(Body)))
        End Select
        Return Nothing
    End Function

    ' Binary requests: a request type byte, then the request's fields. Replies: a response type byte, then its data;
    ' an error reply (&HFF) carries the message the client throws.
    Private Shared Function AnswerClient(ByVal Body As Byte()) As Byte()
        Using buffer As New MemoryStream, writer As New BinaryWriter(buffer)
            Select Case If(Body.Length = 0, -1, CInt(Body(0)))
                Case &H0 'activatable items for an e-mail address and password
                    writer.Write(CByte(&HFF))
                    writer.Write("No account matches this e-mail address and password.")
                Case &H6 'activatable items of a site: the server knows no site, the list is empty
                    writer.Write(CByte(&H0))
                    writer.Write(0)
                Case &H3 'status: this installation is to shut down
                    writer.Write(CByte(&H3))
                    writer.Write(CByte(&H1))
                Case &H2, &H4 'deactivation (plain or expired): refused
                    writer.Write(CByte(&H2))
                    writer.Write(False)
                Case Else 'activation, licence file download, anything else
                    writer.Write(CByte(&HFF))
                    writer.Write("The activation was refused: this licence server grants no licence.")
            End Select
            writer.Flush()
            Return buffer.ToArray()
        End Using
    End Function

    ' Text requests "type|serial|site|parameters..."; replies "code|text", code 1 meaning failed.
    Private Shared Function AnswerProvider(ByVal Request As String) As String
        Dim requestType As String = Request.Split("|"c)(0)
        If Not Integer.TryParse(requestType, Nothing) Then Return "1|Request not understood: " & Request
        Return "1|Request " & requestType & " refused: this licence server grants nothing."
    End Function

End Class
