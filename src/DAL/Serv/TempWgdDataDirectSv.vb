' Reads and updates watch-group data rows through the shared Inst instance, created on first use.
' The update methods find one row by WatchGroupData_ID or MeterData_ID and set ticket totals and
' the links between a funds-out row and its matching funds-in row. In most of them, a 0 link id
' leaves that link unchanged. The read methods filter by EGM, session, reset number or UpdateTime
' range, and several are generic so the same filters can fill other SqlObject types.
' Getbytempmeberid first gets member sessions from TempMemSessDirectSv and then loads the rows
' tied to them.
Imports DAL.OBJ
Imports SQLLib

Namespace Serv
Public Class TempWgdDataDirectSv
    Inherits BaseService(Of TempWGDataDirect)

    Private Shared _inst As TempWgdDataDirectSv
    Public Shared ReadOnly Property Inst As TempWgdDataDirectSv
        Get
            If IsNothing(_inst) Then
                _inst = New TempWgdDataDirectSv()
            End If
            Return _inst
        End Get
    End Property

    Private prop As TempWGDataDirect.lProp
    Private Sub New()
        prop = TempWGDataDirect.Prop
    End Sub

    ''' <summary>
    ''' Sets the long session id on the row with this WatchGroupData_ID.
    ''' </summary>
    Public Sub UpdateLongsessionid(wgdid As Long, longsessionid As Long)
        Dim j = GetNewJoin()
        j.Where(prop.WatchGroupData_ID, wgdid)
        j.AddUpdate(prop.LongSession_ID, longsessionid)
        PerformActionQuery(j.GetMe, SqlObject.JoinInfo.queryTypes.Action_Update)
        j = Nothing

    End Sub

    ''' <summary>
    ''' Records tickets on the funds-out row and, when Wgdata_Id_in is non-zero, links that row to
    ''' the matched funds-in row.
    ''' </summary>
    Public Sub UpdateTicketsOut(tickets As Long, WGDIdOut As Long, Wgdata_Id_in As Long)
        Dim j = GetNewJoin()
        j.Where(prop.WatchGroupData_ID, WGDIdOut)
        j.AddUpdate(prop.TicketsOut, tickets)
        If Wgdata_Id_in <> 0 Then j.AddUpdate(prop.MatchedFundInWGD_ID, Wgdata_Id_in)
        PerformActionQuery(j.GetMe, SqlObject.JoinInfo.queryTypes.Action_Update)
        j = Nothing

    End Sub
    ''' <summary>
    ''' Cash_In is the current meter's total funds in minus the ticketed part: TotalFundsIn 500 with
    ''' tickets 200 gives 300. A non-zero wgdIdout also sets the link to the previous funds-out row.
    ''' </summary>
    Public Sub UpdateTicketsIn(tickets As Long, wgdataidIn As Long, wgdIdout As Long, amc As AACurrentMeterData)
        Dim j = GetNewJoin()
        j.Where(prop.WatchGroupData_ID, wgdataidIn)
        j.AddUpdate(prop.TicketedFundsIn, tickets)
        j.AddUpdate(prop.Cash_In, amc.TotalFundsIn - tickets)
        If wgdIdout <> 0 Then j.AddUpdate(prop.PreviousWGD_ID, wgdIdout)
        PerformActionQuery(j.GetMe, SqlObject.JoinInfo.queryTypes.Action_Update)
        j = Nothing
    End Sub

    Public Sub UpdateWGDticketsOut(wgdid As Long, ticketsout As Long)
        Dim j = GetNewJoin()
        j.Where(prop.WatchGroupData_ID, wgdid)
        j.AddUpdate(prop.TicketsOut, ticketsout)
        PerformActionQuery(j.GetMe, SqlObject.JoinInfo.queryTypes.Action_Update)
        j = Nothing
    End Sub

    Public Sub UpdatePrevWgdataId(wgdidfound As Long, prevwgdataid As Long)
        Dim j = GetNewJoin()
        j.Where(prop.WatchGroupData_ID, wgdidfound)
        j.AddUpdate(prop.PreviousWGD_ID, prevwgdataid)
        PerformActionQuery(j.GetMe, SqlObject.JoinInfo.queryTypes.Action_Update)
        j = Nothing

    End Sub

    ''' <summary>
    ''' Each member-session primary key is narrowed to Integer with CInt before filtering on
    ''' MemberSession_ID; results come newest UpdateTime first.
    ''' </summary>
    Public Function Getbytempmeberid(Of t As {New, TempWGDataDirect})(tempmeberid As Long) As List(Of t)
        Dim tempmemsessions = TempMemSessDirectSv.Inst.GetbytempMemberid(tempmeberid)
        Dim lst As New List(Of Integer)
        For Each tm In tempmemsessions
            lst.Add(CInt(tm.PrimaryKey))
        Next
        Dim k = GetNewJoin(Of t)()
        k.WhereIn(prop.MemberSession_ID, lst)
        k.OrderDescending(prop.UpdateTime)
        Return GetListFromQuery(Of t)(k.GetMe)
    End Function
    Public Function ZGetview(Of t As {New, TempWGDataDirect})(startTime As Date, endtime As Date) As List(Of t)
        Dim k = GetNewJoin(Of t)()
        k.WhereGreaterorEqual(prop.UpdateTime, startTime)
        k.WhereLessorEqual(prop.UpdateTime, endtime)
        k.OrderDescending(prop.PrimaryKey)
        Return GetListFromQuery(Of t)(k.GetMe)
    End Function

    ''' <summary>
    ''' The raw SQL returns one row per EGM_ID with that EGM's latest UpdateTime, as a DataTable
    ''' rather than objects.
    ''' </summary>
    Public Function GetLatestByEmgm() As DataTable
        Dim h As New List(Of TempWGDataDirect)
        Dim k = GetNewJoin()
        Dim sql = "SELECT  EGM_ID, MAX(UpdateTime) As UpdateTime   From TempWGDatas Group By EGM_ID"
        Return GetDataTableFromsql(sql, 30)
    End Function
    ''' <summary>
    ''' Top 1 with a descending primary key gives the most recently inserted row for the EGM.
    ''' </summary>
    Public Function GetLatest(egm As EGM) As TempWGDataDirect
        Dim k = GetNewJoin()
        k.Top(1)
        k.Where(prop.EGM_ID, egm.PrimaryKey)
        k.OrderDescending(prop.PrimaryKey)
        Return GetOne(k.GetMe)
    End Function

    ''' <summary>
    ''' Deletes every row flagged IsTestData.
    ''' </summary>
    Public Sub DeleteTestData()
        Dim j = GetNewJoin()
        j.Where(prop.IsTestData, True)
        PerformActionQuery(j.GetMe, SqlObject.JoinInfo.queryTypes.Action_Delete)
        j = Nothing
    End Sub
    Public Function SampleFunction() As List(Of TempWGDataDirect)
        Dim j = GetNewJoin()
        Return GetListFromQuery(Of TempWGDataDirect)(j.GetMe)
    End Function

    Public Function ZGetBetween(egm As EGM, startTime As Date, endtime As Date) As List(Of TempWGDataDirect)
        Dim k = GetNewJoin()
        k.Where(prop.EGM_ID, egm.PrimaryKey)
        k.WhereGreaterorEqual(prop.UpdateTime, startTime)
        k.WhereLessorEqual(prop.UpdateTime, endtime)
        Return GetListFromQuery(Of TempWGDataDirect)(k.GetMe)
    End Function
    ''' <summary>
    ''' Searches the timeinminutes before dt, inclusive, for rows with exactly this Funds_Out amount
    ''' in a different session: dt 14:00 with 10 minutes covers 13:50 to 14:00.
    ''' </summary>
    Public Function ZSearchWatchAmountFundsOut(Of t As {New, TempWGDataDirect})(dt As Date, amount As Double, timeinminutes As Integer, sessionid As Long) As List(Of t)
        Dim k = GetNewJoin(Of t)()
        k.WhereGreaterorEqual(prop.UpdateTime, dt.AddMinutes(-timeinminutes))
        k.WhereLessorEqual(prop.UpdateTime, dt)
        k.Where(prop.Funds_Out, amount)
        k.WhereNotEqual(prop.Session_ID, sessionid)
        k.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(Of t)(k.GetMe)
    End Function
    Public Function ZGetBySession(sessionid As Long) As List(Of TempWGDataDirect)
        Dim k = GetNewJoin()
        k.Where(prop.Session_ID, sessionid)
        k.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(Of TempWGDataDirect)(k.GetMe)
    End Function
    ''' <summary>
    ''' t only has to be a SqlObject, but the filter and ordering still name this service's
    ''' Session_ID and primary-key columns whatever t is.
    ''' </summary>
    Public Function ZGetBySessionOf(Of t As {New, SqlObject})(sessionid As Long) As List(Of t)
        Dim k = GetNonInheritedJoin(Of t)()
        k.Where(prop.Session_ID, sessionid)
        k.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(Of t)(k.GetMe)
    End Function

    ''' <summary>
    ''' Reset numbers are matched inclusively at both ends for one EGM, in ascending primary-key
    ''' order.
    ''' </summary>
    Public Function ZWatchdataBetweenResets(Of t As {SqlObject, New})(resetstart As Long, resetend As Long, egmpk As Integer) As List(Of t)
        Dim j = GetNonInheritedJoin(Of t)()
        j.WhereGreaterorEqual(prop.ResetNo, resetstart)
        j.WhereLessorEqual(prop.ResetNo, resetend)
        j.Where(prop.EGM_ID, egmpk)
        j.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(Of t)(j.GetMe)
    End Function

    ''' <summary>
    ''' An egmpk of -1, the default, drops the EGM filter and returns rows from all EGMs.
    ''' </summary>
    Public Function ZWatchdataBetween(Of t As {SqlObject, New})(startdate As Date, enddate As Date, Optional egmpk As Integer = -1) As List(Of t)
        Dim j = GetNonInheritedJoin(Of t)()
        j.WhereGreaterorEqual(prop.UpdateTime, startdate)
        j.WhereLessorEqual(prop.UpdateTime, enddate)
        If egmpk <> -1 Then j.Where(prop.EGM_ID, egmpk)
        j.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(Of t)(j.GetMe)
    End Function

    Public Function ZWatchDataAtSession(Of t As {SqlObject, New})(sessionid As Long, egmpk As Integer) As List(Of t)
        Dim k = GetNonInheritedJoin(Of t)()
        k.Where(prop.Session_ID, sessionid)
        k.Where(prop.EGM_ID, egmpk)
        k.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(Of t)(k.GetMe)
    End Function
    ''' <summary>
    ''' Finds the funds-in row by MeterData_ID instead of WatchGroupData_ID and sets PreviousWGD_ID
    ''' with no zero check, unlike UpdateTicketsIn.
    ''' </summary>
    Public Sub UpdateTicketsInForWGDin(tickets As Long, meteroutid As Long, meterDataIn As Long)
        'Mar 2 2021 removed Cash in adjustment, it should be calculated instead
        Dim j = GetNewJoin()
        j.Where(prop.MeterData_ID, meterDataIn)
        j.AddUpdate(prop.TicketedFundsIn, tickets)
        j.AddUpdate(prop.PreviousWGD_ID, meteroutid)
        PerformActionQuery(j.GetMe, SqlObject.JoinInfo.queryTypes.Action_Update)
        j = Nothing
    End Sub
    ''' <summary>
    ''' The MeterData_ID counterpart of UpdateTicketsOut: the row is found by meterdataidOut, and
    ''' the match link is written only when meterdataidin is non-zero.
    ''' </summary>
    Public Sub UpdateTicketsOutforWGDout(tickets As Long, meterdataidOut As Long, meterdataidin As Long)
        Dim j = GetNewJoin()
        j.Where(prop.MeterData_ID, meterdataidOut)
        j.AddUpdate(prop.TicketsOut, tickets)
        If meterdataidin <> 0 Then j.AddUpdate(prop.MatchedFundInWGD_ID, meterdataidin)
        PerformActionQuery(j.GetMe, SqlObject.JoinInfo.queryTypes.Action_Update)
        j = Nothing

    End Sub

End Class
End Namespace
