Imports System.Net.Mail

Public Class AlertReportTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test, but Db.UseStandIn
    ''' writes the connection settings only on its first call in the process.
    ''' </summary>
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ''' <summary>
    ''' Reads the whole attachment stream as text so the assertions can search the rendered PDF or
    ''' CSV. Disposing the reader also closes the stream, so each attachment can be read only once.
    ''' </summary>
    Private Shared Function Text(att As Attachment) As String
        Using r As New IO.StreamReader(att.ContentStream)
            Return r.ReadToEnd()
        End Using
    End Function

    ''' <summary>A machine on its own site, as the alert list's joins need it.</summary>
    Private Shared Function NewEgm(tag As String) As DAL.OBJ.EGM
        ' Saves the site, then the group under it, then the machine under both, asserting each
        ' save. A failed save then stops the test here rather than surfacing later as an empty
        ' report.
        Dim site As New DAL.OBJ.Site With {.SiteName = "Site " & tag, .VenueId = tag}
        Assert.True(DAL.Serv.Sitesv.Inst.SaveObject(site))
        Dim grp As New DAL.OBJ.MachineGroup With {.Name = "Group " & tag, .Site_Parent = site}
        Assert.True(DAL.Serv.MachineGroupSv.Inst.SaveObject(grp))
        ' The tag keeps names unique across runs against the shared database. The electronic id is
        ' a random number from 1000 to 99998, because Random.Next excludes its upper bound.
        Dim egm As New DAL.OBJ.EGM With {.MachineId = "M" & tag, .egmElectronicId = CStr(New Random().Next(1000, 99999)), .GameName = "G1", .MachineGroup_Parent = grp, .Site_Parent = site}
        Assert.True(DAL.Serv.EGMSv.Inst.SaveObject(egm))
        Return egm
    End Function

    ''' <summary>
    ''' Inserts an alert row directly and returns its new identity, which CLng converts from
    ''' SCOPE_IDENTITY's decimal. Both updatedTime and ReadTime are set to the given time, while
    ''' turnover 2000, funds out 500 and 4 games are the same for every alert.
    ''' </summary>
    Private Shared Function NewAlert(egm As DAL.OBJ.EGM, severity As Integer, fundsin As Long, at As Date) As Long
        Return CLng(Exec("ValraNia", "INSERT INTO AlertDatas (Severity, AlertType, updatedTime, ReadTime, TotalFundsIn, TotalTurnover, TotalFundsOut, EGM_ID, TotalGamesPlayed) " &
                         "VALUES (@s, 0, @t, @t, @f, 2000, 500, @e, 4); SELECT SCOPE_IDENTITY()", P("@s", severity), P("@t", at), P("@f", fundsin), P("@e", egm.PrimaryKey)))
    End Function

    <Fact>
    Public Sub TheScheduledAlertListListsThePeriodsAlertsOfTheChosenSeverities()
        ' Eight hex characters of a fresh GUID tag this run's rows so they cannot be confused with
        ' rows left by earlier runs.
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim egm = NewEgm(tag)
        ' A second machine on its own site with no alerts, so the database holds a site outside
        ' the report's site filter.
        NewEgm("o" & tag)
        Dim now1 = Now
        ' Funds in are stored as hundredths: 123456 is expected as 1,234.56 in the PDF. The
        ' severity 1 alert, 999900 or 9,999.00, also lies inside the period, so only the severity
        ' filter can keep it out.
        NewAlert(egm, 3, 123456, now1.AddHours(-2))
        NewAlert(egm, 1, 999900, now1.AddHours(-1))
        ' Filter1PKs holds the chosen severity '3', and Filter2PKs holds the single site's primary
        ' key as text.
        Dim id = CInt(Exec("ValraNia", "INSERT INTO EReports (ERepType, ERName, Enabled, Filter1PKs, Filter2PKs) VALUES (13, @n, 1, '3', @site); SELECT SCOPE_IDENTITY()",
                           P("@n", "Alerts " & tag), P("@site", CStr(egm.Site_Parent.PrimaryKey))))
        Dim er = DAL.Serv.EReportSv.Inst.GetOneByPk(id)
        ' The period runs from three hours ago to now, which covers both alerts.
        Dim rd As New MivaLio.DateTimes.ReportDates(now1.AddHours(-3), now1)

        ' As the service's report scheduler makes it for an AllAlertMessages report.
        Dim mk As New AMReportLogic.Reportmakers.ScheduledALMListReportmaker(er, rd) With {.ReportPeriods = rd}
        mk.BuildReport()
        Dim serr = ""
        ' Both attachment creators report failures through the same ByRef string, which must still
        ' be empty after both have run.
        Dim pdf = Text(mk.GetReportattachmentCreator().CreateAttachment(serr))
        Dim csv = Text(mk.GetCSVAttachmentCreator().CreateAttachment(serr))

        Assert.Equal("", serr)
        Assert.Contains("1,234.56", pdf)
        Assert.DoesNotContain("9,999.00", pdf)
        ' The CSV carries the same amount without thousands separators.
        Assert.Contains("1234.56", csv)
        ' The report's one site (its Filter2PKs) heads it.
        Assert.StartsWith(tag & " Site " & tag, mk.Header)
    End Sub

    <Fact>
    Public Sub TheWatchDataReportOfAnAlertHoldsItsSessionsMeterRows()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim egm = NewEgm(tag)
        ' A random session id from 100000 to 899999 ties the meter rows to the alert for this run
        ' only.
        Dim sess = New Random().Next(100000, 900000)
        Dim at = Now.AddMinutes(-10)
        ' Each row holds cash in (hundredths), update time, turnover (hundredths) and games
        ' played. The rows add up to 34100 cash in (341.00), 68200 turnover (682.00) and 30 games.
        For Each row In {({31400L, at.AddMinutes(-20), 50000L, 10L}), ({2700L, at.AddMinutes(-5), 18200L, 20L})}
            Exec("ValraNia", "INSERT INTO WatchGroupDatas (EGM_ID, Cash_In, UpdateTime, Session_ID, LongSession_ID, Turnover, Games_Played) VALUES (@e, @c, @t, @s, @s, @to, @g)",
                 P("@e", egm.PrimaryKey), P("@c", row(0)), P("@t", row(1)), P("@s", sess), P("@to", row(2)), P("@g", row(3)))
        Next
        ' A single-session alert: IsMultiSession is 0, SessionPKS is the one session id as text,
        ' and TotalFundsIn equals the two rows' cash in.
        Dim id = CLng(Exec("ValraNia", "INSERT INTO AlertDatas (Severity, AlertType, updatedTime, ReadTime, TotalFundsIn, TotalTurnover, TotalFundsOut, EGM_ID, Session_ID, LongSession_ID, SessionPKS, IsMultiSession) " &
                           "VALUES (3, 0, @t, @t, 34100, 2000, 0, @e, @s, @s, @sp, 0); SELECT SCOPE_IDENTITY()", P("@t", at), P("@e", egm.PrimaryKey), P("@s", sess), P("@sp", CStr(sess))))
        Dim ad = DAL.Serv.AlertDataSv.Inst.GetParents(Of DAL.OBJ.AlertData)(DAL.Serv.AlertDataSv.Inst.GetOneByPk(id))

        ' As the service picks and builds it for a single-session alert (ServiceFuncs GetReport).
        Dim mk As New AMReportLogic.HistoryIncTemp.WatchdataReport(ad, DAL.Serv.SiteConfigSettingSv.Inst.GetOne())
        mk.Init()
        mk.BuildReport()
        Dim serr = ""
        Dim pdf = Text(mk.GetReportattachmentCreator().CreateAttachment(serr))

        Assert.Equal("", serr)
        ' The period totals in their summaries' formats (cash in 314.00 + 27.00), the average bet from its
        ' calculated field and the turnover/funds-in field embedded in the cell's text ("[TotTurnOverFundsIn!#,0.00]").
        Assert.Contains("(Period Total | 341.00 | 0.00 | 0.00 | 0.00 | 682.00 | 0.00 | 0.00 |  | 30 | 22.733 | 0.02)", pdf)
        ' The alert's own figures, bound to the report's second source (the alert).
        Assert.Contains("(341)", pdf)
    End Sub

    <Fact>
    Public Sub TheMultiSessionWatchReportTotalsEachOfTheAlertsSessions()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim egm = NewEgm(tag)
        Dim sess = New Random().Next(100000, 900000)
        Dim at = Now.AddMinutes(-10)
        ' Both rows share LongSession_ID sess but belong to sessions sess and sess+1, so each
        ' session gets its own total: 314.00 and 27.00.
        For Each row In {({31400L, at.AddMinutes(-20), sess}), ({2700L, at.AddMinutes(-5), sess + 1})}
            Exec("ValraNia", "INSERT INTO WatchGroupDatas (EGM_ID, Cash_In, UpdateTime, Session_ID, LongSession_ID) VALUES (@e, @c, @t, @s, @l)",
                 P("@e", egm.PrimaryKey), P("@c", row(0)), P("@t", row(1)), P("@s", row(2)), P("@l", sess))
        Next
        ' IsMultiSession is 1, and SessionPKS lists both sessions separated by a comma.
        Dim id = CLng(Exec("ValraNia", "INSERT INTO AlertDatas (Severity, AlertType, updatedTime, ReadTime, TotalFundsIn, TotalTurnover, TotalFundsOut, EGM_ID, Session_ID, LongSession_ID, SessionPKS, IsMultiSession) " &
                           "VALUES (3, 0, @t, @t, 34100, 2000, 0, @e, @s, @s, @sp, 1); SELECT SCOPE_IDENTITY()", P("@t", at), P("@e", egm.PrimaryKey), P("@s", sess), P("@sp", sess & "," & (sess + 1))))
        Dim ad = DAL.Serv.AlertDataSv.Inst.GetParents(Of DAL.OBJ.AlertData)(DAL.Serv.AlertDataSv.Inst.GetOneByPk(id))

        ' As the service picks it for a multi-session alert.
        Dim mk As New AMReportLogic.MultiWatchREport(ad, DAL.Serv.SiteConfigSettingSv.Inst.GetOne())
        mk.Init()
        mk.BuildReport()
        Dim serr = ""
        Dim pdf = Text(mk.GetReportattachmentCreator().CreateAttachment(serr))

        Assert.Equal("", serr)
        Assert.Contains("(Session Total | 314.00 |", pdf)
        Assert.Contains("(Session Total | 27.00 |", pdf)
    End Sub
    <Fact>
    Public Sub TheIlgaWatchDataReportPutsTheIlgaAlertBlockAboveTheMachineHistory()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim egm = NewEgm(tag)
        Dim sess = New Random().Next(100000, 900000)
        Dim at = Now.AddMinutes(-10)
        Exec("ValraNia", "INSERT INTO WatchGroupDatas (EGM_ID, Cash_In, UpdateTime, Session_ID, LongSession_ID) VALUES (@e, 31400, @t, @s, @s)",
             P("@e", egm.PrimaryKey), P("@t", at.AddMinutes(-20)), P("@s", sess))
        ' A severity 4 single-session alert over one 314.00 meter row.
        Dim id = CLng(Exec("ValraNia", "INSERT INTO AlertDatas (Severity, AlertType, updatedTime, ReadTime, TotalFundsIn, TotalTurnover, TotalFundsOut, EGM_ID, Session_ID, LongSession_ID, SessionPKS, IsMultiSession) " &
                           "VALUES (4, 0, @t, @t, 31400, 2000, 0, @e, @s, @s, @sp, 0); SELECT SCOPE_IDENTITY()", P("@t", at), P("@e", egm.PrimaryKey), P("@s", sess), P("@sp", CStr(sess))))
        Dim ad = DAL.Serv.AlertDataSv.Inst.GetParents(Of DAL.OBJ.AlertData)(DAL.Serv.AlertDataSv.Inst.GetOneByPk(id))

        ' As the service picks it for an ILGA alert.
        Dim mk As New AMReportLogic.HistoryIncTemp.IlgaWatchDataReport(ad, DAL.Serv.SiteConfigSettingSv.Inst.GetOne())
        mk.Init()
        mk.BuildReport()
        ' The CSV text is read directly from the maker rather than through an attachment creator.
        Dim csv = mk.GetCSVdata().Csv

        ' The ILGA alert columns line, followed by CRLF, starts the CSV, and the WGD column header
        ' appears further on, so the alert block comes before the machine history.
        Assert.StartsWith(DAL.OBJ.AlertData.IlgaCSVColumns() & vbCrLf, csv)
        Assert.Contains(LorbeZo.ReportObjects.WGD.Getcolumns(), csv)
        Assert.Contains("ILGA Alert for", mk.Header)
    End Sub
End Class
