' Builds and runs queries on TempMemData rows through the inherited join builder. Each method
' starts from GetNewJoin, adds update columns, filters, joins or ordering, and passes GetMe to
' PerformActionQuery or GetListFromQuery. The UpdateSessionId overloads stamp a session id onto
' rows, and the Get methods read rows back by EGM, session or recency. Every query names its
' columns through the prop descriptors captured in the constructor.
Imports SQLLib
Namespace Serv
Public Class TempMemDatasSv
    Inherits BaseService(Of OBJ.TempMemData)
    ''' <summary>
    ''' Created on first access, and the same instance is returned on every later call; the
    ''' constructor is private, so this is the only way to get one.
    ''' </summary>
    Public Shared ReadOnly Property Inst As TempMemDatasSv
        Get
            If _inst Is Nothing Then _inst = New TempMemDatasSv
            Return _inst
        End Get
    End Property
    Private Shared _inst As TempMemDatasSv

    Private prop As OBJ.TempMemData.lProp
    Private Sub New()
        MyBase.New
        prop = OBJ.TempMemData.Prop

    End Sub
    Public Sub UpdateSessionId(sess As OBJ.TempSesDirect, egid As Integer, timdelaySecs As Integer)
        Dim join = GetNewJoin()
        join.AddUpdate(prop.Session_ID, sess.Session_ID)
        ' The window opens timdelaySecs before the session's first update: with FirstUpdate
        ' 10:00:00 and timdelaySecs 30, rows read from 09:59:30 through LastUpdate match.
        join.WhereGreaterorEqual(prop.ReadTime, sess.FirstUpdate.AddSeconds(-timdelaySecs))
        join.WhereLessorEqual(prop.ReadTime, sess.LastUpdate)
        ' Only rows still holding session 0 are touched, so rows already assigned elsewhere are
        ' never overwritten and repeating the call finds nothing new.
        join.Where(prop.Session_ID, 0)
        join.Where(prop.EGM_ID, egid)

        PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
    End Sub
    Public Sub UpdateSessionId(sessionid As Long, memberdataid As Long)
        Dim join = GetNewJoin()
        join.AddUpdate(prop.Session_ID, sessionid)
        join.Where(prop.MemberData_ID, memberdataid)
        PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
    End Sub

    Public Sub UpdateSessionId(sess As OBJ.TempSesDirect, timdelaySecs As Integer, dtnow As Date, ntype As NMPApp.NotifyTypes)
        Dim join = GetNewJoin()
        join.AddUpdate(prop.Session_ID, sess.Session_ID)
        ' Both bounds shift back by timdelaySecs: a Sessionstart notification spans
        ' GetHalfAfterlastSession to LastUpdate, and any other type spans FirstUpdate to
        ' GetHalfWayBeforenextsession(dtnow).
        If ntype = NMPApp.NotifyTypes.Sessionstart Then
            join.WhereGreaterorEqual(prop.ReadTime, sess.GetHalfAfterlastSession().AddSeconds(-timdelaySecs))
            join.WhereLessorEqual(prop.ReadTime, sess.LastUpdate.AddSeconds(-timdelaySecs))
        Else
            join.WhereGreaterorEqual(prop.ReadTime, sess.FirstUpdate.AddSeconds(-timdelaySecs))
            join.WhereLessorEqual(prop.ReadTime, sess.GetHalfWayBeforenextsession(dtnow).AddSeconds(-timdelaySecs))
        End If
        join.Where(prop.Session_ID, 0)
        join.Where(prop.EGM_ID, sess.EGM_ID)
        ' Rows must also carry the same notification type, so one call per type claims only rows
        ' of that type.
        join.Where(prop.NotifyType, ntype)

        PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Update)
    End Sub
    Public Function GetFromEgmids(lst As List(Of Integer)) As List(Of OBJ.TempMemData)
        Dim join = GetNewJoin()
        join.WhereIn(prop.EGM_ID, lst)
        Return GetListFromQuery(join.GetMe)

    End Function
    Public Function ZGetAllwithparents() As List(Of OBJ.TempMemData)
        Dim join = GetNewJoin()
        ' Outer joins keep rows whose TempMember parent, or that parent's Site, is absent.
        join.OuterJoin(prop.TempMember_Parent).OuterJoin(OBJ.TempMember.Prop.Site_Parent)
        Return GetListFromQuery(join.GetMe)

    End Function

    Public Function SampleFunction() As List(Of OBJ.TempMemData)
        Dim join = GetNewJoin()
        Return GetListFromQuery(join.GetMe)

    End Function
    Public Function GetLatest(Optional count As Integer = 30) As List(Of OBJ.TempMemData)
        Dim join = GetNewJoin()
        ' Returns the highest primary keys first, capped at count rows (30 by default); the inner
        ' join drops rows without a TempMember parent.
        join.Top(count)
        join.InnerJoin(prop.TempMember_Parent)
        join.OrderDescending(prop.PrimaryKey)
        Return GetListFromQuery(join.GetMe)
    End Function

    Public Function ZGetFromSessions(sesslst As List(Of Long)) As List(Of OBJ.TempMemData)
        Dim join = GetNewJoin()
        join.InnerJoin(OBJ.TempMemData.Prop.TempMember_Parent)
        join.WhereIn(prop.Session_ID, sesslst)
        join.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(join.GetMe)
    End Function

    Public Function ZGetFromSession(sessionid As Long) As List(Of OBJ.TempMemData)
        Dim join = GetNewJoin()
        join.InnerJoin(OBJ.TempMemData.Prop.TempMember_Parent)
        join.Where(prop.Session_ID, sessionid)
        join.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(join.GetMe)
    End Function
End Class
End Namespace
