' Reads and deletes watch-group data rows through one shared instance. Each method builds a
' JoinInfo from GetNewJoin, adds filters and a sort order using the column names held in prop, and
' passes ji.GetMe to GetListFromQuery or PerformActionQuery from BaseService. The generic
' overloads are constrained to WatchGroupDataDirect, so callers can get rows back as a derived
' type; the non-generic ones return the base type. Single-row lookups pair Top(1) with a sort
' direction so the first list element is the nearest match, and they return Nothing when the list
' is empty. Rows are chosen by machine (EGM_ID), time window, session, reset number or key range.
Imports Classes
Imports CR
Imports NMPApp.PlaySafe


Namespace Serv
Public Class WGDSv
    Inherits BaseService(Of OBJ.WatchGroupDataDirect)

#Region "SINGLETON STUFF"
    ''' <summary>
    ''' Created lazily on the first read of Inst and reused after that.
    ''' </summary>
    Private Shared _inst As WGDSv
    ''' <summary>
    ''' Holds the column names, taken from WatchGroupDataDirect.Prop once in the constructor; every
    ''' query in this class reads its column names from here.
    ''' </summary>
    Private prop As OBJ.WatchGroupDataDirect.lProp
    Public Shared ReadOnly Property Inst As WGDSv
        Get
            If _inst Is Nothing Then _inst = New WGDSv
            Return _inst
        End Get
    End Property
    ''' <summary>
    ''' Private, so instances come only through Inst.
    ''' </summary>
    Private Sub New()
        prop = OBJ.WatchGroupDataDirect.Prop
    End Sub
