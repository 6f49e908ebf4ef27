' Queries and updates session rows for TempMemSessDirect and its subtypes through one lazily
' created instance exposed by Inst. Most methods start from GetNewJoin or from SqlData on a new t,
' add filters, ordering and sometimes Top(1) against column names in prop, then pass the query to
' GetListFromQuery, GetOne, GetHashTableFromQuery or PerformActionQuery. Some filters are raw SQL
' strings built from column names and Sqlstring-formatted dates. Wherever a session is matched as
' still open, a finish time equal to 1900-01-01 is also accepted. GetBetweenDates joins rows from
' the MemberSessions and TempMemberSessions tables into one list.
Imports NMPApp.Misc
Imports NMPApp.MemSess
Imports SQLLib
Imports SQLLib.SqlObject
Imports DAL.OBJ

Namespace Serv
Public Class TempMemSessDirectSv
    Inherits BaseService(Of TempMemSessDirect)

    Private Shared _inst As TempMemSessDirectSv
    Private prop As TempMemSessDirect.lProp = TempMemSessDirect.Prop
    ''' <summary>
    ''' Built on first read; every later read returns the same object, and the private constructor
    ''' leaves this as the only way to get one.
    ''' </summary>
    Public Shared ReadOnly Property Inst() As TempMemSessDirectSv
        Get
            If _inst Is Nothing Then
                _inst = New TempMemSessDirectSv()
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()
        MyBase.New()
    End Sub

    Public Function GetBypks(Of t As {TempMemSessDirect, New})(ByVal lst As IList) As List(Of t)
        Dim sd = GetNewJoin(Of t)()
        sd.OrderAscending(prop.CardTimeStart)
        sd.WhereIn(prop.PrimaryKey, lst)
        Return GetListFromQuery(sd.GetMe)
    End Function
    ''' <summary>
    ''' Matches memberdataid against either the in column or the out column in one raw OR clause;
    ''' because of Top(1), only the first matching row is returned when several exist.
    ''' </summary>
    Public Function GetOneFromMemberdataIdIn(Of t As {TempMemSessDirect, New})(ByVal memberdataid As Long) As t
        Dim sqltext = New t().SqlData(Of t)()
        sqltext.Top(1)
        sqltext.Where(prop.MemberData_ID_In & " = " & memberdataid & " or " & prop.MemberData_ID_Out & " = " & memberdataid)
        Return CType(GetOne(sqltext), t)
    End Function
    Public Function GetOneFRomMSid(Of t As {TempMemSessDirect, New})(ByVal thispk As Long) As t
        Dim sqltext = New t().SqlData(Of t)()
        sqltext.Top(1)
        sqltext.Where(prop.PrimaryKey, thispk)
        Return CType(GetOne(sqltext), t)
    End Function

    ''' <summary>
    ''' Returns the nearest earlier row for the member: keys strictly below thispk, sorted
    ''' descending with Top(1). For example, thispk 100 with earlier rows 97 and 90 yields 97.
    ''' </summary>
    Public Function GetLastTMSforMember(Of t As {TempMemSessDirect, New})(ByVal memberid As String, ByVal thispk As Long) As t
        Dim sqltext = New t().SqlData(Of t)()
        sqltext.Top(1)
        sqltext.Where(prop.MemberId, memberid)
        sqltext.WhereLess(prop.PrimaryKey, thispk)
        sqltext.OrderDescending(prop.PrimaryKey)
        Return CType(GetOne(sqltext), t)
    End Function

    ''' <summary>
    ''' Works like GetLastTMSforMember but is keyed on the machine: it returns the highest key below
    ''' thispk for that EGM_ID.
    ''' </summary>
    Public Function GetLastTMSOnMachine(Of t As {TempMemSessDirect, New})(ByVal egmid As Integer, ByVal thispk As Long) As t
        Dim sqltext = New t().SqlData(Of t)()
        sqltext.Top(1)
        sqltext.Where(prop.EGM_ID, egmid)
        sqltext.WhereLess(prop.PrimaryKey, thispk)
        sqltext.OrderDescending(prop.PrimaryKey)
        Return CType(GetOne(sqltext), t)
    End Function

    ''' <summary>
    ''' Reassigns every row that carries TempMember_ID to newtempmemberid in one update.
    ''' </summary>
    Public Sub UpdateTempmemberids(ByVal TempMember_ID As Long, ByVal newtempmemberid As Long)
        Dim sd = GetNewJoin()
        sd.Where(prop.TempMember_ID, TempMember_ID)
        sd.AddUpdate(prop.TempMember_ID, newtempmemberid)
        PerformActionQuery(sd.GetMe, JoinInfo.queryTypes.Update)
        sd = Nothing
    End Sub

    ''' <summary>
    ''' tmd takes priority over TMID. When neither is given (TMID left at -1), no member filter
    ''' applies and every row in the range is read. Both bounds on CardTimeStart are inclusive.
    ''' </summary>
    Public Function GetBetweenDates(Of t As {TempMemSessDirect, New})(
                                                           ByVal dtstart As Date,
                                                           ByVal dtend As Date,
                                                           Optional ByVal tmd As TempMemberBP = Nothing,
                                                           Optional ByVal TMID As Long = -1) As List(Of t)
        Dim helperobj = New t()
        Dim sqltext = helperobj.SqlData(Of t)()
        Dim Pmsess As IList
        With sqltext
            helperobj.SetTableName("MemberSessions")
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
        ' The first result list also serves as the accumulator. Rows from the second query are
        ' appended to it, so the returned list holds the first table's rows (sorted by member,
        ' then start) followed by the second table's rows (sorted by start only), with no single
        ' combined sort.
        Pmsess = GetListFromQuery(sqltext)

        Dim Ptempms As t = New t()
        sqltext = Ptempms.SqlData(Of t)()
        Ptempms.SetTableName("TempMemberSessions")

        With sqltext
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
            For Each mss1 As t In GetListFromQuery(.GetMe)
                Pmsess.Add(mss1)
            Next
        End With

        Return Pmsess

    End Function

    ''' <summary>
    ''' The min and max EGM ids are inclusive bounds, and each one is skipped when left at -1.
    ''' </summary>
    Public Function GetAllLatestNotfinished(Of t As {TempMemSessDirect, New})(ByVal dtlastcardfinish As Date, Optional ByVal minEgmId As Integer = -1, Optional ByVal MaxEgmid As Integer = -1) As List(Of t)
        Dim sd = GetNewJoin(Of t)()
        sd.OrderAscending(prop.CardTimeStart)
        If minEgmId > -1 Then
            sd.WhereGreaterorEqual(prop.EGM_ID, minEgmId)
        End If

        If MaxEgmid > -1 Then
            sd.WhereLessorEqual(prop.EGM_ID, MaxEgmid)
        End If
        Dim sqlwhere As String
        ' Keeps a row if it is still carded, was updated or finished at or after dtlastcardfinish,
        ' has the 1900-01-01 finish value, or started within the hour before dtlastcardfinish and
        ' has a LastWGDUpdateTime of 1900-01-01. For example, with dtlastcardfinish at 10:00, a
        ' row that started at 09:15 with a 1900 update time passes. The outer parentheses wrap the
        ' whole OR group as one condition.
        sqlwhere = "((" & prop.MovementStatus & " = " & CInt(CardInOutStatus.Carded)
        sqlwhere += " or " + prop.LastWGDUpdateTime + " >= " & dtlastcardfinish.Sqlstring
        sqlwhere += " or " + prop.CardTimeFinish + " >= " & dtlastcardfinish.Sqlstring
        sqlwhere += " or " + prop.CardTimeFinish + " = '1900-01-01 00:00:00.000')"
        sqlwhere += " or (CardTimeStart >= " & dtlastcardfinish.AddMinutes(-60).Sqlstring & " and " + " LastWGDUpdateTime = '1900-01-01 00:00:00.000'))"
        sd.Where(sqlwhere)
        Dim lst = GetListFromQuery(Of t)(sd.GetMe)
        Dim lstcount = lst.Count
        Return lst
    End Function
    ''' <summary>
    ''' Rows are read with the newest start first, and only the first row seen for each EGM_ID is
    ''' kept. The dictionary therefore maps each machine to its most recently started carded row.
    ''' </summary>
    Public Function GetAllLatestCardIns(Of t As {TempMemSessDirect, New})() As Dictionary(Of Integer, t)
        Dim sd = GetNewJoin(Of t)()
        sd.OrderDescending(prop.CardTimeStart)
        sd.Where(prop.MovementStatus, NMPApp.Misc.CardInOutStatus.Carded)
        Dim lst = GetListFromQuery(Of t)(sd.GetMe)
        Dim dict As New Dictionary(Of Integer, t)
        For Each tms As t In lst
            If Not dict.ContainsKey(tms.EGM_ID) Then
                dict.Add(tms.EGM_ID, tms)
            End If
        Next
        Return dict
    End Function
    ''' <summary>
    ''' Raw SQL over TempMemberSessions: for each EGM_ID, it returns the highest MemberSession_ID
    ''' among rows updated strictly before lastupdatetimePlus. Because the grouping includes
    ''' MovementStatus, the HAVING clause limits the groups to the carded status.
    ''' </summary>
    Public Function GetAllLatestCardIns(ByVal lastupdatetimePlus As Date) As DataTable
        Dim sqltext As String
        sqltext = "SELECT        MAX(MemberSession_ID) AS MemberSession_ID, EGM_ID, MovementStatus FROM TempMemberSessions "
        sqltext += " WHERE(LastWGDUpdateTime < " & lastupdatetimePlus.Sqlstring & ")"
        sqltext += " GROUP BY EGM_ID, MovementStatus"
        sqltext += " HAVING    (MovementStatus = " & CInt(NMPApp.Misc.CardInOutStatus.Carded) & ")"

        Return GetDataTableFromsql(sqltext)
    End Function
    Public Function GetLastCard(Of t As {TempMemSessDirect, New})(ByVal egmid As Integer) As t
        Dim sd = GetNewJoin(Of t)()
        sd.Top(1)
        sd.Where(prop.EGM_ID, egmid)
        sd.OrderDescending(prop.PrimaryKey)
        Dim drp = GetOne(sd.GetMe)
        Return drp
    End Function
    Public Function ZGetAllForView(Of t As {TempMemSessDirect, New})(ByVal dtstart As Date, ByVal dtend As Date) As List(Of t)
        Dim helperobj As t = New t()
        helperobj.SetTableName("MemberSessions")
        Dim sqltext = helperobj.SqlData(Of t)()
        sqltext.WhereGreaterorEqual(prop.CardTimeStart, dtstart)
        sqltext.WhereLessorEqual(prop.CardTimeStart, dtend)
        sqltext.OrderAscending(prop.MemberId)
        sqltext.OrderAscending(prop.CardTimeStart)
        Return GetListFromQuery(sqltext.GetMe)
    End Function
    Public Function ZGetAllForView(Of t As {TempMemSessDirect, New})() As List(Of t)
        Dim sd = GetNewJoin(Of t)()
        sd.OrderAscending(prop.MemberId)
        sd.OrderAscending(prop.CardTimeStart)
        Return GetListFromQuery(sd.GetMe)
    End Function

    ''' <summary>
    ''' Runs two separate updates. First, rows whose first meter data id is amcpk get wgid as their
    ''' first watch group id; then rows whose last meter data id is amcpk get it as their last. A
    ''' row that matches both gets both columns set.
    ''' </summary>
    Public Sub UpdateFirstlastWGDID(ByVal amcpk As Long, ByVal wgid As Long)
        Dim sd = GetNewJoin()
        sd.AddUpdate(prop.FirstWatchGroupData_ID, wgid)
        sd.Where(prop.FirstMeterData_ID, amcpk)
        PerformActionQuery(sd.GetMe, JoinInfo.queryTypes.Update)
        sd = Nothing
        Dim ssd = GetNewJoin()
        ssd.AddUpdate(prop.LastWatchGroupData_ID, wgid)
        ssd.Where(prop.LastMeterData_ID, amcpk)
        PerformActionQuery(ssd.GetMe, JoinInfo.queryTypes.Update)
        ssd = Nothing
    End Sub

    Public Function GetAllOpenNotTimedout(Of t As {TempMemSessDirect, New})() As List(Of t)
        Dim sd = GetNewJoin(Of t)()
        sd.WhereLessorEqual(prop.TimedOutLowCashable, False)
        sd.OrderDescending(prop.PrimaryKey)
        sd.Where(prop.MovementStatus, NMPApp.Misc.CardInOutStatus.Carded)
        Return GetListFromQuery(sd.GetMe)
    End Function
    ''' <summary>
    ''' Status is compared with &gt;=, so any status numerically at or above Carded qualifies, not
    ''' only Carded. Rows must also have Session_ID 0 and a CardOutTime no later than dtnow.
    ''' </summary>
    Public Function GetAllInorClosedUpto(Of t As {TempMemSessDirect, New})(ByVal dtnow As Date) As List(Of t)
        Dim sd = GetNewJoin(Of t)()
        sd.WhereLessorEqual(prop.CardOutTime, dtnow)
        sd.OrderDescending(prop.PrimaryKey)
        sd.WhereGreaterorEqual(prop.MovementStatus, NMPApp.Misc.CardInOutStatus.Carded)
        sd.Where(prop.Session_ID, 0)
        Return GetListFromQuery(sd.GetMe)
    End Function
    ''' <summary>
    ''' Both CardOutTime bounds are inclusive. Statuses at or above Closed qualify, and only rows
    ''' whose Session_ID is still 0 are returned.
    ''' </summary>
    Public Function GetAllClosedBetween(Of t As {TempMemSessDirect, New})(ByVal dtfrom As Date, ByVal dtupto As Date) As List(Of t)
        Dim sd = GetNewJoin(Of t)()
        sd.WhereGreaterorEqual(prop.CardOutTime, dtfrom)
        sd.WhereLessorEqual(prop.CardOutTime, dtupto)
        sd.OrderDescending(prop.PrimaryKey)
        sd.WhereGreaterorEqual(prop.MovementStatus, NMPApp.Misc.CardInOutStatus.Closed)
        sd.Where(prop.Session_ID, 0)
        Return GetListFromQuery(sd.GetMe)
    End Function

    ''' <summary>
    ''' Sorted by temp member id, then by newest key first within each member, so the first entry
    ''' for each member is its highest key.
    ''' </summary>
    Public Function GetAllBytempmemid(Of t As {TempMemSessDirect, New})(ByVal lstemmid As List(Of Long)) As List(Of t)
        Dim sd = GetNewJoin(Of t)()
        sd.OrderAscending(prop.TempMember_ID)
        sd.OrderDescending(prop.PrimaryKey)
        sd.WhereIn(prop.TempMember_ID, lstemmid)
        Return GetListFromQuery(sd.GetMe)
    End Function

    ''' <summary>
    ''' Returns a Hashtable rather than a list. It holds the rows with LastWGDUpdateTime at or after
    ''' dt, within an optional inclusive EGM_ID range whose bounds are skipped when left at -1.
    ''' </summary>
    Public Function GetAllOpenAfter(Of t As {TempMemSessDirect, New})(ByVal dt As Date, Optional ByVal firstegmpk As Integer = -1, Optional ByVal LastEgmpk As Integer = -1) As Hashtable
        Dim sd = GetNewJoin(Of t)()
        sd.OrderAscending(prop.PrimaryKey)
        sd.WhereGreaterorEqual(prop.LastWGDUpdateTime, dt)
        If firstegmpk > -1 Then
            sd.WhereGreaterorEqual(prop.EGM_ID, firstegmpk)
        End If

        If LastEgmpk > -1 Then
            sd.WhereLessorEqual(prop.EGM_ID, LastEgmpk)
        End If

        Return GetHashTableFromQuery(sd.GetMe)
    End Function
    Public Function GetbytempMemberid(ByVal tempmeberid As Long) As List(Of TempMemSessDirect)
        Dim sd = GetNewJoin()
        sd.Where(prop.TempMember_ID, tempmeberid)
        Return GetListFromQuery(sd.GetMe)
    End Function
    ''' <summary>
    ''' Keeps rows that finished or started strictly inside the window, since both bounds are
    ''' exclusive. A session that starts before the window and finishes after it is not returned.
    ''' </summary>
    Public Function ZGetview(Of t As {TempMemSessDirect, New})(ByVal startTime As Date, ByVal endtime As Date) As List(Of t)
        Dim sd = GetNewJoin(Of t)()
        Dim sqltext As String
        sqltext = "( " + prop.CardTimeFinish + " > " + startTime.Sqlstring
        sqltext += " and " + prop.CardTimeFinish + " < " + endtime.Sqlstring + " )"
        sqltext += " Or ( " + prop.CardTimeStart + " > " + startTime.Sqlstring
        sqltext += "and " + prop.CardTimeStart + " < " + endtime.Sqlstring + " )"
        sd.Where(sqltext)
        sd.OrderDescending(prop.PrimaryKey)
        Return GetListFromQuery(sd.GetMe)
    End Function

    ''' <summary>
    ''' Uses Top(1) with no ordering. It returns the first row found for the machine that started on
    ''' or after fromdate and either finished after enddate or holds the 1900-01-01 finish value.
    ''' </summary>
    Public Function ZGetFromDateStartend(ByVal egm As EGM, ByVal fromdate As Date, ByVal enddate As Date) As TempMemSessDirect
        Dim sd = GetNewJoin()
        sd.Top(1)
        sd.WhereGreaterorEqual(prop.CardTimeStart, fromdate)
        sd.Where(prop.EGM_ID, egm.PrimaryKey)
        Dim sqlstring As String = "(" & prop.CardTimeFinish & " > " & enddate.Sqlstring & " or " & prop.CardTimeFinish & " = '1900-01-01 00:00:00.000')"
        sd.Where(sqlstring)
        Dim drp = GetOne(sd.GetMe)
        Return drp
    End Function

    ''' <summary>
    ''' Finds the row on the machine spanning amc.UpdateTimeMinus. The row must have started at or
    ''' before that time with a status at or above Carded, and must have finished after it or still
    ''' hold the 1900-01-01 finish. The latest start wins. For example, an UpdateTimeMinus of 12:00
    ''' matches a row that started at 11:30 and finished at 12:20.
    ''' </summary>
    Public Function GetMemberSessionFromamc(Of t As {TempMemSessDirect, New})(ByVal amc As AACurrentMeterData) As t
        Dim sd = GetNewJoin(Of t)()
        Dim cs = CInt(CardInOutStatus.Carded)
        Dim sqlstring As String = "(" & prop.CardTimeStart & " <= " & amc.UpdateTimeMinus.Sqlstring & " and " & prop.MovementStatus & " >= " & cs & ") and  "
        sqlstring = sqlstring & "(" & prop.CardTimeFinish & " > " & amc.UpdateTimeMinus.Sqlstring & " or " & prop.CardTimeFinish & " = '1900-01-01 00:00:00.000')"
        sd.Where(sqlstring)
        sd.Where(prop.EGM_ID, amc.EGM_ID)
        sd.OrderDescending(prop.CardTimeStart)
        Dim drp = GetOne(sd.GetMe)
        Return drp
    End Function


    ''' <summary>
    ''' Builds the command with GetCommandwitherr and fills a new DataTable through a
    ''' SqlDataAdapter. It returns Nothing when no command comes back, and the Using block disposes
    ''' the connection on both paths.
    ''' </summary>
    Protected Overrides Function GetDataTableWithErr(sqldata As JoinInfo) As DataTable
        Dim sqlcon As New Data.SqlClient.SqlConnection
        Using sqlcon
            Dim sqlcomm As Data.SqlClient.SqlCommand = Me.GetCommandwitherr(sqlcon, sqldata)
            If Not sqlcomm Is Nothing Then
                Dim sqltext As String = sqlcomm.GetsqlRaw
                Dim sqltada As Data.SqlClient.SqlDataAdapter = New Data.SqlClient.SqlDataAdapter(sqlcomm)
                Dim reto = New DataTable
                sqltada.Fill(reto)
                Return reto
            End If
        End Using
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns rows that started within the ten minutes before currrentDate (lower bound exclusive)
    ''' and still have Session_ID 0, oldest key first. For example, a currrentDate of 14:00 takes
    ''' rows that started after 13:50.
    ''' </summary>
    Public Function GetlastMemberSessions(Of t As {TempMemSessDirect, New})(ByVal currrentDate As DateTime) As List(Of t)


        Dim sd = GetNewJoin(Of t)()
        sd.WhereGreater(prop.CardTimeStart, currrentDate.AddMinutes(-10))
        sd.Where(prop.Session_ID, 0)
        sd.OrderAscending(prop.PrimaryKey)


        Return GetListFromQuery(sd.GetMe)
    End Function

    Public Function SampleFunction() As List(Of TempMemSessDirect)
        Dim sd = GetNewJoin()

        Return GetListFromQuery(sd.GetMe)
    End Function
    ''' <summary>
    ''' When endDate is left at 1900-01-01, the upper bound is dropped and every row for the temp
    ''' member is returned.
    ''' </summary>
    Public Function ZGetLessthanDate(ByVal TempMember_ID As Long, ByVal endDate As Date) As List(Of TempMemSessDirect)


        Dim sd = GetNewJoin()
        sd.Where(prop.TempMember_ID, TempMember_ID)
        If endDate <> #1/1/1900# Then
            sd.WhereLessorEqual(prop.CardTimeStart, endDate)
        End If

        sd.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(sd.GetMe)
    End Function
    Public Function ZGetBetween(ByVal TempMember_ID As Long, ByVal startdate As Date, Optional ByVal endDate As Date = #1/1/1900#) As List(Of TempMemSessDirect)


        Dim sd = GetNewJoin()
        sd.Where(prop.TempMember_ID, TempMember_ID)
        sd.WhereGreaterorEqual(prop.CardTimeStart, startdate)
        If endDate <> #1/1/1900# Then
            sd.WhereLessorEqual(prop.CardTimeStart, endDate)
        End If

        sd.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(sd.GetMe)
    End Function

    ''' <summary>
    ''' The key limit at tms.MemberSession_ID is inclusive, so the passed session itself is returned
    ''' if it started on or after startdate. ZGetAfterUptoTms2 runs the same query but returns a
    ''' typed list.
    ''' </summary>
    Public Function ZGetAfterUptoTms(ByVal tms As IMemberSession, ByVal startdate As Date) As IList
        Dim sd = GetNewJoin()
        sd.Where(prop.TempMember_ID, tms.TempMember_ID)
        sd.WhereGreaterorEqual(prop.CardTimeStart, startdate)
        sd.WhereLessorEqual(prop.PrimaryKey, tms.MemberSession_ID)
        sd.OrderAscending(prop.PrimaryKey)
        Dim lst As IList = GetListFromQuery(sd.GetMe)
        Return lst
    End Function


    Public Function ZGetAfterUptoTms2(ByVal tms As IMemberSession, ByVal startdate As Date) As List(Of DAL.OBJ.TempMemSessDirect)
        Dim sd = GetNewJoin()
        sd.Where(prop.TempMember_ID, tms.TempMember_ID)
        sd.WhereGreaterorEqual(prop.CardTimeStart, startdate)
        sd.WhereLessorEqual(prop.PrimaryKey, tms.MemberSession_ID)
        sd.OrderAscending(prop.PrimaryKey)
        Dim lst As List(Of DAL.OBJ.TempMemSessDirect) = GetListFromQuery(sd.GetMe)
        Return lst
    End Function

End Class
End Namespace
