Imports System.Data.SqlClient
Imports DAL.OBJ
Imports NMPApp.MemSess
Imports NMPApp
Imports NMPApp.Misc
Imports SQLLib.SqlObject
Namespace Serv
Public Class TempMemSessDirectSv
    Inherits BaseService(Of TempMemSessDirect)

    ''' <summary>
    ''' Holds the single instance created on first read of Inst; the constructor is private, so Inst
    ''' is the only way to obtain the service.
    ''' </summary>
    Private Shared _inst As TempMemSessDirectSv
    ''' <summary>
    ''' Taken from TempMemSessDirect.Prop in the constructor and used by every query here for column
    ''' names, both in filter calls and in the hand-built SQL fragments.
    ''' </summary>
    Private prop As TempMemSessDirect.lProp
    Public Shared ReadOnly Property Inst As TempMemSessDirectSv
        Get
            If _inst Is Nothing Then
                _inst = New TempMemSessDirectSv
            End If
            Return _inst
        End Get
    End Property

    Private Sub New()
        prop = TempMemSessDirect.Prop
    End Sub
    ''' <summary>
    ''' Returns sessions closed through the button whose last watch-group update is at least an hour
    ''' before dt, from key pk upward in key order. For example, dt = 10:00 matches
    ''' LastWGDUpdateTime up to 09:00.
    ''' </summary>
    Public Function FindOldSessions(Of t As {New, TempMemSessDirect})(dt As Date, pk As Long) As List(Of t)
        Dim j = GetNewJoin(Of t)()
        j.WhereLessorEqual(prop.LastWGDUpdateTime, dt.AddMinutes(-60))
        j.Where(prop.MovementStatus, CardInOutStatus.sclosedthroughbutton)
        j.WhereGreaterorEqual(prop.PrimaryKey, pk)
        j.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' Finds the session on this machine that covers dt, with a one-minute margin each side. For dt
    ''' = 10:00 it needs a start at or before 09:59 and a finish at or after 10:01, or a finish equal
    ''' to the fixed 1900-01-01 date. Rows are sorted by start descending, so the latest start wins.
    ''' With no rows the function reaches its end without a Return, so VB returns Nothing.
    ''' </summary>
    Public Function Get1stsession(Of t As {New, TempMemSessDirect})(dt As Date, egm As EGM) As t
        Dim j = GetNewJoin(Of t)()
        Dim stg = "(" & prop.CardTimeFinish & " >= " & DAL.DateExtensions.Sqlstring(dt.AddMinutes(1)) & " or "
        stg &= prop.CardTimeFinish & " = " & "'1900-01-01 00:00:00.000')"
        j.Where(stg)
        j.WhereLessorEqual(prop.CardTimeStart, dt.AddMinutes(-1))

        j.Where(prop.EGM_ID, egm.PrimaryKey)
        j.OrderDescending(prop.CardTimeStart)
        Dim l As IList = GetListFromQuery(j.GetMe)
        If l.Count > 0 Then
            Return l(0)
        End If

        j = Nothing
    End Function


    ''' <summary>
    ''' Loads the sessions whose primary keys are in lst, earliest card start first.
    ''' </summary>
    Function GetBypks(Of t As {New, TempMemSessDirect})(lst As IList) As List(Of t)
        Dim j = GetNewJoin(Of t)()
        j.OrderAscending(prop.CardTimeStart)
        j.WhereIn(prop.PrimaryKey, lst)
        Return GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' Matches on either the in or the out member-data column, so a session found by its closing
    ''' member data is returned too; Top(1) keeps one row without choosing between several matches.
    ''' </summary>
    Public Function GetOneFromMemberdataIdIn(Of t As {New, TempMemSessDirect})(memberdataid As Long) As t
        Dim j = New t().SqlData(Of t)()
        j.Top(1)
        j.Where(prop.MemberData_ID_In & " = " & memberdataid & " or " & prop.MemberData_ID_Out & " = " & memberdataid)
        Return GetOne(j)
    End Function
    Public Function GetOneFRomMSid(Of t As {New, TempMemSessDirect})(thispk As Long) As t
        Dim j = New t().SqlData(Of t)()
        j.Top(1)
        j.Where(prop.PrimaryKey, thispk)
        Return GetOne(j)
    End Function

    ''' <summary>
    ''' The strict less-than on the key with descending key order yields the member's session just
    ''' before thispk, not thispk itself.
    ''' </summary>
    Public Function GetLastTMSforMember(Of t As {New, TempMemSessDirect})(memberid As String, thispk As Long) As t
        Dim j = New t().SqlData(Of t)()
        j.Top(1)
        j.Where(prop.MemberId, memberid)
        j.WhereLess(prop.PrimaryKey, thispk)
        j.OrderDescending(prop.PrimaryKey)
        Return GetOne(j)
    End Function
    ''' <summary>
    ''' Same pattern as GetLastTMSforMember, keyed on the machine: the nearest earlier session on
    ''' egmid.
    ''' </summary>
    Public Function GetLastTMSOnMachine(Of t As {New, TempMemSessDirect})(egmid As Integer, thispk As Long) As t
        Dim j = New t().SqlData(Of t)()
        j.Top(1)
        j.Where(prop.EGM_ID, egmid)
        j.WhereLess(prop.PrimaryKey, thispk)
        j.OrderDescending(prop.PrimaryKey)
        Return GetOne(j)
    End Function

    ''' <summary>
    ''' Moves every session row from one temp member id to another in a single update action query;
    ''' rows with other ids are untouched.
    ''' </summary>
    Sub UpdateTempmemberids(TempMember_ID As Long, newtempmemberid As Long)
        Dim j = GetNewJoin()
        j.Where(prop.TempMember_ID, TempMember_ID)
        j.AddUpdate(prop.TempMember_ID, newtempmemberid)
        PerformActionQuery(j.GetMe, JoinInfo.queryTypes.update)
        j = Nothing
    End Sub

    ''' <summary>
    ''' Reads sessions started between dtstart and dtend, both inclusive, first from the
    ''' MemberSessions table and then from TempMemberSessions. tmd takes precedence as the
    ''' temp-member filter; TMID is used only when tmd is Nothing, and the default -1 applies no
    ''' member filter at all. Results from the second table are appended after the first, so the
    ''' whole list is not sorted as one: the first block is ordered by member and start, the second
    ''' by start only.
    ''' </summary>
    Public Function GetBetweenDates(Of t As {New, TempMemSessDirect})(dtstart As Date, dtend As Date, Optional tmd As TempMemberBP = Nothing, Optional TMID As Long = -1) As List(Of t)
        Dim tmp As New t()
        Dim j = tmp.SqlData(Of t)()
        Dim his As IList
        With j
            ' Sets the table name on the same instance that produced the query, so this query
            ' reads MemberSessions.
            tmp.SetTableName("MemberSessions")
            If tmd IsNot Nothing Then
                .Where(prop.TempMember_ID, tmd.PrimaryKey)
            Else
                If TMID <> -1 Then
                    .Where(prop.TempMember_ID, TMID)
                End If
            End If

            .WhereGreaterorEqual(prop.CardTimeStart, dtstart)
            .WhereLessorEqual(prop.CardTimeStart, dtend)
            .OrderAscending(prop.MemberId)
            .OrderAscending(prop.CardTimeStart)

        End With
        his = GetListFromQuery(j)
        Dim tmp2 As New t()
        Dim k = tmp2.SqlData(Of t)()
        With k
            ' A second instance is used so this query reads TempMemberSessions while the first
            ' query keeps MemberSessions.
            tmp2.SetTableName("TempMemberSessions")
            If tmd IsNot Nothing Then
                .Where(prop.TempMember_ID, tmd.PrimaryKey)
            Else
                If TMID <> -1 Then
                    .Where(prop.TempMember_ID, TMID)
                End If
            End If
            .WhereGreaterorEqual(prop.CardTimeStart, dtstart)
            .WhereLessorEqual(prop.CardTimeStart, dtend)
            .OrderAscending(prop.CardTimeStart)
            For Each t1 As t In GetListFromQuery(.GetMe)
                his.Add(t1)
            Next
        End With

        Return his
    End Function
    ''' <summary>
    ''' Returns sessions that may still be running. The EGM bounds are inclusive and each is skipped
    ''' when left at -1. The OR block accepts status moneyblocked6, a watch-group update or card
    ''' finish at or after dtlastcardfinish, a finish equal to the 1900-01-01 date, or a start in
    ''' the hour before dtlastcardfinish with LastWGDUpdateTime still at 1900-01-01. For
    ''' dtlastcardfinish = 12:00 that last case means a start at or after 11:00.
    ''' </summary>
    Public Function GetAllLatestNotfinished(Of t As {New, TempMemSessDirect})(dtlastcardfinish As Date, Optional minEgmId As Integer = -1, Optional MaxEgmid As Integer = -1) As List(Of t)
        Dim j = GetNewJoin(Of t)()
        j.OrderAscending(prop.CardTimeStart)
        If minEgmId > -1 Then
            j.WhereGreaterorEqual(prop.EGM_ID, minEgmId)
        End If
        If MaxEgmid > -1 Then
            j.WhereLessorEqual(prop.EGM_ID, MaxEgmid)
        End If
        Dim stg = "((" & prop.MovementStatus & " = " & CInt(CardInOutStatus.moneyblocked6)
        stg &= " or " & prop.LastWGDUpdateTime & " >= " & DAL.DateExtensions.Sqlstring(dtlastcardfinish)
        stg &= " or " & prop.CardTimeFinish & " >= " & DAL.DateExtensions.Sqlstring(dtlastcardfinish)
        stg &= " or " & prop.CardTimeFinish & " = " & "'1900-01-01 00:00:00.000')"
        stg &= " or (CardTimeStart >= " & DAL.DateExtensions.Sqlstring(dtlastcardfinish.AddMinutes(-60)) & " and  " &
                    "LastWGDUpdateTime = '1900-01-01 00:00:00.000'))"
        j.Where(stg)

        Dim lst As List(Of t) = GetListFromQuery(Of t)(j.GetMe)
        Dim cnt As Integer = lst.Count
        Return lst
    End Function
    ''' <summary>
    ''' Rows come newest start first, so the first row met for each EGM_ID is the one kept in the
    ''' dictionary; older moneyblocked6 rows on the same machine are skipped.
    ''' </summary>
    Public Function GetAllLatestCardIns(Of t As {New, TempMemSessDirect})() As Dictionary(Of Integer, t)
        Dim j = GetNewJoin(Of t)()
        j.OrderDescending(prop.CardTimeStart)
        j.Where(prop.MovementStatus, CardInOutStatus.moneyblocked6)
        Dim lst As List(Of t) = GetListFromQuery(Of t)(j.GetMe)
        Dim dic As New Dictionary(Of Integer, t)
        For Each itm As t In lst
            If Not dic.ContainsKey(itm.EGM_ID) Then
                dic.Add(itm.EGM_ID, itm)
            End If
        Next
        Return dic
    End Function

    ''' <summary>
    ''' Raw SQL that groups TempMemberSessions by machine and status, keeps only the status-6
    ''' groups, and returns the highest MemberSession_ID per machine among rows whose
    ''' LastWGDUpdateTime is earlier than lastupdatetimePlus. The value 30 is passed through to
    ''' GetDataTableFromsql.
    ''' </summary>
    Public Function GetAllLatestCardIns(lastupdatetimePlus As Date) As DataTable
        Dim sql As String = "SELECT        MAX(MemberSession_ID) AS MemberSession_ID, EGM_ID, MovementStatus " &
                "FROM TempMemberSessions "
        sql &= " WHERE(LastWGDUpdateTime < " & DAL.DateExtensions.Sqlstring(lastupdatetimePlus) & ")"
        sql &= " GROUP BY EGM_ID, MovementStatus"
        sql &= " HAVING    (MovementStatus = 6)"
        Return GetDataTableFromsql(sql, 30)
    End Function
    ''' <summary>
    ''' Highest-keyed session on the machine, whatever its status.
    ''' </summary>
    Public Function GetLastCard(Of t As {New, TempMemSessDirect})(egmid As Integer) As t
        Dim j = GetNewJoin(Of t)()
        j.Top(1)
        j.Where(prop.EGM_ID, egmid)
        j.OrderDescending(prop.PrimaryKey)
        Return GetOne(j.GetMe)
    End Function

    ''' <summary>
    ''' Reads every MemberSessions row whose start lies between dtstart and dtend inclusive, ordered
    ''' by member and then start; the table name is set before the query is created from the
    ''' instance.
    ''' </summary>
    Public Function ZGetAllForView(Of t As {New, TempMemSessDirect})(dtstart As Date, dtend As Date) As List(Of t)
        Dim tmp As New t()
        With tmp
            .SetTableName("MemberSessions")
            Dim j = tmp.SqlData(Of t)()
            j.WhereGreaterorEqual(prop.CardTimeStart, dtstart)
            j.WhereLessorEqual(prop.CardTimeStart, dtend)
            j.OrderAscending(prop.MemberId)
            j.OrderAscending(prop.CardTimeStart)
            Return GetListFromQuery(j.GetMe)
        End With

    End Function
    ''' <summary>
    ''' No filter: every row, ordered by member and then start.
    ''' </summary>
    Public Function ZGetAllForView(Of t As {New, TempMemSessDirect})() As List(Of t)
        Dim j = GetNewJoin(Of t)()
        j.OrderAscending(prop.MemberId)
        j.OrderAscending(prop.CardTimeStart)
        Return GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' Writes wgid into the first watch-group column of sessions whose first meter record is amcpk,
    ''' then into the last watch-group column of sessions whose last meter record is amcpk. These
    ''' are two separate updates, so a session whose first and last meter records are both amcpk
    ''' gets both columns set.
    ''' </summary>
    Public Sub UpdateFirstlastWGDID(amcpk As Long, wgid As Long)
        Dim j = GetNewJoin()
        j.AddUpdate(prop.FirstWatchGroupData_ID, wgid)
        j.Where(prop.FirstMeterData_ID, amcpk)
        PerformActionQuery(j.GetMe, JoinInfo.queryTypes.update)
        j = Nothing

        Dim j1 = GetNewJoin()
        j1.AddUpdate(prop.LastWatchGroupData_ID, wgid)
        j1.Where(prop.LastMeterData_ID, amcpk)
        PerformActionQuery(j1.GetMe, JoinInfo.queryTypes.update)
        j1 = Nothing

    End Sub

    ''' <summary>
    ''' Open sessions (moneyblocked6) whose TimedOutLowCashable is at most False, which as a bit
    ''' comparison matches only False; newest key first.
    ''' </summary>
    Public Function GetAllOpenNotTimedout(Of t As {New, TempMemSessDirect})() As List(Of t)
        Dim j = GetNewJoin(Of t)()
        j.WhereLessorEqual(prop.TimedOutLowCashable, False)
        j.OrderDescending(prop.PrimaryKey)
        j.Where(prop.MovementStatus, CardInOutStatus.moneyblocked6)

        Return GetListFromQuery(j.GetMe)
    End Function

    ''' <summary>
    ''' Sessions with card-out time up to dtnow, status moneyblocked6 or higher, and Session_ID
    ''' still 0; newest key first.
    ''' </summary>
    Public Function GetAllInorClosedUpto(Of t As {New, TempMemSessDirect})(dtnow As Date) As List(Of t)
        Dim j = GetNewJoin(Of t)()
        j.WhereLessorEqual(prop.CardOutTime, dtnow)
        j.OrderDescending(prop.PrimaryKey)
        j.WhereGreaterorEqual(prop.MovementStatus, CardInOutStatus.moneyblocked6)
        j.Where(prop.Session_ID, 0)
        Return GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' Like GetAllInorClosedUpto, but with card-out time inside an inclusive window and status
    ''' sclosedthroughbutton or higher.
    ''' </summary>
    Public Function GetAllClosedBetween(Of t As {New, TempMemSessDirect})(dtfrom As Date, dtupto As Date) As List(Of t)
        Dim j = GetNewJoin(Of t)()
        j.WhereGreaterorEqual(prop.CardOutTime, dtfrom)
        j.WhereLessorEqual(prop.CardOutTime, dtupto)
        j.OrderDescending(prop.PrimaryKey)
        j.WhereGreaterorEqual(prop.MovementStatus, CardInOutStatus.sclosedthroughbutton)
        j.Where(prop.Session_ID, 0)
        Return GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' Groups results by temp member id, newest session first within each group.
    ''' </summary>
    Public Function GetAllBytempmemid(Of t As {New, TempMemSessDirect})(lstemmid As List(Of Long)) As List(Of t)
        Dim j = GetNewJoin(Of t)()
        j.OrderAscending(prop.TempMember_ID)
        j.OrderDescending(prop.PrimaryKey)
        j.WhereIn(prop.TempMember_ID, lstemmid)
        Return GetListFromQuery(j.GetMe)
    End Function

    ''' <summary>
    ''' Sessions with a watch-group update at or after dt, optionally limited to an inclusive EGM
    ''' range where -1 means no bound; the rows come back through GetHashTableFromQuery, not as a
    ''' list.
    ''' </summary>
    Public Function GetAllOpenAfter(Of t As {New, TempMemSessDirect})(dt As Date, Optional firstegmpk As Integer = -1, Optional LastEgmpk As Integer = -1) As Hashtable
        Dim j = GetNewJoin(Of t)()
        j.OrderAscending(prop.PrimaryKey)
        j.WhereGreaterorEqual(prop.LastWGDUpdateTime, dt)
        If firstegmpk > -1 Then
            j.WhereGreaterorEqual(prop.EGM_ID, firstegmpk)
        End If
        If LastEgmpk > -1 Then
            j.WhereLessorEqual(prop.EGM_ID, LastEgmpk)
        End If
        Return GetHashTableFromQuery(j.GetMe)
    End Function



    Public Function GetbytempMemberid(tempmeberid As Long) As List(Of TempMemSessDirect)
        Dim j = GetNewJoin()
        j.Where(prop.TempMember_ID, tempmeberid)
        Return GetListFromQuery(j.GetMe)

    End Function
    ''' <summary>
    ''' Matches a session if its finish or its start lies strictly inside the window. For a window
    ''' of 10:00 to 11:00, a session from 09:00 to 12:00 matches neither test and is left out, and
    ''' so is one that starts exactly at 10:00.
    ''' </summary>
    Public Function ZGetview(Of t As {New, TempMemSessDirect})(startTime As Date, endtime As Date) As List(Of t)
        Dim j = GetNewJoin(Of t)()

        Dim stg = "( " & prop.CardTimeFinish & " > " & DAL.DateExtensions.Sqlstring(startTime)
        stg &= " and " & prop.CardTimeFinish & " < " & DAL.DateExtensions.Sqlstring(endtime) & " )"
        stg &= " Or ( " & prop.CardTimeStart & " > " & DAL.DateExtensions.Sqlstring(startTime)
        stg &= "and " & prop.CardTimeStart & " < " & DAL.DateExtensions.Sqlstring(endtime) & " )"
        j.Where(stg)
        j.OrderDescending(prop.PrimaryKey)

        Return GetListFromQuery(j.GetMe)

    End Function

    ''' <summary>
    ''' Takes the first row that starts at or after fromdate and finishes after enddate or at the
    ''' 1900-01-01 date.
    ''' </summary>
    Public Function ZGetFromDateStartend(egm As EGM, fromdate As Date, enddate As Date) As TempMemSessDirect
        Dim j = GetNewJoin()
        j.Top(1)
        j.Where(prop.EGM_ID, egm.PrimaryKey)
        j.WhereGreaterorEqual(prop.CardTimeStart, fromdate)
        Dim stg = "(" & prop.CardTimeFinish & " > " & DAL.DateExtensions.Sqlstring(enddate)
        stg &= " or " & prop.CardTimeFinish & " = " & "'1900-01-01 00:00:00.000')"
        j.Where(stg)
        Return GetOne(j.GetMe)
    End Function
    ''' <summary>
    ''' Finds the session on the meter record's machine that was active at amc.UpdateTimeMinus:
    ''' started at or before it, status moneyblocked6 or higher, and finishing after it or at the
    ''' 1900-01-01 date. When several overlap, the latest start is returned.
    ''' </summary>
    Public Function GetMemberSessionFromamc(Of t As {New, TempMemSessDirect})(amc As AACurrentMeterData) As t
        Dim j = GetNewJoin(Of t)()
        Dim stg As String
        Dim mvst As CardInOutStatus = CardInOutStatus.moneyblocked6
        stg = "(" & prop.CardTimeStart & " <= " & DAL.DateExtensions.Sqlstring(amc.UpdateTimeMinus)
        stg &= " and " & prop.MovementStatus & " >= " & CInt(mvst) & ") and  "
        stg &= "(" & prop.CardTimeFinish & " > " & DAL.DateExtensions.Sqlstring(amc.UpdateTimeMinus)
        stg &= " or " & prop.CardTimeFinish & " = '1900-01-01 00:00:00.000')"
        j.Where(stg)
        j.Where(prop.EGM_ID, amc.EGM_ID)
        j.OrderDescending(prop.CardTimeStart)
        Return GetOne(j.GetMe)
    End Function
    ''' <summary>
    ''' Fills a DataTable from the command built for sqldata and returns Nothing when no command
    ''' could be built; the Using block disposes the connection on both paths.
    ''' </summary>
    Protected Overrides Function GetDataTableWithErr(sqldata As JoinInfo) As DataTable

        Using thiscon = New SqlConnection
            Dim thiscmd = GetCommandwitherr(thiscon, sqldata)
            If thiscmd IsNot Nothing Then
                Dim rawSql = thiscmd.GetsqlRaw
                Dim thisAdapter As New SqlDataAdapter(thiscmd)
                Dim tb As New DataTable
                thisAdapter.Fill(tb)
                Return tb
            End If

        End Using
        Return Nothing
    End Function


    ''' <summary>
    ''' Sessions started in the ten minutes before currrentDate (strictly after, so exactly ten
    ''' minutes earlier is excluded) that still have Session_ID 0, in key order.
    ''' </summary>
    Function GetlastMemberSessions(Of t As {New, TempMemSessDirect})(currrentDate As Date) As List(Of t)
        Dim j = GetNewJoin(Of t)()
        j.WhereGreater(prop.CardTimeStart, currrentDate.AddMinutes(-10))
        j.Where(prop.Session_ID, 0)
        j.OrderAscending(prop.PrimaryKey)

        Return GetListFromQuery(j.GetMe)
    End Function

    Public Function SampleFunction() As List(Of TempMemSessDirect)
        Dim j = GetNewJoin()
        Return GetListFromQuery(j.GetMe)

    End Function
    ''' <summary>
    ''' A Date cannot be null, so comparing with Nothing tests for the default Date value; passing
    ''' that value drops the upper bound and returns all of the member's sessions.
    ''' </summary>
    Public Function ZGetLessthanDate(TempMember_ID As Long, endDate As Date) As List(Of TempMemSessDirect)
        Dim j = GetNewJoin()
        j.Where(prop.TempMember_ID, TempMember_ID)
        If (endDate <> Nothing) Then

            j.WhereLessorEqual(prop.CardTimeStart, endDate)
        End If

        j.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(j.GetMe)

    End Function
    ''' <summary>
    ''' Same default-Date test as ZGetLessthanDate: leaving endDate out keeps only the lower bound
    ''' on the start time.
    ''' </summary>
    Public Function ZGetBetween(TempMember_ID As Long, startdate As Date, Optional endDate As Date = Nothing) As List(Of TempMemSessDirect)
        Dim j = GetNewJoin()
        j.Where(prop.TempMember_ID, TempMember_ID)
        j.WhereGreaterorEqual(prop.CardTimeStart, startdate)
        If (endDate <> Nothing) Then

            j.WhereLessorEqual(prop.CardTimeStart, endDate)
        End If

        j.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(j.GetMe)

    End Function

    ''' <summary>
    ''' Sessions of the same temp member from startdate up to and including tms itself, since the
    ''' key test is less-or-equal; tms is in the result when its own start is at or after startdate.
    ''' </summary>
    Public Function ZGetAfterUptoTms(tms As IMemberSession, startdate As Date) As IList
        Dim j = GetNewJoin()

        j.Where(prop.TempMember_ID, tms.TempMember_ID)
        j.WhereGreaterorEqual(prop.CardTimeStart, startdate)
        j.WhereLessorEqual(prop.PrimaryKey, tms.MemberSession_ID)
        j.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(j.GetMe)
    End Function

    ''' <summary>
    ''' Same query as ZGetAfterUptoTms, returned as a typed list instead of IList.
    ''' </summary>
    Public Function ZGetAfterUptoTms2(tms As IMemberSession, startdate As Date) As List(Of TempMemSessDirect)
        Dim j = GetNewJoin()

        j.Where(prop.TempMember_ID, tms.TempMember_ID)
        j.WhereGreaterorEqual(prop.CardTimeStart, startdate)
        j.WhereLessorEqual(prop.PrimaryKey, tms.MemberSession_ID)
        j.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(j.GetMe)
    End Function


End Class
End Namespace
