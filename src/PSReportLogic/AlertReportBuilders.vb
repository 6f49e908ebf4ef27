Imports PSReports

Namespace AlertReportBuilders

    ''' <summary>The makers of the scheduled PlaySafe reports.</summary>
    Public Class PSAlertRPTBuilder

        ''' <summary>
        ''' The maker for a PlaySafe report type; Nothing for a type this builder does not make.
        ''' egms: the machine list of the caller (an IEgmdict); each alert row gets its machine from it.
        ''' </summary>
        Public Shared Function GetReport(rtype As NMPApp.PlaySafe.ReportTypes, er As NMPApp.PlaySafe.IEReport, egms As Object) As DevReports.IReportmaker
            Select Case rtype
                Case NMPApp.PlaySafe.ReportTypes.PlaySafeAlerts
                    Return New PSAlertReportmaker(er, TryCast(egms, NMPApp.PlaySafe.IEgmdict))
            End Select
            Return Nothing
        End Function

        ''' <summary>The PlaySafe alerts raised in the report period, on rptPSAllAlerts.</summary>
        Public Class PSAlertReportmaker
            Inherits DevReports.ReportMaker(Of rptPSAllAlerts)

            Private ReadOnly _er As NMPApp.PlaySafe.IEReport
            Private ReadOnly _egms As NMPApp.PlaySafe.IEgmdict

            Public Sub New(er As NMPApp.PlaySafe.IEReport, Optional egms As NMPApp.PlaySafe.IEgmdict = Nothing)
                _er = er
                _egms = egms
            End Sub

            Public Overrides Sub Init()
                If _egms IsNot Nothing Then _egms.Init()
            End Sub

            Public Overrides Function GetDatasource1() As Object
                Dim rd = ReportPeriods
                If rd Is Nothing AndAlso _er IsNot Nothing Then rd = _er.GetLastFullPeriodDates()
                Dim lst = PSDAL.Serv.PSAlertDataDirSv.Inst.GetAlerts(Of ObjectOverrides.PSADD)(rd.ReportStartDate, rd.ReportEndDate)
                ' GMID, MachineId and SiteName print from the alert's machine.
                If _egms IsNot Nothing Then lst.ForEach(Sub(a) a.EGM = _egms.GetEgm(a.EGM_ID))
                ' AlertName and the row colour print from the alert's rule (GetAlerts reads PSAlertDatas alone).
                lst.ForEach(Sub(a) a.PSAlert_Parent = PSDAL.Serv.PSAlertSv.Inst.GetOneByPk(a.PSAlert_ID))
                Return lst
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
