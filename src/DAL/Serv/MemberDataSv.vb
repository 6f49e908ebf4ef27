' Updates and deletes MemberData rows through the inherited query builder. Each method builds a
' join from GetNewJoin and passes it to PerformActionQuery as an Update or Delete, or to
' GetListFromQuery for reads. Session ids are set either directly by key or by matching unassigned
' rows (Session_ID 0) of one machine within a time window. The single instance is created on the
' first read of Inst.
Imports System.Linq
Imports DAL.OBJ
Imports SQLLib

Namespace Serv
Public Class MemberDataSv
    Inherits BaseService(Of MemberData)
    Private Shared _inst As MemberDataSv
    Public Shared ReadOnly Property Inst As MemberDataSv
        Get
            If _inst Is Nothing Then _inst = New MemberDataSv
            Return _inst
        End Get
    End Property
    Private prop As MemberData.lProp
    Private Sub New()
        prop = MemberData.Prop
    End Sub

#Region "Action Methods"


    ''' <summary>
    ''' Removes every row whose EGM_Parent matches egm.
    ''' </summary>
    Sub DeletFromEGM(egm As EGM)

        With GetNewJoin()
            .Where(prop.EGM_Parent, egm)
            PerformActionQuery(.getme, SqlObject.JoinInfo.queryTypes.Delete)
        End With
    End Sub
    ''' <summary>
    ''' Writes the session id by key without checking the current value, so an existing Session_ID
    ''' is overwritten. The Integer overload below does the same.
    ''' </summary>
    Sub UpdateSessionId(pk As Long, Session_ID As Long)
        With GetNewJoin()
            .AddUpdate(prop.Session_ID, Session_ID)
            .Where(prop.PrimaryKey, pk)
            PerformActionQuery(.getme, SqlObject.JoinInfo.queryTypes.Update)
        End With
    End Sub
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
    ''' The window runs from FirstUpdate minus timdelaySecs to LastUpdate inclusive. For example,
    ''' 12:00:00 with a delay of 20 starts at 11:59:40. Only unassigned rows of egm are changed.
    ''' </summary>
    Sub UpdateSessionId(sess As TempSesDirect, egm As EGM, timdelaySecs As Integer)
        With GetNewJoin()
            .AddUpdate(prop.Session_ID, sess.Session_ID)
            .WhereGreaterorEqual(prop.ReadTime, sess.FirstUpdate.AddSeconds(-timdelaySecs))
            .WhereLessorEqual(prop.ReadTime, sess.LastUpdate)
            .Where(prop.Session_ID, 0)
            .Where(prop.EGM_Parent, egm)
            PerformActionQuery(.getme, SqlObject.JoinInfo.queryTypes.Update)
        End With
    End Sub
    ''' <summary>
    ''' Sets MemberSession_ID, not Session_ID, on the one row with this key.
    ''' </summary>
    Sub ZUpdatemembersessionId(MemberData_ID As Long, membersessionid As Long)
        With GetNewJoin()
            .AddUpdate(prop.MemberSession_ID, membersessionid)
            .Where(prop.PrimaryKey, MemberData_ID)
            PerformActionQuery(.getme, SqlObject.JoinInfo.queryTypes.Update)
        End With
    End Sub

#End Region

#Region "Select Methods"
    Function SampleFunction() As List(Of MemberData)
        With GetNewJoin()

            Return GetListFromQuery(.getme)
        End With
    End Function


    Sub UpdateSessionId(pk As Integer, sessionId As Long)
        With GetNewJoin()
            .AddUpdate(prop.Session_ID, sessionId)
            .Where(prop.PrimaryKey, pk)
            PerformActionQuery(.getme, SqlObject.JoinInfo.queryTypes.Update)
        End With
    End Sub


    ''' <summary>
    ''' Loads every row of the machine just to test whether at least one exists.
    ''' </summary>
    Function ZHasOneFromEGM(egm As EGM) As Boolean
        With GetNewJoin()
            .Where(prop.EGM_Parent, egm)
            Return GetListFromQuery(.getme).Count > 0
        End With
    End Function
#End Region
End Class
End Namespace
