Imports System.Data.SqlClient

Public Class ReportSchedulerTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ''' <summary>
    ''' An enabled daily report, last sent two days ago, is due: the service's report thread (RegularRptScheduler2)
    ''' e-mails it with its attachment to the user it names, through the EmailSettings row. The all-alert list goes
    ''' through the report e-mail maker, the member summary through its own maker's message.
    ''' </summary>
    <Theory>
    <InlineData(NMPApp.Report.ReportTypes.AllAlertMessages)>
    <InlineData(NMPApp.Report.ReportTypes.MemberSummary)>
    Public Sub DueReportIsMailedToItsUser(type As NMPApp.Report.ReportTypes)
        Dim box = IO.Path.Combine(Environment.GetEnvironmentVariable("BACKEND_SMTP_DIR"), "box", "new")
        Dim addr = "rpt" & Guid.NewGuid().ToString("N").Substring(0, 8) & "@venue.test"
        Dim userId = CInt(Db.Scalar("INSERT INTO AnUsers (UserID, FirstName, LastName, EmailAddress, AccessLevel, ShouldRecieveEmail) VALUES (@u, 'Rep', 'Ort', @a, 0, 1); SELECT SCOPE_IDENTITY()",
                                    New SqlParameter("@u", addr), New SqlParameter("@a", addr)))
        Dim start = Now.Date.AddDays(-2)
        Db.Scalar("INSERT INTO EReports (ERepType, FrequencyType, FrequencyNum, UserIds, StartDateTime, Enabled, LastEndDateSent, ReportActivationType, ERName) " &
                  "VALUES (@t, @f, 1, @ids, @s, 1, @s, 0, @n)",
                  New SqlParameter("@t", CInt(type)), New SqlParameter("@f", CInt(NMPApp.ReportFrequency.Day)),
                  New SqlParameter("@ids", CStr(userId)), New SqlParameter("@s", start), New SqlParameter("@n", "Daily alerts " & addr))
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Dim mail As String = Nothing
        Try
            Dim waited = 0
            While mail Is Nothing AndAlso waited < 60000
                If IO.Directory.Exists(box) Then
                    mail = IO.Directory.GetFiles(box).Select(Function(f) IO.File.ReadAllText(f)).FirstOrDefault(Function(t) t.Contains(addr))
                End If
                Threading.Thread.Sleep(500) : waited += 500
            End While
        Finally
            ws.StopMe()
        End Try
        Assert.NotNull(mail)
        Assert.Contains("content-disposition: attachment", mail.ToLowerInvariant())
    End Sub
End Class
