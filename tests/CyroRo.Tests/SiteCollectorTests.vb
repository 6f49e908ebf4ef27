Imports System.Net
Imports System.Net.Sockets

Public Class SiteCollectorTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim p = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return p
    End Function

    ''' <summary>
    ''' The service started as its host starts it (WinServiceInit: Init, then the start-up functions) listens on the
    ''' registry's IPAddress/ListeningPort; a site collector sends a JSON MeterReading frame (ETX-terminated) and the
    ''' service answers ACK.
    ''' </summary>
    <Fact>
    Public Sub MeterReadingFrameIsAnsweredWithAck()
        Dim port = FreePort()
        Dim reg As New NMPApp.AmRegistry
        reg.IPAddress = "127.0.0.1"
        reg.ListeningPort = port
        reg.LogFilePath = IO.Path.Combine(IO.Path.GetTempPath(), "CyroRo.Tests.logs")
        Dim ws As New SQLLib.Serv.Init.WinServiceInit(DAL.Serv.PMFieldDataSv.Inst, CyroRo.Logging.NMLogger.Inst, New CyroRo.ServiceFuncs)
        ws.Init()
        ws.RunStartupFunctions(True)
        Try
            Using c As New TcpClient("127.0.0.1", port)
                c.ReceiveTimeout = 5000
                Dim json = "{""MsgTypeName"":""MeterReading"",""from.venueId"":""V1"",""from.egmElectronicId"":""123456""," &
                           """from.updatedTime"":""" & Now.ToString("dd/MM/yyyy HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & """}"
                ' A collector's frame: the event byte (DataSent), the event time, the JSON, ETX.
                Dim frame = {CByte(NMPApp.DataEvent.DataSent)}.Concat(Text.Encoding.ASCII.GetBytes(Now.ToString(CR.DateFMT.LongDate) & json)).Concat({CByte(3)}).ToArray()
                c.GetStream().Write(frame, 0, frame.Length)
                Dim reply(0) As Byte
                Assert.Equal(1, c.GetStream().Read(reply, 0, 1))
                Assert.Equal(CByte(6), reply(0))
            End Using
        Finally
            ws.StopMe()
        End Try
    End Sub
End Class
