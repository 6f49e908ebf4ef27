' Queries and updates member-data rows through the shared Inst instance, building each query on a
' fresh join and running it through the base service. The three UpdateSessionId overloads write a
' session id onto rows. Two of them change only rows whose Session_ID is still 0, and they choose
' those rows by a ReadTime window taken from the session's timestamps and shifted back by a delay
' in seconds. The read methods return rows by EGM, by session, or newest first, some of them
' joined to the parent member row.
Imports DAL.OBJ
Imports SQLLib

Namespace Serv
Public Class TempMemDatasSv
    Inherits BaseService(Of TempMemData)

    Private Shared _inst As TempMemDatasSv
    Public Shared ReadOnly Property Inst As TempMemDatasSv
        Get
            If IsNothing(_inst) Then
                _inst = New TempMemDatasSv()
            End If
            Return _inst
        End Get
    End Property

    Private prop As TempMemData.lProp
    Private Sub New()
        prop = TempMemData.Prop
    End Sub

    ''' <summary>
    ''' The window runs from FirstUpdate minus the delay up to LastUpdate, and only the start is
    ''' shifted: FirstUpdate 10:00:00 with timdelaySecs 30 starts at 09:59:30.
    ''' </summary>
    Public Sub UpdateSessionId(sess As TempSesDirect, egid As Integer, timdelaySecs As Integer)
        Dim k = GetNewJoin()
        k.AddUpdate(prop.Session_ID, sess.Session_ID)
        k.WhereGreaterorEqual(prop.ReadTime, sess.FirstUpdate.AddSeconds(-timdelaySecs))
        k.WhereLessorEqual(prop.ReadTime, sess.LastUpdate)
        k.Where(prop.Session_ID, 0)
        k.Where(prop.EGM_ID, egid)
        PerformActionQuery(k.GetMe, SqlObject.JoinInfo.queryTypes.Action_Update)
        k = Nothing
    End Sub
    ''' <summary>
    ''' Unlike the other overloads this one has no Session_ID = 0 guard, so it replaces whatever
    ''' session the matching row already had.
    ''' </summary>
    Public Sub UpdateSessionId(sessionid As Long, memberdataid As Long)
        Dim k = GetNewJoin()
        k.AddUpdate(prop.Session_ID, sessionid)
        k.Where(prop.MemberData_ID, memberdataid)
        PerformActionQuery(k.GetMe, SqlObject.JoinInfo.queryTypes.Action_Update)
        k = Nothing
    End Sub

    Public Sub UpdateSessionId(sess As TempSesDirect, timdelaySecs As Integer, dtnow As Date, ntype As NMPApp.NotifyTypes)
        Dim k = GetNewJoin()
        k.AddUpdate(prop.Session_ID, sess.Session_ID)
        ' Card-in rows use a window from GetHalfAfterlastSession to LastUpdate, and every other
        ' notify type uses FirstUpdate to GetHalfWayBeforenextsession(dtnow). Both ends are
        ' shifted back by timdelaySecs in each case.
        If ntype = NMPApp.NotifyTypes.cardin Then
            k.WhereGreaterorEqual(prop.ReadTime, sess.GetHalfAfterlastSession.AddSeconds(-timdelaySecs))
            k.WhereLessorEqual(prop.ReadTime, sess.LastUpdate.AddSeconds(-timdelaySecs))
        Else
            k.WhereGreaterorEqual(prop.ReadTime, sess.FirstUpdate.AddSeconds(-timdelaySecs))
            k.WhereLessorEqual(prop.ReadTime, sess.GetHalfWayBeforenextsession(dtnow).AddSeconds(-timdelaySecs))
        End If
        k.Where(prop.Session_ID, 0)
        k.Where(prop.EGM_ID, sess.EGM_ID)
        k.Where(prop.NotifyType, ntype)

        PerformActionQuery(k.GetMe, SqlObject.JoinInfo.queryTypes.Action_Update)
        k = Nothing
    End Sub

    Public Function GetFromEgmids(lst As List(Of Integer)) As List(Of TempMemData)
        Dim j = GetNewJoin()
        j.WhereIn(prop.EGM_ID, lst)
        Return GetListFromQuery(Of TempMemData)(j.GetMe)
    End Function
    Public Function ZGetAllwithparents() As List(Of TempMemData)
        Dim j = GetNewJoin()
        ' Outer joins the parent member and, through it, that member's site, so rows without a
        ' parent are still returned.
        j.OuterJoin(prop.TempMember_Parent).OuterJoin(TempMember.Prop.Site_Parent)
        Return GetListFromQuery(Of TempMemData)(j.GetMe)
    End Function

    Public Function SampleFunction() As List(Of TempMemData)
        Dim j = GetNewJoin()
        Return GetListFromQuery(Of TempMemData)(j.GetMe)
    End Function

    ''' <summary>
    ''' Returns the newest count rows by primary key, 30 by default; the inner join drops rows that
    ''' have no parent member.
    ''' </summary>
    Public Function GetLatest(Optional count As Integer = 30) As List(Of TempMemData)
        Dim j = GetNewJoin()
        j.Top(count)
        j.InnerJoin(prop.TempMember_Parent)
        j.OrderDescending(prop.PrimaryKey)
        Return GetListFromQuery(Of TempMemData)(j.GetMe)
    End Function
    ''' <summary>
    ''' Does what ZGetFromSession does for several sessions at once; both inner join the parent
    ''' member and sort by primary key.
    ''' </summary>
    Public Function ZGetFromSessions(sesslst As List(Of Long)) As List(Of TempMemData)
        Dim j = GetNewJoin()
        j.InnerJoin(prop.TempMember_Parent)
        j.WhereIn(prop.Session_ID, sesslst)
        j.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(Of TempMemData)(j.GetMe)
    End Function

    Public Function ZGetFromSession(sessionid As Long) As List(Of TempMemData)
        Dim j = GetNewJoin()
        j.InnerJoin(prop.TempMember_Parent)
        j.Where(prop.Session_ID, sessionid)
        j.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(Of TempMemData)(j.GetMe)
    End Function


End Class
End Namespace
