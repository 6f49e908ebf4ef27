Imports System.Data.SqlClient
Imports ValraNia

<Collection("Back office")>
Public Class ScheduledReportTests
    ''' <summary>
    ''' Reports > Scheduled Reports: a report added and typed as a member summary or player alert report, then edited in
    ''' its type's editor (name, daily, first date, its user) and saved, is one of the service scheduler's reports
    ''' (RegularRptScheduler2's list), one the scheduler has a maker for, and due when its first day ends.
    ''' </summary>
    <Theory>
    <InlineData(NMPApp.Report.ReportTypes.memSummary)>
    <InlineData(NMPApp.Report.ReportTypes.PlayerAlertReport)>
    Public Sub ReportScheduledHereIsDueInTheServiceScheduler(type As NMPApp.Report.ReportTypes)
        Dim name = "ms" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim userPk = CInt(Db.Scalar("INSERT INTO AnUsers (UserID, EmailAddress, AccessLevel, ShouldRecieveEmail) VALUES (@u, @u, 0, 1); SELECT SCOPE_IDENTITY()",
                                    New SqlParameter("@u", name & "@venue.test")))
        Dim failed As String = Nothing
        Using frm As New frmEReports
            frm.Show()
            Dim gv As Object = CObj(frm.Controls.Find("GridControl1", True).Single()).MainView
            Ui.Item(frm, "Add Scheduled Report").PerformClick()
            For Each c In gv.Columns
                If c.Name = "colERepType" Then gv.SetRowCellValue(gv.FocusedRowHandle, c, type)
            Next
            Dim tm As New Timer With {.Interval = 200}
            AddHandler tm.Tick, Sub()
                                    Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                    If dlg Is Nothing Then Return
                                    tm.Stop()
                                    Try
                                        Dim edit = Function(n As String) CObj(dlg.Controls.Find(n, True).Single())
                                        edit("ERNameTextEdit").EditValue = name
                                        edit("FrequencyTypeLookUpEdit").EditValue = NMPApp.ReportFrequency.Day
                                        edit("UserIdsCheckedComboBoxEdit").EditValue = CStr(userPk)
                                        edit("StartTimeDateEdit").EditValue = Now.Date.AddDays(-2) ' first date, and its time
                                        edit("StartDateTimeDateEdit").EditValue = Now.Date.AddDays(-2)
                                        dlg.ValidateChildren() ' as moving from field to field does
                                        Ui.Item(dlg, "Save").PerformClick()
                                    Catch ex As Exception
                                        failed = ex.ToString()
                                    End Try
                                    If dlg.Visible Then dlg.Close()
                                End Sub
            tm.Start()
            Ui.Item(frm, "Edit").PerformClick()
            tm.Dispose()
        End Using
        Assert.Null(failed)
        Dim er = DAL.Serv.EReportSv.Inst.GetScheduledreports(Of CyroRo.ServiceFuncs.Erex)().Single(Function(r) r.ERName = name)
        Assert.Equal(CStr(userPk), er.UserIds)
        Assert.NotNull(CyroRo.ServiceFuncs.RegularRptScheduler2.Getreportmaker(er.ERepType, er, Nothing, False))
        Assert.Equal(Now.Date.AddDays(-2), er.StartDateTime)
        Dim rd = er.GetNextrd(Now)
        Assert.True(er.Enabled AndAlso Now <= rd.ReportEndDate AndAlso Now.AddDays(1) > rd.ReportEndDate, rd.ReportStartDate & " - " & rd.ReportEndDate)
    End Sub
End Class
