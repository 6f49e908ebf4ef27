''' <summary>
''' The test plays the SMS gateway on a listening socket on 127.0.0.1.
''' </summary>
Public Class SimpleSMSClientTests

    ''' <summary>The gateway settings the client reads (the columns of a NeogateSetting).</summary>
    Public Class GatewaySetting
        ''' <summary>
        ''' The defaults target loopback with fixed test credentials. Each test sets RemotePort to
        ''' its fake gateway's port.
        ''' </summary>
        Public Property IPAddress As String = "127.0.0.1"
        Public Property RemotePort As Integer
        Public Property UserId As String = "apiuser"
        Public Property DecryptedPassword As String = "apipass"
        Public Property SMSPortNo As Integer = 1
        Public Property TimeoutMS As Integer = 5000
    End Class

    ''' <summary>
    ''' Accepts one client and answers the login with loginreply; each SMS command is recorded and
    ''' answered with an UpdateSMS event carrying its ID and the status given.
    ''' </summary>
    Private Class FakeGateway
        ''' <summary>
        ''' Port 0 lets the system choose a free port, which Port reads from the started listener.
        ''' </summary>
        Public ReadOnly Listener As New TcpListener(IPAddress.Loopback, 0)
        ''' <summary>
        ''' The server thread adds to this list under SyncLock.
        ''' </summary>
        Public ReadOnly Received As New List(Of String)
        Private _th As Threading.Thread

        Public Sub New(loginreply As String, status As String)
            Listener.Start()
            ' A background thread, so a gateway whose client never connects cannot keep the test
            ' process alive.
            _th = New Threading.Thread(Sub() Serve(loginreply, status)) With {.IsBackground = True}
            _th.Start()
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(Listener.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

        Private Sub Serve(loginreply As String, status As String)
            ' Serves exactly one client. It ends when the client closes the stream, because
            ' ReadLine then returns Nothing.
            Using c = Listener.AcceptTcpClient(), s = c.GetStream(), r As New StreamReader(s)
                ' AutoFlush sends each reply as soon as it is written, and lines end in CRLF.
                Dim w As New StreamWriter(s) With {.AutoFlush = True, .NewLine = vbCrLf}
                ' The banner is sent before anything is read, as the client waits for it on
                ' connect.
                w.Write("Asterisk Call Manager/1.1" & vbCrLf)
                Dim block = ""
                Do
                    Dim line = r.ReadLine()
                    If line Is Nothing Then Exit Do
                    ' Non-empty lines build up a block joined with LF. A blank line ends the
                    ' block, so one request is recorded and answered per blank line.
                    If line <> "" Then
                        block &= line & vbLf
                        Continue Do
                    End If
                    SyncLock Received
                        Received.Add(block)
                    End SyncLock
                    If block.StartsWith("Action: Login") Then
                        w.Write("Response: " & loginreply & vbCrLf & "Message: Authentication" & vbCrLf & vbCrLf)
                    ElseIf block.StartsWith("Action: smscommand") Then
                        ' Takes the last space-separated word of the block as the ID and echoes it
                        ' back in the event.
                        Dim id = block.TrimEnd().Split(" "c).Last()
                        ' The command is answered twice: first a Follows response closed by the
                        ' END COMMAND marker, then a separate UpdateSMS event carrying the status
                        ' this gateway was given.
                        w.Write("Response: Follows" & vbCrLf & "Privilege: SMSCommand" & vbCrLf & "--END COMMAND--" & vbCrLf & vbCrLf)
                        w.Write("Event: UpdateSMS" & vbCrLf & "Privilege: all,smscommand" & vbCrLf & "ID: " & id & vbCrLf &
                                "Smsc: +61000000" & vbCrLf & "Status: " & status & vbCrLf & vbCrLf)
                    End If
                    ' Cleared so the next request starts a new block.
                    block = ""
                Loop
            End Using
            Listener.Stop()
        End Sub
    End Class

    <Fact>
    Public Sub SendMessage_ReachesGateway_AndParsesItsReply()
        Dim gw As New FakeGateway("Success", "1")
        Dim client As New SimpleSMSClient(New GatewaySetting With {.RemotePort = gw.Port})
        ' Connect succeeds only because the login reply is Success.
        Assert.True(client.Connect())

        Dim reply = client.SendMessage("0400111222", New CR.Bytes.ByteAppender("AML Alert" & vbCrLf & " at Site ""A"""))
        client.Close()

        Assert.NotNull(reply)
        Assert.Equal("UpdateSMS", reply.Event)
        Assert.Equal("1", reply.Status)
        Assert.Equal("+61000000", reply.Smsc)
        Dim cmd = gw.Received.Single(Function(b) b.StartsWith("Action: smscommand"))
        ' Port 1 is span 2; the line break and quotes are escaped so the command stays on one line.
        Assert.Contains("command: gsm send sms 2 0400111222 ""AML Alert\n at Site \""A\"""" ", cmd)
        ' Received(0) is the login block, with its header lines joined by LF.
        Assert.Contains("Username: apiuser" & vbLf & "Secret: apipass", gw.Received(0))
    End Sub

    <Fact>
    Public Sub OpenSendClose_RefusedLoginOrFailedStatus_SetsSerr()
        ' A fresh gateway is used for each case, because each one accepts only one client.
        Dim refused As New FakeGateway("Error", "1")
        Dim serr As String = Nothing
        Dim reply = New SimpleSMSClient(New GatewaySetting With {.RemotePort = refused.Port}).OpenSendClose("0400111222", New CR.Bytes.ByteAppender("x"), serr)
        Assert.Null(reply)
        ' With the login refused, no reply comes back and serr explains why.
        Assert.Equal("could not connect to the sms gateway", serr)

        Dim failed As New FakeGateway("Success", "0")
        reply = New SimpleSMSClient(New GatewaySetting With {.RemotePort = failed.Port}).OpenSendClose("0400111222", New CR.Bytes.ByteAppender("x"), serr)
        ' The login succeeds but the status is "0". The reply is still returned, while serr
        ' reports the failure.
        Assert.Equal("0", reply.Status)
        Assert.Equal("sms not sent", serr)
    End Sub
End Class
