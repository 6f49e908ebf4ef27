Imports System.Net.Mail

Public Class AlertReportTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    Private Shared Function Text(att As Attachment) As String
        Using r As New IO.StreamReader(att.ContentStream)
            Return r.ReadToEnd()
        End Using
    End Function

    ''' <summary>A machine on its own site, as the alert list's joins need it.</summary>
    Private Shared Function NewEgm(tag As String) As DAL.OBJ.EGM
        Dim site As New DAL.OBJ.Site With {.SiteName = "Site " & tag, .VenueId = tag}
        Assert.True(DAL.Serv.Sitesv.Inst.SaveObject(site))
        Dim grp As New DAL.OBJ.MachineGroup With {.Name = "Group " & tag, .Site_Parent = site}
        Assert.True(DAL.Serv.MachineGroupSv.Inst.SaveObject(grp))
        Dim egm As New DAL.OBJ.EGM With {.MachineId = "M" & tag, .GameName = "G1", .MachineGroup_Parent = grp, .Site_Parent = site}
        Assert.True(DAL.Serv.EGMSv.Inst.SaveObject(egm))
        Return egm
    End Function

    Private Shared Function NewAlert(egm As DAL.OBJ.EGM, severity As Integer, fundsin As Long, at As Date) As Long
        Return CLng(Exec("ValraNia", "INSERT INTO AlertDatas (Severity, AlertType, updatedTime, ReadTime, TotalFundsIn, TotalTurnover, TotalFundsOut, EGM_ID, TotalGamesPlayed) " &
                         "VALUES (@s, 0, @t, @t, @f, 2000, 500, @e, 4); SELECT SCOPE_IDENTITY()", P("@s", severity), P("@t", at), P("@f", fundsin), P("@e", egm.PrimaryKey)))
    End Function

    <Fact>
    Public Sub TheScheduledAlertListListsThePeriodsAlertsOfTheChosenSeverities()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim egm = NewEgm(tag)
        Dim now1 = Now
        NewAlert(egm, 3, 123456, now1.AddHours(-2))
        NewAlert(egm, 1, 999900, now1.AddHours(-1))
        Dim id = CInt(Exec("ValraNia", "INSERT INTO EReports (ERepType, ERName, Enabled, Filter1PKs, Filter2PKs) VALUES (13, @n, 1, '3', @site); SELECT SCOPE_IDENTITY()",
                           P("@n", "Alerts " & tag), P("@site", CStr(egm.Site_Parent.PrimaryKey))))
        Dim er = DAL.Serv.EReportSv.Inst.GetOneByPk(id)
        Dim rd As New MivaLio.DateTimes.ReportDates(now1.AddHours(-3), now1)

        ' As the service's report scheduler makes it for an AllAlertMessages report.
        Dim mk As New AMReportLogic.Reportmakers.ScheduledALMListReportmaker(er, rd) With {.ReportPeriods = rd}
        mk.BuildReport()
        Dim serr = ""
        Dim pdf = Text(mk.GetReportattachmentCreator().CreateAttachment(serr))
        Dim csv = Text(mk.GetCSVAttachmentCreator().CreateAttachment(serr))

        Assert.Equal("", serr)
        Assert.Contains("1,234.56", pdf)
        Assert.DoesNotContain("9,999.00", pdf)
        Assert.Contains("1234.56", csv)
    End Sub
End Class
