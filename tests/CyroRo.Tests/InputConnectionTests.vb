Imports System.Data.SqlClient
Imports System.Net.Sockets

Public Class InputConnectionTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ''' <summary>
    ''' Gives the connection its line map: comma-delimited notify chars, member id and machine id.
    ''' </summary>
    Private Shared Sub AddLineMap(con As Integer)
        Dim top = CInt(Db.Scalar("INSERT INTO MapItems (Delimiter, DelimitedFixed, Expectedlength, GeneralPartName, MapParent_ID, MessageLen, MessageStart, PartName, Orientation, ItemIndex, AMConnection_ID) " &
                                 "VALUES (44, @d, 3, 'line', 0, -1, 0, -1, 0, 0, @a); SELECT SCOPE_IDENTITY()",
                                 New SqlParameter("@d", CInt(DecodeSettings.MSGStructure.Delimited)), New SqlParameter("@a", con)))
        Dim parts = {NMPApp.MessageParts.NotifyChars, NMPApp.MessageParts.MemberId, NMPApp.MessageParts.MachineId}
        For i = 0 To 2
            Db.Scalar("INSERT INTO MapItems (Delimiter, DelimitedFixed, Expectedlength, GeneralPartName, MapParent_ID, MessageLen, MessageStart, PartName, Orientation, ItemIndex, AMConnection_ID) " &
                      "VALUES (-1, 0, -1, @g, @t, -1, @i, @n, 0, @i, @a)",
                      New SqlParameter("@g", parts(i).ToString()), New SqlParameter("@t", top), New SqlParameter("@i", i), New SqlParameter("@n", CInt(parts(i))), New SqlParameter("@a", con))
        Next
    End Sub

    ''' <summary>
    ''' The scanner's input connection, listening on port (srv), and its map connection with the line map (scan).
    ''' </summary>
    Private Shared Sub AddScanner(port As Integer, ByRef srv As Integer, ByRef scan As Integer)
        srv = CInt(Db.Scalar("INSERT INTO AMConnections (AMName, ConType, SocketType, ListeningPort, IPAddress, Enabled) VALUES ('0 Scanner in', @c, @s, @p, '127.0.0.1', 1); SELECT SCOPE_IDENTITY()",
                             New SqlParameter("@c", CInt(NMPApp.ConnectionTypes.Persentec)), New SqlParameter("@s", CInt(NMPApp.SocketTypes.Server)), New SqlParameter("@p", port)))
        scan = CInt(Db.Scalar("INSERT INTO AMConnections (AMName, ConType, SocketType, Enabled) VALUES ('0 Scanner map', @c, @s, 1); SELECT SCOPE_IDENTITY()",
                              New SqlParameter("@c", CInt(NMPApp.ConnectionTypes.Member_Pass_Through_Scanner)), New SqlParameter("@s", CInt(NMPApp.SocketTypes.Server))))
        AddLineMap(scan)
    End Sub

    ''' <summary>
    ''' The machine comes from its collector's first reading (electronic id gmid); the scanner knows it by its machine
    ''' number. Returns a query for its EGM_ID.
    ''' </summary>
    Private Shared Function NumberMachine(collectorPort As Integer, venue As String, gmid As String, machine As String) As String
        Using c As New TcpClient("127.0.0.1", collectorPort)
            Dim json = "{""MsgTypeName"":""MeterReading"",""VenueId"":""" & venue & """,""egmElectronicId"":""" & gmid & """," &
                       """from.venueId"":""" & venue & """,""from.egmElectronicId"":""" & gmid & """," &
                       """from.updatedTime"":""" & SiteCollectorTests.UpdatedTime() & """}"
            Assert.Equal(CByte(6), SiteCollectorTests.SendFrame(c, json))
        End Using
        Dim egm = "(SELECT EGM_ID FROM EGMs WHERE egmElectronicId = '" & gmid & "')"
        Assert.True(FileImportTests.WaitFor(Function() CInt(Db.Scalar("SELECT COUNT(*) FROM EGMs WHERE EGM_ID IN " & egm)) > 0))
        Db.Scalar("UPDATE EGMs SET MachineID = @m WHERE EGM_ID IN " & egm, New SqlParameter("@m", machine))
        Threading.Thread.Sleep(1500)
        Return egm
    End Function

    ''' <summary>
    ''' An input connection listens on its AMConnection port; each line is decoded by the scanner connection's map
    ''' (comma-delimited: notify chars, member id, machine id) and a card-in then a card-out line become member data
    ''' rows (member data) of the machine and the member's session on it.
    ''' </summary>
    <Fact>
    Public Sub CardInAndOutLinesBecomeMemberData()
        Dim tag = New Random().Next(10000000, 99999999).ToString() ' digits: machine numbers are made of it, and a hex one such as "77e165" reads as a number too large
        Dim venue = "V" & tag
        Dim machine = CStr(New Random().Next(100000, 999999))
        Dim member = "C" & tag
        Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                  "VALUES (@n, @v, '', '', 0, 0.95, 0, 7)", New SqlParameter("@n", "Site " & venue), New SqlParameter("@v", venue))
        Dim port = SiteCollectorTests.FreePort()
        Dim srv As Integer, scan As Integer
        AddScanner(port, srv, scan)
        Db.Scalar("INSERT INTO Notifications (InputField, NotifyType, AMConnection_ID) VALUES ('IN', @t1, @a), ('OUT', @t2, @a)",
                  New SqlParameter("@t1", CInt(NMPApp.NotifyTypes.ACTIVATE)), New SqlParameter("@t2", CInt(NMPApp.NotifyTypes.DEACIVATE)), New SqlParameter("@a", scan))
        Dim collectorPort As Integer
        Dim ws = SiteCollectorTests.StartService(collectorPort)
        Try
            Dim egm = NumberMachine(collectorPort, venue, "66" & tag.Substring(0, 4), machine)
            Dim sent As New List(Of Date)
            Using c As New TcpClient("127.0.0.1", port)
                For Each line In {"IN," & member & "," & machine, "OUT," & member & "," & machine}
                    Dim b = Text.Encoding.ASCII.GetBytes(line)
                    sent.Add(Now)
                    c.GetStream().Write(b, 0, b.Length)
                    Threading.Thread.Sleep(2000)
                Next
            End Using
            Dim count = Function(sql As String) CInt(Db.Scalar(sql, New SqlParameter("@m", member)))
            Dim waited = 0
            While count("SELECT COUNT(*) FROM MemberDatas WHERE MemberId = @m") < 2 AndAlso waited < 20000
                Threading.Thread.Sleep(500) : waited += 500
            End While
            Assert.Equal(1, count("SELECT COUNT(*) FROM MemberDatas WHERE MemberId = @m AND NotifyType = " & CInt(NMPApp.NotifyTypes.ACTIVATE) & " AND EGM_ID IN " & egm))
            Assert.Equal(1, count("SELECT COUNT(*) FROM MemberDatas WHERE MemberId = @m AND NotifyType = " & CInt(NMPApp.NotifyTypes.DEACIVATE) & " AND EGM_ID IN " & egm))
            ' The card-in opens the member's session on the machine and the card-out closes it, both at their lines' times.
            Assert.Equal(1, count("SELECT COUNT(*) FROM TempMemberSessions WHERE MemberId = @m AND MachineId = '" & machine & "' AND EGM_ID IN " & egm))
            Dim cardIn = CDate(Db.Scalar("SELECT CardTimeStart FROM TempMemberSessions WHERE MemberId = @m", New SqlParameter("@m", member)))
            Dim cardOut = CDate(Db.Scalar("SELECT CardOutTime FROM TempMemberSessions WHERE MemberId = @m", New SqlParameter("@m", member)))
            Assert.InRange(cardIn, sent(0).AddSeconds(-1), sent(1))
            Assert.InRange(cardOut, sent(1).AddSeconds(-1), sent(1).AddSeconds(2))
        Finally
            ws.StopMe()
            Db.Scalar("DELETE FROM AMConnections WHERE AMConnection_ID IN (@s, @c)", New SqlParameter("@s", srv), New SqlParameter("@c", scan))
        End Try
    End Sub

    ''' <summary>
    ''' An input connection whose splitter is a start/end string pair takes each framed message the socket gives, from
    ''' its start string to its end string, whole; the next message's first bytes wait for the rest.
    ''' </summary>
    <Fact>
    Public Sub StartEndStringSplitterGivesWholeMessages()
        Dim spl As New DAL.OBJ.Splitter With {.SplitterType = NMPApp.SplitterTypes.StartEndString, .StartChars = "<", .EndChars = ">", .MinLength = 2}
        Dim splitter = CyroRo.ServiceFuncs.InputConHandler.Splitterbase.GetNewSplitter(spl)
        splitter.AddBa(New CR.Bytes.ByteAppender("<IN,C1,301><OUT,C1,301><IN"))
        Assert.Equal({"<IN,C1,301>", "<OUT,C1,301>"}, splitter.RemoveMessages().Select(Function(b) b.GetString).ToArray())
    End Sub

    ''' <summary>
    ''' A ticket line's amount "12.50" is 1250 cents whatever the culture the service runs under.
    ''' </summary>
    <Fact>
    Public Sub TicketAmountIsReadWithADecimalPoint()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Dim mo As New CyroRo.ServiceFuncs.InputConHandler.MappingObject With {.Ticket_InOut_Amount = "12.50"}
            Assert.Equal(1250L, mo.TicktAmountToLong)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    ''' <summary>
    ''' An input connection the service connects out to (client socket, no splitter) decodes each chunk its peer sends as
    ''' one line, with the connection's own map (notify chars, member id, machine id): a card-in line becomes a member
    ''' data row of the machine.
    ''' </summary>
    <Fact>
    Public Sub ClientConnectionWithoutSplitterTakesEachChunkAsOneLine()
        Dim tag = New Random().Next(10000000, 99999999).ToString()
        Dim venue = "W" & tag
        Dim machine = CStr(New Random().Next(100000, 999999))
        Dim member = "K" & tag
        Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                  "VALUES (@n, @v, '', '', 0, 0.95, 0, 7)", New SqlParameter("@n", "Site " & venue), New SqlParameter("@v", venue))
        Dim peer As New TcpListener(Net.IPAddress.Loopback, 0)
        peer.Start()
        Dim con = CInt(Db.Scalar("INSERT INTO AMConnections (AMName, ConType, SocketType, IPAddress, RemotePort, Enabled) VALUES ('0 Card client', @c, @s, '127.0.0.1', @p, 1); SELECT SCOPE_IDENTITY()",
                                 New SqlParameter("@c", CInt(NMPApp.ConnectionTypes.Persentec)), New SqlParameter("@s", CInt(NMPApp.SocketTypes.Client)),
                                 New SqlParameter("@p", CType(peer.LocalEndpoint, Net.IPEndPoint).Port)))
        AddLineMap(con)
        Db.Scalar("INSERT INTO Notifications (InputField, NotifyType, AMConnection_ID) VALUES ('IN', @t1, @a)",
                  New SqlParameter("@t1", CInt(NMPApp.NotifyTypes.ACTIVATE)), New SqlParameter("@a", con))
        Dim collectorPort As Integer
        Dim ws = SiteCollectorTests.StartService(collectorPort)
        Try
            Dim accepted = peer.AcceptTcpClientAsync()
            Assert.True(accepted.Wait(40000), "the service did not connect to the card peer")
            Dim egm = NumberMachine(collectorPort, venue, "67" & tag.Substring(0, 4), machine)
            Using fwd = accepted.Result
                Dim b = Text.Encoding.ASCII.GetBytes("IN," & member & "," & machine)
                fwd.GetStream().Write(b, 0, b.Length)
                Dim count = Function() CInt(Db.Scalar("SELECT COUNT(*) FROM MemberDatas WHERE MemberId = @m AND NotifyType = " & CInt(NMPApp.NotifyTypes.ACTIVATE) & " AND EGM_ID IN " & egm,
                                                      New SqlParameter("@m", member)))
                FileImportTests.WaitFor(Function() count() > 0)
                Assert.Equal(1, count())
            End Using
        Finally
            ws.StopMe()
            peer.Stop()
            Db.Scalar("DELETE FROM AMConnections WHERE AMConnection_ID = @c", New SqlParameter("@c", con))
        End Try
    End Sub

    ''' <summary>
    ''' StopQue halts the input connections' queues: a card-in line that arrives while they are stopped waits in the
    ''' queue and becomes member data only once StartQue runs them again.
    ''' </summary>
    <Fact>
    Public Sub StopQueHoldsLinesUntilStartQue()
        Dim tag = New Random().Next(10000000, 99999999).ToString()
        Dim venue = "Q" & tag
        Dim machine = CStr(New Random().Next(100000, 999999))
        Dim member = "S" & tag
        Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                  "VALUES (@n, @v, '', '', 0, 0.95, 0, 7)", New SqlParameter("@n", "Site " & venue), New SqlParameter("@v", venue))
        Dim port = SiteCollectorTests.FreePort()
        Dim srv As Integer, scan As Integer
        AddScanner(port, srv, scan)
        Db.Scalar("INSERT INTO Notifications (InputField, NotifyType, AMConnection_ID) VALUES ('IN', @t1, @a)",
                  New SqlParameter("@t1", CInt(NMPApp.NotifyTypes.ACTIVATE)), New SqlParameter("@a", scan))
        Dim collectorPort As Integer
        Dim ws = SiteCollectorTests.StartService(collectorPort)
        Try
            Dim egm = NumberMachine(collectorPort, venue, "68" & tag.Substring(0, 4), machine)
            Dim count = Function() CInt(Db.Scalar("SELECT COUNT(*) FROM MemberDatas WHERE MemberId = @m AND EGM_ID IN " & egm, New SqlParameter("@m", member)))
            Dim handler = DirectCast(ws.Funcs, CyroRo.ServiceFuncs).InputHandler
            handler.StopQue()
            Using c As New TcpClient("127.0.0.1", port)
                Dim b = Text.Encoding.ASCII.GetBytes("IN," & member & "," & machine)
                c.GetStream().Write(b, 0, b.Length)
                Threading.Thread.Sleep(5000)
                Assert.Equal(0, count())
                handler.StartQue()
                FileImportTests.WaitFor(Function() count() > 0)
                Assert.Equal(1, count())
            End Using
        Finally
            ws.StopMe()
            Db.Scalar("DELETE FROM AMConnections WHERE AMConnection_ID IN (@s, @c)", New SqlParameter("@s", srv), New SqlParameter("@c", scan))
        End Try
    End Sub
End Class
