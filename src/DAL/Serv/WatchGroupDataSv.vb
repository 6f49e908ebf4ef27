' Applies targeted UPDATE statements to watch-group data rows through one shared instance. Each
' method builds a JoinInfo with Where filters and AddUpdate assignments, then runs
' PerformActionQuery with the UPDATE query type. Rows are chosen by primary key or by
' MeterData_ID. The updates link fund-in and fund-out rows through TicketedFundsIn, Cash_In,
' TicketsOut, PreviousWGD_ID and MatchedFundInWGD_ID, or reassign session identifiers. Two methods
' use raw CASE expressions that fill a link only when it is missing and keep an existing one.
Imports Classes
Imports CR
Imports NMPApp.PlaySafe
Imports SqlLib

Namespace Serv
Public Class WatchGroupDataSv
    Inherits BaseService(Of OBJ.WatchGroupData)
    ''' <summary>
    ''' Sets both fund-in columns on one row in a single statement, so they always change together.
    ''' </summary>
    Public Sub UpdateTicketsandCashInWhenUnknown(tickets As Long, cash As Long, wgid As Long)
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.PrimaryKey, wgid)
        ji.AddUpdate(prop.TicketedFundsIn, tickets)
        ji.AddUpdate(prop.Cash_In, cash)
        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing



    End Sub
    ''' <summary>
    ''' Chooses rows by MeterData_ID, so every row sharing that meter data id is updated.
    ''' PreviousWGD_ID is overwritten with meteroutid every time, even when it is zero.
    ''' </summary>
    Public Sub UpdateTicketsandCashInForWGDin(tickets As Long, cash As Long, meteroutid As Long, meterDataIn As Long)

        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.MeterData_ID, meterDataIn)
        ji.AddUpdate(prop.TicketedFundsIn, tickets)
        ji.AddUpdate(prop.Cash_In, cash)
        ji.AddUpdate(prop.PreviousWGD_ID, meteroutid)

        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing



    End Sub
    ''' <summary>
    ''' TicketsOut is always overwritten. MatchedFundInWGD_ID becomes wgdinID only when it is
    ''' currently null; otherwise the ELSE branch writes the bracketed column back to itself,
    ''' keeping the earlier match.
    ''' </summary>
    Public Sub UpdateTicketsoutByPKs(tickets As Long, wgdoutID As Long, wgdinID As Long)
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.PrimaryKey, wgdoutID)
        ji.AddUpdate(prop.TicketsOut, tickets)
        Dim txt = prop.MatchedFundInWGD_ID & " = CASE WHEN " & prop.MatchedFundInWGD_ID & "  is null THEN " & wgdinID & " ELSE " & "[" & prop.MatchedFundInWGD_ID & "] END"
        ji.AddUpdate(txt)


        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing

    End Sub


    ''' <summary>
    ''' PreviousWGD_ID is filled only when wgdoutID is above 0 and the stored value equals 0. For
    ''' example, stored 0 with wgdoutID 42 becomes 42, while stored 17 stays 17. A null stored value
    ''' also stays, because null = 0 is not true in SQL, so the ELSE branch runs.
    ''' </summary>
    Public Sub UpdateTicketsinByPks(tickets As Long, cash As Long, wgdinID As Long, Optional wgdoutID As Long = 0)
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.PrimaryKey, wgdinID)
        ji.AddUpdate(prop.TicketedFundsIn, tickets)
        ji.AddUpdate(prop.Cash_In, cash)


        If wgdoutID > 0 Then
            Dim txt = prop.PreviousWGD_ID & " = CASE WHEN " & prop.PreviousWGD_ID & "  = 0 THEN " & wgdoutID & " ELSE " & "[" & prop.PreviousWGD_ID & "] END"
            ji.AddUpdate(txt)

        End If
        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing

    End Sub
    ''' <summary>
    ''' Chooses rows by MeterData_ID. A zero meterdataidin leaves MatchedFundInWGD_ID as it is; any
    ''' other value overwrites the existing match.
    ''' </summary>
    Public Sub UpdateTicketsOutforWGDout(tickets As Long, meterdataidOut As Long, meterdataidin As Long)
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.MeterData_ID, meterdataidOut)
        ji.AddUpdate(prop.TicketsOut, tickets)
        If meterdataidin <> 0 Then
            ji.AddUpdate(prop.MatchedFundInWGD_ID, meterdataidin)
        End If

        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing
    End Sub

#Region "SINGLETON STUFF"
    Private Shared _inst As WatchGroupDataSv
    ''' <summary>
    ''' Column names from WatchGroupData.Prop, used by every update in this class.
    ''' </summary>
    Private prop As OBJ.WatchGroupData.lProp
    Public Shared ReadOnly Property Inst As WatchGroupDataSv
        Get
            If _inst Is Nothing Then _inst = New WatchGroupDataSv
            Return _inst
        End Get
    End Property
    Private Sub New()
        prop = OBJ.WatchGroupData.Prop
    End Sub
