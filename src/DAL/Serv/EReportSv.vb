' Looks up report definitions by report type and activation type, and resets the date each report
' was last sent. All queries are built on a JoinInfo from GetNewJoin, filtered through the column
' descriptors cached in prop, and then run by the inherited GetOne, GetListFromQuery or
' PerformActionQuery. GetoneByReportTypes is get-or-create, so a caller always receives a stored
' report for the pair it asks for. The other lookups return only what already exists.
Imports DAL.OBJ
Imports SQLLib
Imports SQLLib.SqlObject

Namespace Serv
Public Class EReportSv
    Inherits BaseService(Of EReport)

#Region "SINGLETON CODE"

    ''' <summary>
    ''' Private so that Inst is the only way to get an instance; caches the column descriptor set
    ''' that every query in this class filters on.
    ''' </summary>
    Private Sub New()
        prop = EReport.Prop
    End Sub

    Private Shared _inst As EReportSv
    ''' <summary>
    ''' Lazily creates the single instance on first access and returns the same one afterwards.
    ''' </summary>
    Public Shared ReadOnly Property Inst() As EReportSv
        Get
            If _inst Is Nothing Then _inst = New EReportSv
            Return _inst
        End Get
    End Property
#End Region

    Private prop As EReport.lProp

    ''' <summary>
    ''' When no row matches, a new report is built, named after the enum member (rtype AML gives
    ''' Name "AML"), and saved, so the next call with the same pair finds it instead of creating
    ''' another.
    ''' </summary>
    Public Function GetoneByReportTypes(rtype As NMPApp.Report.ReportTypes, atype As NMPApp.Report.ActivationTypes) As EReport
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.Where(prop.ERepType, rtype)
        jn.Where(prop.ReportActivationType, atype)

        Dim rep As EReport = Me.GetOne(jn.GetMe)
        If rep Is Nothing Then
            rep = New EReport
            rep.ERepType = rtype
            rep.ReportActivationType = atype
            rep.Name = rtype.ToString
            Me.SaveObject(rep)

        End If
        Return rep
    End Function

    ''' <summary>
    ''' Unlike GetoneByReportTypes, this creates nothing when no scheduled AML report exists and
    ''' returns whatever GetOne yields for an empty result.
    ''' </summary>
    Public Function GetoneScheduledamlreport() As EReport
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.Where(prop.ERepType, NMPApp.Report.ReportTypes.AML)
        jn.OrderAscending(prop.ERName)
        jn.Where(prop.ReportActivationType, NMPApp.Report.ActivationTypes.scheduledReports)
        Return Me.GetOne(jn.GetMe)
    End Function
    Public Function getamlreports() As List(Of EReport)
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.Where(prop.ERepType, NMPApp.Report.ReportTypes.AMLChange)
        jn.OrderAscending(prop.ERName)
        jn.Where(prop.ReportActivationType, NMPApp.Report.ActivationTypes.onChange)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function


    Public Function GetScheduledreports(Of t As {EReport, New})() As List(Of t)
        'all but not AMLChangeReports
        Dim jn As JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        ' The explicit IS NULL branch is needed because in SQL a NULL column never satisfies "<>
        ' 1", so reports with no activation type would otherwise drop out.
        jn.Where(prop.ReportActivationType & " <> 1 or ReportActivationType is NULL")
        Return Me.GetListFromQuery(Of t)(jn.GetMe)

    End Function

    Public Function GetReportsBytype(rtype As NMPApp.Report.ReportTypes) As List(Of EReport)
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.Where(prop.ERepType, rtype)
        jn.OrderAscending(prop.ERName)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function

    Public Function SampleFunction() As List(Of EReport)
        Dim jn As JoinInfo = Me.GetNewJoin
        Return Me.GetListFromQuery(jn.GetMe)
    End Function

    ''' <summary>
    ''' No Where clause is added, so every report row gets the 1900-01-01 date.
    ''' </summary>
    Public Sub ResetalllastreportDates()
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.AddUpdate(prop.LastEndDateSent, #1/1/1900#)
        Me.PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.Update)

    End Sub
End Class
End Namespace
