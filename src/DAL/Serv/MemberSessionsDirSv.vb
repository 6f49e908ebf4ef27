' Reads MemberSessionsDir rows, usually newest first, through the inherited query builder. The
' Latest methods limit the result to one row ordered by descending key, so GetOne returns the most
' recent match. The generic methods build the join for a subtype t and return typed lists through
' GetListFromQueryGeneric. The single instance is created on the first read of Inst.
Imports System.Linq
Imports DAL.OBJ

Namespace Serv
Public Class MemberSessionsDirSv
    Inherits BaseService(Of MemberSessionsDir)
    Private Shared _inst As MemberSessionsDirSv
    Public Shared ReadOnly Property Inst As MemberSessionsDirSv
        Get
            If _inst Is Nothing Then _inst = New MemberSessionsDirSv
            Return _inst
        End Get
    End Property
    Private prop As MemberSessionsDir.lProp
    Private Sub New()
        prop = MemberSessionsDir.Prop
    End Sub

    Function GetLatestByEGMorMemberID(egmid As Long, memberid As String, lastCardStartTime As Date) As MemberSessionsDir
        With GetNewJoin()
            .Top(1)
            ' Builds a raw condition matching either the machine or the member. egmid is appended
            ' as a number, and any single quote in memberid is doubled so the value stays inside
            ' its SQL string literal.
            Dim strWhere = "(" & prop.EGM_ID & "= " & egmid & " or " & prop.MemberId & " = '" & Replace(memberid, "'", "''") & "')"
            .Where(strWhere)
            ' Only sessions that started strictly before lastCardStartTime and whose finish time
            ' is not 1 Jan 1900 qualify.
            .WhereLess(prop.cardtimestart, lastCardStartTime)
            .WhereNotEqual(prop.CardtimeFinish, New Date(1900, 1, 1))
            .OrderDescending(prop.PrimaryKey)
            Return GetOne(.getme)
        End With
    End Function
    Function GetLatestByMemberId(memberid As String) As MemberSessionsDir
        With GetNewJoin()
            .Top(1)
            .Where(prop.MemberId, memberid)
            .OrderDescending(prop.PrimaryKey)
            Return GetOne(.getme)
        End With
    End Function
    ''' <summary>
    ''' A lastpk of 0 starts from the newest row. Otherwise the result is the next older row; for
    ''' example, lastpk 500 gives the highest key below 500 with at least one game played and a
    ''' start time at or after MinDate.
    ''' </summary>
    Function GetLatestByPK(lastpk As Long, MinDate As DateTime) As MemberSessionsDir
        With GetNewJoin()
            .Top(1)
            If lastpk <> 0 Then .WhereLess(prop.PrimaryKey, lastpk)
            .OrderDescending(prop.PrimaryKey)
            .WhereGreater(prop.Games_Played, 0)
            .WhereGreaterorEqual(prop.cardtimestart, MinDate)

            Return GetOne(.getme)
        End With
    End Function

#Region "Select Methods"
    ''' <summary>
    ''' Returns rows whose key is in lst as instances of t, ordered by start time.
    ''' </summary>
    Function Getbypks(Of t As {New, MemberSessionsDir})(lst As IList) As List(Of t)

        With GetNewJoin(Of t)()
            .OrderAscending(prop.cardtimestart)
            .WhereIn(prop.PrimaryKey, lst)
            Return GetListFromQueryGeneric(.getme)
        End With
    End Function
    ''' <summary>
    ''' The start date is exclusive and the end date inclusive. Rows are ordered by member and then
    ''' by start time.
    ''' </summary>
    Function ZGetBetweenDates(Of t As {New, MemberSessionsDir})(startdate As DateTime, endDate As DateTime) As List(Of t)

        With GetNewJoin(Of t)
            .OrderAscending(prop.MemberId)
            .OrderAscending(prop.cardtimestart)
            .WhereGreater(prop.cardtimestart, startdate)
            .WhereLessorEqual(prop.cardtimestart, endDate)

            Return GetListFromQueryGeneric(.getme)
        End With
    End Function
    ''' <summary>
    ''' A Maxsessid of 0 or below applies no upper limit. Otherwise only keys strictly below it are
    ''' kept.
    ''' </summary>
    Function ZGetFromSessionIdList(sesslst As List(Of Long), Maxsessid As Long) As List(Of MemberSessionsDir)
        With GetNewJoin()
            .WhereIn(prop.PrimaryKey, sesslst)
            If Maxsessid > 0 Then
                .WhereLess(prop.PrimaryKey, Maxsessid)
            End If
            .OrderAscending(prop.PrimaryKey)
            Return GetListFromQuery(.getme)
        End With
    End Function
    Function SampleFunction() As List(Of MemberSessionsDir)
        With GetNewJoin()

            Return GetListFromQuery(.getme)
        End With
    End Function

    Function ZGetfromPKs(lst As List(Of Long)) As List(Of MemberSessionsDir)
        With GetNewJoin()
            .WhereIn(prop.PrimaryKey, lst)
            Return GetListFromQuery(.getme)
        End With
    End Function
    ''' <summary>
    ''' The default endDate of 1 Jan 1900 means no upper bound. Any other value is an inclusive
    ''' limit on cardtimestart.
    ''' </summary>
    Function ZGetBetween(TempMember_ID As Long, startdate As Date, Optional endDate As DateTime = #1/1/1900#) As List(Of MemberSessionsDir)
        With GetNewJoin()
            .Where(prop.TempMember_ID, TempMember_ID)
            .WhereGreaterorEqual(prop.cardtimestart, startdate)
            If endDate <> #1/1/1900# Then .WhereLessorEqual(prop.cardtimestart, endDate)
            .OrderAscending(prop.PrimaryKey)
            Return GetListFromQuery(.getme)
        End With
    End Function
#End Region


End Class
End Namespace