#End Region

    ''' <summary>
    ''' Moves every row from the old long session id to the new one in a single statement.
    ''' </summary>
    Public Sub UpdateAllLongsessionids(newlongsessionid As Long, oldlongsesionid As Long)
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.LongSession_ID, oldlongsesionid)
        ji.AddUpdate(prop.LongSession_ID, newlongsessionid)
        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing
    End Sub
    Public Sub UpdateLongsessionid(wgdid As Long, longsessionid As Long)
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.PrimaryKey, wgdid)
        ji.AddUpdate(prop.LongSession_ID, longsessionid)
        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing
    End Sub
    ''' <summary>
    ''' Same rule as UpdateTicketsOutforWGDout, but the row is chosen by primary key: a nonzero
    ''' Wgdata_Id_in overwrites the match and zero leaves it.
    ''' </summary>
    Public Sub UpdateTicketsOut(tickets As Long, wgdIdOut As Long, Wgdata_Id_in As Long)

        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.PrimaryKey, wgdIdOut)
        ji.AddUpdate(prop.TicketsOut, tickets)
        If Wgdata_Id_in <> 0 Then
            ji.AddUpdate(prop.MatchedFundInWGD_ID, Wgdata_Id_in)
        End If

        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing

    End Sub
    ''' <summary>
    ''' Cash_In is derived as amc.TotalFundsIn minus tickets. For example, TotalFundsIn 500 and
    ''' tickets 200 give Cash_In 300, and tickets above the total give a negative value.
    ''' PreviousWGD_ID changes only when wgdIdout is above 0.
    ''' </summary>
    Public Sub UpdateTicketsIn(tickets As Long, wgdataid As Long, wgdIdout As Long, amc As OBJ.AACurrentMeterData)
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.PrimaryKey, wgdataid)
        ji.AddUpdate(prop.TicketedFundsIn, tickets)
        ji.AddUpdate(prop.Cash_In, amc.TotalFundsIn - tickets)
        If wgdIdout > 0 Then
            ji.AddUpdate(prop.PreviousWGD_ID, wgdIdout)
        End If
        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing
    End Sub


    Public Sub UpdateWGDticketsOut(wgdid As Long, ticketsout As Long)
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.PrimaryKey, wgdid)
        ji.AddUpdate(prop.TicketsOut, ticketsout)
        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing

    End Sub

    Public Sub UpdatePrevWgdataId(wgdidfound As Long, prevwgdataid As Long)
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.PrimaryKey, wgdidfound)
        ji.AddUpdate(prop.PreviousWGD_ID, prevwgdataid)
        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing
    End Sub

    Public Sub ZUpdatePreviousId(wgdid As Long, previousid As Long)
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.PrimaryKey, wgdid)
        ji.AddUpdate(prop.PreviousWGD_ID, previousid)
        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing
    End Sub
    Public Sub ZUpdateMemberIds(wgdid As Long, membersessionid As Long, memberDataId As Long)
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.PrimaryKey, wgdid)
        ji.AddUpdate(prop.MemberSession_ID, membersessionid)
        ji.AddUpdate(prop.MemberData_ID, memberDataId)
        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing
    End Sub
    Public Sub ZUpdateMemberSessionidId(wgdid As Long, membersessionid As Long)
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.PrimaryKey, wgdid)
        ji.AddUpdate(prop.MemberSession_ID, membersessionid)
        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing
    End Sub

    ''' <summary>
    ''' Returns every row, because no filter or order is added.
    ''' </summary>
    Public Function SampleFunction() As List(Of OBJ.WatchGroupData)
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        Return Me.GetListFromQuery(ji.GetMe)
    End Function

    Public Overrides Function SaveObject(obj As OBJ.WatchGroupData) As Boolean
        Return MyBase.SaveObject(obj)
    End Function
    Public Overloads Function SaveObject(obj As OBJ.WatchGroupData, TempSession_ID As Long) As Boolean
        Return MyBase.SaveObject(obj)
    End Function


    Public Sub UpdateMemberSessionID(WatchGroupData_ID As Long, MemberSession_ID As Long)

        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.PrimaryKey, WatchGroupData_ID)
        ji.AddUpdate(prop.MemberSession_ID, MemberSession_ID)
        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing

    End Sub

    ''' <summary>
    ''' Sets both ids in a single UPDATE on one row, so they cannot end up out of step.
    ''' </summary>
    Public Sub UpdateMemberSessionIDandMemdataId(WatchGroupData_ID As Long, MemberSession_ID As Long, MemberData_ID As Long)

        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.PrimaryKey, WatchGroupData_ID)
        ji.AddUpdate(prop.MemberSession_ID, MemberSession_ID)
        ji.AddUpdate(prop.MemberData_ID, MemberData_ID)
        Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        ji = Nothing

    End Sub

End Class
End Namespace
