' Reads and updates TempWGDataDirect watch-data rows through the inherited join builder, with one
' shared instance from Inst. The update methods link fund-in and fund-out rows by writing ticket
' totals and cross-reference ids, keyed either by WatchGroupData_ID or by MeterData_ID. The read
' methods filter by EGM, session, time window or reset range. The generic ones let the caller
' choose the returned row type while still filtering on this service's columns. Getbytempmeberid
' first asks TempMemSessDirectSv for a member's sessions and then matches on their keys.
Imports SQLLib
Namespace Serv
Public Class TempWgdDataDirectSv
    Inherits BaseService(Of OBJ.TempWGDataDirect)
    Public Shared ReadOnly Property Inst As TempWgdDataDirectSv
        Get
            If _inst Is Nothing Then _inst = New TempWgdDataDirectSv
            Return _inst
        End Get
    End Property
    Private Shared _inst As TempWgdDataDirectSv

    Private prop As OBJ.TempWGDataDirect.lProp
    Private Sub New()
        MyBase.New
        prop = OBJ.TempWGDataDirect.Prop

    End Sub

    Public Sub UpdateLongsessionid(wgdid As Long, longsessionid As Long)
        Dim join = GetNewJoin()
        ' Every row with that WatchGroupData_ID gets the long session id.
        join.Where(prop.WatchGroupData_ID, wgdid)
        join.AddUpdate(prop.LongSession_ID, longsessionid)
        PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
    End Sub

    Public Sub UpdateTicketsOut(tickets As Long, WGDIdOut As Long, Wgdata_Id_in As Long)
        Dim join = GetNewJoin()
        join.Where(prop.WatchGroupData_ID, WGDIdOut)
        join.AddUpdate(prop.TicketsOut, tickets)
        ' A zero in-id means no match was given, so MatchedFundInWGD_ID is left as it is rather
        ' than overwritten with 0.
        If Not Wgdata_Id_in = 0 Then
            join.AddUpdate(prop.MatchedFundInWGD_ID, Wgdata_Id_in)
        End If
        PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
    End Sub
    Public Sub UpdateTicketsIn(tickets As Long, wgdataidIn As Long, wgdIdout As Long, amc As OBJ.AACurrentMeterData)
        Dim join = GetNewJoin()
        join.Where(prop.WatchGroupData_ID, wgdataidIn)
        join.AddUpdate(prop.TicketedFundsIn, tickets)
        ' The cash part is total funds in minus the ticketed part: with TotalFundsIn 500 and
        ' tickets 200, Cash_In becomes 300.
        join.AddUpdate(prop.Cash_In, amc.TotalFundsIn - tickets)
        ' As above, a zero out-id skips the PreviousWGD_ID link.
        If Not wgdIdout = 0 Then
            join.AddUpdate(prop.PreviousWGD_ID, wgdIdout)
        End If
        PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
    End Sub

    Public Sub UpdateWGDticketsOut(wgdid As Long, ticketsout As Long)
        Dim join = GetNewJoin()
        join.Where(prop.WatchGroupData_ID, wgdid)
        join.AddUpdate(prop.TicketsOut, ticketsout)

        PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
    End Sub

    Public Sub UpdatePrevWgdataId(wgdidfound As Long, prevwgdataid As Long)

        Dim join = GetNewJoin()
        join.Where(prop.WatchGroupData_ID, wgdidfound)
        join.AddUpdate(prop.PreviousWGD_ID, prevwgdataid)
        PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
    End Sub


    Public Function Getbytempmeberid(Of t As {OBJ.TempWGDataDirect, New})(tempmeberid As Long) As List(Of t)

        ' Works in two steps: it collects the primary keys of the member's session rows, then
        ' fetches watch data whose MemberSession_ID is among them, newest UpdateTime first.
        Dim lstsessiondirect = TempMemSessDirectSv.Inst.GetbytempMemberid(tempmeberid)
        Dim lstsessionid As New List(Of Integer)
        For Each sessd In lstsessiondirect
            lstsessionid.Add(sessd.PrimaryKey)
        Next

        Dim join2 = GetNewJoin(Of t)()
        join2.WhereIn(prop.MemberSession_ID, lstsessionid)

        join2.OrderDescending(prop.UpdateTime)
        Return GetListFromQuery(join2.GetMe)

    End Function
    'gets watch data between given dates
    Public Function ZGetview(Of t As {OBJ.TempWGDataDirect, New})(startTime As Date, endtime As Date) As List(Of t)
        Dim join = GetNewJoin(Of t)()
        join.WhereGreaterorEqual(prop.UpdateTime, startTime)
        join.WhereLessorEqual(prop.UpdateTime, endtime)
        join.OrderDescending(prop.PrimaryKey)
        Return GetListFromQuery(join.GetMe)

    End Function
    Public Function GetLatestByEmgm() As DataTable

        Dim lst As New List(Of OBJ.TempWGDataDirect)
        Dim join = GetNewJoin()
        ' Raw SQL goes around the join builder and names the TempWGDatas table directly; grouping
        ' gives one row per EGM_ID with its latest UpdateTime, returned as a DataTable rather than
        ' objects.
        Dim sql = "SELECT  EGM_ID, MAX(UpdateTime) As UpdateTime   From TempWGDatas Group By EGM_ID"
        Return GetDataTableFromsql(sql)

    End Function
    Public Function GetLatest(egm As OBJ.EGM) As OBJ.TempWGDataDirect
        Dim join = GetNewJoin()
        ' Top 1 with descending primary key gives the EGM's row with the highest key, returned
        ' through GetOne.
        join.Top(1)
        join.Where(prop.EGM_ID, egm.PrimaryKey)
        join.OrderDescending(prop.PrimaryKey)
        Return GetOne(join.GetMe)

    End Function
    Public Sub DeleteTestData()
        Dim join = GetNewJoin()
        ' Deletes every row flagged IsTestData, with no other condition.
        join.Where(prop.IsTestData, True)
        PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Delete)
    End Sub

    Public Function SampleFunction() As List(Of OBJ.TempWGDataDirect)
        Dim join = GetNewJoin()
        Return GetListFromQuery(join.GetMe)

    End Function
    'gets watch data between given dates
    Public Function ZGetBetween(egm As OBJ.EGM, startTime As Date, endtime As Date) As List(Of OBJ.TempWGDataDirect)
        Dim join = GetNewJoin()
        join.Where(prop.EGM_ID, egm.PrimaryKey)
        join.WhereGreaterorEqual(prop.UpdateTime, startTime)
        join.WhereLessorEqual(prop.UpdateTime, endtime)
        Return GetListFromQuery(join.GetMe)
    End Function

    'search for watch data am events happened with in n
    Public Function ZSearchWatchAmountFundsOut(Of t As {OBJ.TempWGDataDirect, New})(dt As Date, amount As Double, timeinminutes As Integer, sessionid As Long) As List(Of t)

        Dim join = GetNewJoin(Of t)()
        ' Looks back timeinminutes from dt: with dt 14:30 and 10 minutes, it matches rows updated
        ' from 14:20 to 14:30 whose Funds_Out equals amount and whose session differs from
        ' sessionid.
        join.WhereGreaterorEqual(prop.UpdateTime, dt.AddMinutes(-timeinminutes))
        join.WhereLessorEqual(prop.UpdateTime, dt)
        join.Where(prop.Funds_Out, amount)
        join.WhereNotEqual(prop.Session_ID, sessionid)
        join.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(join.GetMe)

    End Function

    Public Function ZGetBySession(sessionid As Long) As List(Of OBJ.TempWGDataDirect)
        Dim join = GetNewJoin()
        join.Where(prop.Session_ID, sessionid)
        join.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(join.GetMe)
    End Function

    Public Function ZGetBySessionOf(Of t As {SQLLib.SqlObject, New})(sessionid As Long) As List(Of t)
        ' Same filter as ZGetBySession, but the caller picks the row type through
        ' GetNonInheritedJoin.
        Dim join = GetNonInheritedJoin(Of t)()
        join.Where(prop.Session_ID, sessionid)
        join.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(join.GetMe)
    End Function

    Public Function ZWatchdataBetweenResets(Of t As {SQLLib.SqlObject, New})(resetstart As Long, resetend As Long, egmpk As Integer) As List(Of t)
        Dim join = GetNonInheritedJoin(Of t)()
        ' Reset numbers are matched from resetstart to resetend for one EGM, oldest key first.
        join.WhereGreaterorEqual(prop.ResetNo, resetstart)
        join.WhereLessorEqual(prop.ResetNo, resetend)
        join.Where(prop.EGM_ID, egmpk)
        join.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(join.GetMe)
    End Function
    Public Function ZWatchdataBetween(Of t As {SQLLib.SqlObject, New})(startdate As Date, enddate As Date, Optional egmpk As Integer = -1) As List(Of t)
        Dim join = GetNonInheritedJoin(Of t)()
        join.WhereGreaterorEqual(prop.UpdateTime, startdate)
        join.WhereLessorEqual(prop.UpdateTime, enddate)
        ' -1 means no EGM filter: left at the default, rows from every EGM in the date range are
        ' returned.
        If Not egmpk = -1 Then
            join.Where(prop.EGM_ID, egmpk)
        End If
        join.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(join.GetMe)
    End Function
    Public Function ZWatchDataAtSession(Of t As {SQLLib.SqlObject, New})(sessionid As Long, egmpk As Integer) As List(Of t)
        Dim join = GetNonInheritedJoin(Of t)()
        join.Where(prop.Session_ID, sessionid)
        join.Where(prop.EGM_ID, egmpk)
        join.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(join.GetMe)
    End Function

    Public Sub UpdateTicketsInForWGDin(tickets As Long, meteroutid As Long, meterDataIn As Long)

        Dim join = GetNewJoin()
        ' Keyed by MeterData_ID rather than WatchGroupData_ID, unlike UpdateTicketsIn, and
        ' PreviousWGD_ID is written without a zero check.
        join.Where(prop.MeterData_ID, meterDataIn)
        join.AddUpdate(prop.TicketedFundsIn, tickets)
        join.AddUpdate(prop.PreviousWGD_ID, meteroutid)
        PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
    End Sub
    Public Sub UpdateTicketsOutforWGDout(tickets As Long, meterdataidOut As Long, meterdataidin As Long)
        Dim join = GetNewJoin()
        join.Where(prop.MeterData_ID, meterdataidOut)
        join.AddUpdate(prop.TicketsOut, tickets)
        ' A zero in-id leaves MatchedFundInWGD_ID unchanged, as in UpdateTicketsOut.
        If Not meterdataidin = 0 Then
            join.AddUpdate(prop.MatchedFundInWGD_ID, meterdataidin)
        End If
        PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
    End Sub

End Class
End Namespace
