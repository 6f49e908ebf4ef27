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
        Dim peer As New TcpListener(IPAddress.Loopback, 0)
        peer.Start()
        Dim name = "Pass " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Db.Scalar("INSERT INTO AMConnections (AMName, ConType, Enabled, IPAddress, RemotePort, HostName, Resource, AlertTypes, Filter, DisableAMLAlerts, UseNotifyMeConfirmation, UseBearerToken, UseVariableSubResource) " &
                  "VALUES (@n, @t, 1, '127.0.0.1', @p, '', '', '', '', 0, 0, 0, 0)",
                  New SqlParameter("@n", name), New SqlParameter("@t", CInt(NMPApp.Output.OutputTypes.Passthrough)),
                  New SqlParameter("@p", CType(peer.LocalEndpoint, IPEndPoint).Port))
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Dim json = "{""MsgTypeName"":""MeterReading"",""from.venueId"":""" & name & """,""from.egmElectronicId"":""123456""}"
        Dim got As String = ""
        Try
            Dim accepted = peer.AcceptTcpClientAsync()
            Assert.True(accepted.Wait(40000), "the service did not connect to the pass-through peer")
            Using fwd = accepted.Result, c As New TcpClient("127.0.0.1", port)
                c.ReceiveTimeout = 5000
                fwd.ReceiveTimeout = 10000
                Assert.Equal(CByte(6), SiteCollectorTests.SendFrame(c, json))
                Dim buf(4095) As Byte
                While Not got.Contains(json)
                    Dim n = fwd.GetStream().Read(buf, 0, buf.Length)
                    If n = 0 Then Exit While
                    got &= Text.Encoding.ASCII.GetString(buf, 0, n)
                End While
            End Using
        Finally
            ws.StopMe()
            peer.Stop()
            Db.Scalar("DELETE FROM AMConnections WHERE AMName = @n", New SqlParameter("@n", name))
        End Try
        Assert.Contains(json, got)
    End Sub
End Class
