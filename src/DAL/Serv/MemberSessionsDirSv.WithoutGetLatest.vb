' Reads MemberSessionsDir rows through one shared service instance. Each method starts a query
' from GetNewJoin, adds filters and ordering against the column names held in prop, and passes the
' finished query (GetMe) to GetListFromQuery. The generic methods let the caller pick a
' MemberSessionsDir subtype for the returned rows.
Imports SQLLib
Imports SQLLib.SqlObject
Imports DAL.OBJ

Namespace Serv
Public Class MemberSessionsDirSv
    Inherits BaseService(Of MemberSessionsDir)

    Private Shared _inst As MemberSessionsDirSv
    Private prop As MemberSessionsDir.lProp = MemberSessionsDir.Prop
    ''' <summary>
    ''' Creates the instance on first access and returns that same object on every later read; the
    ''' private constructor leaves this as the only way to obtain one.
    ''' </summary>
    Public Shared ReadOnly Property Inst() As MemberSessionsDirSv
        Get
            If _inst Is Nothing Then
                _inst = New MemberSessionsDirSv()
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()

    End Sub
    Public Function Getbypks(Of t As {MemberSessionsDir, New})(ByVal lst As IList) As List(Of t)
        Dim sd = GetNewJoin(Of t)()
        sd.OrderAscending(prop.CardTimeStart)
        sd.WhereIn(prop.PrimaryKey, lst)
        Return GetListFromQuery(sd.GetMe)
    End Function


    ''' <summary>
    ''' The start bound is exclusive and the end bound is checked against the finish time, not the
    ''' start, so a session must begin after startdate and end by endDate; results are grouped by
    ''' member, then start time.
    ''' </summary>
    Public Function ZGetBetweenDates(Of t As {MemberSessionsDir, New})(ByVal startdate As Date, ByVal endDate As Date) As List(Of t)


        Dim sd = GetNewJoin(Of t)()
        sd.OrderAscending(prop.MemberId)
        sd.OrderAscending(prop.CardTimeStart)
        sd.WhereGreater(prop.CardTimeStart, startdate)
        sd.WhereLessorEqual(prop.CardTimeFinish, endDate)
        Return GetListFromQuery(sd.GetMe)
    End Function

    Public Function ZGetFromSessionIdList(ByVal sesslst As List(Of Long), ByVal Maxsessid As Long) As List(Of MemberSessionsDir)


        Dim sd = GetNewJoin()
        sd.WhereIn(prop.PrimaryKey, sesslst)
        ' A Maxsessid of zero or less leaves off the upper bound, so every listed key comes back;
        ' e.g. a Maxsessid of 500 drops keys 500 and above.
        If Maxsessid > 0 Then
            sd.WhereLess(prop.PrimaryKey, Maxsessid)
        End If

        sd.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(sd.GetMe)
    End Function
    Public Function SampleFunction() As List(Of MemberSessionsDir)
        Dim sd = GetNewJoin()

        Return GetListFromQuery(sd.GetMe)
    End Function
    Public Function ZGetfromPKs(ByVal lst As List(Of Long)) As List(Of MemberSessionsDir)

        Dim sd = GetNewJoin()
        sd.WhereIn(prop.PrimaryKey, lst)
        Return GetListFromQuery(sd.GetMe)
    End Function

    Public Function ZGetBetween(ByVal TempMember_ID As Long, ByVal startdate As Date, Optional ByVal endDate As Date = #1/1/1900#) As List(Of MemberSessionsDir)


        Dim sd = GetNewJoin()
        sd.Where(prop.TempMember_ID, TempMember_ID)
        sd.WhereGreaterorEqual(prop.CardTimeStart, startdate)
        ' The 1900-01-01 default means no end bound, so only the inclusive start limit applies.
        If endDate <> #1/1/1900# Then
            sd.WhereLessorEqual(prop.CardTimeStart, endDate)
        End If

        sd.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(sd.GetMe)
    End Function
End Class
End Namespace
