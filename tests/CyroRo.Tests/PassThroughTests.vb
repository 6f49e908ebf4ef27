Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Sockets

Public Class PassThroughTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ''' <summary>
    ''' An enabled pass-through connection points at a peer on 127.0.0.1: a frame a site collector sends reaches that
    ''' peer as the collector sent it.
    ''' </summary>
    <Fact>
    Public Sub CollectorFrameIsForwardedToThePassThroughPeer()
        ' Port 0 lets the system pick a free port; it is read back from LocalEndpoint and stored
        ' as the row's RemotePort, so the service connects to this listener.
        Dim peer As New TcpListener(IPAddress.Loopback, 0)
        peer.Start()
        ' A random eight-character suffix keeps AMName unique, so the DELETE in Finally removes
        ' only this test's row; the same name is sent as from.venueId.
        Dim name = "Pass " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Db.Scalar("INSERT INTO AMConnections (AMName, ConType, Enabled, IPAddress, RemotePort, HostName, Resource, AlertTypes, Filter, DisableAMLAlerts, UseNotifyMeConfirmation, UseBearerToken, UseVariableSubResource) " &
                  "VALUES (@n, @t, 1, '127.0.0.1', @p, '', '', '', '', 0, 0, 0, 0)",
                  New SqlParameter("@n", name), New SqlParameter("@t", CInt(NMPApp.Output.OutputTypes.Passthrough)),
                  New SqlParameter("@p", CType(peer.LocalEndpoint, IPEndPoint).Port))
        Dim port As Integer
        ' StartService fills port, the port the collector client below connects to.
        Dim ws = SiteCollectorTests.StartService(port)
        Dim json = "{""MsgTypeName"":""MeterReading"",""from.venueId"":""" & name & """,""from.egmElectronicId"":""123456""}"
        Dim got As String = ""
        Try
            ' Accepting starts before the collector sends, and the 40-second wait covers the
            ' service's startup and its outbound connect.
            Dim accepted = peer.AcceptTcpClientAsync()
            Assert.True(accepted.Wait(40000), "the service did not connect to the pass-through peer")
            Using fwd = accepted.Result, c As New TcpClient("127.0.0.1", port)
                Assert.Equal(CByte(6), SiteCollectorTests.SendFrame(c, json))
                ' The predicate only needs the forwarded text to contain the JSON, so any bytes
                ' the service adds around the frame still pass.
                got = SiteCollectorTests.ReadUntil(fwd, Function(text) text.Contains(json))
            End Using
        Finally
            ' Cleanup sits in Finally so a failed assertion cannot leave the row behind for later
            ' tests that start the service.
            ws.StopMe()
            peer.Stop()
            Db.Scalar("DELETE FROM AMConnections WHERE AMName = @n", New SqlParameter("@n", name))
        End Try
        ' Asserting after the Try lets cleanup finish first.
        Assert.Contains(json, got)
    End Sub

    ''' <summary>
    ''' An input connection listens on its port (each socket decoded with the scanner connection's map); an enabled member
    ''' pass-through connection points at a peer on 127.0.0.1: a card line sent to the input reaches that peer as sent.
    ''' </summary>
    <Fact>
    Public Sub InputCardLineIsForwardedToTheMemberPassThroughPeer()
        Dim peer As New TcpListener(IPAddress.Loopback, 0)
        peer.Start()
        Dim inPort = SiteCollectorTests.FreePort()
        ' ToList runs the three inserts once, here and before the service starts; a lazy Select
        ' would repeat them each time ids is read, at the card line and at the DELETE.
        Dim ids = {NMPApp.ConnectionTypes.Persentec, NMPApp.ConnectionTypes.Member_Pass_Through_Scanner, CType(NMPApp.Output.OutputTypes.MemberPassThrough, NMPApp.ConnectionTypes)}.
            Select(Function(t) CInt(Db.Scalar("INSERT INTO AMConnections (AMName, ConType, SocketType, ListeningPort, IPAddress, RemotePort, Enabled) VALUES ('Member pass', @c, @s, @p, '127.0.0.1', @r, 1); SELECT SCOPE_IDENTITY()",
                New SqlParameter("@c", CInt(t)), New SqlParameter("@s", CInt(NMPApp.SocketTypes.Server)), New SqlParameter("@p", inPort),
                New SqlParameter("@r", CType(peer.LocalEndpoint, IPEndPoint).Port)))).ToList()
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        ' The card names the first row, the Persentec one, by its key; for key 42 the line is
        ' "IN,C42,123456".
        Dim line = "IN,C" & ids(0) & ",123456"
        Dim got As String = ""
        Try
            Dim accepted = peer.AcceptTcpClientAsync()
            Assert.True(accepted.Wait(40000), "the service did not connect to the member pass-through peer")
            Using fwd = accepted.Result, c As New TcpClient("127.0.0.1", inPort)
                ' The line is plain ASCII, so its length equals its byte count; no terminator is
                ' sent.
                c.GetStream().Write(Text.Encoding.ASCII.GetBytes(line), 0, line.Length)
                got = SiteCollectorTests.ReadUntil(fwd, Function(text) text.Contains(line))
            End Using
        Finally
            ws.StopMe()
            peer.Stop()
            ' The keys come from SCOPE_IDENTITY as integers and are joined straight into the SQL
            ' text.
            Db.Scalar("DELETE FROM AMConnections WHERE AMConnection_ID IN (" & String.Join(",", ids) & ")")
        End Try
        Assert.Contains(line, got)
    End Sub
End Class
