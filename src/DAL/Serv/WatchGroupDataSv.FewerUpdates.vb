Imports System.ComponentModel.DataAnnotations.Schema
Imports DAL.OBJ
Imports NMPApp.PlaySafe
Imports SQLLib



Namespace Serv

    ''' <summary>
    ''' Writes column changes to WatchGroupData rows without loading them first. Each method gets a
    ''' join from GetNewJoin, adds one Where filter and one or more AddUpdate assignments, then
    ''' passes the join to PerformActionQuery as an Update. Nine update methods match on the primary
    ''' key, and two match on MeterData_ID. Column references come from prop, which the private
    ''' constructor fills, so callers go through Inst to get an instance. Both SaveObject overloads
    ''' hand off to the base save.
    ''' </summary>
    Public Class WatchGroupDataSv
        Inherits BaseService(Of WatchGroupData)
        ''' <summary>
        ''' Matches rows on MeterData_ID rather than the primary key, so every row sharing that
        ''' meter id is updated.
        ''' </summary>
        Public Sub UpdateTicketsInForWGDin(tickets As Long, meteroutid As Long, meterDataIn As Long)
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Where(prop.MeterData_ID, meterDataIn)
            join.AddUpdate(prop.TicketedFundsIn, tickets)
            ' meteroutid is written to PreviousWGD_ID whatever its value, while UpdateTicketsIn
            ' writes it only when positive.
            join.AddUpdate(prop.PreviousWGD_ID, meteroutid)
            ' The filter and both assignments are sent together in one update, so every matched
            ' row gets both columns at once.
            PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            join = Nothing
        End Sub


        ''' <summary>
        ''' Also keyed on MeterData_ID. A meterdataidin of 0 leaves the existing match link
        ''' unchanged.
        ''' </summary>
        Public Sub UpdateTicketsOutforWGDout(tickets As Long, meterdataidOut As Long, meterdataidin As Long)
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Where(prop.MeterData_ID, meterdataidOut)
            join.AddUpdate(prop.TicketsOut, tickets)
            ' Zero is the only skipped value; a negative meterdataidin is still written as the
            ' match.
            If meterdataidin <> 0 Then
                join.AddUpdate(prop.MatchedFundInWGD_ID, meterdataidin)
            End If

            PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            join = Nothing
        End Sub

        Private Shared _inst As WatchGroupDataSv
        ''' <summary>
        ''' The first read creates the instance and later reads return that same one. The
        ''' constructor is private, so this property is the only way to get a WatchGroupDataSv.
        ''' </summary>
        Shared ReadOnly Property Inst() As WatchGroupDataSv
            Get
                If IsNothing(_inst) Then
                    _inst = New WatchGroupDataSv()
                End If
                Return _inst
            End Get
        End Property
        ''' <summary>
        ''' Column references for every update in this class; assigned in the constructor.
        ''' </summary>
        Private prop As WatchGroupData.lProp

        Private Sub New()
            ' Every update method reads its column references from prop, so it has to be set here
            ' before any of them can run.
            Me.prop = WatchGroupData.Prop
        End Sub

        Public Sub UpdateLongsessionid(wgdid As Long, longsessionid As Long)
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Where(prop.PrimaryKey, wgdid)
            ' Matching on the primary key means at most one row has its LongSession_ID changed.
            join.AddUpdate(prop.LongSession_ID, longsessionid)
            PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            join = Nothing
        End Sub

        ''' <summary>
        ''' A Wgdata_Id_in of 0 leaves MatchedFundInWGD_ID as it was; any other value, negative
        ''' included, is written.
        ''' </summary>
        Public Sub UpdateTicketsOut(tickets As Long, wgdIdOut As Long, Wgdata_Id_in As Long)
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Where(prop.PrimaryKey, wgdIdOut)
            join.AddUpdate(prop.TicketsOut, tickets)
            If Wgdata_Id_in <> 0 Then
                join.AddUpdate(prop.MatchedFundInWGD_ID, Wgdata_Id_in)
            End If

            PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            join = Nothing
        End Sub

        ''' <summary>
        ''' Cash_In is what remains of the total funds in once tickets are taken out. With
        ''' TotalFundsIn 500 and tickets 200, Cash_In becomes 300.
        ''' </summary>
        Public Sub UpdateTicketsIn(tickets As Long, wgdataid As Long, wgdIdout As Long, amc As AACurrentMeterData)
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Where(prop.PrimaryKey, wgdataid)
            join.AddUpdate(prop.TicketedFundsIn, tickets)
            ' amc must not be Nothing, because TotalFundsIn is read from it. The difference is not
            ' clamped: with TotalFundsIn 150 and tickets 200, Cash_In is stored as -50.
            join.AddUpdate(prop.Cash_In, amc.TotalFundsIn - tickets)
            ' Only positive ids are written, so 0 or a negative value keeps the stored previous
            ' link.
            If wgdIdout > 0 Then
                join.AddUpdate(prop.PreviousWGD_ID, wgdIdout)
            End If

            PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            join = Nothing

        End Sub

        Public Sub UpdateWGDticketsOut(wgdid As Long, ticketsout As Long)
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Where(prop.PrimaryKey, wgdid)
            ' Only TicketsOut changes. MatchedFundInWGD_ID keeps its value, unlike in
            ' UpdateTicketsOut.
            join.AddUpdate(prop.TicketsOut, ticketsout)
            PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            join = Nothing
        End Sub

        Public Sub UpdatePrevWgdataId(wgdidfound As Long, prevwgdataid As Long)
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Where(prop.PrimaryKey, wgdidfound)
            ' prevwgdataid is written as given, 0 and negative values included, with no guard like
            ' the one in UpdateTicketsIn.
            join.AddUpdate(prop.PreviousWGD_ID, prevwgdataid)
            PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            join = Nothing
        End Sub

        Public Sub ZUpdatePreviousId(wgdid As Long, previousid As Long)
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Where(prop.PrimaryKey, wgdid)
            ' Issues the same single-column update as UpdatePrevWgdataId.
            join.AddUpdate(prop.PreviousWGD_ID, previousid)
            PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            join = Nothing
        End Sub

        Public Sub ZUpdateMemberIds(wgdid As Long, membersessionid As Long, memberDataId As Long)
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Where(prop.PrimaryKey, wgdid)
            join.AddUpdate(prop.MemberSession_ID, membersessionid)
            ' Both member columns are set in one update on the same row, so they cannot end up
            ' half changed by this call.
            join.AddUpdate(prop.MemberData_ID, memberDataId)
            PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            join = Nothing
        End Sub
        Public Sub ZUpdateMemberSessionidId(wgdid As Long, membersessionid As Long)
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Where(prop.PrimaryKey, wgdid)
            ' Only MemberSession_ID is set, and MemberData_ID keeps its stored value, unlike in
            ' ZUpdateMemberIds.
            join.AddUpdate(prop.MemberSession_ID, membersessionid)
            PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            join = Nothing
        End Sub

        Function SampleFunction() As List(Of WatchGroupData)
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            ' No Where is added before the query runs, so the returned list is not filtered on any
            ' column.
            Dim ret As List(Of WatchGroupData) = GetListFromQuery(join.GetMe)
            Return ret
        End Function
        ''' <summary>
        ''' Delegates to the base save and returns its result unchanged.
        ''' </summary>
        Public Overrides Function SaveObject(obj As WatchGroupData) As Boolean
            ' Whatever result the base save reports is passed straight back to the caller.
            Dim ret As Boolean = MyBase.SaveObject(obj)
            Return ret
        End Function

        Public Overloads Function SaveObject(obj As WatchGroupData, TempSession_ID As Long) As Boolean
            Dim ret As Boolean = MyBase.SaveObject(obj)
            Return ret
        End Function

        Public Sub UpdateMemberSessionID(WatchGroupData_ID As Long, MemberSession_ID As Long)
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Where(prop.PrimaryKey, WatchGroupData_ID)
            ' Matches on the primary key and sets only MemberSession_ID. This is the same
            ' statement that ZUpdateMemberSessionidId builds.
            join.AddUpdate(prop.MemberSession_ID, MemberSession_ID)
            PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
            join = Nothing
        End Sub


    End Class
End Namespace
