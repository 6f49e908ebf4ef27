Imports System.Net.Mail

Public Class ReportMakerTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    Private Shared Function Text(att As Attachment) As String
        Using r As New IO.StreamReader(att.ContentStream)
            Return r.ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' Saves a report and one column per array, in the form {FieldName, Caption, FormatType,
    ''' SFormat, SumType}. VisibleIndex is the array's position, width is 50 and GroupIndex is -1.
    ''' The report is then read back through the service.
    ''' </summary>
    Private Shared Function NewReport(type As NMPApp.Report.ReportTypes, name As String, ParamArray cols()() As Object) As DAL.OBJ.EReport
        Dim id = CInt(Exec("ValraNia", "INSERT INTO EReports (ERepType, ERName, Enabled) VALUES (@t, @n, 1); SELECT SCOPE_IDENTITY()", P("@t", CInt(type)), P("@n", name)))
        Dim i = 0
        For Each c In cols
            Exec("ValraNia", "INSERT INTO ERIColumns (EReport_ID, FieldName, Caption, RelativeWidth, FormatType, SFormat, GroupIndex, VisibleIndex, SortOrder, SumType) " &
                 "VALUES (@r, @f, @c, 50, @ft, @sf, -1, @v, 0, @s)", P("@r", id), P("@f", c(0)), P("@c", c(1)), P("@ft", c(2)), P("@sf", c(3)), P("@v", i), P("@s", c(4)))
            i += 1
        Next
        Return DAL.Serv.EReportSv.Inst.GetOneByPk(id)
    End Function

    <Fact>
    Public Sub TheMemberSummaryTotalsEachMembersSessionsInItsPdfAndCsv()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim tm = New Random().Next(100000, 900000)
        ' Midnight yesterday. Both sessions start at 03:00, inside the one-day report period set
        ' below.
        Dim start = Now.Date.AddDays(-1)
        ' Two sessions with Cash_In of 1000 and 550 add up to 1550, which the report shows as
        ' 15.50 for the member.
        For Each cashin In {1000, 550}
            Exec("ValraNia", "INSERT INTO MemberSessions (TempMember_ID, MemberId, MemberName, CardTimeStart, CardTimeFinish, Cash_In, Games_Played, EGM_ID) " &
                 "VALUES (@tm, @m, @n, @s, @s, @c, 10, 1)", P("@tm", tm), P("@m", "M" & tag), P("@n", "Ann " & tag), P("@s", start.AddHours(3)), P("@c", cashin))
        Next
        Dim er = NewReport(NMPApp.Report.ReportTypes.MemberSummary, "PT " & tag,
                           {"MemberName", "Member", 0, "", 6}, {"Cash_In", "Cash In", 1, "{0:N2}", 0})

        ' As the service's report scheduler makes and sends it.
        Dim mk As New LorbeZo.Reportmakers.MemberSummaryReportmaker(er, LorbeZo.Egmdict.Inst) With {.ReportPeriods = New MivaLio.DateTimes.ReportDates(start, start.AddDays(1))}
        ' The columns are built from the saved report before the report itself is built.
        mk.BuidColsFromRi()
        mk.BuildReportGetMessage(New List(Of Object))
        Dim serr = ""
        Dim pdf = mk.GetReportattachmentCreator().CreateAttachment(serr)
        Dim csv = mk.GetCSVAttachmentCreator().CreateAttachment(serr)

        Assert.Equal("", serr)
        Assert.EndsWith(".pdf", pdf.Name)
        ' A single line carries the member with its summed 15.50, not one line per session.
        Assert.Contains("(Ann " & tag & " | 15.50)", Text(pdf))
        Assert.Contains("Ann " & tag & ",15.50", Text(csv))
    End Sub
End Class
