' Queries and bulk-updates AlertData rows through one shared instance. Most methods build a join
' with GetNewJoin, add filters and joins, and pass the result of GetMe to GetOne, GetListFromQuery
' or PerformActionQuery. A few pass raw SQL text instead. The report queries join each alert to
' its EGM, that EGM's machine group and its site, then filter by read time, severity and site
' keys. Several methods rewrite foreign keys in bulk, such as moving alerts from one long session
' to another.
Imports System.Data.SqlClient

Namespace Serv
Public Class AlertDataSv
    Inherits BaseService(Of OBJ.AlertData)
    Private Shared _inst As AlertDataSv

    Private prop As OBJ.AlertData.lProp

    Public Shared ReadOnly Property Inst() As AlertDataSv
        Get
            If _inst Is Nothing Then _inst = New AlertDataSv
            Return _inst
        End Get
    End Property
    ''' <summary>
    ''' Moves every alert on oldsessionid to newsessionid in one UPDATE. If no rows match, nothing
    ''' changes.
    ''' </summary>
    Public Sub UpdateLongsessionIds(newsessionid As Long, oldsessionid As Long)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.Where(prop.LongSession_ID, oldsessionid)
        sqldata.AddUpdate(prop.LongSession_ID, newsessionid)
        MyBase.PerformActionQuery(sqldata.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.UpdateT)
        sqldata = Nothing
    End Sub
    Private Sub New()
        prop = OBJ.AlertData.Prop
    End Sub
    Public Function FindIlgaswherefundsinis100Ticketsin() As List(Of OBJ.AlertData)
        ' Matches severity-4 alerts where TotalFundsIn times 100 is within 50 of TicketedFundsIn.
        ' For example, TotalFundsIn 12 and TicketedFundsIn 1230 give abs(1200 - 1230) = 30, which
        ' matches.
        Dim s As String = " (TotalFundsIn > 0 ) AND abs(TotalFundsIn * 100 - TicketedFundsIn) <= 50 AND (Severity = 4) "
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.Where(s)
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function
    Public Function FindBadIlgas() As List(Of OBJ.AlertData)
        Dim s As String
        ' Example: TotalFundsIn 100, TotalFundsOut 1000 and both other funds at 0 give 1000 * .3 =
        ' 300. Since 100 < 300 the row is returned, provided TotalFundsIn is also above 0 and
        ' under 90000 and severity is 4.
        s = "(TotalFundsIn > 0 and TotalFundsIn <  90000)  AND (TotalFundsIn < (TotalFundsOut - ElectronicFundsIn - TicketedFundsIn) * .3) AND (Severity = 4)"
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.Where(s)
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function
    ''' <summary>
    ''' Loads the row as type t with its EGM, machine group and site. It then fills
    ''' AMLMiscAlert_Parent with a separate lookup by AMLMiscAlert_ID, and returns Nothing when no
    ''' row has ad's key.
    ''' </summary>
    Public Function GetParents(Of t As {New, OBJ.AlertData})(ad As OBJ.AlertData) As OBJ.AlertData

        Dim sqldata As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        sqldata.InnerJoin(prop.EGM_Parent).InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent).InnerJoin(OBJ.MachineGroup.Prop.Site_Parent)
        sqldata.Where(prop.PrimaryKey, ad.PrimaryKey)
        Dim oneo = MyBase.GetOne(sqldata.GetMe)
        If oneo IsNot Nothing Then oneo.AMLMiscAlert_Parent = OBJ.AMLMiscAlert.DB.GetOneByPk(Of OBJ.AMLMiscAlert)(oneo.AMLMiscAlert_ID)
        Return oneo
    End Function
    ''' <summary>
    ''' Uses the same joins as the generic overload but skips the misc-alert lookup.
    ''' </summary>
    Public Function GetParents(ad As OBJ.AlertData) As OBJ.AlertData
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.InnerJoin(prop.EGM_Parent).InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent).InnerJoin(OBJ.MachineGroup.Prop.Site_Parent)
        sqldata.Where(prop.PrimaryKey, ad.PrimaryKey)
        Return MyBase.GetOne(sqldata.GetMe)
    End Function
    ''' <summary>
    ''' Sets LastWgd_ID to wgdid on every alert whose LastMeterData_ID equals the given meter data's
    ''' key.
    ''' </summary>
    Public Sub UpdateLastWddataid(amc As OBJ.AACurrentMeterData, ByVal wgdid As Long)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin()

        sqldata.AddUpdate(prop.LastWgd_ID, wgdid)
        sqldata.Where(prop.LastMeterData_ID, amc.PrimaryKey)
        MyBase.PerformActionQuery(sqldata.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.UpdateT)
        sqldata = Nothing
    End Sub


    ''' <summary>
    ''' Copies Session_ID into SessionPKS only where SessionPKS is still null, so rows already
    ''' filled are left as they are.
    ''' </summary>
    Public Sub UpdateAlertDatasessionpks()
        Dim sqlom As String = "UPDATE       AlertDatas"
        sqlom &= " SET     SessionPKS = Session_ID"
        sqlom &= " WHERE   (SessionPKS IS NULL)"
        MyBase.PerformsqlNonquery(sqlom)
    End Sub

    ''' <summary>
    ''' Deletes every alert belonging to the given EGM in one statement.
    ''' </summary>
    Public Sub DeletFromEGM(egm As OBJ.EGM)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.Where(prop.EGM_Parent, egm)
        MyBase.PerformActionQuery(sqldata.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.DeleteT)
        sqldata = Nothing
    End Sub
    Public Function GetAlertsAfter(ByVal dt As Date) As List(Of OBJ.AlertData)

        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin

        ' The bound is inclusive: an alert updated exactly at dt is returned.
        sqldata.WhereGreaterorEqual(prop.updatedTime, dt)
        Return MyBase.GetListFromQuery(sqldata.GetMe)

    End Function
    Public Function SampleFunction() As List(Of OBJ.AlertData)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

    Public Function ZGetMewithParent(ad As OBJ.AlertData) As OBJ.AlertData
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.Where(prop.PrimaryKey, ad.PrimaryKey)
        sqldata.InnerJoin(prop.EGM_Parent)
        Return MyBase.GetOne(sqldata.GetMe)
    End Function

#Region "Helper Methods"
    ''' <summary>
    ''' The inner joins drop alerts lacking an EGM, machine group or site. Site keys filter only
    ''' when the list has items, so an empty or missing list means all sites. A Nothing severity
    ''' list skips severity filtering, but an empty list is still passed to WhereIn. Both ReadTime
    ''' bounds are inclusive.
    ''' </summary>
    Public Function AlertDataBetweenDesc(Of t As {New, OBJ.AlertData})(startdate As Date, enddate As Date, Optional lst As List(Of NMPApp.AlertdataReportSeverity) = Nothing, Optional sitepks As List(Of Integer) = Nothing) As List(Of t)
        Dim sqldata As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)
        Dim sj1 As SQLLib.SqlObject.JoinInfo = sqldata.InnerJoin(prop.EGM_Parent)
        sj1.InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent)
        Dim sj As SQLLib.SqlObject.JoinInfo = sj1.InnerJoin(OBJ.EGM.Prop.Site_Parent)
        sj.OrderAscending(OBJ.Site.Prop.SiteName)
        If sitepks IsNot Nothing AndAlso sitepks.Count > 0 Then
            sj.WhereIn(OBJ.Site.Prop.PrimaryKey, sitepks)
        End If
        sj = Nothing
        sqldata.WhereGreaterorEqual(prop.ReadTime, startdate)
        sqldata.WhereLessorEqual(prop.ReadTime, enddate)
        If lst IsNot Nothing Then
            sqldata.WhereIn(prop.Severity, lst)
        End If
        sqldata.OrderDescending(prop.PrimaryKey)
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function
    ''' <summary>
    ''' Runs the same query as the generic overload but returns base AlertData objects.
    ''' </summary>
    Public Function AlertDataBetweenDesc(startdate As Date, enddate As Date, Optional lst As List(Of NMPApp.AlertdataReportSeverity) = Nothing, Optional sitepks As List(Of Integer) = Nothing) As List(Of OBJ.AlertData)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Dim sj1 As SQLLib.SqlObject.JoinInfo = sqldata.InnerJoin(prop.EGM_Parent)
        sj1.InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent)
        Dim sj As SQLLib.SqlObject.JoinInfo = sj1.InnerJoin(OBJ.EGM.Prop.Site_Parent)
        sj.OrderAscending(OBJ.Site.Prop.SiteName)
        If sitepks IsNot Nothing AndAlso sitepks.Count > 0 Then
            sj.WhereIn(OBJ.Site.Prop.PrimaryKey, sitepks)
        End If
        sj = Nothing
        sqldata.WhereGreaterorEqual(prop.ReadTime, startdate)
        sqldata.WhereLessorEqual(prop.ReadTime, enddate)
        If lst IsNot Nothing Then
            sqldata.WhereIn(prop.Severity, lst)
        End If
        sqldata.OrderDescending(prop.PrimaryKey)
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

    ''' <summary>
    ''' Orders the same way as AlertDataBetweenDesc, by site name and descending key, and takes no
    ''' severity or site filters.
    ''' </summary>
    Public Function AlertDataBetweenasc(startdate As Date, enddate As Date) As List(Of OBJ.AlertData)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Dim sj1 As SQLLib.SqlObject.JoinInfo = sqldata.InnerJoin(prop.EGM_Parent)
        sj1.InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent)
        sj1.InnerJoin(OBJ.EGM.Prop.Site_Parent).OrderAscending(OBJ.Site.Prop.SiteName)

        sqldata.WhereGreaterorEqual(prop.ReadTime, startdate)
        sqldata.WhereLessorEqual(prop.ReadTime, enddate)
        sqldata.OrderDescending(prop.PrimaryKey)
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

    ''' <summary>
    ''' Returns all alerts with the given Session_ID, without parent joins.
    ''' </summary>
    Public Function ZGgetBySession(ByVal sessionId As Long) As List(Of OBJ.AlertData)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.Where(prop.Session_ID, sessionId)

        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

#End Region

End Class

End Namespace
