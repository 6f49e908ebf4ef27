Imports System.Data.SqlClient

Public Class JackpotTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ''' <summary>
    ''' A known machine's jackpot level 1 stands at 4 hits and 120000 won. A collector's JackpotGroupMeterReading frame
    ''' reports 5 hits and 125000 won: the service stores the hit (a TempJackpot row of 5000, one hit) and the level's new
    ''' meters.
    ''' </summary>
    <Fact>
    Public Sub JackpotGroupMeterReadingWithANewHitStoresTheJackpot()
        ' A fresh venue id per run keeps this test's site, machine and jackpot rows apart from
        ' those left by earlier runs on the shared database.
        Dim venue = "V" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim siteId = CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                                    "VALUES (@n, @v, '', '', 0, 0.95, 0, 7); SELECT SCOPE_IDENTITY()",
                                    New SqlParameter("@n", "Site " & venue), New SqlParameter("@v", venue)))
        Dim mgId = CInt(Db.Scalar("INSERT INTO MachineGroups (MachineType, IsDefault, Site_ID, GroupName) VALUES (@t, 1, @s, 'Slots'); SELECT SCOPE_IDENTITY()",
                                  New SqlParameter("@t", CInt(NMPApp.MachineTypes.Slot)), New SqlParameter("@s", siteId)))
        ' The electronic id matches the one the frame sends below, and the machine's times lie 20
        ' minutes before the frame's from.updatedTime of Now.
        Dim egmId = CInt(Db.Scalar("INSERT INTO EGMs (egmElectronicId, MachineID, MachineType, MachineGroup_ID, IsActive, Site_ID, updatedTime, CreationTime) VALUES ('77665544', '77665544', @t, @g, 1, @s, @d, @d); SELECT SCOPE_IDENTITY()",
                                   New SqlParameter("@t", CInt(NMPApp.MachineTypes.Slot)), New SqlParameter("@g", mgId), New SqlParameter("@s", siteId), New SqlParameter("@d", Now.AddMinutes(-20))))
        ' The stored meters are the baseline the frame is compared with: 4 hits, 120000 won and a
        ' gauge of 9000.
        Dim levelId = CInt(Db.Scalar("INSERT INTO EGMJackpotLevels (JackpotLevel, currentValueGauge, hitsCounter, EGM_ID, WinsMeter, LevelName, LinkType) VALUES (1, 9000, 4, @e, 120000, 'Grand', 0); SELECT SCOPE_IDENTITY()",
                                     New SqlParameter("@e", egmId)))
        Dim port As Integer
        ' StartService fills port by reference, and the client below connects to that port.
        Dim ws = SiteCollectorTests.StartService(port)
        ' Every query here is bound to this level's id, and CLng turns both COUNT results and
        ' money columns into one type for the assertions.
        Dim q = Function(sql As String) CLng(Db.Scalar(sql, New SqlParameter("@l", levelId)))
        Try
            Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                ' The timestamp is written day-first with the invariant culture, so the text does
                ' not depend on the culture the tests run under.
                Dim json = "{""Name"":""JackpotGroupMeterReading"",""MsgTypeName"":""JackpotGroupMeterReading"",""VenueId"":""" & venue & """,""egmElectronicId"":""77665544""," &
                           """from.venueId"":""" & venue & """,""from.egmElectronicId"":""77665544""," &
                           """from.updatedTime"":""" & Now.ToString("dd/MM/yyyy HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & """," &
                           """meters.levels"":[{""JackpotLinkLevelMeters.levelNumber"":1,""JackpotLinkLevelMeters.winsMeter"":125000," &
                           """JackpotLinkLevelMeters.hitsCounter"":5,""JackpotLinkLevelMeters.currentValueGauge"":3000}]}"
                ' The reply byte 6 is the ASCII ACK.
                Assert.Equal(CByte(6), SiteCollectorTests.SendFrame(c, json))
            End Using
            Dim waited = 0
            ' Polls every 500 ms for up to 30 s and ends quietly on timeout, so a missing row
            ' fails at the assertions below.
            While q("SELECT COUNT(*) FROM TempJackpots WHERE EGMJackpotLevel_ID = @l") = 0 AndAlso waited < 30000
                Threading.Thread.Sleep(500) : waited += 500
            End While
        Finally
            ' The service stops even if the socket or send throws; the checks only read the
            ' database.
            ws.StopMe()
        End Try
        Assert.Equal(1L, q("SELECT COUNT(*) FROM TempJackpots WHERE EGMJackpotLevel_ID = @l"))
        ' The jackpot is the wins meter's rise: 125000 - 120000 = 5000.
        Assert.Equal(5000L, q("SELECT Jackpot FROM TempJackpots WHERE EGMJackpotLevel_ID = @l"))
        ' The hit count rises from 4 to 5, so one hit.
        Assert.Equal(1L, q("SELECT HitIncrement FROM TempJackpots WHERE EGMJackpotLevel_ID = @l"))
        Assert.Equal(5L, q("SELECT hitsCounter FROM EGMJackpotLevels WHERE EGMJackpotLevel_ID = @l"))
    End Sub
End Class
