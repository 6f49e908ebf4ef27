Imports System.Net.Mail

Public Class AlertReportTests
    ''' <summary>
    ''' Points the shared registry database and archive settings at the local SQL Server before any
    ''' DAL service is used. Db.UseStandIn does its work only once per process, so running it in
    ''' every test's constructor costs nothing after the first time.
    ''' </summary>
    Public Sub New()
        Db.UseStandIn()
    End Sub

    <Fact>
    Public Sub ThePlaySafeAlertsReportShowsEachAlertsRuleMachineAndSite()
        ' An eight-character random tag makes every name unique. Rows left by earlier runs
        ' therefore cannot satisfy the Contains checks below.
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim site As New DAL.OBJ.Site With {.SiteName = "Site " & tag, .VenueId = tag}
        Assert.True(DAL.Serv.Sitesv.Inst.SaveObject(site))
        Dim grp As New DAL.OBJ.MachineGroup With {.Name = "Group " & tag, .Site_Parent = site}
        Assert.True(DAL.Serv.MachineGroupSv.Inst.SaveObject(grp))
        Dim egm As New DAL.OBJ.EGM With {.MachineId = "M" & tag, .GameName = "G1", .MachineGroup_Parent = grp, .Site_Parent = site}
        Assert.True(DAL.Serv.EGMSv.Inst.SaveObject(egm))
        Dim at = Now.AddMinutes(-10)
        ' The rule row is inserted with raw SQL and its new identity is read back through
        ' SCOPE_IDENTITY. The alert data row below then refers to this rule and to the saved
        ' machine's key.
        Dim rule = CInt(Exec("ValraNia", "INSERT INTO PSAlerts (AlertType, AlertName, Active) VALUES (2, @n, 1); SELECT SCOPE_IDENTITY()", P("@n", "Rule " & tag)))
        Exec("ValraNia", "INSERT INTO PSAlertDatas (UpdateTime, MemberName, EGM_ID, Funds_In, PSAlert_ID) VALUES (@t, @n, @e, 5000, @r)",
             P("@t", at), P("@n", "Cy " & tag), P("@e", egm.PrimaryKey), P("@r", rule))
        ' The report definition is inserted directly, then loaded through the DAL service so the
        ' builder gets a fully read EReport object.
        Dim id = CInt(Exec("ValraNia", "INSERT INTO EReports (ERepType, ERName, Enabled) VALUES (14, @n, 1); SELECT SCOPE_IDENTITY()", P("@n", "PS " & tag)))
        Dim er = DAL.Serv.EReportSv.Inst.GetOneByPk(id)

        ' As the service's report scheduler gets it (ServiceFuncs Getreportmaker, PlaySafeAlerts).
        Dim mk = PSReportLogic.AlertReportBuilders.PSAlertRPTBuilder.GetReport(NMPApp.PlaySafe.ReportTypes.PlaySafeAlerts, er, LorbeZo.Egmdict.Inst)
        ' The period runs from one hour before the alert's UpdateTime to one hour after it, so the
        ' single alert row falls inside it.
        mk.ReportPeriods = New MivaLio.DateTimes.ReportDates(at.AddHours(-1), at.AddHours(1))
        mk.BuildReport()
        Dim serr = ""
        Dim pdf As String
        ' CreateAttachment puts any error text into serr, which is checked for empty below. The
        ' attachment stream is read as text so its cell contents can be searched.
        Using r As New IO.StreamReader(mk.GetReportattachmentCreator().CreateAttachment(serr).ContentStream)
            pdf = r.ReadToEnd()
        End Using

        Assert.Equal("", serr)
        ' The pipes on both sides of the machine id match a whole table cell, so a longer id that
        ' merely contains it would not pass.
        Assert.Contains("| M" & tag & " |", pdf)
        Assert.Contains("Cy " & tag, pdf)
        Assert.Contains("Site " & tag, pdf)
        ' The Alert Name column: the name of the alert's rule.
        Assert.Contains("Rule " & tag, pdf)
    End Sub
End Class
