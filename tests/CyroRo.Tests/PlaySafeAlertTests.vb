Imports System.Data.SqlClient

Public Class PlaySafeAlertTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ''' <summary>
    ''' A carded funds-in rule of 500.00 (PSAlerts, the back office's One_Session_Funds_In) and a member's open session of
    ''' 600.00 in on a machine known before the start: the worker loop's member alert step raises the PlaySafe alert, a
    ''' PSAlertDatas row of that rule for the member.
    ''' </summary>
    <Fact>
    Public Sub MemberSessionOverAFundsInRuleRaisesAPlaySafeAlert()
        Dim tag = New Random().Next(10000000, 99999999).ToString() ' digits: machine numbers are made of it, and a hex one such as "77e165" reads as a number too large
        Dim siteId = CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                                    "VALUES (@n, @v, '', '', 0, 0.95, 0, 7); SELECT SCOPE_IDENTITY()", New SqlParameter("@n", "Site " & tag), New SqlParameter("@v", "V" & tag)))
        Dim mgId = CInt(Db.Scalar("INSERT INTO MachineGroups (MachineType, IsDefault, Site_ID, GroupName) VALUES (9, 1, @s, 'Slots'); SELECT SCOPE_IDENTITY()", New SqlParameter("@s", siteId)))
        Dim egmId = CInt(Db.Scalar("INSERT INTO EGMs (egmElectronicId, MachineID, MachineType, MachineGroup_ID, IsActive, Site_ID, updatedTime, CreationTime) VALUES (@m, @m, 9, @g, 1, @s, @d, @d); SELECT SCOPE_IDENTITY()",
                                   New SqlParameter("@m", "77" & tag.Substring(0, 4)), New SqlParameter("@g", mgId), New SqlParameter("@s", siteId), New SqlParameter("@d", Now.AddMinutes(-20))))
        Dim rule = CInt(Db.Scalar("INSERT INTO PSAlerts (AlertType, MaxThreshold, AlertName, MachineType, CardedUncarded, ReservedInt1, Active) VALUES (@t, 500, @n, @mt, 0, 0, 1); SELECT SCOPE_IDENTITY()",
                                  New SqlParameter("@t", CInt(NMPApp.PlaySafe.AlertTypes.One_Session_Funds_In)), New SqlParameter("@n", "Funds in " & tag),
                                  New SqlParameter("@mt", CInt(NMPApp.PlaySafe.MachineAlertTypes.All))))
        Db.Scalar("INSERT INTO TempMemberSessions (TempMember_ID, MemberId, MemberName, EGM_ID, CardTimeStart, FirstUpdateTime, LastWGDUpdateTime, Cash_In, ElectronicFundsIn, TicketedFundsIn, " &
                  "Funds_Out, Turnover, GameAndSAPWon, WinsMeter, Games_Played, MovementStatus) VALUES (@tm, @m, 'Pat', @e, @s, @s, @u, 60000, 0, 0, 0, 20000, 10000, 10000, 40, 6)",
                  New SqlParameter("@tm", New Random().Next(100000, 999999)), New SqlParameter("@m", "P" & tag), New SqlParameter("@e", egmId),
                  New SqlParameter("@s", Now.AddMinutes(-30)), New SqlParameter("@u", Now.AddMinutes(-1)))
        Dim alerts = Function() CInt(Db.Scalar("SELECT COUNT(*) FROM PSAlertDatas WHERE PSAlert_ID = @r AND MemberId = @m", New SqlParameter("@r", rule), New SqlParameter("@m", "P" & tag)))
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Try
            Dim waited = 0
            While alerts() = 0 AndAlso waited < 40000
                Threading.Thread.Sleep(500) : waited += 500
            End While
        Finally
            ws.StopMe()
            Db.Scalar("UPDATE PSAlerts SET Active = 0 WHERE PSAlert_ID = @r", New SqlParameter("@r", rule)) ' the rule stays off the later tests' machines
        End Try
        Assert.Equal(1, alerts())
    End Sub

    ''' <summary>
    ''' An uncarded funds-in rule of 500.00 and a collector's readings of 5000.00 in on a machine with no card in: the
    ''' worker loop's non-member alert pass (PSAlertBuilder.CheckAlert with the service's session types) raises it and
    ''' e-mails its non-member session report (PDF) to the user of that site who takes player alerts.
    ''' </summary>
    <Fact>
    Public Sub ReadingsWithoutACardOverAnUncardedRuleRaiseAPlaySafeAlert()
        Dim tag = New Random().Next(10000000, 99999999).ToString() ' digits: machine numbers are made of it, and a hex one such as "77e165" reads as a number too large
        Dim siteId = CInt(Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                                    "VALUES (@n, @v, '', '', 0, 0.95, 0, 7); SELECT SCOPE_IDENTITY()", New SqlParameter("@n", "Site " & tag), New SqlParameter("@v", "V" & tag)))
        Dim mgId = CInt(Db.Scalar("INSERT INTO MachineGroups (MachineType, IsDefault, Site_ID, GroupName) VALUES (9, 1, @s, 'Slots'); SELECT SCOPE_IDENTITY()", New SqlParameter("@s", siteId)))
        Dim machine = "88" & tag.Substring(0, 6)
        Dim egmId = CInt(Db.Scalar("INSERT INTO EGMs (egmElectronicId, MachineID, MachineType, MachineGroup_ID, IsActive, Site_ID, updatedTime, CreationTime) VALUES (@m, @m, 9, @g, 1, @s, @d, @d); SELECT SCOPE_IDENTITY()",
                  New SqlParameter("@m", machine), New SqlParameter("@g", mgId), New SqlParameter("@s", siteId), New SqlParameter("@d", Now.AddMinutes(-20))))
        Dim rule = CInt(Db.Scalar("INSERT INTO PSAlerts (AlertType, MaxThreshold, AlertName, MachineType, CardedUncarded, ReservedInt1, Active) VALUES (@t, 500, @n, @mt, 1, 0, 1); SELECT SCOPE_IDENTITY()",
                                  New SqlParameter("@t", CInt(NMPApp.PlaySafe.AlertTypes.One_Session_Funds_In)), New SqlParameter("@n", "Uncarded " & tag),
                                  New SqlParameter("@mt", CInt(NMPApp.PlaySafe.MachineAlertTypes.All))))
        Dim alerts = Function() CInt(Db.Scalar("SELECT COUNT(*) FROM PSAlertDatas WHERE PSAlert_ID = @r AND EGM_ID = @e", New SqlParameter("@r", rule), New SqlParameter("@e", egmId)))
        Dim addr = "ps" & tag & "@venue.test"
        Db.Scalar("INSERT INTO AnUsers (UserID, FirstName, LastName, EmailAddress, AccessLevel, ShouldRecieveEmail, AlertTypes, ReceivePlayerTraxAlerts, PlayerTraxFilter, SitePKs) VALUES (@u, 'Ps', 'A', @u, 0, 0, '', 1, '', @s)",
                  New SqlParameter("@u", addr), New SqlParameter("@s", CStr(siteId)))
        Dim box = IO.Path.Combine(Environment.GetEnvironmentVariable("BACKEND_SMTP_DIR"), "box", "new")
        Dim mail As String = Nothing
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Try
            Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                For i = 1 To 2
                    Dim json = "{""MsgTypeName"":""MeterReading"",""VenueId"":""V" & tag & """,""egmElectronicId"":""" & machine & """,""from.venueId"":""V" & tag & """," &
                               """from.egmElectronicId"":""" & machine & """,""from.updatedTime"":""" & Now.AddMinutes(i - 10).ToString("dd/MM/yyyy HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & """," &
                               """protocol.FundsIn.Debit.NonElectronic"":" & (500000 * (i - 1)) & ",""protocol.GamePlay.Credit.Turnover"":" & (100000 * (i - 1)) & "," &
                               """protocol.GamePlay.NonMonetary.GamesPlayedCount"":" & (10 * (i - 1)) & ",""protocol.Credit.Credit.Cashable"":0}"
                    Assert.Equal(CByte(6), SiteCollectorTests.SendFrame(c, json))
                    Threading.Thread.Sleep(1500)
                Next
            End Using
            Dim waited = 0
            While mail Is Nothing AndAlso waited < 60000
                If IO.Directory.Exists(box) Then mail = IO.Directory.GetFiles(box).Select(Function(f) IO.File.ReadAllText(f)).FirstOrDefault(Function(t) t.Contains(addr))
                Threading.Thread.Sleep(500) : waited += 500
            End While
        Finally
            ws.StopMe()
            Db.Scalar("UPDATE PSAlerts SET Active = 0 WHERE PSAlert_ID = @r", New SqlParameter("@r", rule)) ' the rule stays off the later tests' machines
        End Try
        Assert.Equal(1, alerts())
        Assert.NotNull(mail)
        Assert.Matches("(?i)content-type: application/pdf; name=""Uncarded " & tag & "_[0-9_-]+\.pdf""", mail)
    End Sub
End Class
