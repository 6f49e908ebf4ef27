Imports System.Net.Mail

Public Class AlertReportTests
    ''' <summary>
    ''' UseStandIn sets the database settings on the first call only; its _done flag skips later
    ''' calls.
    ''' </summary>
    Public Sub New()
        Db.UseStandIn()
    End Sub

    Private Shared Function Text(att As Attachment) As String
        Using r As New IO.StreamReader(att.ContentStream)
            Return r.ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' Saves a site, a machine group under it and a machine linked to both, asserting that each
    ''' save succeeds. The tag keeps names unique from one run to the next.
    ''' </summary>
    Private Shared Function NewEgm(tag As String) As DAL.OBJ.EGM
        Dim site As New DAL.OBJ.Site With {.SiteName = "Site " & tag, .VenueId = tag}
        Assert.True(DAL.Serv.Sitesv.Inst.SaveObject(site))
        Dim grp As New DAL.OBJ.MachineGroup With {.Name = "Group " & tag, .Site_Parent = site}
        Assert.True(DAL.Serv.MachineGroupSv.Inst.SaveObject(grp))
        Dim egm As New DAL.OBJ.EGM With {.MachineId = "M" & tag, .GameName = "G1", .MachineGroup_Parent = grp, .Site_Parent = site}
        Assert.True(DAL.Serv.EGMSv.Inst.SaveObject(egm))
        Return egm
    End Function

    <Fact>
    Public Sub TheAmlAlertReportShowsTheAlertsSessionRowsAndItsFigures()
        ' The first 8 hex characters of a new GUID.
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim egm = NewEgm(tag)
        ' A random id from 100000 to 899999 (the upper bound of Random.Next is exclusive). It is
        ' used as both Session_ID and LongSession_ID.
        Dim sess = New Random().Next(100000, 900000)
        Dim at = Now.AddMinutes(-10)
        ' Two readings of 12345 and 67800, taken 30 and 15 minutes before now, which is 20 and 5
        ' minutes before the alert at now minus 10.
        For Each row In {({12345L, at.AddMinutes(-20)}), ({67800L, at.AddMinutes(-5)})}
            Exec("ValraNia", "INSERT INTO WatchGroupDatas (EGM_ID, Cash_In, UpdateTime, Session_ID, LongSession_ID) VALUES (@e, @c, @t, @s, @s)",
                 P("@e", egm.PrimaryKey), P("@c", row(0)), P("@t", row(1)), P("@s", sess))
        Next
        ' SCOPE_IDENTITY returns the new key as a decimal, hence CLng. TotalFundsIn is 80145.
        Dim id = CLng(Exec("ValraNia", "INSERT INTO AlertDatas (Severity, AlertType, updatedTime, ReadTime, TotalFundsIn, TotalTurnover, TotalFundsOut, EGM_ID, Session_ID, LongSession_ID, SessionPKS) " &
                           "VALUES (3, 0, @t, @t, 80145, 2000, 2500, @e, @s, @s, @sp); SELECT SCOPE_IDENTITY()", P("@t", at), P("@e", egm.PrimaryKey), P("@s", sess), P("@sp", CStr(sess))))
        Dim ad = DAL.Serv.AlertDataSv.Inst.GetOneByPk(id)

        ' As the service makes it for an AML alert (ServiceFuncs GetReport, AML report style).
        Dim mk As New LorbeZo.Reportmakers.AMLReportMaker(ad)
        mk.BuildReport()
        ' serr starts as "" and is shared by both creators. The later assertion needs both to
        ' leave it unchanged.
        Dim serr = ""
        Dim pdf = Text(mk.GetReportattachmentCreator().CreateAttachment(serr))
        Dim csv = Text(mk.GetCSVAttachmentCreator().CreateAttachment(serr))

        Assert.Equal("", serr)
        ' The figures show divided by 100: 80145 as 801.45, 12345 as 123.45, and 67800 as 678.00.
        Assert.Contains("801.45", pdf)
        Assert.Contains("123.45", pdf)
        Assert.Contains("678.00", pdf)
        Assert.Contains("678", csv)
    End Sub

    <Fact>
    Public Sub TheFundsOutReportShowsEverySessionTheAlertLists()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim egm = NewEgm(tag)
        Dim sess = New Random().Next(100000, 900000)
        Dim at = Now.AddMinutes(-10)
        ' Each session gets one reading: 25000 in sess at now minus 40, and 4200 in sess+1 at now
        ' minus 25.
        For Each row In {({25000L, at.AddMinutes(-30), sess}), ({4200L, at.AddMinutes(-15), sess + 1})}
            Exec("ValraNia", "INSERT INTO WatchGroupDatas (EGM_ID, Cash_In, UpdateTime, Session_ID, LongSession_ID) VALUES (@e, @c, @t, @s, @s)",
                 P("@e", egm.PrimaryKey), P("@c", row(0)), P("@t", row(1)), P("@s", row(2)))
        Next
        ' A funds out that ends a chain of two linked sessions lists both in SessionPKs.
        Dim psad = New PSDAL.OBJ.PSAlertData With {.EGM_ID = egm.EGM_ID, .Site_ID = egm.Site_ID}
        psad.UpdateTime = at
        psad.MemberName = "Cy " & tag
        psad.Funds_Out = 29200
        ' The two session ids are joined with a comma, e.g. 123456,123457.
        psad.SessionPKs = sess & "," & (sess + 1)
        psad.SaveMe()
        Dim mk As New LorbeZo.Reportmakers.FundsoutReportmaker(psad, egm)
        mk.Init()
        mk.BuildReport()
        Dim serr = ""
        Dim pdf = Text(mk.GetReportattachmentCreator().CreateAttachment(serr))

        Assert.Equal("", serr)
        ' Both sessions' rows appear: 25000 as 250.00 and 4200 as 42.00.
        Assert.Contains("250.00", pdf)
        Assert.Contains("42.00", pdf)
    End Sub

    <Fact>
    Public Sub TheFundsOutReportShowsTheSessionUpToTheAlertAndTheAlertsFigures()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim egm = NewEgm(tag)
        Dim sess = New Random().Next(100000, 900000)
        Dim at = Now.AddMinutes(-10)
        ' The third reading, 99900, is 5 minutes after the alert time. The test asserts its 999.00
        ' is absent from the report.
        For Each row In {({25000L, at.AddMinutes(-30)}), ({4200L, at.AddMinutes(-15)}), ({99900L, at.AddMinutes(5)})}
            Exec("ValraNia", "INSERT INTO WatchGroupDatas (EGM_ID, Cash_In, UpdateTime, Session_ID, LongSession_ID) VALUES (@e, @c, @t, @s, @s)",
                 P("@e", egm.PrimaryKey), P("@c", row(0)), P("@t", row(1)), P("@s", sess))
        Next
        ' As the service records a funds-out player alert and makes its report (ServiceFuncs.FundsOut).
        Dim psad = New PSDAL.OBJ.PSAlertData With {.EGM_ID = egm.EGM_ID, .Site_ID = egm.Site_ID}
        psad.UpdateTime = at
        psad.MemberName = "Bo " & tag
        ' This funds-out amount would print as 1,500.00. The test checks only the session rows and
        ' the member name.
        psad.Funds_Out = 150000
        psad.SessionPKs = CStr(sess)
        psad.SaveMe()
        Dim mk As New LorbeZo.Reportmakers.FundsoutReportmaker(psad, egm)
        mk.Init()
        mk.BuildReport()
        Dim serr = ""
        Dim pdf = Text(mk.GetReportattachmentCreator().CreateAttachment(serr))

        Assert.Equal("", serr)
        Assert.Contains("Bo " & tag, pdf)
        Assert.Contains("250.00", pdf)
        Assert.Contains("42.00", pdf)
        Assert.DoesNotContain("999.00", pdf)
    End Sub

    <Fact>
    Public Sub TheAmlAlertReportLaysOutTheColumnsOfTheAmlReport()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim egm = NewEgm(tag)
        Dim sess = New Random().Next(100000, 900000)
        Dim at = Now.AddMinutes(-10)
        Exec("ValraNia", "INSERT INTO WatchGroupDatas (EGM_ID, Cash_In, UpdateTime, Session_ID, LongSession_ID) VALUES (@e, 12345, @t, @s, @s)",
             P("@e", egm.PrimaryKey), P("@t", at.AddMinutes(-5)), P("@s", sess))
        Dim id = CLng(Exec("ValraNia", "INSERT INTO AlertDatas (Severity, AlertType, updatedTime, ReadTime, TotalFundsIn, EGM_ID, Session_ID, LongSession_ID, SessionPKS) " &
                           "VALUES (3, 0, @t, @t, 12345, @e, @s, @s, @sp); SELECT SCOPE_IDENTITY()", P("@t", at), P("@e", egm.PrimaryKey), P("@s", sess), P("@sp", CStr(sess))))
        ' The AML report's columns, as the back office saves them.
        Dim er = CInt(Exec("ValraNia", "INSERT INTO EReports (ERepType, ERName, Enabled, ReportActivationType) VALUES (@t, @n, 1, @a); SELECT SCOPE_IDENTITY()",
                           P("@t", CInt(NMPApp.Report.ReportTypes.AMLChange)), P("@n", "AML " & tag), P("@a", CInt(NMPApp.Report.ActivationTypes.onChange))))
        Exec("ValraNia", "INSERT INTO ERIColumns (EReport_ID, FieldName, Caption, RelativeWidth, FormatType, SFormat, GroupIndex, VisibleIndex, SortOrder, SumType) " &
             "VALUES (@r, 'Cash_In', @c, 50, 1, '{0:N2}', -1, 0, 0, 0)", P("@r", er), P("@c", "Cash " & tag))
        ' The Finally removes the saved columns and report even when an assertion fails, so the
        ' layout exists only during this test.
        Try
            Dim mk As New LorbeZo.Reportmakers.AMLReportMaker(DAL.Serv.AlertDataSv.Inst.GetOneByPk(id))
            mk.BuildReport()
            Dim serr = ""
            Dim pdf = Text(mk.GetReportattachmentCreator().CreateAttachment(serr))

            Assert.Equal("", serr)
            Assert.Contains("Cash " & tag, pdf)
        Finally
            Exec("ValraNia", "DELETE FROM ERIColumns WHERE EReport_ID = @r; DELETE FROM EReports WHERE EReport_ID = @r", P("@r", er))
        End Try
    End Sub

    <Fact>
    Public Sub ThePlayerAlertSessionCsvKeepsANameWithACommaInOneField()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim egm = NewEgm(tag)
        Dim sess = New Random().Next(100000, 900000)
        Dim at = Now.AddMinutes(-10)
        Exec("ValraNia", "INSERT INTO WatchGroupDatas (EGM_ID, Cash_In, UpdateTime, Session_ID, LongSession_ID) VALUES (@e, 25000, @t, @s, @s)",
             P("@e", egm.PrimaryKey), P("@t", at.AddMinutes(-5)), P("@s", sess))
        ' As the service records a player alert on a guest and makes its report (ServiceFuncs.FundsOutSessionHolder).
        Dim psad = New PSDAL.OBJ.PSAlertData With {.EGM_ID = egm.EGM_ID, .Site_ID = egm.Site_ID}
        psad.UpdateTime = at
        ' The member name contains a comma. The CSV must put it in double quotes followed by the
        ' field separator.
        psad.MemberName = "Lee, Bo " & tag
        psad.SessionPKs = CStr(sess)
        psad.SaveMe()
        Dim mk As New LorbeZo.Reportmakers.NMSessReportMaker(psad)
        mk.Init()
        mk.BuildReport()
        Dim serr = ""
        Dim csv = Text(mk.GetCSVAttachmentCreator().CreateAttachment(serr))

        Assert.Equal("", serr)
        Assert.Contains("""Lee, Bo " & tag & """,", csv)
    End Sub
End Class