#End Region

    ''' <summary>
    ''' Finds the row just before wgd on the same machine: UpdateTime strictly earlier, sorted
    ''' newest first, Top 1. A row with exactly the same UpdateTime as wgd is not returned.
    ''' </summary>
    Public Overloads Function GetPreviousWgdWhere(Of t As {New, OBJ.WatchGroupDataDirect})(wgd As OBJ.WatchGroupDataDirect) As t
        Dim ji = GetNewJoin(Of t)()
        ji.Top(1)
        ji.WhereLess(prop.UpdateTime, wgd.UpdateTime)
        ji.Where(prop.EGM_ID, wgd.EGM_ID)
        ji.OrderDescending(prop.UpdateTime)
        Dim fnds = Me.GetListFromQuery(ji.GetMe)
        If fnds.Count > 0 Then
            Return fnds(0)
        End If
        Return Nothing
    End Function


    Public Function GetTicketsEqualCashIn(Of t As {New, OBJ.WatchGroupDataDirect})() As List(Of t)
        Dim ji As SqlLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        ' Raw SQL fragment that compares two columns with each other; both names come from prop,
        ' not from caller input.
        ji.Where("(" & prop.TicketedFundsIn & " = " & prop.Cash_In & ")")
        ' Without this filter, rows where both columns are zero would match the equality as well.
        ji.WhereGreater(prop.TicketedFundsIn, 0)
        ' Only rows updated after a fixed cutoff are returned, newest first.
        ji.WhereGreater(prop.UpdateTime, New Date(2026, 7, 1))
        ji.OrderDescending(prop.UpdateTime)
        Return Me.GetListFromQuery(ji.GetMe)

    End Function
    ''' <summary>
    ''' Returns the newest row in the whole table by UpdateTime, across all machines, or Nothing
    ''' when the table is empty.
    ''' </summary>
    Public Function Getlastof(Of t As {New, OBJ.WatchGroupDataDirect})() As t

        Dim ji As SqlLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        ji.Top(1)
        ji.OrderDescending(prop.UpdateTime)
        Dim lst As List(Of t) = Me.GetListFromQuery(ji.GetMe)
        If lst.Count > 0 Then
            Return lst(0)
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' The window excludes datestart and includes dateend, so adjacent windows never share a row.
    ''' For example, with windows 10:00–11:00 and 11:00–12:00, a row stamped 11:00 falls only in the
    ''' first.
    ''' </summary>
    Public Function GetFromDatePkSessionEGm(Of t As {New, OBJ.WatchGroupDataDirect})(egmid As Long, datestart As Date, dateend As Date, sessionid As Long) As List(Of t)
        Dim ji As SqlLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        ji.Where(prop.EGM_ID, egmid)
        ji.WhereGreater(prop.UpdateTime, datestart)
        ji.WhereLessorEqual(prop.UpdateTime, dateend)
        ji.Where(prop.Session_ID, sessionid)
        ji.OrderDescending(prop.UpdateTime)
        Return Me.GetListFromQuery(ji.GetMe)

    End Function
    ''' <summary>
    ''' Each end of the range is chosen separately: a recorded key above zero wins, otherwise the
    ''' card time is used. For example, FirstWatchGroupData_ID 500 with LastWatchGroupData_ID 0
    ''' gives keys from 500 up to rows stamped at or before CardTimeFinish. Results are sorted
    ''' ascending by UpdateTime, not by key.
    ''' </summary>
    Public Function GetGuessFromMemberSession(Of t As {New, OBJ.WatchGroupDataDirect})(ms As OBJ.MemberSessionsDir) As List(Of t)
        Dim ji As SqlLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        ji.Where(prop.EGM_ID, ms.EGM_ID)
        If ms.FirstWatchGroupData_ID > 0 Then
            ji.WhereGreaterorEqual(prop.PrimaryKey, ms.FirstWatchGroupData_ID)
        Else
            ji.WhereGreaterorEqual(prop.UpdateTime, ms.CardTimeStart)
        End If
        If ms.LastWatchGroupData_ID > 0 Then
            ji.WhereLessorEqual(prop.PrimaryKey, ms.LastWatchGroupData_ID)
        Else
            ji.WhereLessorEqual(prop.UpdateTime, ms.CardTimeFinish)
        End If
        ji.OrderAscending(prop.UpdateTime)
        Return Me.GetListFromQuery(ji.GetMe)

    End Function
    ''' <summary>
    ''' Returns every row tagged with the member session in ascending key order, or an empty list
    ''' when there are none.
    ''' </summary>
    Public Function GetByMemberSessionId(Of t As {New, OBJ.WatchGroupDataDirect})(memberssionid As Long) As List(Of t)
        Dim ji As SqlLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()

        ji.Where(prop.MemberSession_ID, memberssionid)
        ji.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(ji.GetMe)

    End Function


    Public Function GetByLongSessionId(Of t As {New, OBJ.WatchGroupDataDirect})(longsessionid As Long) As List(Of t)
        Dim ji As SqlLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        ji.Where(prop.LongSession_ID, longsessionid)
        ji.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(ji.GetMe)

    End Function
    ''' <summary>
    ''' Removes all rows for the machine in one DELETE statement, without loading them first.
    ''' </summary>
    Public Sub DeletFromEGM(egm As IEGM)
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.EGM_ID, egm.EGM_ID)
        Me.PerformActionQuery(ji.GetMe, SqlLib.SqlObject.JoinInfo.queryTypes.DELETE)
        ji = Nothing

    End Sub
    ''' <summary>
    ''' Descending order with Top 1 returns the highest key overall, provided it exceeds lastpk. It
    ''' does not return the next key after lastpk: with lastpk 100 and keys 101 to 150, the result
    ''' is key 150. Returns Nothing when no key is above lastpk.
    ''' </summary>
    Public Function GetLast(lastpk As Long) As OBJ.WatchGroupDataDirect
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Top(1)
        ji.OrderDescending(prop.PrimaryKey)
        ji.WhereGreater(prop.PrimaryKey, lastpk)

        Dim fnds As IList = Me.GetListFromQuery(ji.GetMe)
        If fnds.Count > 0 Then
            Return fnds(0)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Returns the machine's rows in key order, leaving out rows whose UpdateTime still holds the
    ''' DateFMT.DATENOTSET value.
    ''' </summary>
    Public Function ZGetByEGMnostartend(Of t As {New, OBJ.WatchGroupDataDirect})(egmpk As Integer) As List(Of t)
        Dim ji = GetNewJoin(Of t)()
        ji.Where(prop.EGM_ID, egmpk)
        ji.OrderAscending(prop.PrimaryKey)
        ji.WhereNotEqual(prop.UpdateTime, DateFMT.DATENOTSET)
        Return GetListFromQuery(ji.GetMe)
    End Function
    Public Function ZGetByEGMNullSession(Of t As {New, OBJ.WatchGroupDataDirect})(egmpk As Integer) As List(Of t)
        Dim ji = GetNewJoin(Of t)()
        ji.Where(prop.EGM_ID, egmpk)
        ji.OrderAscending(prop.PrimaryKey)
        ' Written as raw IS NULL text because an SQL equality test against null never matches.
        ji.Where("Session_ID is null ")
        ji.WhereNotEqual(prop.UpdateTime, DateFMT.DATENOTSET)
        Return GetListFromQuery(ji.GetMe)
    End Function
    ''' <summary>
    ''' Both bounds are inclusive: startreset 3 and endresetno 5 give rows with ResetNo 3, 4 or 5 on
    ''' that machine.
    ''' </summary>
    Public Function WatchdataBetweenResets(Of t As {New, OBJ.WatchGroupDataDirect})(startreset As Long, endresetno As Long, egmpk As Integer) As List(Of t)
        Dim ji = GetNewJoin(Of t)()
        ji.WhereGreaterorEqual(prop.ResetNo, startreset)
        ji.WhereLessorEqual(prop.ResetNo, endresetno)
        ji.Where(prop.EGM_ID, egmpk)
        ji.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(ji.GetMe)
    End Function

    ''' <summary>
    ''' Both date bounds are inclusive and the results are sorted by key, not by time.
    ''' </summary>
    Public Function WatchdataBetween(Of t As {New, OBJ.WatchGroupDataDirect})(startdate As Date, enddate As Date, Optional egmpk As Integer = -1) As List(Of t)
        Dim ji = GetNewJoin(Of t)()
        ji.WhereGreaterorEqual(prop.UpdateTime, startdate)
        ji.WhereLessorEqual(prop.UpdateTime, enddate)
        If egmpk <> -1 Then ji.Where(prop.EGM_ID, egmpk)  'used to include all egms
        ji.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(ji.GetMe)
    End Function
    ''' <summary>
    ''' Returns the machine's rows for exactly one reset number, in key order.
    ''' </summary>
    Public Function WatchDataAtReset(Of t As {New, OBJ.WatchGroupDataDirect})(resetno As Long, egmpk As Integer) As List(Of t)
        Dim ji = GetNewJoin(Of t)()
        ji.Where(prop.ResetNo, resetno)
        ji.Where(prop.EGM_ID, egmpk)
        ji.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(ji.GetMe)
    End Function

    Public Function ZGetBySessionOf(Of t As {New, OBJ.WatchGroupDataDirect})(session_id As Long) As List(Of t)
        Dim ji As SqlLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        ji.Where(prop.Session_ID, session_id)
        ji.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(ji.GetMe)
    End Function


    ''' <summary>
    ''' Non-generic twin of the next overload; it applies the same filter and order but returns the
    ''' base row type.
    ''' </summary>
    Public Function ZGetBySession(session_id As Long) As List(Of OBJ.WatchGroupDataDirect)
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Where(prop.Session_ID, session_id)
        ji.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(ji.GetMe)
    End Function
    Public Function ZGetBySession(Of t As {New, OBJ.WatchGroupDataDirect})(session_id As Long) As List(Of t)
        Dim ji As SqlLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        ji.Where(prop.Session_ID, session_id)
        ji.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(ji.GetMe)
    End Function

    ''' <summary>
    ''' Descending key order with Top 1 picks the highest-keyed record on the machine whose session
    ''' id is below session_id.
    ''' </summary>
    Public Function ZGetLastBeforeSession(session_id As Long, egmpk As Integer) As OBJ.WatchGroupDataDirect
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Top(1)
        ji.WhereLess(prop.Session_ID, session_id)
        ji.Where(prop.EGM_ID, egmpk)
        ji.OrderDescending(prop.PrimaryKey)

        Dim fnds As IList = Me.GetListFromQuery(ji.GetMe)
        If fnds.Count > 0 Then
            Return fnds(0)
        Else
            ji = Nothing
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Ascending key order with Top 1 picks the lowest-keyed record on the machine whose session id
    ''' is above session_id.
    ''' </summary>
    Public Function ZGetNextAfterSession(session_id As Long, egmpk As Integer) As OBJ.WatchGroupDataDirect
        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Top(1)
        ji.WhereGreater(prop.Session_ID, session_id)
        ji.Where(prop.EGM_ID, egmpk)
        ji.OrderAscending(prop.PrimaryKey)

        Dim fnds As IList = Me.GetListFromQuery(ji.GetMe)
        If fnds.Count > 0 Then
            Return fnds(0)
        Else
            ji = Nothing
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Exact-amount search: Funds_Out must equal amount within the timeinminutes before dt, both
    ''' ends inclusive, and rows of currentsessionid are left out. The Double is compared by exact
    ''' equality, so the value must match the stored one exactly.
    ''' </summary>
    Public Function ZSearchWatchAmountFundsOut(Of t As {New, OBJ.WatchGroupDataDirect})(dt As Date, amount As Double, timeinminutes As Integer,
                                                                           currentsessionid As Long) As List(Of t)
        Dim ji As SqlLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        ji.WhereGreaterorEqual(prop.UpdateTime, dt.AddMinutes(-timeinminutes))
        ji.WhereLessorEqual(prop.UpdateTime, dt)
        ji.Where(prop.Funds_Out, amount)
        ji.WhereNotEqual(prop.Session_ID, currentsessionid)
        ji.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(ji.GetMe)
    End Function

    ''' <summary>
    ''' Looks forward in time from dt to dt plus timeinminutes. A row matches when any one of the
    ''' three fund-in columns lies within amount plus or minus amtPlusminus. For example, amount 100
    ''' and amtPlusminus 0.5 accept 99.5 through 100.5 inclusive.
    ''' </summary>
    Public Function ZSearchWatchAmountFundsin(Of t As {New, OBJ.WatchGroupDataDirect})(dt As Date,
                                                                                       amount As Double,
                                                                                       timeinminutes As Integer,
                                                                                       amtPlusminus As Single,
                                                                                       currentsessionid As Long) As List(Of t)
        Dim maxamt = amount + amtPlusminus
        Dim minamt = amount - amtPlusminus
        ' The "R" format with the invariant culture always writes a point as the decimal separator
        ' and keeps enough digits to round-trip, so the SQL literal matches the computed bound on
        ' any locale.
        Dim maxtxt = maxamt.ToString("R", Globalization.CultureInfo.InvariantCulture)
        Dim mintxt = minamt.ToString("R", Globalization.CultureInfo.InvariantCulture)

        ' The column names are written literally here, not through prop. The outer parentheses
        ' keep the OR group from mixing with the AND filters added below.
        Dim where As String = "( (Cash_In >= " & mintxt & " AND Cash_In <= " & maxtxt & ")"
        where &= " OR  (ElectronicFundsIn >= " & mintxt & " AND ElectronicFundsIn <= " & maxtxt & ")"
        where &= "  OR  (TicketedFundsIn >= " & mintxt & " AND TicketedFundsIn <= " & maxtxt & ") )"

        Dim ji As SqlLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        ji.WhereLessorEqual(prop.UpdateTime, dt.AddMinutes(timeinminutes))
        ji.WhereGreaterorEqual(prop.UpdateTime, dt)
        ji.Where(where)
        ji.WhereNotEqual(prop.Session_ID, currentsessionid)
        ji.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(ji.GetMe)
    End Function
    ''' <summary>
    ''' Tolerance version of the funds-out search. It uses the same backward window ending at dt,
    ''' and Funds_Out must lie between amount minus amtPlusminus and amount plus amtPlusminus, both
    ''' inclusive.
    ''' </summary>
    Public Function ZSearchWatchAmountFundsOut(Of t As {New, OBJ.WatchGroupDataDirect})(dt As Date,
                                                                           amount As Double,
                                                                           timeinminutes As Integer,
                                                                           amtPlusminus As Single,
                                                                           sessionid As Long) As List(Of t)

        Dim ji As SqlLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        ji.WhereGreaterorEqual(prop.UpdateTime, dt.AddMinutes(-timeinminutes))
        ji.WhereLessorEqual(prop.UpdateTime, dt)
        ji.WhereGreaterorEqual(prop.Funds_Out, amount - amtPlusminus)
        ji.WhereLessorEqual(prop.Funds_Out, amount + amtPlusminus)
        ji.WhereNotEqual(prop.Session_ID, sessionid)
        ji.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(ji.GetMe)
    End Function
    ''' <summary>
    ''' Returns the count lowest-keyed rows across all machines.
    ''' </summary>
    Public Function ZGetEarliest(count As Integer) As List(Of OBJ.WatchGroupDataDirect)

        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin
        ji.Top(count)
        ji.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(ji.GetMe)
    End Function
    ''' <summary>
    ''' Gives every row without a Session_ID a sequential value starting at 14, in key order. Each
    ''' row is saved separately, so if the loop stops partway, the rows already processed keep their
    ''' new numbers.
    ''' </summary>
    Public Sub UpdatTest()

        Dim ji As SqlLib.SqlObject.JoinInfo = Me.GetNewJoin()
        Dim t As New OBJ.WatchGroupDataDirect
        ji.Where(prop.Session_ID & " is null ")
        ji.OrderAscending(prop.PrimaryKey)
        Dim seshcnt = 14
        For Each wgd As OBJ.WatchGroupDataDirect In GetListFromQuery(ji.GetMe)
            wgd.Session_ID = seshcnt
            Me.SaveObject(wgd)
            seshcnt += 1
        Next
        ji = Nothing
    End Sub

End Class
End Namespace
