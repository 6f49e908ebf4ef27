' Reads MemberDataDirect rows and stamps them with a session id. A batch is fetched with
' GetLastestNonmatchedsessions, and the UpdateSessionId overloads then write a TempSesDirect's
' Session_ID onto rows of one machine within a time window. Every update also requires Session_ID
' = 0, so a row that already holds a session is never reassigned. The Z methods and the date-range
' methods read rows back by reset number, date, machine or session for later processing.
Imports System.Linq
Imports DAL.OBJ
Imports NMPApp
Imports SQLLib

Namespace Serv
Public Class MemberDataDirectSv
    Inherits BaseService(Of MemberDataDirect)
    Private Shared _inst As MemberDataDirectSv
    Public Shared ReadOnly Property Inst As MemberDataDirectSv
        Get
            If _inst Is Nothing Then _inst = New MemberDataDirectSv
            Return _inst
        End Get
    End Property
    Private prop As MemberDataDirect.lProp
    Private Sub New()
        prop = MemberDataDirect.Prop
    End Sub

    ''' <summary>
    ''' Returns at most 100 rows that still have Session_ID 0, highest key first, so the newest
    ''' unmatched rows come back when more than 100 exist.
    ''' </summary>
    Function GetLastestNonmatchedsessions() As List(Of MemberDataDirect)
        With GetNewJoin()
            .Top(100)
            .Where(prop.Session_ID, 0)

            .OrderDescending(prop.PrimaryKey)
            Return GetListFromQuery(.getme)
        End With
    End Function
    ''' <summary>
    ''' The window is FirstUpdate minus timdelaySecs up to LastUpdate, both inclusive. For example,
    ''' with FirstUpdate 10:00:00, LastUpdate 10:05:00 and timdelaySecs 30, it covers 09:59:30 to
    ''' 10:05:00 on the egid machine.
    ''' </summary>
    Sub UpdateSessionId(sess As TempSesDirect, egid As Integer, timdelaySecs As Integer)
        With GetNewJoin()
            .AddUpdate(prop.Session_ID, sess.Session_ID)
            .WhereGreaterorEqual(prop.ReadTime, sess.FirstUpdate.AddSeconds(-timdelaySecs))
            .WhereLessorEqual(prop.ReadTime, sess.LastUpdate)
            .Where(prop.Session_ID, 0)
            .Where(prop.EGM_ID, egid)
            PerformActionQuery(.getme, SqlObject.JoinInfo.queryTypes.Update)
        End With
    End Sub
    ''' <summary>
    ''' Targets the single row whose key is MemberData_ID_Out, and only while its Session_ID is
    ''' still 0. UpdateSessionIdCardIn does the same for MemberData_ID_In.
    ''' </summary>
    Sub UpdateSessionIdCardout(sess As TempSesDirect, tsd As TempMemSessDirect)
        With GetNewJoin()
            .AddUpdate(prop.Session_ID, sess.Session_ID)

            .Where(prop.Session_ID, 0)

            .Where(prop.PrimaryKey, tsd.MemberData_ID_Out)
            PerformActionQuery(.getme, SqlObject.JoinInfo.queryTypes.Update)
        End With
    End Sub
    Sub UpdateSessionIdCardIn(sess As TempSesDirect, tsd As TempMemSessDirect)
        With GetNewJoin()
            .AddUpdate(prop.Session_ID, sess.Session_ID)

            .Where(prop.Session_ID, 0)

            .Where(prop.PrimaryKey, tsd.MemberData_ID_In)
            PerformActionQuery(.getme, SqlObject.JoinInfo.queryTypes.Update)
        End With
    End Sub
    ''' <summary>
    ''' Both window ends are shifted back by timdelaySecs, and only rows of the session's machine
    ''' with the given NotifyType are updated.
    ''' </summary>
    Sub UpdateSessionId(sess As TempSesDirect, timdelaySecs As Integer, dtnow As DateTime, ntype As NotifyTypes)
        With GetNewJoin()
            .AddUpdate(prop.Session_ID, sess.Session_ID)
            ' Card-out rows are matched from GetHalfAfterlastSession up to LastUpdate. For
            ' example, with LastUpdate 10:05:00 and timdelaySecs 30, the upper bound is 10:04:30.
            If ntype = NotifyTypes.CardOut Then
                .WhereGreaterorEqual(prop.ReadTime, sess.GetHalfAfterlastSession.AddSeconds(-timdelaySecs))
                .WhereLessorEqual(prop.ReadTime, sess.LastUpdate.AddSeconds(-timdelaySecs))
            Else
                ' Rows of every other notify type are matched from FirstUpdate up to
                ' GetHalfWayBeforenextsession(dtnow), with both bounds shifted by the delay.
                .WhereGreaterorEqual(prop.ReadTime, sess.FirstUpdate.AddSeconds(-timdelaySecs))
                .WhereLessorEqual(prop.ReadTime, sess.GetHalfWayBeforenextsession(dtnow).AddSeconds(-timdelaySecs))
            End If
            .Where(prop.Session_ID, 0)
            .Where(prop.EGM_ID, sess.EGM_ID)
            .Where(prop.NotifyType, ntype)
            PerformActionQuery(.getme, SqlObject.JoinInfo.queryTypes.Update)
        End With
    End Sub
    ''' <summary>
    ''' Both date bounds are inclusive, and busecreatetime selects TimeCreated instead of ReadTime.
    ''' Sorting by EGM_ID and then by key returns each machine's rows together and in key order.
    ''' </summary>
    Function GetAllbetweenDatesByegm(startdate As DateTime, enddate As DateTime, busecreatetime As Boolean) As List(Of MemberDataDirect)
        With GetNewJoin()
            If busecreatetime Then
                .WhereGreaterorEqual(prop.TimeCreated, startdate)
                .WhereLessorEqual(prop.TimeCreated, enddate)
            Else
                .WhereGreaterorEqual(prop.ReadTime, startdate)
                .WhereLessorEqual(prop.ReadTime, enddate)
            End If
            .OrderAscending(prop.EGM_ID)

            .OrderAscending(prop.PrimaryKey)
            Return GetListFromQuery(.getme)
        End With
    End Function
    ''' <summary>
    ''' Uses the same inclusive filter as GetAllbetweenDatesByegm but sets no ordering, so the row
    ''' order is left to the database.
    ''' </summary>
    Function GetAllbetweenDates(startdate As DateTime, enddate As DateTime, busecreatetime As Boolean) As List(Of MemberDataDirect)
        With GetNewJoin()
            If busecreatetime Then
                .WhereGreaterorEqual(prop.TimeCreated, startdate)
                .WhereLessorEqual(prop.TimeCreated, enddate)
            Else
                .WhereGreaterorEqual(prop.ReadTime, startdate)
                .WhereLessorEqual(prop.ReadTime, enddate)
            End If


            Return GetListFromQuery(.getme)
        End With
    End Function
    ''' <summary>
    ''' No ordering is set, so which row comes back is not fixed by this code. An empty table gives
    ''' Nothing.
    ''' </summary>
    Function GetTopOne() As MemberDataDirect
        With GetNewJoin()
            .Top(1)
            Dim lst = GetListFromQuery(.getme)
            If lst.Count > 0 Then
                Return lst(0)
            Else
                Return Nothing
            End If
        End With
    End Function
    Function SampleFunction() As List(Of MemberDataDirect)
        With GetNewJoin()

            Return GetListFromQuery(.getme)
        End With
    End Function
    ''' <summary>
    ''' True when any row has a TimeCreated after 1 Jan 1900. All matching rows are loaded just to
    ''' count them.
    ''' </summary>
    Function HasCreationTime() As Boolean
        With GetNewJoin()
            .WhereGreater(prop.TimeCreated, New DateTime(1900, 1, 1))

            Return GetListFromQuery(.getme).Count > 0
        End With
    End Function
    ''' <summary>
    ''' Both reset numbers are inclusive. For example, 5 to 7 returns resets 5, 6 and 7 of the egmpk
    ''' machine.
    ''' </summary>
    Function ZGetBetweenResets(startrestno As Long, endresetno As Long, egmpk As Integer) As List(Of MemberDataDirect)
        With GetNewJoin()
            .WhereGreaterorEqual(prop.ResetNo, startrestno)
            .WhereLessorEqual(prop.ResetNo, endresetno)
            .Where(prop.EGM_ID, egmpk)

            Return GetListFromQuery(.getme)

        End With
    End Function
    Function ZGetatReset(resetno As Long, egmpk As Integer) As List(Of MemberDataDirect)
        With GetNewJoin()
            .Where(prop.ResetNo, resetno)
            .Where(prop.EGM_ID, egmpk)

            Return GetListFromQuery(.getme)

        End With
    End Function
    ''' <summary>
    ''' Uses inclusive date bounds on the chosen time column for a single machine, ordered by key.
    ''' </summary>
    Function ZGetBetweenDates(startdate As DateTime, enddate As DateTime, egmpk As Integer, busecreateTime As Boolean) As List(Of MemberDataDirect)
        With GetNewJoin()
            If busecreateTime Then
                .WhereGreaterorEqual(prop.TimeCreated, startdate)
                .WhereLessorEqual(prop.TimeCreated, enddate)
            Else
                .WhereGreaterorEqual(prop.ReadTime, startdate)
                .WhereLessorEqual(prop.ReadTime, enddate)
            End If

            .Where(prop.EGM_ID, egmpk)
            .OrderAscending(prop.PrimaryKey)

            Return GetListFromQuery(.getme)

        End With
    End Function
    ''' <summary>
    ''' Returns rows for every machine in eglist within the inclusive date bounds, with no ordering.
    ''' </summary>
    Function ZGetBetweenDates(startdate As DateTime, enddate As DateTime, eglist As List(Of Integer), busecreateTime As Boolean) As List(Of MemberDataDirect)
        With GetNewJoin()
            If busecreateTime Then
                .WhereGreaterorEqual(prop.TimeCreated, startdate)
                .WhereLessorEqual(prop.TimeCreated, enddate)
            Else
                .WhereGreaterorEqual(prop.ReadTime, startdate)
                .WhereLessorEqual(prop.ReadTime, enddate)
            End If

            .WhereIn(prop.EGM_ID, eglist)

            Return GetListFromQuery(.getme)

        End With
    End Function
    ''' <summary>
    ''' A Maxpk of 0 or below means no key limit. Otherwise only keys strictly below Maxpk are
    ''' returned; for example, Maxpk 1000 stops at 999.
    ''' </summary>
    Function ZGetFromSessionList(sesslst As List(Of Long), Optional Maxpk As Integer = 0) As List(Of MemberDataDirect)
        With GetNewJoin()
            .WhereIn(prop.Session_ID, sesslst)
            If Maxpk > 0 Then
                .WhereLess(prop.PrimaryKey, Maxpk)
            End If
            .OrderAscending(prop.PrimaryKey)
            Return GetListFromQuery(.getme)
        End With
    End Function
    ''' <summary>
    ''' Uses the same Maxpk rule as ZGetFromSessionList, for one session id only.
    ''' </summary>
    Function ZGetFromSession(sessionid As Long, Optional Maxpk As Integer = 0) As List(Of MemberDataDirect)
        With GetNewJoin()
            .Where(prop.Session_ID, sessionid)
            If Maxpk > 0 Then
                .WhereLess(prop.PrimaryKey, Maxpk)
            End If
            .OrderAscending(prop.PrimaryKey)
            Return GetListFromQuery(.getme)
        End With
    End Function


End Class
End Namespace
