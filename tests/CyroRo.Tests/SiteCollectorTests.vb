Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Sockets

Public Class SiteCollectorTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ' Ports handed out already: the system may give a port it just gave again, and a service's listener then fails on it.
    Private Shared ReadOnly _givenPorts As New HashSet(Of Integer)

    Friend Shared Function FreePort() As Integer
        Dim p As Integer
        Do
            Dim l As New TcpListener(IPAddress.Loopback, 0)
            l.Start()
            p = CType(l.LocalEndpoint, IPEndPoint).Port
            l.Stop()
        Loop Until _givenPorts.Add(p)
        Return p
    End Function

    ' What a peer reads until done says it is enough, the link closes or 60 s pass. The wait is the task's: a blocking
    ' Read's ReceiveTimeout starts again each time Mono's runtime interrupts the read, so it may never end.
    Friend Shared Function ReadUntil(peer As TcpClient, done As Func(Of String, Boolean)) As String
        Dim got = ""
        Dim buf(65535) As Byte
        Dim until = Now.AddSeconds(60)
        While Not done(got) AndAlso Now < until
            Dim read = peer.GetStream().ReadAsync(buf, 0, buf.Length)
            If Not read.Wait(CInt(Math.Max(0, (until - Now).TotalMilliseconds))) OrElse read.Result = 0 Then Exit While
            got &= Text.Encoding.ASCII.GetString(buf, 0, read.Result)
        End While
        Return got
    End Function

    ' The service as its host starts it (WinServiceInit: Init, then the start-up functions), listening on the registry's
    ' IPAddress/ListeningPort (a free port of 127.0.0.1).
    Friend Shared Function StartService(ByRef port As Integer) As SQLLib.Serv.Init.WinServiceInit
        port = FreePort()
        Dim reg As New NMPApp.AmRegistry
        reg.IPAddress = "127.0.0.1"
        reg.ListeningPort = port
        reg.LogFilePath = IO.Path.Combine(IO.Path.GetTempPath(), "CyroRo.Tests.logs")
        Dim ws As New SQLLib.Serv.Init.WinServiceInit(DAL.Serv.PMFieldDataSv.Inst, CyroRo.Logging.NMLogger.Inst, New CyroRo.ServiceFuncs)
        ws.Init()
        ws.RunStartupFunctions(True)
        Return ws
    End Function

    ' A collector's frame: the event byte (DataSent), the event time, the JSON, ETX; returns the service's reply byte,
    ' waited for 5 s on the read task (see ReadUntil).
    Friend Shared Function SendFrame(c As TcpClient, json As String) As Byte
        Dim frame = {CByte(NMPApp.DataEvent.DataSent)}.Concat(Text.Encoding.ASCII.GetBytes(Now.ToString(CR.DateFMT.LongDate) & json)).Concat({CByte(3)}).ToArray()
        c.GetStream().Write(frame, 0, frame.Length)
        Dim reply(0) As Byte
        Dim read = c.GetStream().ReadAsync(reply, 0, 1)
        Assert.True(read.Wait(5000), "the service did not reply to the frame")
        Assert.Equal(1, read.Result)
        Return reply(0)
    End Function

    Friend Shared Function UpdatedTime() As String
        Return Now.ToString("dd/MM/yyyy HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' A site collector sends a JSON MeterReading frame (ETX-terminated) and the service answers ACK.
    ''' </summary>
    <Fact>
    Public Sub MeterReadingFrameIsAnsweredWithAck()
        Dim port As Integer
        Dim ws = StartService(port)
        Try
            Using c As New TcpClient("127.0.0.1", port)
                Dim json = "{""MsgTypeName"":""MeterReading"",""from.venueId"":""V1"",""from.egmElectronicId"":""123456""," &
                           """from.updatedTime"":""" & UpdatedTime() & """}"
                Assert.Equal(CByte(6), SendFrame(c, json))
            End Using
        Finally
            ws.StopMe()
        End Try
    End Sub

    ''' <summary>
    ''' A known site's collector sends MeterReading frames with rising meters: the service makes the machine, its session
    ''' and its watch-group rows (what the meters moved between readings) in the database.
    ''' </summary>
    <Fact>
    Public Sub MeterReadingsLandInTheDatabase()
        Dim venue = "V" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim siteId = CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                                    "VALUES (@n, @v, '', '', 0, 0.95, 0, 7); SELECT SCOPE_IDENTITY()",
                                    New SqlParameter("@n", "Site " & venue), New SqlParameter("@v", venue)))
        Dim port As Integer
        Dim ws = StartService(port)
        Try
            Using c As New TcpClient("127.0.0.1", port)
                For i = 1 To 3
                    Dim json = "{""MsgTypeName"":""MeterReading"",""VenueId"":""" & venue & """,""egmElectronicId"":""55443322""," &
                               """from.venueId"":""" & venue & """,""from.egmElectronicId"":""55443322""," &
                               """from.updatedTime"":""" & UpdatedTime() & """," &
                               """protocol.FundsIn.Debit.NonElectronic"":" & (5000 * i) & ",""protocol.GamePlay.Credit.Turnover"":" & (2000 * i) & "," &
                               """protocol.GamePlay.Debit.GameAndSAPWon"":" & (1000 * i) & ",""protocol.GamePlay.NonMonetary.GamesPlayedCount"":" & (10 * i) & "," &
                               """protocol.Credit.Credit.Cashable"":" & (2000 * i) & If(i = 3, ",""protocol.FundsOut.Credit.Cash"":9000", "") & "}"
                    Assert.Equal(CByte(6), SendFrame(c, json))
                    Threading.Thread.Sleep(1500)
                Next
            End Using
            Dim egm = "(SELECT EGM_ID FROM EGMs WHERE Site_ID = @s AND egmElectronicId = '55443322')"
            Dim count = Function(sql As String) CInt(Db.Scalar(sql, New SqlParameter("@s", siteId)))
            Dim waited = 0
            While count("SELECT COUNT(*) FROM WatchGroupDatas WHERE EGM_ID IN " & egm) < 2 AndAlso waited < 30000
                Threading.Thread.Sleep(500) : waited += 500
            End While
            Assert.Equal(1, count("SELECT COUNT(*) FROM EGMs WHERE Site_ID = @s AND egmElectronicId = '55443322'"))
            Assert.True(count("SELECT COUNT(*) FROM Sessions WHERE EGM_ID IN " & egm) > 0)
            ' The first reading is the base; each later one is a watch-group row of what the meters moved since.
            Assert.Equal(2, count("SELECT COUNT(*) FROM WatchGroupDatas WHERE EGM_ID IN " & egm))
            Assert.Equal(4000, count("SELECT SUM(Turnover) FROM WatchGroupDatas WHERE EGM_ID IN " & egm))
            Assert.Equal(10000, count("SELECT SUM(Cash_In) FROM WatchGroupDatas WHERE EGM_ID IN " & egm))
            Assert.Equal(20, count("SELECT SUM(Games_Played) FROM WatchGroupDatas WHERE EGM_ID IN " & egm))
            Assert.Equal(9000, count("SELECT SUM(Funds_Out) FROM WatchGroupDatas WHERE EGM_ID IN " & egm))
        Finally
            ws.StopMe()
        End Try
    End Sub

    ''' <summary>
    ''' The first reading of a machine the service loaded at start brings funds in and a handpay out together (the service
    ''' splits it at the payout, timing the first part from the seeded last meter): its watch-group rows keep the funds out.
    ''' </summary>
    <Fact>
    Public Sub ReadingWithFundsInAndOutIsStored()
        Dim venue = "V" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim siteId = CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                                    "VALUES (@n, @v, '', '', 0, 0.95, 0, 7); SELECT SCOPE_IDENTITY()",
                                    New SqlParameter("@n", "Site " & venue), New SqlParameter("@v", venue)))
        ' The machine is known before the service starts (its last meter is seeded, with no time yet).
        Dim mgId = CInt(Db.Scalar("INSERT INTO MachineGroups (MachineType, IsDefault, Site_ID, GroupName) VALUES (9, 1, @s, 'Slots'); SELECT SCOPE_IDENTITY()", New SqlParameter("@s", siteId)))
        Db.Scalar("INSERT INTO EGMs (egmElectronicId, MachineID, MachineType, MachineGroup_ID, IsActive, Site_ID, updatedTime, CreationTime) VALUES ('44332211', '44332211', 9, @g, 1, @s, @d, @d)",
                  New SqlParameter("@g", mgId), New SqlParameter("@s", siteId), New SqlParameter("@d", Now.AddMinutes(-20)))
        Dim port As Integer
        Dim ws = StartService(port)
        Try
            Using c As New TcpClient("127.0.0.1", port)
                Dim json = "{""MsgTypeName"":""MeterReading"",""VenueId"":""" & venue & """,""egmElectronicId"":""44332211""," &
                           """from.venueId"":""" & venue & """,""from.egmElectronicId"":""44332211""," &
                           """from.updatedTime"":""" & UpdatedTime() & """,""protocol.FundsIn.Debit.NonElectronic"":5000," &
                           """protocol.GamePlay.Credit.Turnover"":2000,""protocol.GamePlay.Debit.GameAndSAPWon"":9000,""protocol.GamePlay.NonMonetary.GamesPlayedCount"":10," &
                           """protocol.FundsOut.Credit.HandpayAndVoucher"":8000,""protocol.Credit.Credit.Cashable"":4000}"
                Assert.Equal(CByte(6), SendFrame(c, json))
            End Using
            Dim sum = Function() Db.Scalar("SELECT SUM(Funds_Out) FROM WatchGroupDatas WHERE EGM_ID IN (SELECT EGM_ID FROM EGMs WHERE Site_ID = @s)", New SqlParameter("@s", siteId))
            Dim waited = 0
            While IsDBNull(sum()) AndAlso waited < 20000
                Threading.Thread.Sleep(500) : waited += 500
            End While
            Assert.Equal(8000L, CLng(sum()))
        Finally
            ws.StopMe()
        End Try
    End Sub
End Class
