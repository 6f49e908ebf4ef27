Imports System.Data.SqlClient
Imports System.Net

''' <summary>
''' Each test builds its own site and machine under a fresh venue id, starts the service, sends
''' meter readings to its collector port and waits for the alert to come out over HTTP, by mail or
''' to a TCP peer.
''' </summary>
Public Class AmlAlertTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ' A site whose slot group has an AML setting with green threshold 5, and its machine 66554433, known before the
    ' service starts (the alert pass walks the machines it loaded); returns the site's key.
    Friend Shared Function AmlSite(venue As String) As Integer
        ' The INSERT ends with SELECT SCOPE_IDENTITY() so Scalar returns the new site key from the
        ' same batch; the venue id is what the readings carry to reach this site.
        Dim siteId = CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                                    "VALUES (@n, @v, '', '', 0, 0.95, 0, 7); SELECT SCOPE_IDENTITY()",
                                    New SqlParameter("@n", "Site " & venue), New SqlParameter("@v", venue)))
        ' The machine group is the site's default slot group, and both the AML setting and the
        ' machine hang off it.
        Dim slot = New SqlParameter("@t", CInt(NMPApp.MachineTypes.Slot))
        Dim mgId = CInt(Db.Scalar("INSERT INTO MachineGroups (MachineType, IsDefault, Site_ID, GroupName) VALUES (@t, 1, @s, 'Slots'); SELECT SCOPE_IDENTITY()",
                                  slot, New SqlParameter("@s", siteId)))
        ' Only GreenThreshold is low at 5; red and orange sit at 1000000, so the rating of 6 the
        ' readings earn lands in green.
        Db.Scalar("INSERT INTO AMLSettings (FundsInWeighting, TurnoverToFundsInWeighting, AverageBetWeighting, CashOutWeighting, MachineType, FundsInThreshold, " &
                  "RedThreshhold, OrangeThreshold, GreenThreshold, WinsToCashOutPercentThreshold, TurnoverToFundsInThreshold, AverageBetThreshold, GamesPlayedReverseWeighting, " &
                  "GamesPlayedThreshold, FundsInLimitingConstant, FundsOutLimitingConstant, FundsInOutProximityThreshold, FundsInOutProximityWeighting, MachineGroup_ID) " &
                  "VALUES (1, 1, 1, 1, 9, 0, 1000000, 1000000, 5, 0, 0, 0, 0, 0, 10, 10, 1, 1, @g)", New SqlParameter("@g", mgId))
        ' The machine row is dated 20 minutes back, before the readings, and uses the same
        ' electronic id the readings send.
        Db.Scalar("INSERT INTO EGMs (egmElectronicId, MachineID, MachineType, MachineGroup_ID, IsActive, Site_ID, updatedTime, CreationTime) VALUES ('66554433', '66554433', 9, @g, 1, @s, @d, @d)",
                  New SqlParameter("@g", mgId), New SqlParameter("@s", siteId), New SqlParameter("@d", Now.AddMinutes(-20)))
        Return siteId
    End Function

    ' Readings some minutes old (the alert pass takes sessions updated before its latest AML time): play, then a
    ' payout; they rate 6.
    Friend Shared Sub SendReadings(port As Integer, venue As String)
        ' One TCP connection carries both frames; SendFrame must get 6 back for each frame.
        Using c As New Sockets.TcpClient("127.0.0.1", port)
            For i = 1 To 2
                ' Readings are dated 9 and then 8 minutes back (i - 10 minutes); the first has no
                ' payout and 300000 cashable credit, the second pays out 300000 and has no credit
                ' left.
                Dim json = "{""MsgTypeName"":""MeterReading"",""VenueId"":""" & venue & """,""egmElectronicId"":""66554433""," &
                           """from.venueId"":""" & venue & """,""from.egmElectronicId"":""66554433""," &
                           """from.updatedTime"":""" & Now.AddMinutes(i - 10).ToString("dd/MM/yyyy HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & """," &
                           """protocol.FundsIn.Debit.NonElectronic"":500000,""protocol.GamePlay.Credit.Turnover"":900000," &
                           """protocol.GamePlay.Debit.GameAndSAPWon"":700000,""protocol.GamePlay.NonMonetary.GamesPlayedCount"":100," &
                           """protocol.FundsOut.Credit.HandpayAndVoucher"":" & (300000 * (i - 1)) & ",""protocol.Credit.Credit.Cashable"":" & (300000 * (2 - i)) & "}"
                Assert.Equal(CByte(6), SiteCollectorTests.SendFrame(c, json))
                Threading.Thread.Sleep(1500)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A site's slot group has an AML setting whose green threshold is 5; a collector's readings for a machine of that
    ''' site (5000 in, then 3000 out: funds-in factor 10 times proximity (1 - 0.4)) rate 6. The worker loop raises the
    ''' green rating alert, posts it to the enabled HTTP output connection and e-mails it to the user who takes that type.
    ''' </summary>
    <Fact>
    Public Sub ReadingsOverTheThresholdRaiseAnAmlAlertSentToHttpAndEmail()
        ' A fresh venue id per run keeps this test's site, machine and alerts apart from other
        ' runs in the same database.
        Dim venue = "V" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim siteId = AmlSite(venue)
        Dim addr = "aml" & Guid.NewGuid().ToString("N").Substring(0, 8) & "@venue.test"
        ' AlertTypes holds the RatingExceed number as text, which makes this user the one mailed
        ' for rating alerts.
        Db.Scalar("INSERT INTO AnUsers (UserID, FirstName, LastName, EmailAddress, AccessLevel, ShouldRecieveEmail, MinAlertSeverity, AlertTypes, SitePKs) VALUES (@u, 'Am', 'L', @u, 0, 1, 0, @at, '')",
                  New SqlParameter("@u", addr), New SqlParameter("@at", CStr(CInt(NMPApp.AlertdataType.RatingExceed))))
        Dim httpPort = SiteCollectorTests.FreePort()
        ' The listener takes the POST that the HTTP output sends to /aml/ on a free port.
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & httpPort & "/aml/")
        listener.Start()
        ' HttpPrefix, HostName and Resource together give the address the output posts to,
        ' matching the listener prefix above.
        Db.Scalar("INSERT INTO AMConnections (AMName, ConType, Enabled, HttpPrefix, HostName, Resource, AlertTypes, Filter, DisableAMLAlerts, UseNotifyMeConfirmation, UseBearerToken, UseVariableSubResource) " &
                  "VALUES (@n, @t, 1, 'http://', @h, 'aml', @at, '', 0, 0, 0, 0)",
                  New SqlParameter("@n", "AML out " & venue), New SqlParameter("@t", CInt(NMPApp.Output.OutputTypes.HTTP_NoPDF)),
                  New SqlParameter("@h", "127.0.0.1:" & httpPort), New SqlParameter("@at", CStr(CInt(NMPApp.Output.OutPutdataTypes.MachineAlert))))
        ' Mail is read as files from box/new under the folder named by BACKEND_SMTP_DIR.
        Dim box = IO.Path.Combine(Environment.GetEnvironmentVariable("BACKEND_SMTP_DIR"), "box", "new")
        ' The wait for a request begins before the service starts; the loop below only checks
        ' whether it has completed.
        Dim posted = listener.GetContextAsync()
        Dim port As Integer
        ' StartService returns the running service and sets port, through the ByRef argument, to
        ' the port its collector listens on.
        Dim ws = SiteCollectorTests.StartService(port)
        Dim body As String = Nothing
        Dim mail As String = Nothing
        Try
            SendReadings(port, venue)
            Dim waited = 0
            ' Polls every 500 ms for up to 60 s until both the posted body and a mail naming the
            ' user have come, in either order.
            While (body Is Nothing OrElse mail Is Nothing) AndAlso waited < 60000
                If body Is Nothing AndAlso posted.IsCompleted Then
                    Using r As New IO.StreamReader(posted.Result.Request.InputStream)
                        body = r.ReadToEnd()
                    End Using
                    ' Closing the response answers the service's POST.
                    posted.Result.Response.Close()
                End If
                If mail Is Nothing AndAlso IO.Directory.Exists(box) Then
                    mail = IO.Directory.GetFiles(box).Select(Function(f) IO.File.ReadAllText(f)).FirstOrDefault(Function(t) t.Contains(addr))
                End If
                Threading.Thread.Sleep(500) : waited += 500
            End While
        Finally
            ws.StopMe()
            listener.Close()
        End Try
        ' Exactly one green RatingExceed alert is expected for this site's machines, so the two
        ' readings raise it once, not twice.
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM AlertDatas WHERE AlertType = @a AND Severity = @v AND EGM_ID IN (SELECT EGM_ID FROM EGMs WHERE Site_ID = @s)",
                                        New SqlParameter("@a", CInt(NMPApp.AlertdataType.RatingExceed)), New SqlParameter("@v", CInt(NMPApp.AlertdataSeverity.Green)),
                                        New SqlParameter("@s", siteId))))
        Assert.NotNull(body)
        Assert.Contains("66554433", body)
        Assert.NotNull(mail)
    End Sub

    ''' <summary>
    ''' The same alert goes to an enabled NotifyMe JSON TCP/IP output: the service connects to the output's peer when it
    ''' starts and writes each alert to it as JSON ended by ETX.
    ''' </summary>
    <Fact>
    Public Sub AmlAlertIsWrittenToTheNotifyMeJsonTcpPeer()
        Dim venue = "V" & Guid.NewGuid().ToString("N").Substring(0, 8)
        AmlSite(venue)
        ' Port 0 lets the OS pick a free port, which is then stored as the output's RemotePort.
        Dim peer As New Sockets.TcpListener(IPAddress.Loopback, 0)
        peer.Start()
        Db.Scalar("INSERT INTO AMConnections (AMName, ConType, Enabled, IPAddress, RemotePort, HostName, Resource, AlertTypes, Filter, DisableAMLAlerts, UseNotifyMeConfirmation, UseBearerToken, UseVariableSubResource) " &
                  "VALUES (@n, @t, 1, '127.0.0.1', @p, '', '', @at, '', 0, 0, 0, 0)",
                  New SqlParameter("@n", "NM " & venue), New SqlParameter("@t", CInt(NMPApp.Output.OutputTypes.NotifyMeJsonTcpip)),
                  New SqlParameter("@p", CType(peer.LocalEndpoint, IPEndPoint).Port), New SqlParameter("@at", CStr(CInt(NMPApp.Output.OutPutdataTypes.MachineAlert))))
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Dim got = ""
        ' Splits the received text at ETX, character 3; Reverse and Skip(1) drop the piece after
        ' the last ETX, which may be incomplete, and only messages naming this venue are kept.
        Dim msgs = Function(text As String) text.Split(ChrW(3)).Reverse().Skip(1).Where(Function(m) m.Contains(venue))
        Try
            Dim accepted = peer.AcceptTcpClientAsync()
            ' The service connects to the peer as it starts, so the connection is awaited, for up
            ' to 40 s, before any readings are sent.
            Assert.True(accepted.Wait(40000), "the service did not connect to the output's peer")
            Using nm = accepted.Result
                SendReadings(port, venue)
                ' Reads from the peer until at least one complete message names this venue.
                got = SiteCollectorTests.ReadUntil(nm, Function(text) msgs(text).Any())
            End Using
        Finally
            ws.StopMe()
            peer.Stop()
            Db.Scalar("DELETE FROM AMConnections WHERE AMName = @n", New SqlParameter("@n", "NM " & venue))
        End Try
        ' Single() requires exactly one alert message for the venue, so a duplicate alert fails
        ' the test.
        Dim alert = Newtonsoft.Json.Linq.JObject.Parse(msgs(got).Single())
        Assert.Equal("SELTETO", CStr(alert("CustomIdentifier")))
        Assert.Equal("66554433", CStr(alert("GMID")))
        Assert.Equal(NMPApp.AlertdataType.RatingExceed.ToString(), CStr(alert("AlertType")))
    End Sub
End Class
