Namespace AlertReportBuilders

    ''' <summary>
    ''' Makes the scheduled PlaySafe reports of an e-mail report profile.
    ''' </summary>
    Public Class PSAlertRPTBuilder

        ''' <summary>
        ''' The maker of the report type, or Nothing for a type it has no report for. The caller
        ''' sets the maker's ReportPeriods before it is built.
        ''' </summary>
        Public Shared Function GetReport(rtype As NMPApp.PlaySafe.ReportTypes, er As NMPApp.PlaySafe.IEReport, egms As NMPApp.PlaySafe.IEgmdict) As MivaLio.Emails.IReportEmailMaker
            If rtype = NMPApp.PlaySafe.ReportTypes.PlaySafeAlerts Then
                Return New PSAlertsReportMaker(er, egms)
            End If
            Return Nothing
        End Function

    End Class

    ''' <summary>
    ''' The player alerts raised in the report period, each with its machine, in rptPSAllAlerts.
    ''' </summary>
    Public Class PSAlertsReportMaker
        Inherits DevReports.ReportMaker(Of PSReports.rptPSAllAlerts)

        Private _egms As NMPApp.PlaySafe.IEgmdict

        Public Sub New(er As NMPApp.PlaySafe.IEReport, egms As NMPApp.PlaySafe.IEgmdict)
            _egms = egms
            If er IsNot Nothing Then Filter = er.ActiveFilter
        End Sub

        Public Overrides Sub Init()
            If _egms IsNot Nothing Then _egms.Init()
        End Sub

        Public Overrides Function GetDatasource1() As Object
            Dim alerts = PSDAL.Serv.PSAlertDataDirSv.Inst.GetAlerts(Of PSReports.ObjectOverrides.PSADD)(ReportPeriods.ReportStartDate, ReportPeriods.ReportEndDate)
            If _egms IsNot Nothing Then
                For Each a In alerts
                    a.EGM = _egms.GetEgm(a.EGM_ID)
                Next
            End If
            Return alerts
        End Function

        Protected Overrides Function GetNewRptInfo() As DevReports.IReportInfo(Of PSReports.rptPSAllAlerts)
            Return New PSReports.rptPSAllAlerts.ReportInfo
        End Function

        Protected Overrides Function GetReportnameNoDates() As String
            Return "PlaySafe Alerts"
        End Function

    End Class

End Namespace
