' Report queries over EReport rows, filtering on report type and activation type and ordering by
' ERName. As in the other services, Inst hands out one shared instance whose constructor sets
' prop. Each method builds a join with GetNewJoin before passing it to GetOne, GetListFromQuery or
' PerformActionQuery. GetScheduledreports is generic so callers can receive rows as a subclass of
' EReport. ResetalllastreportDates writes to every report in one statement.
Imports NMPApp
Imports NMPApp.Report
Imports SQLLib
Namespace Serv
    ''' <summary>
    ''' Provides Services with Prefix EReport
    ''' </summary>
    Partial Public Class EReportSv
        Inherits BaseService(Of OBJ.EReport)
        ''' <summary>
        '''    Introduces a GetInstance Function where you can get a singleton instance  of <see cref="EReportSv"/> class
        ''' </summary>
        Public Shared ReadOnly Property Inst() As EReportSv
            Get
                If (_inst Is Nothing) Then
                    _inst = New EReportSv
                End If
                Return _inst
            End Get
        End Property

        Private Sub New()
            prop = OBJ.EReport.Prop
        End Sub
        ''' <summary>
        ''' Needs both the ScheduledReport type and Scheduled activation; the name ordering is part
        ''' of the query that GetOne receives.
        ''' </summary>
        Public Function GetoneScheduledamlreport() As OBJ.EReport
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.Where(prop.ERepType, NMPApp.Report.ReportTypes.ScheduledReport)
            SqlExpression.OrderAscending(prop.ERName)
            SqlExpression.Where(prop.ReportActivationType, NMPApp.Report.ActivationTypes.Scheduled)
            Return GetOne(SqlExpression.GetMe)

        End Function
        ''' <summary>
        ''' AML-type reports with Manual activation, sorted by name.
        ''' </summary>
        Public Function getamlreports() As List(Of OBJ.EReport)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            SqlExpression.Where(prop.ERepType, NMPApp.Report.ReportTypes.AMLReport)
            SqlExpression.OrderAscending(prop.ERName)
            SqlExpression.Where(prop.ReportActivationType, NMPApp.Report.ActivationTypes.Manual)
            Return CType(GetListFromQuery(SqlExpression.GetMe), List(Of OBJ.EReport))

        End Function
        Public Function GetScheduledreports(Of t As {OBJ.EReport, New})() As List(Of t)
            Dim SqlExpression As SqlObject.JoinInfo(Of t)

            SqlExpression = GetNewJoin(Of t)()
            ' Raw SQL text. The IS NULL branch is needed because a NULL activation type makes "<>
            ' 1" unknown in SQL, so without it reports with no activation type would be dropped.
            SqlExpression.Where(prop.ReportActivationType & " <> 1 or " & prop.ReportActivationType & " is NULL")
            Return GetListFromQuery(Of t)(SqlExpression.GetMe)

        End Function
        ''' <summary>
        ''' Any report of the given type, ordered by name; no activation filter is applied, so
        ''' manual and scheduled reports both come back.
        ''' </summary>
        Public Function GetReportsBytype(ByVal rtype As ReportTypes) As List(Of OBJ.EReport)
            Dim SqlExpression As SqlObject.JoinInfo
            SqlExpression = GetNewJoin()
            SqlExpression.Where(prop.ERepType, rtype)
            SqlExpression.OrderAscending(prop.ERName)
            Return CType(GetListFromQuery(SqlExpression.GetMe), List(Of OBJ.EReport))
        End Function
        ''' <summary>
        ''' Sample Template for a function
        ''' </summary>
        Public Function SampleFunction() As List(Of OBJ.EReport)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()


            Return GetListFromQuery(SqlExpression.GetMe)

        End Function
        Public Sub ResetalllastreportDates()
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()
            ' No Where is added, so this update sets LastEndDateSent to the fixed value on every
            ' EReport row.
            SqlExpression.AddUpdate(prop.LastEndDateSent, New DateTime(1900, 1, 1))
            PerformActionQuery(SqlExpression.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            SqlExpression = Nothing

        End Sub

    End Class
End Namespace
