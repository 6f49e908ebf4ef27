Imports PSReports

Namespace AlertReportBuilders

    ''' <summary>The makers of the scheduled PlaySafe reports.</summary>
    Public Class PSAlertRPTBuilder

        ''' <summary>
        ''' The maker for a PlaySafe report type; Nothing for a type this builder does not make.
        ''' egms: the machine list of the caller (the alert rows carry their machine already).
        ''' </summary>
        Public Shared Function GetReport(rtype As NMPApp.PlaySafe.ReportTypes, er As NMPApp.PlaySafe.IEReport, egms As Object) As DevReports.IReportmaker
            Select Case rtype
                Case NMPApp.PlaySafe.ReportTypes.PlaySafeAlerts
                    Return New PSAlertReportmaker(er)
            End Select
            Return Nothing
        End Function

        ''' <summary>The PlaySafe alerts raised in the report period, on rptPSAllAlerts.</summary>
        Public Class PSAlertReportmaker
            Inherits DevReports.ReportMaker(Of rptPSAllAlerts)

            Private ReadOnly _er As NMPApp.PlaySafe.IEReport

            Public Sub New(er As NMPApp.PlaySafe.IEReport)
                _er = er
            End Sub

            Public Overrides Sub Init()
            End Sub

            Public Overrides Function GetDatasource1() As Object
                Dim rd = ReportPeriods
                If rd Is Nothing AndAlso _er IsNot Nothing Then rd = _er.GetLastFullPeriodDates()
                Return PSDAL.Serv.PSAlertDataDirSv.Inst.GetAlerts(Of ObjectOverrides.PSADD)(rd.ReportStartDate, rd.ReportEndDate)
            End Function

            Protected Overrides Function GetNewRptInfo() As DevReports.IReportInfo(Of rptPSAllAlerts)
                Return New rptPSAllAlerts.ReportInfo
            End Function

            Protected Overrides Function GetReportnameNoDates() As String
                Return "PlaySafe Alerts"
            End Function
        End Class

    End Class

End Namespace
