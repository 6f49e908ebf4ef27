' Queries and bulk-updates alert rows through one shared instance reached by Inst. Most reads
' build a join that can chain alert to EGM, machine group and site, then add filters and sort
' orders. Some checks are written as raw SQL text because they compare computed fund amounts. The
' update and delete helpers act on every row that matches and return nothing.
Imports SQLLib.SqlObject
Imports DAL.OBJ
Imports NMPApp
Imports SQLLib
Imports CR

Namespace Serv
Public Class AlertDataSv : Inherits BaseService(Of AlertData)
    Private Shared _inst As AlertDataSv
    Private prop As AlertData.lProp = AlertData.Prop
    Public Shared ReadOnly Property Inst() As AlertDataSv
        Get
            If _inst Is Nothing Then _inst = New AlertDataSv
            Return _inst
        End Get
    End Property
    Private Sub New()
    End Sub
    ''' <summary>
    ''' Moves every alert from the old session to the new one in a single UPDATE, so no rows are
    ''' loaded into memory.
    ''' </summary>
    Public Overridable Sub UpdateLongsessionIds(newsessionid As Long, oldsessionid As Long)
        Dim sqldata As JoinInfo = GetNewJoin()
        sqldata.Where(prop.LongSession_ID, oldsessionid)
        sqldata.AddUpdate(prop.LongSession_ID, newsessionid)
        PerformActionQuery(sqldata.GetMe, JoinInfo.queryTypes.dbUpdate)
        sqldata = Nothing
    End Sub
    Public Function GetIlgaAlerts() As List(Of AlertData)
        Dim sqldata As JoinInfo = GetNewJoin()
        sqldata.Where(prop.Severity, AlertdataSeverity.Ilga)
        sqldata.OrderDescending(prop.PrimaryKey)

        ' comment ilgas for no electronic funds in  
        sqldata.Where(prop.ElectronicFundsIn & "<> 0 or " & prop.TotalFundsIn & "<> 0")
        Return GetListFromQuery(sqldata.GetMe)
    End Function

    Public Function FindIlgaswherefundsinis100Ticketsin() As List(Of AlertData)
        ' where tickets in =100% of total ins
        Dim strsql As String
        ' Worked example: TotalFundsIn 10 and TicketedFundsIn 980 give abs(1000 - 980) = 20, which
        ' is within 50, so the alert matches. TicketedFundsIn 900 gives 100, so the alert does not
        ' match. Severity is compared as the raw value 4.
        strsql = " (TotalFundsIn > 0 ) AND abs(TotalFundsIn * 100 - TicketedFundsIn) <= 50 AND (Severity = 4) "
        Dim sqldata As JoinInfo = GetNewJoin()
        sqldata.Where(strsql)
        Return GetListFromQuery(sqldata.GetMe)

    End Function

    Public Function FindBadIlgas() As List(Of AlertData)
        Dim strsql As String
        ' Worked example: TotalFundsIn 100, TotalFundsOut 1000, ElectronicFundsIn 200 and
        ' TicketedFundsIn 100 give (1000 - 200 - 100) * .3 = 210. Since 100 < 210, the alert
        ' matches. A TotalFundsIn of 90000 or more is excluded.
        strsql = "(TotalFundsIn > 0 and TotalFundsIn <  90000)  " &
            "AND (TotalFundsIn < (TotalFundsOut - ElectronicFundsIn - TicketedFundsIn) * .3) " &
            "AND (Severity = 4)"
        Dim sqldata As JoinInfo = GetNewJoin()
        sqldata.Where(strsql)
        Return GetListFromQuery(sqldata.GetMe)

    End Function

    ''' <summary>
    ''' Returns Nothing when the alert is missing or lacks the EGM, machine group and site chain.
    ''' Otherwise the misc alert parent is loaded by its own key lookup, which the non-generic
    ''' overload does not do.
    ''' </summary>
    Public Function GetParents(Of t As {New, AlertData})(ad As AlertData) As AlertData
        Dim sqldata As JoinInfo(Of t) = GetNewJoin(Of t)()
        sqldata.InnerJoin(prop.EGM_Parent).InnerJoin(EGM.Prop.MachineGroup_Parent).InnerJoin(MachineGroup.Prop.Site_Parent)
        sqldata.Where(prop.PrimaryKey, ad.PrimaryKey)
        Dim ad1 As AlertData = GetOne(sqldata.GetMe)
        If ad1 Is Nothing Then Return Nothing
        ad1.AMLMiscAlert_Parent = AMLMiscAlert.DB.GetOneByPk(Of AMLMiscAlert)(ad1.AMLMiscAlert_ID)
        Return ad1
    End Function

    Public Function GetParents(ad As AlertData) As AlertData
        Dim sqldata As JoinInfo = GetNewJoin()
        sqldata.InnerJoin(prop.EGM_Parent).InnerJoin(EGM.Prop.MachineGroup_Parent).InnerJoin(MachineGroup.Prop.Site_Parent)
        sqldata.Where(prop.PrimaryKey, ad.PrimaryKey)
        Dim ad1 As AlertData = GetOne(sqldata.GetMe)
        Return ad1
    End Function
    ''' <summary>
    ''' Sets LastWgd_ID on every alert whose LastMeterData_ID is this meter data's key.
    ''' </summary>
    Public Sub UpdateLastWddataid(amc As AACurrentMeterData, wgdid As Long)
        Dim sqldata As JoinInfo = GetNewJoin()
        sqldata.AddUpdate(prop.LastWgd_ID, wgdid)
        sqldata.Where(prop.LastMeterData_ID, amc.PrimaryKey)
        PerformActionQuery(sqldata.GetMe, JoinInfo.queryTypes.dbUpdate)
        sqldata = Nothing
    End Sub
    Public Sub UpdateAlertDatasessionpks()

        ' Copies Session_ID into SessionPKS only where it is still NULL, so running it again
        ' leaves rows that are already filled untouched.
        Dim strupdate As String = "UPDATE       AlertDatas"
        strupdate &= " SET     SessionPKS = Session_ID"
        strupdate &= " WHERE   (SessionPKS IS NULL)"
        PerformsqlNonquery(strupdate)
    End Sub

    ''' <summary>
    ''' Deletes every alert tied to the EGM in one statement.
    ''' </summary>
    Public Sub DeletFromEGM(egm As EGM)
        Dim sqldata As JoinInfo = GetNewJoin()
        sqldata.Where(prop.EGM_Parent, egm)
        PerformActionQuery(sqldata.GetMe, JoinInfo.queryTypes.dbDelete)
        'Records Deleted
        sqldata = Nothing
    End Sub
    Public Function GetAlertsAfter(dt As Date) As List(Of AlertData)
        Dim sqldata As JoinInfo = GetNewJoin()
        ' Inclusive bound: alerts updated exactly at dt are returned.
        sqldata.WhereGreaterorEqual(prop.updatedTime, dt)
        Return GetListFromQuery(sqldata.GetMe)
    End Function
    Public Function SampleFunction() As List(Of AlertData)
        Dim sqldata As JoinInfo = GetNewJoin()
        Return GetListFromQuery(sqldata.GetMe)
    End Function

    Public Function ZGetMewithParent(ad As AlertData) As AlertData
        Dim sqldata As JoinInfo = GetNewJoin()
        sqldata.Where(prop.PrimaryKey, ad.PrimaryKey)
        ' The inner join excludes an alert that has no matching EGM row.
        sqldata.InnerJoin(prop.EGM_Parent)
        Return GetOne(sqldata.GetMe)

    End Function
    ''' <summary>
    ''' A given severity list takes precedence over ViewILGAalerts. For example, passing [Ilga] with
    ''' ViewILGAalerts False still returns Ilga alerts. ILGA alerts are dropped only when lst is
    ''' Nothing and the flag is False.
    ''' </summary>
    Public Function AlertDataBetweenDesc(Of t As {New, AlertData})(
                                         startdate As Date,
                                         enddate As Date, Optional lst As List(Of AlertdataReportSeverity) = Nothing,
                                         Optional sitepks As List(Of Integer) = Nothing, Optional ViewILGAalerts As Boolean = True) As List(Of t)
        Dim sqldata As JoinInfo(Of t) = GetNewJoin(Of t)()
        With sqldata.InnerJoin(prop.EGM_Parent)
            .InnerJoin(EGM.Prop.MachineGroup_Parent)
            With .InnerJoin(EGM.Prop.Site_Parent)
                .OrderAscending(Site.Prop.SiteName)
                ' An empty or missing site list leaves every site in.
                If Not sitepks Is Nothing AndAlso sitepks.Count > 0 Then
                    .WhereIn(Site.Prop.PrimaryKey, sitepks)

                End If
            End With
        End With

        ' Both ends are inclusive, so an alert read exactly at startdate or at enddate is
        ' included.
        sqldata.WhereGreaterorEqual(prop.ReadTime, startdate)
        sqldata.WhereLessorEqual(prop.ReadTime, enddate)
        If lst Is Nothing Then
            If Not ViewILGAalerts Then
                sqldata.WhereNotEqual(prop.Severity, AlertdataReportSeverity.Ilga)
            End If
        Else
            sqldata.WhereIn(prop.Severity, lst)

        End If

        sqldata.OrderDescending(prop.PrimaryKey) 'Get most recent data.
        Return GetListFromQuery(sqldata.GetMe)
    End Function

    Public Function AlertDataBetweenDesc(startdate As Date,
                     enddate As Date, Optional lst As List(Of AlertdataReportSeverity) = Nothing, Optional sitepks As List(Of Integer) = Nothing) As List(Of AlertData)
        Dim sqldata As JoinInfo = GetNewJoin()
        With sqldata.InnerJoin(prop.EGM_Parent)
            .InnerJoin(EGM.Prop.MachineGroup_Parent)
            With .InnerJoin(EGM.Prop.Site_Parent)
                .OrderAscending(Site.Prop.SiteName)
                If Not sitepks Is Nothing AndAlso sitepks.Count > 0 Then
                    .WhereIn(Site.Prop.PrimaryKey, sitepks)
                End If
            End With
        End With

        sqldata.WhereGreaterorEqual(prop.ReadTime, startdate)
        sqldata.WhereLessorEqual(prop.ReadTime, enddate)
        ' Unlike the generic overload, this one has no ILGA switch; without a list, every severity
        ' is returned.
        If Not lst Is Nothing Then sqldata.WhereIn(prop.Severity, lst)

        sqldata.OrderDescending(prop.PrimaryKey) 'Get most recent data.
        Return GetListFromQuery(sqldata.GetMe)

    End Function

    Public Function AlertDataBetweenasc(startdate As Date, enddate As Date) As List(Of AlertData)
        Dim sqldata As JoinInfo = GetNewJoin()
        With sqldata.InnerJoin(prop.EGM_Parent)

            .InnerJoin(EGM.Prop.MachineGroup_Parent)
            With .InnerJoin(EGM.Prop.Site_Parent)
                .OrderAscending(Site.Prop.SiteName)
            End With
        End With
        sqldata.WhereGreaterorEqual(prop.ReadTime, startdate)
        sqldata.WhereLessorEqual(prop.ReadTime, enddate)

        sqldata.OrderDescending(prop.PrimaryKey) 'Get most recent data.
        Return GetListFromQuery(sqldata.GetMe)
    End Function
    Public Function ZGgetBySession(sessionId As Long) As List(Of AlertData)
        Dim sqldata As JoinInfo = GetNewJoin()
        sqldata.Where(prop.Session_ID, sessionId)
        Return GetListFromQuery(sqldata.GetMe)
    End Function
End Class
End Namespace
