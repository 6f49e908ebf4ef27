Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Drives the service's worker loop end to end in three tests. Each test seeds a site, a default
''' machine group and machine 77665544 through NewSite, then starts the service with
''' SiteCollectorTests.StartService. It then either sends two meter readings through SendReadings or
''' seeds card rows, and polls the database or a loopback TCP peer until the expected effect appears
''' or a time limit runs out. Every test stops the service in its Finally block, which also deletes
''' the alert or connection row the test added. The final assertions run after the service has
''' stopped, on a fresh query or on the text already read.
''' </summary>
Public Class WorkerLoopTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so this runs before every test here.
    ''' </summary>
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ''' <summary>
    ''' Inserts one site, a default group of the given machine type, and machine 77665544 of the
    ''' same type, active and last updated 20 minutes ago, then returns the Site_ID. Every site gets
    ''' the same electronic id, so the queries tell the machines apart by Site_ID and the frames by
    ''' venue.
    ''' </summary>
    Private Shared Function NewSite(venue As String, machineType As NMPApp.MachineTypes) As Integer
        Dim siteId = CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                                    "VALUES (@n, @v, '', '', 0, 0.95, 0, 7); SELECT SCOPE_IDENTITY()",
                                    New SqlParameter("@n", "Site " & venue), New SqlParameter("@v", venue)))
        ' The identity is left as an object and passed straight back in as the group parameter.
        Dim mgId = Db.Scalar("INSERT INTO MachineGroups (MachineType, IsDefault, Site_ID, GroupName) VALUES (@t, 1, @s, 'Default'); SELECT SCOPE_IDENTITY()",
                             New SqlParameter("@t", CInt(machineType)), New SqlParameter("@s", siteId))
        Db.Scalar("INSERT INTO EGMs (egmElectronicId, MachineID, MachineType, MachineGroup_ID, IsActive, Site_ID, updatedTime, CreationTime) VALUES ('77665544', '77665544', @t, @g, 1, @s, @d, @d)",
                  New SqlParameter("@t", CInt(machineType)), New SqlParameter("@g", mgId), New SqlParameter("@s", siteId), New SqlParameter("@d", Now.AddMinutes(-20)))
        Return siteId
    End Function

    ' Two readings of machine 77665544: the second adds 5000.00 in and pays 3000.00 out by handpay/voucher.
    Private Shared Sub SendReadings(port As Integer, venue As String)
        Using c As New TcpClient("127.0.0.1", port)
            For i = 0 To 1
                ' At i = 0 every meter is 0, which forms the base reading. At i = 1 the meters
                ' read 500000 funds in, 400000 turnover, 300000 won, 50 games, 300000
                ' handpay/voucher and 100000 cashable (in cents). The readings are stamped 3 and 2
                ' minutes ago.
                Dim json = "{""MsgTypeName"":""MeterReading"",""VenueId"":""" & venue & """,""egmElectronicId"":""77665544""," &
                           """from.venueId"":""" & venue & """,""from.egmElectronicId"":""77665544""," &
                           """from.updatedTime"":""" & Now.AddMinutes(i - 3).ToString("dd/MM/yyyy HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & """," &
                           """protocol.FundsIn.Debit.NonElectronic"":" & (500000 * i) & ",""protocol.GamePlay.Credit.Turnover"":" & (400000 * i) & "," &
                           """protocol.GamePlay.Debit.GameAndSAPWon"":" & (300000 * i) & ",""protocol.GamePlay.NonMonetary.GamesPlayedCount"":" & (50 * i) & "," &
                           """protocol.FundsOut.Credit.HandpayAndVoucher"":" & (300000 * i) & ",""protocol.Credit.Credit.Cashable"":" & (100000 * i) & "}"
                ' Byte 6 is the ACK that SendFrame reads back.
                Assert.Equal(CByte(6), SiteCollectorTests.SendFrame(c, json))
                Threading.Thread.Sleep(1500)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The misc AML alert step runs the funds-out builder: an enabled AMLMiscAlerts row of the funds-out type (threshold
    ''' 1000.00, EBT machines) and an EBT machine whose reading pays out 3000.00 give a funds-out alert row.
    ''' </summary>
    <Fact>
    Public Sub FundsOutOverTheMiscAlertThresholdRaisesAnAlert()
        Dim venue = "V" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim siteId = NewSite(venue, NMPApp.MachineTypes.EBT)
        ' The alert row is enabled with threshold 1000, the funds-out alert type and the EBT
        ' machine type; its name carries the venue. The Finally block deletes it.
        Dim alertId = Db.Scalar("INSERT INTO AMLMiscAlerts (FundsThreshold, AlertName, NotificationID, AlertType, ColourValue, Enabled, MachineType, CountThreshold, ReservedBool, ReservedSingle) " &
                                "VALUES (1000, @n, 0, @a, 0, 1, @m, 0, 0, 0); SELECT SCOPE_IDENTITY()", New SqlParameter("@n", "Payout " & venue),
                                New SqlParameter("@a", CInt(NMPApp.AmlMiscAlertType.FundsOut)), New SqlParameter("@m", CInt(NMPApp.PlaySafe.MachineAlertTypes.EBT)))
        ' Matches only a funds-out alert of the EGM funds-out severity for exactly 300000, the
        ' second reading's handpay/voucher, on a machine of this site.
        Dim count = Function() CLng(Db.Scalar("SELECT COUNT(*) FROM AlertDatas WHERE AlertType = @a AND Severity = @v AND TotalFundsOut = 300000 AND EGM_ID IN (SELECT EGM_ID FROM EGMs WHERE Site_ID = @s)",
                                              New SqlParameter("@a", CInt(NMPApp.AlertdataType.FundsOut)), New SqlParameter("@v", CInt(NMPApp.AlertdataSeverity.EGM_FundsOut_Alerts)),
                                              New SqlParameter("@s", siteId)))
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Try
            SendReadings(port, venue)
            Dim waited = 0
            ' Polls every 500 ms for up to 60 s and stops as soon as a matching row appears.
            While count() = 0 AndAlso waited < 60000
                Threading.Thread.Sleep(500) : waited += 500
            End While
        Finally
            ws.StopMe()
            Db.Scalar("DELETE FROM AMLMiscAlerts WHERE AMLMiscAlert_ID = @i", New SqlParameter("@i", alertId))
        End Try
        ' Expects exactly one row, so a second alert for the same payout also fails the test.
        Assert.Equal(1L, count())
    End Sub

    ''' <summary>
    ''' The worker loop sends the TFKeeper5 fund totals to the output connections that take fund summaries: a Wirely
    ''' TCP/IP sign on 127.0.0.1 receives ETX-ended JSON with the site's funds in (5000.00 from the readings) and the
    ''' sign's jackpot threshold from its connection settings.
    ''' </summary>
    <Fact>
    Public Sub FundSummaryReachesTheWirelyTcpSign()
        Dim venue = "V" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The return value is not needed here, because the sign's message is found by venue.
        NewSite(venue, NMPApp.MachineTypes.Slot)
        ' Port 0 lets the system choose the port, and the connection row then records that port.
        ' The listener is started before the service so that the service's connection has
        ' something to reach.
        Dim peer As New TcpListener(IPAddress.Loopback, 0)
        peer.Start()
        ' The output connection's AlertTypes holds the numeric value of the fund summary data
        ' type, written as a string, and its RemotePort is the listener's port.
        Dim conId = Db.Scalar("INSERT INTO AMConnections (AMName, ConType, Enabled, IPAddress, RemotePort, HostName, Resource, AlertTypes, Filter, DisableAMLAlerts, UseNotifyMeConfirmation, UseBearerToken, UseVariableSubResource) " &
                              "VALUES (@n, @t, 1, '127.0.0.1', @p, '', '', @at, '', 0, 0, 0, 0); SELECT SCOPE_IDENTITY()",
                              New SqlParameter("@n", "Sign " & venue), New SqlParameter("@t", CInt(NMPApp.Output.OutputTypes.WirelessLCD_Txeltek)),
                              New SqlParameter("@p", CType(peer.LocalEndpoint, IPEndPoint).Port), New SqlParameter("@at", CStr(CInt(NMPApp.Output.OutPutdataTypes.FITSummary))))
        ' The 2500 threshold set on the connection is checked in the message as
        ' "Threshhold":2500.0.
        Db.Scalar("INSERT INTO AMConSettings (SettingPKs, SettingType, SettingThreshold, AMConnection_ID, LinkTypes, MachineTypes) VALUES ('', 0, 2500, @c, '', '')", New SqlParameter("@c", conId))
        ' The 500000 cents of funds in from the second reading appear in the message as CashIn
        ' 5000.0.
        Dim want = """Venueid"":""" & venue & """,""CashIn"":5000.0"
        Dim got = ""
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Try
            ' Waits up to 40 s for the service to connect before any reading is sent.
            Dim accepted = peer.AcceptTcpClientAsync()
            Assert.True(accepted.Wait(40000), "the service did not connect to the sign")
            SendReadings(port, venue)
            Using sign = accepted.Result
                ' ReadUntil stops once want appears, the peer closes, or 60 s pass.
                got = SiteCollectorTests.ReadUntil(sign, Function(text) text.Contains(want))
            End Using
        Finally
            ws.StopMe()
            peer.Stop()
            Db.Scalar("DELETE FROM AMConnections WHERE AMConnection_ID = @c", New SqlParameter("@c", conId))
        End Try
        Assert.Contains(want, got)
        ' Cuts the text at the first ETX after want, which ends the message containing it.
        Dim msg = got.Substring(0, got.IndexOf(ChrW(3), got.IndexOf(want)))
        ' Starts just after the last ETX before that point; when there is none, LastIndexOf gives
        ' -1 and the start is 0. For example, "A␃{…want…}␃" gives "{…want…}".
        msg = msg.Substring(msg.LastIndexOf(ChrW(3)) + 1)
        Assert.StartsWith("{""Name"":""Daily Fund Movement Summary""", msg)
        Assert.Contains(want, msg)
        ' Looks only after want, so the threshold must follow the venue's figures in the same
        ' message.
        Assert.Contains("""Threshhold"":2500.0", msg.Substring(msg.IndexOf(want)))
    End Sub

    ''' <summary>
    ''' Two recent Ebet card events on a machine, a member's card-in, then an employee's clock-in: the worker loop makes
    ''' no movement of the member's card but still makes the employee's and links the card to it.
    ''' </summary>
    <Fact>
    Public Sub EmployeeCardAfterAMemberCardGetsItsMovement()
        Dim venue = "V" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim siteId = NewSite(venue, NMPApp.MachineTypes.Slot)
        ' Inserts one card row for each machine of the site (NewSite makes one), with MeterData_ID
        ' 0, and returns the new id.
        Dim cardSql = "INSERT INTO EbetCardDatas (EventTime, MVTAmount, Badge, MembName, MchnLocn, CardDataType, EGM_ID, MeterData_ID) " &
                      "SELECT @t, 0, 1234, 'Card', 77665544, @c, EGM_ID, 0 FROM EGMs WHERE Site_ID = @s; SELECT SCOPE_IDENTITY()"
        ' The member card-in is two minutes old, and the employee clock-in at 347 is one minute
        ' old, so the clock-in comes after it.
        Db.Scalar(cardSql, New SqlParameter("@t", Now.AddMinutes(-2)), New SqlParameter("@c", CInt(NMPApp.Ebet.SelteToEventTypes.MemberInTrax)), New SqlParameter("@s", siteId))
        Dim clockIn = Db.Scalar(cardSql, New SqlParameter("@t", Now.AddMinutes(-1)), New SqlParameter("@c", CInt(NMPApp.Ebet.SelteToEventTypes.employeeClockIN)), New SqlParameter("@s", siteId))
        ' COALESCE turns a NULL MeterData_ID into 0, so 0 means the clock-in is not linked yet.
        Dim linked = Function() CLng(Db.Scalar("SELECT COALESCE(MeterData_ID, 0) FROM EbetCardDatas WHERE EbetCardData_ID = @i", New SqlParameter("@i", clockIn)))
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Try
            Dim waited = 0
            ' Polls every 500 ms for up to 40 s.
            While linked() = 0 AndAlso waited < 40000
                Threading.Thread.Sleep(500) : waited += 500
            End While
        Finally
            ws.StopMe()
        End Try
        ' Reads the link again after the service has stopped.
        Assert.NotEqual(0L, linked())
    End Sub
End Class
