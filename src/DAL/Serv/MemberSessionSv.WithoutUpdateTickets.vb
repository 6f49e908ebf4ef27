' Manages MemberSession rows through a shared service instance. It offers bulk deletes by EGM,
' lookups by key list and by member and start-time range, and bulk reassignment of a
' TempMember_ID. Every query is built with GetNewJoin and run by the base class.
Imports SQLLib.SqlObject
Imports CR.Connections
Imports DAL.OBJ

Namespace Serv
Public Class MemberSessionSv
    Inherits BaseService(Of MemberSession)
    Private Shared _inst As MemberSessionSv
#Region "Table Specific"
    Shared ReadOnly Property Inst As MemberSessionSv
        Get
            If _inst Is Nothing Then _inst = New MemberSessionSv
            Return _inst
        End Get
    End Property
    Dim prop As MemberSession.lProp
    Private Sub New()
        prop = MemberSession.Prop
    End Sub

    ''' <summary>
    ''' Filters on the raw EGM_ID column with egm's key, rather than on a parent descriptor as
    ''' LinkSv does.
    ''' </summary>
    Public Sub DeletFromEGM(egm As EGM)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        ji.Where(Prop.EGM_ID, egm.PrimaryKey)
        PerformActionQuery(ji.GetMe, JoinInfo.queryTypes.Delete)
    End Sub

    Public Function SampleFunction() As List(Of MemberSession)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        Return GetListFromQuery(ji.GetMe)
    End Function

    Public Function ZGetfromPKs(lst As List(Of Long)) As List(Of MemberSession)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        ji.WhereIn(prop.PrimaryKey, lst)
        Return GetListFromQuery(ji.GetMe)
    End Function

    ''' <summary>
    ''' #1/1/1900# means "no upper bound". For example, a start of 1 March with the default end
    ''' returns every session from then on, ordered by key. Passing an end of 5 March also drops
    ''' sessions that start after it.
    ''' </summary>
    Public Function ZGetBetween(TempMember_ID As Long, startdate As DateTime, Optional endDate As DateTime = #1/1/1900#) As List(Of MemberSession)
        Dim ji = GetNewJoin()
        ji.Where(Prop.TempMember_ID, TempMember_ID)
        ji.WhereGreaterorEqual(Prop.CardTimeStart, startdate)
        If endDate <> #1/1/1900# Then ji.WhereLessorEqual(Prop.CardTimeStart, endDate)
        ji.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(ji.GetMe)
    End Function

    ''' <summary>
    ''' Moves every session of one temp member to another id in a single update; no rows are loaded.
    ''' </summary>
    Public Sub UpdateTempmemberids(TempMember_ID As Long, newtempmemberid As Long)
        Dim ji = GetNewJoin()
        ji.Where(Prop.TempMember_ID, TempMember_ID)
        ji.AddUpdate(Prop.TempMember_ID, newtempmemberid)
        PerformActionQuery(ji.GetMe, JoinInfo.queryTypes.Update)
    End Sub

#End Region
End Class

End Namespace
