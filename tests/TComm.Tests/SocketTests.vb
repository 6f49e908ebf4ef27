Imports System.Threading
Imports TComm.ANewHope.Client
Imports TComm.ANewHope.Server
Imports TComm.Sock.AlwaysConect

' TComm's sockets on 127.0.0.1, used the way the service uses them: a server whose holders get
' each connection's bytes (the meter-data port), and clients that keep their link (output and
' pass-through connections) or connect for each send.
Public Class SocketTests
    Implements IDisposable

    ''' <summary>
    ''' ASCII end-of-text and acknowledge bytes.
    ''' </summary>
    Private Const ETX As Byte = 3
    Private Const ACK As Byte = 6

    ''' <summary>
    ''' One port serves as both the server's listening port and the clients' remote port, so the
    ''' clients reach this server. The initializer reads the RemotePort it has just set.
    ''' </summary>
    Private ReadOnly _settings As New Settings With {.RemotePort = FreePort(), .ListeningPort = .RemotePort}
    ''' <summary>
    ''' Built here but not listening until a test calls Connect.
    ''' </summary>
    Private ReadOnly _server As New Server(_settings)
    Private ReadOnly _clients As New List(Of Client)

    ''' <summary>
    ''' Clients are closed before the server, which is closed even if it never listened.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each c In _clients
            c.Close()
        Next
        _server.Close()
    End Sub

    ''' <summary>
    ''' Registers each client so Dispose closes it.
    ''' </summary>
    Private Function NewClient() As Client
        Dim c As New Client(_settings)
        _clients.Add(c)
        Return c
    End Function

    <Fact>
    Public Sub A_frame_sent_by_a_client_reaches_its_holder_and_the_ack_comes_back()
        Assert.True(_server.Connect())
        Dim c = NewClient()
        Assert.True(c.Connect())

        Dim ba As New BawithSoc("{""Meter"":12}")
        ba.Append(ETX)
        ' awaitreply is on by default: SendBuff returns once the ACK has been read.
        Assert.True(c.SendBuff(ba))

        ' When SendBuff returns, the only bytes the client has received are the ACK.
        Assert.Equal(New Byte() {ACK}, c.Received.ToArray())
        Dim h = _server.Holders.Single()
        ' The holder got the whole frame, ETX included.
        Assert.Equal("{""Meter"":12}" & ChrW(ETX), h.Got.GetString)
        Assert.Equal("127.0.0.1", h.RemoteIp)
    End Sub

    <Fact>
    Public Sub Two_connections_from_one_address_keep_their_own_holders()
        Assert.True(_server.Connect())
        Dim a = NewClient(), b = NewClient()
        Assert.True(a.Connect())
        Assert.True(b.Connect())
        ' Both connections must have been accepted, each with its own holder, before anything is
        ' sent.
        Assert.True(WaitFor(Function() _server.Holders.Count = 2))

        ' False sends without waiting for a reply. These chunks hold no ETX, so no ACK comes
        ' anyway.
        a.SendBuff(New ByteAppender("a1"), False)
        ' Waiting for a1 to arrive gives one holder 2 bytes before b1 and a2 are sent. The sorted
        ' result shows that each holder collects only its own connection's bytes.
        Assert.True(WaitFor(Function() _server.Holders.Any(Function(h) h.Got.Length = 2)))
        b.SendBuff(New ByteAppender("b1"), False)
        a.SendBuff(New ByteAppender("a2"), False)

        Assert.True(WaitFor(Function() _server.Holders.Sum(Function(h) h.Got.Length) = 6))
        Assert.Equal({"a1a2", "b1"}, _server.Holders.Select(Function(h) h.Got.GetString).OrderBy(Function(s) s).ToArray())
    End Sub

    <Fact>
    Public Sub A_client_connects_again_when_the_server_comes_back()
        ' Retries every second, so each reconnect falls within WaitFor's 10 seconds.
        _settings.RetryConnectwaitSecs = 1
        Dim c = NewClient()
        ' With no server listening, both the connect and a send fail.
        Assert.False(c.Connect())
        Assert.False(c.SendBuff(New ByteAppender("x"), False))

        Assert.True(_server.Connect())
        ' No further Connect call: the client reconnects on its own once the server listens.
        Assert.True(WaitFor(Function() c.IsConnectedandRunning))

        _server.Close()
        ' The client notices the server closing, then links up again after the restart.
        Assert.True(WaitFor(Function() Not c.IsConnectedandRunning))
        Assert.True(_server.Connect())
        Assert.True(WaitFor(Function() c.IsConnectedandRunning))
    End Sub

    <Fact>
    Public Sub SendBuff_waiting_for_a_reply_gives_false_when_none_comes()
        _server.Ack = False
        ' Set before connecting. With no ACK sent, a send that waits for a reply gives up after
        ' 300 ms and returns False.
        _settings.TimeoutMS = 300
        Assert.True(_server.Connect())
        Dim c = NewClient()
        Assert.True(c.Connect())
        Assert.False(c.SendBuff(New ByteAppender("x"), True))
    End Sub

    <Fact>
    Public Sub ConenctEachTimeClient_connects_sends_and_closes()
        ' A plain listener takes the place of the Server here, so the test sees the raw bytes and
        ' the sender's close.
        Dim l As New TcpListener(IPAddress.Loopback, _settings.RemotePort)
        l.Start()
        Try
            Dim ba As New ByteAppender()
            ba.Append(ETX)
            ' SendBuff succeeds before the test accepts, because the listener's backlog completes
            ' the connection.
            Assert.True(New ConenctEachTimeClient(_settings).SendBuff(ba, False))
            Using s = l.AcceptSocket()
                Dim buf(9) As Byte
                Assert.Equal(1, s.Receive(buf))
                Assert.Equal(ETX, buf(0))
                ' The sender has closed its side: nothing more comes.
                Assert.Equal(0, s.Receive(buf))
            End Using
        Finally
            l.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Binding port 0 lets the system pick a free port, which is read back and released for the
    ''' Server to use.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    ''' <summary>
    ''' Polls every 20 ms for up to 10 seconds. It returns False on timeout, so the assert fails
    ''' instead of the test hanging.
    ''' </summary>
    Private Shared Function WaitFor(cond As Func(Of Boolean)) As Boolean
        Dim until = Date.Now.AddSeconds(10)
        Do Until cond()
            If Date.Now > until Then Return False
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' One object serves both server and client settings, so a value a test changes before
    ''' connecting, such as TimeoutMS or RetryConnectwaitSecs, applies to both sides.
    ''' </summary>
    Public Class Settings
        Implements IServerSettings, IClientRegularConnectSettings

        Public Property IPAddress As String = "127.0.0.1" Implements IServerSettings.IPAddress
        Public Property ListeningPort As Integer Implements IServerSettings.ListeningPort
        Public Property RemotePort As Integer Implements IClientRegularConnectSettings.RemotePort
        Public Property LocalPort As Integer Implements IClientRegularConnectSettings.LocalPort
        Public Property RetryConnectwaitSecs As Integer = 30 Implements IClientRegularConnectSettings.RetryConnectwaitSecs
        Public Property TimeoutMS As Integer = 5000 Implements IServerSettings.TimeoutMS, IClientRegularConnectSettings.TimeoutMS
        Public Property Name As String = "test" Implements IServerSettings.Name, IClientRegularConnectSettings.AMName
        Public Property ReceiveBuffLen As Integer = 2000 Implements IServerSettings.ReceiveBuffLen, IClientRegularConnectSettings.ReceiveBuffLen
    End Class

    ' Listens on the settings' address, as the service's ServerSocket does.
    Private Class Server
        Inherits ASocServerwithDict

        Public ReadOnly Holders As New List(Of Holder)
        Public Ack As Boolean = True

        Public Sub New(settings As IServerSettings)
            MyBase.New(settings)
        End Sub

        ''' <summary>
        ''' Ignores the requested IP version and resolves the settings' address.
        ''' </summary>
        Protected Overrides Function Getipaddress(pv As TComm.Sock.IPVersion) As IPAddress
            Return TComm.Sock.IPFunctions.FetchServerIP(_settings.IPAddress)
        End Function

        ''' <summary>
        ''' Each accepted socket gets a Holder. The list is locked because tests read it while
        ''' connections are accepted.
        ''' </summary>
        Public Overrides Function GetNewSocHolder(soc As Socket) As ASocServerwithDict.ADictBase.ASocHolder
            Dim h As New Holder(soc, _ADictBase)
            SyncLock Holders
                Holders.Add(h)
            End SyncLock
            Return h
        End Function
    End Class

    ' Keeps what its connection sent and answers a chunk holding an ETX with an ACK.
    Private Class Holder
        Inherits ASocServerwithDict.ADictBase.ASocHolder

        Public ReadOnly Got As New ByteAppender
        Public RemoteIp As String
        Private ReadOnly _server As Server

        Public Sub New(soc As Socket, parent As ASocServerwithDict.ADictBase)
            MyBase.New(soc, parent)
            ' The dictionary's parent is this test's Server, which lets the holder read Ack.
            _server = DirectCast(parent.parent, Server)
        End Sub

        Public Overrides Function OnReceiveBytes(ba As BawithSoc) As BawithSoc
            SyncLock Got
                Got.Append(ba)
            End SyncLock
            ' Overwritten with each chunk, so it holds the sender of the last chunk.
            RemoteIp = ba.GetRemoteIp()
            ' Any ETX in the chunk triggers the reply, not only a final one. Returning Nothing
            ' sends no reply.
            If _server.Ack AndAlso ba.IndexOf(ETX) > -1 Then Return New BawithSoc(New Byte() {ACK})
            Return Nothing
        End Function
    End Class

    Private Class Client
        Inherits SocClentWithReConnect

        Public ReadOnly Received As New List(Of Byte)

        Public Sub New(settings As IClientRegularConnectSettings)
            MyBase.New(settings)
        End Sub

        Public Overrides Function OnReceiveBytes(ba As BawithSoc) As BawithSoc
            SyncLock Received
                ' Keeps every reply byte, under lock, for the test thread to read.
                Received.AddRange(ba.Buff)
            End SyncLock
            Return Nothing
        End Function
    End Class
End Class
