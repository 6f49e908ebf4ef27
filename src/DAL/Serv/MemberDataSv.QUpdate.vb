' Maintenance and session tagging for MemberData rows, which link to their EGM through EGM_Parent.
' Some updates set Session_ID on one key unconditionally. The card-in, card-out and window updates
' only touch rows whose Session_ID is still 0, so the two groups differ in whether an existing
' assignment can be overwritten.
Imports SQLLib

Namespace Serv
Public Class MemberDataSv
#Region "Singleton"
    Inherits BaseService(Of OBJ.MemberData)
    Private Shared _inst As MemberDataSv
    Private prop As OBJ.MemberData.lProp
    Public Shared ReadOnly Property Inst As MemberDataSv
        Get
            If _inst Is Nothing Then
                _inst = New MemberDataSv
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()
        MyBase.New()
        prop = OBJ.MemberData.Prop
    End Sub


#End Region
    Sub DeletFromEGM(egm As OBJ.EGM)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        ' Deletes every MemberData row whose EGM_Parent is this EGM in one statement.
        qjb.Where(prop.EGM_Parent, egm)
        PerformActionQuery(qjb.GetMe, SqlObject.JoinInfo.queryTypes.qDelete)
        qjb = Nothing
    End Sub
    ''' <summary>
    ''' Overwrites Session_ID whatever it held before. A Long key binds here and an Integer key
    ''' binds to the overload further down, which does the same.
    ''' </summary>
    Sub UpdateSessionId(pk As Long, Session_ID As Long)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.AddUpdate(prop.Session_ID, Session_ID)
        qjb.Where(prop.PrimaryKey, pk)
        PerformActionQuery(qjb.GetMe, SqlObject.JoinInfo.queryTypes.qUpdate)
        qjb = Nothing
    End Sub
    Sub UpdateSessionIdCardout(sess As OBJ.TempSesDirect, tsd As OBJ.TempMemSessDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.AddUpdate(prop.Session_ID, sess.Session_ID)
        qjb.Where(prop.Session_ID, 0)
        ' Matches on the primary key with the card-out key from tsd, unlike TempMemDataDirectSv,
        ' which compares the same value with its MemberData_ID column.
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

    Sub UpdateSessionId(sess As OBJ.TempSesDirect, egm As OBJ.EGM, timdelaySecs As Integer)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.AddUpdate(prop.Session_ID, sess.Session_ID)
        ' The lower bound moves back by timdelaySecs but the upper bound stays at LastUpdate, so
        ' with a 15-second delay and FirstUpdate 08:00:15 the window starts at 08:00:00.
        qjb.WhereGreaterorEqual(prop.ReadTime, sess.FirstUpdate.AddSeconds(-timdelaySecs))
        qjb.WhereLessorEqual(prop.ReadTime, sess.LastUpdate)
        qjb.Where(prop.Session_ID, 0)
        qjb.Where(prop.EGM_Parent, egm)
        PerformActionQuery(qjb.GetMe, SqlObject.JoinInfo.queryTypes.qUpdate)
        qjb = Nothing
    End Sub
    Sub ZUpdatemembersessionId(MemberData_ID As Long, membersessionid As Long)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        ' Sets MemberSession_ID, a separate column from Session_ID, on the row with this primary
        ' key.
        qjb.AddUpdate(prop.MemberSession_ID, membersessionid)
        qjb.Where(prop.PrimaryKey, MemberData_ID)
        PerformActionQuery(qjb.GetMe, SqlObject.JoinInfo.queryTypes.qUpdate)
        qjb = Nothing
    End Sub


    Function SampleFunction() As List(Of OBJ.MemberData)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        Return GetListFromQuery(qjb.GetMe)
    End Function

    Sub UpdateSessionId(pk As Integer, sessionId As Long)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.AddUpdate(prop.Session_ID, sessionId)
        qjb.Where(prop.PrimaryKey, pk)
        PerformActionQuery(qjb.GetMe, SqlObject.JoinInfo.queryTypes.qUpdate)
        qjb = Nothing
    End Sub

    Function ZHasOneFromEGM(egm As OBJ.EGM) As Boolean
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        ' Fetches every row for the EGM and reports whether the list is non-empty.
        qjb.Where(prop.EGM_Parent, egm)
        Return GetListFromQuery(qjb.GetMe).Count > 0
    End Function

End Class
End Namespace
