' Queries and session tagging for MemberDataDirect rows. The update methods stamp a session's
' Session_ID onto rows that still carry Session_ID 0. They do this either by a read-time window
' for an EGM or by the exact row keys held in a TempMemSessDirect, so these methods never re-tag a
' row that already belongs to a session. The Z-prefixed and date-range readers then pull rows back
' by reset number, date window, EGM or session list, mostly in primary key order.
Imports SQLLib

Namespace Serv
Public Class MemberDataDirectSv
#Region "Singleton"
    Inherits BaseService(Of OBJ.MemberDataDirect)
    Private Shared _inst As MemberDataDirectSv
    ''' <summary>
    ''' Column identifiers for MemberDataDirect, loaded once in the constructor; every filter, sort
    ''' and update below names its column through it.
    ''' </summary>
    Private prop As OBJ.MemberDataDirect.lProp
    Public Shared ReadOnly Property Inst As MemberDataDirectSv
        Get
            If _inst Is Nothing Then
                _inst = New MemberDataDirectSv
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()
        MyBase.New()
        prop = OBJ.MemberDataDirect.Prop
    End Sub

#End Region

    Function GetLastestNonmatchedsessions() As List(Of OBJ.MemberDataDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        ' Caps the result at the 100 highest primary keys among rows not yet given a session.
        qjb.Top(100)
        qjb.Where(prop.Session_ID, 0)
        qjb.OrderDescending(prop.PrimaryKey)
        Return GetListFromQuery(qjb.GetMe)
    End Function

    Sub UpdateSessionId(sess As OBJ.TempSesDirect, egid As Integer, timdelaySecs As Integer)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.AddUpdate(prop.Session_ID, sess.Session_ID)
        ' The window opens timdelaySecs before the session's first update but closes exactly at
        ' LastUpdate; with a 30-second delay and FirstUpdate 10:00:00, reads from 09:59:30 onward
        ' qualify.
        qjb.WhereGreaterorEqual(prop.ReadTime, sess.FirstUpdate.AddSeconds(-timdelaySecs))
        qjb.WhereLessorEqual(prop.ReadTime, sess.LastUpdate)
        ' Guarding on Session_ID 0 makes repeated calls harmless: rows already tagged by any
        ' session are left as they are.
        qjb.Where(prop.Session_ID, 0)
        qjb.Where(prop.EGM_ID, egid)
        PerformActionQuery(qjb.GetMe, SqlObject.JoinInfo.queryTypes.qUpdate)
        qjb = Nothing
    End Sub
    Sub UpdateSessionIdCardout(sess As OBJ.TempSesDirect, tsd As OBJ.TempMemSessDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.AddUpdate(prop.Session_ID, sess.Session_ID)
        qjb.Where(prop.Session_ID, 0)
        ' Matches the single row by primary key, using the card-out key recorded on tsd; the
        ' card-in variant below does the same with MemberData_ID_In.
        qjb.Where(prop.PrimaryKey, tsd.MemberData_ID_Out)
        PerformActionQuery(qjb.GetMe, SqlObject.JoinInfo.queryTypes.qUpdate)
        qjb = Nothing
    End Sub
    Sub UpdateSessionIdCardIn(sess As OBJ.TempSesDirect, tsd As OBJ.TempMemSessDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.AddUpdate(prop.Session_ID, sess.Session_ID)
        qjb.Where(prop.Session_ID, 0)
        qjb.Where(prop.PrimaryKey, tsd.MemberData_ID_In)
        PerformActionQuery(qjb.GetMe, SqlObject.JoinInfo.queryTypes.qUpdate)
        qjb = Nothing
    End Sub
    Sub UpdateSessionId(sess As OBJ.TempSesDirect, timdelaySecs As Integer, dtnow As DateTime, ntype As NMPApp.NotifyTypes)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.AddUpdate(prop.Session_ID, sess.Session_ID)
        ' Card-in reads cover the span from halfway after the previous session up to LastUpdate;
        ' other notify types cover FirstUpdate up to halfway before the next session as judged at
        ' dtnow. Both bounds move back by timdelaySecs, so 60 seconds moves an upper bound of
        ' 11:00:00 to 10:59:00.
        If ntype = NMPApp.NotifyTypes.ntCardIn Then
            qjb.WhereGreaterorEqual(prop.ReadTime, sess.GetHalfAfterlastSession.AddSeconds(-timdelaySecs))
            qjb.WhereLessorEqual(prop.ReadTime, sess.LastUpdate.AddSeconds(-timdelaySecs))
        Else
            qjb.WhereGreaterorEqual(prop.ReadTime, sess.FirstUpdate.AddSeconds(-timdelaySecs))
            qjb.WhereLessorEqual(prop.ReadTime, sess.GetHalfWayBeforenextsession(dtnow).AddSeconds(-timdelaySecs))
        End If

        qjb.Where(prop.Session_ID, 0)
        qjb.Where(prop.EGM_ID, sess.EGM_ID)
        ' Only rows of the same notify type are tagged, so card-in and card-out reads in
        ' overlapping windows are handled by separate calls.
        qjb.Where(prop.NotifyType, ntype)
        PerformActionQuery(qjb.GetMe, SqlObject.JoinInfo.queryTypes.qUpdate)
        qjb = Nothing
    End Sub

    Function GetAllbetweenDatesByegm(startdate As DateTime, enddate As DateTime, busecreatetime As Boolean) As List(Of OBJ.MemberDataDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        ' busecreatetime selects which timestamp the inclusive range applies to: TimeCreated when
        ' true, ReadTime otherwise.
        If busecreatetime Then
            qjb.WhereGreaterorEqual(prop.TimeCreated, startdate)
            qjb.WhereLessorEqual(prop.TimeCreated, enddate)
        Else
            qjb.WhereGreaterorEqual(prop.ReadTime, startdate)
            qjb.WhereLessorEqual(prop.ReadTime, enddate)
        End If
        ' Sorted by EGM first, then by key, so each EGM's rows come out together and in ascending
        ' key order.
        qjb.OrderAscending(prop.EGM_ID)
        qjb.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(qjb.GetMe)
    End Function

    Function GetAllbetweenDates(startdate As DateTime, enddate As DateTime, busecreatetime As Boolean) As List(Of OBJ.MemberDataDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        If busecreatetime Then
            qjb.WhereGreaterorEqual(prop.TimeCreated, startdate)
            qjb.WhereLessorEqual(prop.TimeCreated, enddate)
        Else
            qjb.WhereGreaterorEqual(prop.ReadTime, startdate)
            qjb.WhereLessorEqual(prop.ReadTime, enddate)
        End If
        Return GetListFromQuery(qjb.GetMe)
    End Function

    Function GetTopOne() As OBJ.MemberDataDirect
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.Top(1)
        ' No ordering is set, so the row returned is whichever one the query yields first; an
        ' empty result gives Nothing.
        Dim lst As List(Of OBJ.MemberDataDirect) = GetListFromQuery(qjb.GetMe)
        If lst.Count > 0 Then
            Return lst(0)
        End If
        qjb = Nothing
        Return Nothing
    End Function

    Function SampleFunction() As List(Of OBJ.MemberDataDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        Return GetListFromQuery(qjb.GetMe)
    End Function

    Function HasCreationTime() As Boolean
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        ' True as soon as any row has a TimeCreated later than the base DateTime.
        qjb.WhereGreater(prop.TimeCreated, New DateTime(1900, 1, 1))
        Return GetListFromQuery(qjb.GetMe).Count > 0
    End Function

    Function ZGetBetweenResets(startrestno As Long, endresetno As Long, egmpk As Integer) As List(Of OBJ.MemberDataDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        ' Both reset bounds are inclusive, the rows are limited to one EGM, and no ordering is
        ' applied.
        qjb.WhereGreaterorEqual(prop.ResetNo, startrestno)
        qjb.WhereLessorEqual(prop.ResetNo, endresetno)
        qjb.Where(prop.EGM_ID, egmpk)
        Return GetListFromQuery(qjb.GetMe)
    End Function
    Function ZGetatReset(resetno As Long, egmpk As Integer) As List(Of OBJ.MemberDataDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.Where(prop.ResetNo, resetno)
        qjb.Where(prop.EGM_ID, egmpk)
        Return GetListFromQuery(qjb.GetMe)
    End Function

    Function ZGetBetweenDates(startdate As DateTime, enddate As DateTime, egmpk As Integer, busecreateTime As Boolean) As List(Of OBJ.MemberDataDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        If busecreateTime Then
            qjb.WhereGreaterorEqual(prop.TimeCreated, startdate)
            qjb.WhereLessorEqual(prop.TimeCreated, enddate)
        Else
            qjb.WhereGreaterorEqual(prop.ReadTime, startdate)
            qjb.WhereLessorEqual(prop.ReadTime, enddate)
        End If


        qjb.Where(prop.EGM_ID, egmpk)
        qjb.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(qjb.GetMe)
    End Function

    Function ZGetBetweenDates(startdate As DateTime, enddate As DateTime, eglist As List(Of Integer), busecreateTime As Boolean) As List(Of OBJ.MemberDataDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        If busecreateTime Then
            qjb.WhereGreaterorEqual(prop.TimeCreated, startdate)
            qjb.WhereLessorEqual(prop.TimeCreated, enddate)
        Else
            qjb.WhereGreaterorEqual(prop.ReadTime, startdate)
            qjb.WhereLessorEqual(prop.ReadTime, enddate)
        End If
        ' Same range rules as the single-EGM overload, but it matches any EGM in eglist and leaves
        ' the rows unsorted.
        qjb.WhereIn(prop.EGM_ID, eglist)
        Return GetListFromQuery(qjb.GetMe)
    End Function
    Function ZGetFromSessionList(sesslst As List(Of Long), Optional Maxpk As Integer = 0) As List(Of OBJ.MemberDataDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.WhereIn(prop.Session_ID, sesslst)
        ' A Maxpk of zero or below turns the cap off; otherwise only keys strictly below Maxpk are
        ' returned, so Maxpk 500 keeps keys up to 499.
        If Maxpk > 0 Then
            qjb.WhereLess(prop.PrimaryKey, Maxpk)
        End If

        qjb.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(qjb.GetMe)
    End Function
    Function ZGetFromSession(sessionid As Long, Optional Maxpk As Integer = 0) As List(Of OBJ.MemberDataDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.Where(prop.Session_ID, sessionid)
        If Maxpk > 0 Then
            qjb.WhereLess(prop.PrimaryKey, Maxpk)
        End If

        qjb.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(qjb.GetMe)
    End Function

End Class
End Namespace
