Imports System.Net
Imports System.Net.Sockets
Imports ValraNia

<Collection("Back office")>
Public Class MessageViewerTests
    ''' <summary>
    ''' Service > Message Viewer runs the service in the back office: Connect starts it on the registry's port, a site
    ''' collector's jackpot frame is answered with ACK and shows in the message grid; Disconnect stops the listening.
    ''' </summary>
    <Fact>
    Public Sub CollectorFrameShowsInTheGridUntilDisconnect()
        Db.UseStandIn()
        ' Binding a listener to port 0 lets the system choose a free port; stopping it at once
        ' leaves that port open for the service to bind on Connect.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim reg As New NMPApp.AmRegistry With {.IPAddress = "127.0.0.1", .ListeningPort = port, .LogFilePath = IO.Path.Combine(IO.Path.GetTempPath(), "ValraNia.Tests.logs")}
        ' A random venue id lets the grid check below match only the row this run sent.
        Dim venue = "M" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Using frm As New frmMessageViewer
            frm.Show()
            Try
                Ui.Item(frm, "Connect").PerformClick()
                Using c As New TcpClient("127.0.0.1", port)
                    c.ReceiveTimeout = 5000
                    ' The invariant culture fixes the timestamp's digits and separators whatever
                    ' the machine's culture is.
                    Dim json = "{""MsgTypeName"":""JackpotGroupMeterReading"",""VenueId"":""" & venue & """,""from.venueId"":""" & venue & """,""from.egmElectronicId"":""77665544""," &
                               """from.updatedTime"":""" & Now.ToString("dd/MM/yyyy HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & """,""meters.levels"":[]}"
                    ' The frame is one DataSent byte, then a LongDate timestamp and the JSON in
                    ' ASCII, closed by byte 3.
                    Dim frame = {CByte(NMPApp.DataEvent.DataSent)}.Concat(Text.Encoding.ASCII.GetBytes(Now.ToString(CR.DateFMT.LongDate) & json)).Concat({CByte(3)}).ToArray()
                    c.GetStream().Write(frame, 0, frame.Length)
                    ' The service must answer with the ACK byte 6; ReadByte waits at most the
                    ' 5-second receive timeout.
                    Assert.Equal(6, c.GetStream().ReadByte())
                End Using
                Dim gv As Object = CObj(frm.Controls.Find("GridControl1", True).Single()).MainView
                Dim shown = Function() Enumerable.Range(0, gv.RowCount).Any(Function(i) CStr(gv.GetRowCellValue(i, "StrValue")).Contains(venue))
                Dim waited = 0
                ' This polls for up to 20 seconds in 100 ms steps, and DoEvents keeps the form's
                ' messages moving so the grid can show the row on this thread.
                While Not shown() AndAlso waited < 20000
                    Application.DoEvents() : Threading.Thread.Sleep(100) : waited += 100
                End While
                Assert.True(shown())
                Ui.Item(frm, "Disconnect").PerformClick()
                ' After Disconnect nothing listens on the port, so the connection attempt is
                ' refused with a SocketException.
                Assert.Throws(Of SocketException)(Sub() Call New TcpClient("127.0.0.1", port).Close())
            Finally
                ' The form is closed here even when an assertion above throws.
                frm.Close()
            End Try
        End Using
    End Sub
End Class
