Imports DAL.OBJ
Imports SQLLib
Imports NMPApp

Namespace Serv
''' <summary>
''' Read-only queries and bulk updates over the player-card session tables, all built through
''' JoinInfo objects and run by the BaseService helpers. Most finders are generic, so callers choose
''' the concrete session type that rows are loaded into.
''' </summary>
Public Class TempMemSessDirectSv
    Inherits BaseService(Of TempMemSessDirect)

#Region "singleton "
    ''' <summary>
    ''' Holds the single shared instance, created on first access to Inst and reused after that.
    ''' </summary>
    Private Shared _inst As TempMemSessDirectSv
    Public Shared ReadOnly Property Inst() As TempMemSessDirectSv
        Get
            If _inst Is Nothing Then _inst = New TempMemSessDirectSv()
            Return _inst
        End Get
    End Property
    Private Sub New()
        MyBase.New()
        ' Caches the column-name holder that every query in this class uses to name columns, so it
        ' must be set before any finder runs.
        prop = TempMemSessDirect.Prop
    End Sub
    Private prop As TempMemSessDirect.lProp
#End Region

    ''' <summary>
    ''' Returns sessions whose last WGD update is at least an hour before dt and whose status is
    ''' CardOutForSure, starting at pk in ascending key order. Callers can page through the table by
    ''' passing the last key they saw. For example, dt 10:00 gives a cutoff of 09:00.
    ''' </summary>
    Public Function FindOldSessions(Of t As {TempMemSessDirect, New})(dt As DateTime, pk As Long) As List(Of t)
        Dim seldata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        seldata.WhereLessorEqual(prop.LastWGDUpdateTime, dt.AddMinutes(-60))
        seldata.Where(prop.MovementStatus, Misc.CardInOutStatus.CardOutForSure)
        seldata.WhereGreaterorEqual(prop.PrimaryKey, pk)
        seldata.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(seldata.GetMe())
    End Function

    ''' <summary>
    ''' Picks the machine's session whose start is a minute or more before dt, and whose finish
    ''' is a minute or more after dt or still the placeholder literal. When several rows match, the
    ''' newest start wins; if none match, it returns Nothing. For example, dt 12:00 needs a start at
    ''' or before 11:59 and a finish at or after 12:01.
    ''' </summary>
    Public Function GetTempMemberSessionsFromMemberSessiondinteOI_old(Of t As {TempMemSessDirect, New})(dt As DateTime,
                                          egm As EGM) As t
        Dim sdata As SqlObject.JoinInfo(Of t)
        sdata = GetNewJoin(Of t)()
        Dim _where As String = "(" & prop.CardTimeFinish & " >= " & dt.AddMinutes(1).Sqlstring & " or "
        _where &= prop.CardTimeFinish & " = '1900-01-01 00:00:00.000')"
        sdata.Where(_where)
        sdata.WhereLessorEqual(prop.CardTimeStart, dt.AddMinutes(-1))
        sdata.Where(prop.EGM_ID, egm.PrimaryKey)
        sdata.OrderDescending(prop.CardTimeStart)
        Dim col As IList = GetListFromQuery(sdata.GetMe)
        If col.Count > 0 Then
            Return col(0)
        End If
        sdata = Nothing
        Return Nothing
    End Function

    ''' <summary>
    ''' Loads every session whose key is in lst, ordered by card start time rather than by the order
    ''' of the list.
    ''' </summary>
    Public Function GetBypks(Of t As {TempMemSessDirect, New})(lst As IList) As List(Of t)
        Dim seldata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        seldata.OrderAscending(prop.CardTimeStart)
        seldata.WhereIn(prop.PrimaryKey, lst)
        Return GetListFromQuery(seldata.GetMe())
    End Function
    ''' <summary>
    ''' Matches on either the card-in or the card-out member-data id. Top 1 has no ordering, so if
    ''' several rows match, the database decides which one comes back.
    ''' </summary>
    Public Function GetOneFromMemberdataIdIn(Of t As {TempMemSessDirect, New})(memberdataid As Long) As t
        Dim o As TempMemSessDirect = New t
        Dim selinfo As SqlObject.JoinInfo = o.SqlData(Of t)()
        selinfo.Top(1)
        selinfo.Where(prop.MemberData_ID_In & " = " & memberdataid & " or " & prop.MemberData_ID_Out & " = " & memberdataid)
        Return GetOne(selinfo)
    End Function
    Public Function GetOneFRomMSid(Of t As {TempMemSessDirect, New})(thispk As Long) As t
        Dim o As TempMemSessDirect = New t
        Dim selinfo As SqlObject.JoinInfo = o.SqlData(Of t)()
        selinfo.Top(1)
        selinfo.Where(prop.PrimaryKey, thispk)
        Return GetOne(selinfo)
    End Function
    ''' <summary>
    ''' Returns the member's session with the highest key below thispk, that is, the one just before
    ''' it. For example, with keys 120, 480 and 510 and thispk 500, it returns 480.
    ''' </summary>
    Public Function GetLastTMSforMember(Of t As {TempMemSessDirect, New})(memberid As String, thispk As Long) As t
        Dim o As TempMemSessDirect = New t
        Dim selinfo As SqlObject.JoinInfo = o.SqlData(Of t)()
        selinfo.Top(1)
        selinfo.Where(prop.MemberId, memberid)
        selinfo.WhereLess(prop.PrimaryKey, thispk)
        selinfo.OrderDescending(prop.PrimaryKey)
        Return GetOne(selinfo)
    End Function
    ''' <summary>
    ''' Same lookup as GetLastTMSforMember, but scoped to a machine instead of a member.
    ''' </summary>
    Public Function GetLastTMSOnMachine(Of t As {TempMemSessDirect, New})(egmid As Integer, thispk As Long) As t
        Dim o As TempMemSessDirect = New t
        Dim selinfo As SqlObject.JoinInfo = o.SqlData(Of t)()
        selinfo.Top(1)
        selinfo.Where(prop.EGM_ID, egmid)
        selinfo.WhereLess(prop.PrimaryKey, thispk)
        selinfo.OrderDescending(prop.PrimaryKey)
        Return GetOne(selinfo)
    End Function
    ''' <summary>
    ''' Relinks every session row from one temp member to another in a single UPDATE. The WHERE
    ''' clause picks rows by the old id, and AddUpdate sets the new one.
    ''' </summary>
    Public Sub UpdateTempmemberids(TempMember_ID As Long, newtempmemberid As Long)
        Dim selinfo As SqlObject.JoinInfo = GetNewJoin()
        selinfo.Where(prop.TempMember_ID, TempMember_ID)

        selinfo.AddUpdate(prop.TempMember_ID, newtempmemberid)
        PerformActionQuery(selinfo.GetMe(), SqlObject.JoinInfo.queryTypes.Update)
        selinfo = Nothing
    End Sub
    ''' <summary>
    ''' Concatenates two queries: the archive table MemberSessions, ordered by member and then
    ''' start, followed by the live TempMemberSessions rows, ordered by start only. The combined
    ''' list is not re-sorted, so archive rows always come first.
    ''' </summary>
    Public Function GetBetweenDates(Of t As {TempMemSessDirect, New})(dtstart As DateTime, dtend As DateTime, Optional tmd As TempMemberBP = Nothing, Optional TMID As Long = -1) As List(Of t)


        Dim obj As New t
        Dim selinfo As SqlObject.JoinInfo = obj.SqlData(Of t)()
        Dim col As IList
        With selinfo
            obj.SetTableName("MemberSessions")
            ' A tmd object takes precedence over the TMID key. If neither is given, this part of
            ' the query has no member filter and returns every member in the range.
            If tmd IsNot Nothing Then .Where(prop.TempMember_ID, tmd.PrimaryKey) Else If TMID <> -1 Then .Where(prop.TempMember_ID, TMID)
            ' Both ends of the start-time range are inclusive.
            .WhereGreaterorEqual(prop.CardTimeStart, dtstart)
            .WhereLessorEqual(prop.CardTimeStart, dtend)
            .OrderAscending(prop.MemberId)
            .OrderAscending(prop.CardTimeStart)
        End With
        col = GetListFromQuery(selinfo)


        Dim obj2 As New t
        selinfo = obj2.SqlData(Of t)()
        With selinfo
            obj2.SetTableName("TempMemberSessions")
            If tmd IsNot Nothing Then .Where(prop.TempMember_ID, tmd.PrimaryKey) Else If TMID <> -1 Then .Where(prop.TempMember_ID, TMID)

            .WhereGreaterorEqual(prop.CardTimeStart, dtstart)
            .WhereLessorEqual(prop.CardTimeStart, dtend)
            .OrderAscending(prop.CardTimeStart)
        End With
        ' Appends the live-table rows to the archive list built above, so the returned list holds
        ' both.
        For Each tt As t In GetListFromQuery(selinfo.GetMe)
            col.Add(tt)
        Next
        selinfo = Nothing
        Return col


    End Function
    ''' <summary>
    ''' The optional EGM bounds are inclusive, and a value of -1 leaves that side open.
    ''' </summary>
    Public Function GetAllLatestNotfinished(Of t As {TempMemSessDirect, New})(dtlastcardfinish As DateTime, Optional minEgmId As Integer = -1, Optional MaxEgmid As Integer = -1) As List(Of t)
        Dim seldata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        seldata.OrderAscending(prop.CardTimeStart)
        If minEgmId > -1 Then seldata.WhereGreaterorEqual(prop.EGM_ID, minEgmId)
        If MaxEgmid > -1 Then seldata.WhereLessorEqual(prop.EGM_ID, MaxEgmid)
        ' A row matches if any of these holds: its status is NoCardOut; its last WGD update or its
        ' finish is at or after the cutoff; its finish is still the placeholder literal; or it
        ' started within the hour before the cutoff and has had no WGD update yet. For example,
        ' with a cutoff of 14:00, a session that started at 13:10 and has no update still matches.
        Dim _where As String = "((" & prop.MovementStatus & " = " & Misc.CardInOutStatus.NoCardOut
        _where &= " or " & prop.LastWGDUpdateTime & " >= " & dtlastcardfinish.Sqlstring()
        _where &= " or " & prop.CardTimeFinish & " >= " & dtlastcardfinish.Sqlstring()
        _where &= " or " & prop.CardTimeFinish & " = '1900-01-01 00:00:00.000')"
        _where &= " or (CardTimeStart >= " & dtlastcardfinish.AddMinutes(-60).Sqlstring() & " and  LastWGDUpdateTime = '1900-01-01 00:00:00.000'))"
        seldata.Where(_where)
        Dim allopens = GetListFromQuery(Of t)(seldata.GetMe())
        Dim count = allopens.Count
        Return allopens
    End Function
    ''' <summary>
    ''' Builds a map from machine to its latest CardIn session.
    ''' </summary>
    Public Function GetAllLatestCardIns(Of t As {TempMemSessDirect, New})() As Dictionary(Of Integer, t)
        Dim seldata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        ' Newest start comes first, so the first row seen for each EGM is the one kept. For
        ' example, if EGM 7 has CardIn rows at 10:00 and 11:00, the 11:00 row is kept.
        seldata.OrderDescending(prop.CardTimeStart)
        seldata.Where(prop.MovementStatus, Misc.CardInOutStatus.CardIn)
        Dim allopens = GetListFromQuery(Of t)(seldata.GetMe())
        Dim rv As New Dictionary(Of Integer, t)
        For Each Obj In allopens
            If Not rv.ContainsKey(Obj.EGM_ID) Then
                rv.Add(Obj.EGM_ID, Obj)
            End If
        Next
        Return rv
    End Function

    ''' <summary>
    ''' Raw SQL over the live table that returns the highest session id for each machine among rows
    ''' last updated before lastupdatetimePlus. The result has the columns MemberSession_ID, EGM_ID
    ''' and MovementStatus.
    ''' </summary>
    Public Function GetAllLatestCardIns(lastupdatetimePlus As DateTime) As DataTable
        Dim sql As String = "SELECT        MAX(MemberSession_ID) AS MemberSession_ID, EGM_ID, MovementStatus FROM TempMemberSessions "
        sql &= " WHERE(LastWGDUpdateTime < " & lastupdatetimePlus.Sqlstring() & ")"
        sql &= " GROUP BY EGM_ID, MovementStatus"
        ' HAVING can filter on MovementStatus here because that column is part of the GROUP BY.
        ' Only groups with that status value are returned.
        sql &= " HAVING    (MovementStatus = 6)"
        Return GetDataTableFromsql(sql, 30)
    End Function

    ''' <summary>
    ''' Returns the session with the highest key on the machine, whatever its status.
    ''' </summary>
    Public Function GetLastCard(Of t As {TempMemSessDirect, New})(egmid As Integer) As t
        Dim seldata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        seldata.Top(1)
        seldata.Where(prop.EGM_ID, egmid)
        seldata.OrderDescending(prop.PrimaryKey)
        Dim alltms As t = GetOne(seldata.GetMe())
        Return alltms
    End Function

    Public Function ZGetAllForView(Of t As {TempMemSessDirect, New})(dtstart As DateTime, dtend As DateTime) As List(Of t)
        Dim obj As New t
        Dim selinfo As SqlObject.JoinInfo


        ' The table name is set before SqlData builds the query, so this query reads the archive
        ' table instead of the default one.
        obj.SetTableName("MemberSessions")
        selinfo = obj.SqlData(Of t)()


        ' Inclusive start-time range, ordered by member and then start, so each member's sessions
        ' come out together.
        With selinfo
            .WhereGreaterorEqual(prop.CardTimeStart, dtstart)
            .WhereLessorEqual(prop.CardTimeStart, dtend)
            .OrderAscending(prop.MemberId)
            .OrderAscending(prop.CardTimeStart)
        End With

        Dim c As List(Of t) = GetListFromQuery(selinfo.GetMe())
        Return c
    End Function
    ''' <summary>
    ''' Loads every row of the default table with no filter, grouped by member and ordered by start.
    ''' </summary>
    Public Function ZGetAllForView(Of t As {TempMemSessDirect, New})() As List(Of t)
        Dim seldata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        seldata.OrderAscending(prop.MemberId)
        seldata.OrderAscending(prop.CardTimeStart)
        Dim c As List(Of t) = GetListFromQuery(seldata.GetMe())
        Return c
    End Function
    ''' <summary>
    ''' Runs two separate UPDATE statements. Rows whose first meter record is amcpk get a new first
    ''' watch-group id, and rows whose last meter record is amcpk get a new last one. A row that
    ''' matches both gets both values.
    ''' </summary>
    Public Sub UpdateFirstlastWGDID(amcpk As Long, wgid As Long)

        Dim selinfo As SqlObject.JoinInfo = GetNewJoin()
        selinfo.AddUpdate(prop.FirstWatchGroupData_ID, wgid)
        selinfo.Where(prop.FirstMeterData_ID, amcpk)
        PerformActionQuery(selinfo.GetMe(), SqlObject.JoinInfo.queryTypes.Update)
        selinfo = Nothing
        Dim selinfo2 As SqlObject.JoinInfo = GetNewJoin()
        selinfo2.AddUpdate(prop.LastWatchGroupData_ID, wgid)
        selinfo2.Where(prop.LastMeterData_ID, amcpk)
        PerformActionQuery(selinfo2.GetMe(), SqlObject.JoinInfo.queryTypes.Update)
        selinfo2 = Nothing

    End Sub
    Public Function GetAllOpenNotTimedout(Of T As {TempMemSessDirect, New})() As List(Of T)
        Dim seldata As SqlObject.JoinInfo(Of T) = GetNewJoin(Of T)()


        seldata.WhereLessorEqual(prop.TimedOutLowCashable, False)
        seldata.OrderDescending(prop.PrimaryKey)
        ' Only NoCardOut rows are returned, newest key first.
        seldata.Where(prop.MovementStatus, Misc.CardInOutStatus.NoCardOut)
        Dim allopens = GetListFromQuery(seldata.GetMe())
        Return allopens
    End Function
    ''' <summary>
    ''' Returns rows with a card-out time at or before dtnow, a status at or above NoCardOut in enum
    ''' order, and a Session_ID still 0.
    ''' </summary>
    Public Function GetAllInorClosedUpto(Of t As {TempMemSessDirect, New})(dtnow As DateTime) As List(Of t)
        Dim seldata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        seldata.WhereLessorEqual(prop.CardOutTime, dtnow)
        seldata.OrderDescending(prop.PrimaryKey)
        seldata.WhereGreaterorEqual(prop.MovementStatus, Misc.CardInOutStatus.NoCardOut)
        seldata.Where(prop.Session_ID, 0)
        Dim allopens = GetListFromQuery(seldata.GetMe())
        Return allopens
    End Function
    ''' <summary>
    ''' Same as GetAllInorClosedUpto, but with an inclusive card-out window and a minimum status of
    ''' CardOutForSure.
    ''' </summary>
    Public Function GetAllClosedBetween(Of t As {TempMemSessDirect, New})(dtfrom As DateTime, dtupto As DateTime) As List(Of t)
        Dim seldata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        seldata.WhereGreaterorEqual(prop.CardOutTime, dtfrom)
        seldata.WhereLessorEqual(prop.CardOutTime, dtupto)
        seldata.OrderDescending(prop.PrimaryKey)
        seldata.WhereGreaterorEqual(prop.MovementStatus, Misc.CardInOutStatus.CardOutForSure)
        seldata.Where(prop.Session_ID, 0)
        Dim allopens = GetListFromQuery(seldata.GetMe())
        Return allopens
    End Function
    ''' <summary>
    ''' Groups the results by temp member in ascending order, with the newest key first inside each
    ''' group.
    ''' </summary>
    Public Function GetAllBytempmemid(Of t As {TempMemSessDirect, New})(lstemmid As List(Of Long)) As List(Of t)
        Dim seldata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        seldata.OrderAscending(prop.TempMember_ID)
        seldata.OrderDescending(prop.PrimaryKey)
        seldata.WhereIn(prop.TempMember_ID, lstemmid)
        Dim allopens = GetListFromQuery(seldata.GetMe())
        Return allopens


    End Function

    ''' <summary>
    ''' Returns sessions updated at or after dt, optionally limited to an inclusive EGM range, in
    ''' the Hashtable form built by GetHashTableFromQuery.
    ''' </summary>
    Public Function GetAllOpenAfter(Of t As {TempMemSessDirect, New})(dt As DateTime, Optional firstegmpk As Integer = -1, Optional LastEgmpk As Integer = -1) As Hashtable
        Dim seldata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        seldata.OrderAscending(prop.PrimaryKey)
        seldata.WhereGreaterorEqual(prop.LastWGDUpdateTime, dt)
        If firstegmpk > -1 Then seldata.WhereGreaterorEqual(prop.EGM_ID, firstegmpk)
        If LastEgmpk > -1 Then seldata.WhereLessorEqual(prop.EGM_ID, LastEgmpk)
        Return GetHashTableFromQuery(seldata.GetMe())

    End Function


    ''' <summary>
    ''' Returns every session row for one temp member, with no ordering.
    ''' </summary>
    Public Function GetbytempMemberid(tempmeberid As Long) As List(Of TempMemSessDirect)
        Dim seldata As SqlObject.JoinInfo = GetNewJoin()
        seldata.Where(prop.TempMember_ID, tempmeberid)
        Return GetListFromQuery(seldata.GetMe)
    End Function


    ''' <summary>
    ''' Matches sessions that finish strictly inside the window or start strictly inside it. A
    ''' session that spans the whole window does not match. For example, with a window of 10:00 to
    ''' 12:00, a 09:00–11:00 session is returned but a 09:00–13:00 session is not.
    ''' </summary>
    Public Function ZGetview(Of t As {TempMemSessDirect, New})(startTime As DateTime, endtime As DateTime) As List(Of t)
        Dim seldata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        Dim _where As String = "( " & prop.CardTimeFinish & " > " & startTime.Sqlstring
        _where &= " and " & prop.CardTimeFinish & " < " & endtime.Sqlstring & " )"
        _where &= " Or ( " & prop.CardTimeStart & " > " & startTime.Sqlstring
        _where &= "and " & prop.CardTimeStart & " < " & endtime.Sqlstring & " )"

        seldata.Where(_where)

        seldata.OrderDescending(prop.PrimaryKey)
        Dim allopens As List(Of t) = GetListFromQuery(seldata.GetMe)
        Return allopens
    End Function
    ''' <summary>
    ''' Takes the first row that started at or after fromdate and finishes after enddate, or whose
    ''' finish is still the placeholder literal. Top 1 has no ordering, so which of several matches
    ''' comes back is left to the database.
    ''' </summary>
    Public Function ZGetFromDateStartend(egm As EGM, fromdate As DateTime, enddate As DateTime) As TempMemSessDirect
        Dim seldata As SqlObject.JoinInfo = GetNewJoin()
        seldata.Top(1)
        seldata.Where(prop.EGM_ID, egm.PrimaryKey)
        seldata.WhereGreaterorEqual(prop.CardTimeStart, fromdate)
        Dim _where As String = "(" & prop.CardTimeFinish & " > " & enddate.Sqlstring & " or " & prop.CardTimeFinish & " = '1900-01-01 00:00:00.000')"
        seldata.Where(_where)
        Dim secondopen As TempMemSessDirect = GetOne(seldata.GetMe)

        Return secondopen
    End Function
    ''' <summary>
    ''' Finds the session that covered the meter record's UpdateTimeMinus on the same machine. It
    ''' must have started at or before that time, have a status at or above CardIn in enum order,
    ''' and finish after that time or have no finish yet. The newest start wins. For example, with a
    ''' time of 15:30, a 15:00–16:00 session matches but a 14:00–15:20 session does not.
    ''' </summary>
    Public Function GetMemberSessionFromamc(Of t As {TempMemSessDirect, New})(amc As AACurrentMeterData) As t
        Dim seldata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        Dim incard As Short = Misc.CardInOutStatus.CardIn
        Dim _where As String = "(" & prop.CardTimeStart & " <= " & amc.UpdateTimeMinus.Sqlstring & " and " & prop.MovementStatus & " >= " & incard & ") and  "
        _where &= "(" & prop.CardTimeFinish & " > " & amc.UpdateTimeMinus.Sqlstring & " or " & prop.CardTimeFinish & " = '1900-01-01 00:00:00.000')"
        seldata.Where(_where)
        seldata.Where(prop.EGM_ID, amc.EGM_ID)


        seldata.OrderDescending(prop.CardTimeStart)
        Dim thisob As t = GetOne(seldata.GetMe)
        Return thisob
    End Function

    ''' <summary>
    ''' Builds the command on a new connection and fills a table through a SqlDataAdapter. Fill
    ''' opens and closes the connection itself, and Using disposes the connection even on the early
    ''' Return. If no command is produced, the method returns Nothing.
    ''' </summary>
    Protected Overrides Function GetDataTableWithErr(sqldata As SqlObject.JoinInfo) As DataTable
        Using scon As SqlClient.SqlConnection = New SqlClient.SqlConnection()

            Dim sqlcomm As SqlClient.SqlCommand = GetCommandwitherr(scon, sqldata)
            If sqlcomm IsNot Nothing Then
                Dim dbg = sqlcomm.GetsqlRaw

                Dim da As New SqlClient.SqlDataAdapter(sqlcomm)
                Dim dt As New DataTable
                da.Fill(dt)
                Return dt
            End If
        End Using
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns sessions that started strictly less than ten minutes before currrentDate and still
    ''' have Session_ID 0, in ascending key order.
    ''' </summary>
    Public Function GetlastMemberSessions(Of t As {TempMemSessDirect, New})(currrentDate As DateTime) As List(Of t)
        Dim seldata As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        seldata.WhereGreater(prop.CardTimeStart, currrentDate.AddMinutes(-10))
        seldata.Where(prop.Session_ID, 0)
        seldata.OrderAscending(prop.PrimaryKey)
        Dim allopens As List(Of t) = GetListFromQuery(seldata.GetMe)
        Return allopens
    End Function
    ''' <summary>
    ''' Returns every row of the default table, unfiltered and unordered.
    ''' </summary>
    Public Function SampleFunction() As List(Of TempMemSessDirect)
        Dim seldata As SqlObject.JoinInfo = GetNewJoin()
        Return GetListFromQuery(seldata.GetMe)

    End Function
    ''' <summary>
    ''' Returns all of one temp member's sessions in key order. An upper bound on start time,
    ''' inclusive, is added only when endDate differs from the default-date literal.
    ''' </summary>
    Public Function ZGetLessthanDate(TempMember_ID As Long, endDate As DateTime) As List(Of TempMemSessDirect)
        Dim seldata As SqlObject.JoinInfo = GetNewJoin()
        seldata.Where(prop.TempMember_ID, TempMember_ID)
        If endDate <> #1/1/1900# Then
            seldata.WhereLessorEqual(prop.CardTimeStart, endDate)
        End If
        seldata.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(seldata.GetMe)

    End Function

    ''' <summary>
    ''' The start bound is always inclusive. Leaving endDate at its default skips the upper bound,
    ''' so the query runs to the newest session.
    ''' </summary>
    Public Function ZGetBetween(TempMember_ID As Long, startdate As DateTime,
                                Optional endDate As DateTime = #1/1/1900#) As List(Of TempMemSessDirect)
        Dim seldata As SqlObject.JoinInfo = GetNewJoin()
        seldata.Where(prop.TempMember_ID, TempMember_ID)
        seldata.WhereGreaterorEqual(prop.CardTimeStart, startdate)
        If endDate <> #1/1/1900# Then
            seldata.WhereLessorEqual(prop.CardTimeStart, endDate)
        End If
        seldata.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(seldata.GetMe)
    End Function

    ''' <summary>
    ''' Returns the member's sessions from startdate up to and including the key of tms, so tms
    ''' itself is included when its start falls in range. The result is typed as an IList.
    ''' </summary>
    Public Function ZGetAfterUptoTms(tms As NMPApp.MemSess.IMemberSession, startdate As DateTime) As IList
        Dim seldata As SqlObject.JoinInfo = GetNewJoin()
        seldata.Where(prop.TempMember_ID, tms.TempMember_ID)
        seldata.WhereGreaterorEqual(prop.CardTimeStart, startdate)
        seldata.WhereLessorEqual(prop.PrimaryKey, tms.MemberSession_ID)
        seldata.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(seldata.GetMe)

    End Function

    ''' <summary>
    ''' Same query as ZGetAfterUptoTms, returned as a typed list.
    ''' </summary>
    Public Function ZGetAfterUptoTms2(tms As NMPApp.MemSess.IMemberSession, startdate As DateTime) As List(Of TempMemSessDirect)
        Dim seldata As SqlObject.JoinInfo = GetNewJoin()
        seldata.Where(prop.TempMember_ID, tms.TempMember_ID)
        seldata.WhereGreaterorEqual(prop.CardTimeStart, startdate)
        seldata.WhereLessorEqual(prop.PrimaryKey, tms.MemberSession_ID)
        seldata.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(seldata.GetMe)
    End Function

End Class
End Namespace
