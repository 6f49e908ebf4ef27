' Queries and updates temporary session rows for EGMs through a single shared instance that is
' created lazily. Most readers are generic over a TempSesDirect subtype t and build the join with
' GetNewJoin(Of t), so results come back as t. They filter on time columns and on session or EGM
' ids, and return either a list or, through GetOne, a single row. The sentinel date literal marks
' an unset value: a row has a next update only when FirstNextUpdate is later than it, and a
' card-out time equal to it counts as absent.
Namespace Serv
Public Class TempSesDirectSv
    Inherits BaseService(Of DAL.OBJ.TempSesDirect)
    Private Shared _inst As TempSesDirectSv
    Private prop As OBJ.TempSesDirect.lProp = OBJ.TempSesDirect.Prop

    Public Shared ReadOnly Property Inst() As TempSesDirectSv
        Get
            If _inst Is Nothing Then
                _inst = New TempSesDirectSv()
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()
        ' this class is a singleton class, 
        '  use classname.inst to access its properties and functions
    End Sub
    ''' <summary>
    ''' Returns every row ordered by LongSession_ID, so rows of the same long session come out
    ''' together.
    ''' </summary>
    Public Function GetLongSessOrdered(Of t As {New, OBJ.TempSesDirect})() As List(Of t)
        Dim j = Me.GetNewJoin(Of t)()

        j.OrderAscending(prop.LongSession_ID)


        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' Repoints every row whose LongSession_ID is oldsessionid to newsessionid in one update
    ''' statement. For example, merging long session 7 into 12 relabels all rows of 7.
    ''' </summary>
    Public Function UpdateLongsessionIds(ByVal newsessionid As Long, ByVal oldsessionid As Long)
        Dim j As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        j.Where(prop.LongSession_ID, oldsessionid)
        j.AddUpdate(prop.LongSession_ID, CObj(newsessionid))

        Me.PerformActionQuery(j.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.update)

        j = Nothing
    End Function
    ''' <summary>
    ''' Uses the same inclusive LastReadTime window as GetAllBetween but without the EGM range,
    ''' newest key first.
    ''' </summary>
    Public Function GetAllBeteweenorfinished(Of t As {New, OBJ.TempSesDirect})(dtfrom As DateTime, dateupto As DateTime) As List(Of t)
        Dim j = Me.GetNewJoin(Of t)

        j.OrderDescending(prop.PrimaryKey)
        j.WhereLessorEqual(prop.LastReadTime, dateupto)
        j.WhereGreaterorEqual(prop.LastReadTime, dtfrom)

        Return Me.GetListFromQuery(j.GetMe)
    End Function
    Public Function GetBySessionId(Of t As {New, OBJ.TempSesDirect})(sessionid As Long) As t
        Dim j = Me.GetNewJoin(Of t)
        j.Where(prop.Session_ID, sessionid)

        Return Me.GetOne(j.GetMe)

    End Function
    Public Function GetAllLatest(Of t As {New, OBJ.TempSesDirect})() As List(Of t)
        Dim j = Me.GetNewJoin(Of t)

        j.OrderDescending(prop.PrimaryKey)


        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' Keeps rows read since dtfrom that also have a real FirstNextUpdate, meaning one later than
    ''' the sentinel date.
    ''' </summary>
    Public Function GetAllFrom(Of t As {New, OBJ.TempSesDirect})(dtfrom As DateTime) As List(Of t)
        Dim j = Me.GetNewJoin(Of t)

        j.OrderDescending(prop.PrimaryKey)
        j.WhereGreaterorEqual(prop.LastReadTime, dtfrom)
        j.WhereGreater(prop.FirstNextUpdate, #1/1/1900#)

        Return Me.GetListFromQuery(j.GetMe)
    End Function
    Public Function GetAllfromsessionlist(Of t As {New, OBJ.TempSesDirect})(lstsess As List(Of Long)) As List(Of t)
        Dim j = Me.GetNewJoin(Of t)
        j.OrderDescending(prop.PrimaryKey)
        j.WhereIn(prop.Session_ID, lstsess)
        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' Uses less-or-equal, so it returns rows for longsid and for every lower long-session id,
    ''' newest key first.
    ''' </summary>
    Public Function GetAllfromlongsid(Of t As {New, OBJ.TempSesDirect})(longsid As Long) As List(Of t)
        Dim j = Me.GetNewJoin(Of t)

        j.OrderDescending(prop.PrimaryKey)
        j.WhereLessorEqual(prop.LongSession_ID, longsid)

        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' The EGM bounds are inclusive, and each applies only when it is 0 or above. For example,
    ''' firstegmpk 5 with LastEgmpk left at -1 gives EGM_ID of 5 and higher.
    ''' </summary>
    Public Function GetAllBetween(Of t As {New, OBJ.TempSesDirect})(ByVal dtfrom As Date, ByVal dateupto As Date, Optional firstegmpk As Integer = -1, Optional LastEgmpk As Integer = -1) As List(Of t)
        Dim j = Me.GetNewJoin(Of t)

        j.OrderDescending(prop.PrimaryKey)
        j.WhereLessorEqual(prop.LastReadTime, dateupto)
        j.WhereGreaterorEqual(prop.LastReadTime, dtfrom)
        If firstegmpk > -1 Then
            j.WhereGreaterorEqual(prop.EGM_ID, firstegmpk)
        End If
        If LastEgmpk > -1 Then
            j.WhereLessorEqual(prop.EGM_ID, LastEgmpk)
        End If

        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' Counts a session when it was last read by dateupto and its FirstNextUpdate is set past the
    ''' sentinel and falls on or after dtfrom.
    ''' </summary>
    Public Function GetAllClosedBetween(Of t As {New, OBJ.TempSesDirect})(dtfrom As DateTime, dateupto As DateTime) As List(Of t)
        Dim j = Me.GetNewJoin(Of t)
        j.OrderDescending(prop.PrimaryKey)
        j.WhereLessorEqual(prop.LastReadTime, dateupto)
        j.WhereGreaterorEqual(prop.FirstNextUpdate, dtfrom)
        j.WhereGreater(prop.FirstNextUpdate, #1/1/1900#)

        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' Finds the earliest-key session on the card's EGM whose LastUpdate falls between
    ''' CardInTimePlus and CardOutTimePlus. With no card-out recorded, the upper bound is ten
    ''' minutes after CardInTimePlus, so a card in at 14:00 searches 14:00 to 14:10.
    ''' </summary>
    Public Function GetFirstafterCard(Of t As {New, OBJ.TempSesDirect})(md As OBJ.TempMemSessDirect) As t


        Dim j = Me.GetNewJoin(Of t)
        j.Where(prop.EGM_ID, md.EGM_ID)
        j.WhereGreaterorEqual(prop.LastUpdate, md.CardInTimePlus)

        If md.CardOutTime <> #1/1/1900# Then
            j.WhereLessorEqual(prop.LastUpdate, md.CardOutTimePlus)
        Else
            j.WhereLessorEqual(prop.LastUpdate, md.CardInTimePlus.AddMinutes(10))
        End If
        j.OrderAscending(prop.PrimaryKey)


        Return Me.GetOne(j.GetMe)
    End Function
    ''' <summary>
    ''' Adds the EGM_ID ordering before the primary-key ordering. This groups rows by EGM, with the
    ''' newest key first inside each group.
    ''' </summary>
    Public Function GetallbyEgmid(Of t As {New, OBJ.TempSesDirect})() As List(Of t)
        Dim j = Me.GetNewJoin(Of t)

        j.OrderAscending(prop.EGM_ID)

        j.OrderDescending(prop.PrimaryKey)


        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' Top(1) with descending key order returns the single highest-key session of the EGM.
    ''' </summary>
    Public Function GetLatest(Of t As {New, OBJ.TempSesDirect})(egm As DAL.OBJ.EGM) As t
        Dim j = Me.GetNewJoin(Of t)
        j.Top(1)
        j.Where(prop.EGM_ID, egm.PrimaryKey)
        j.OrderDescending(prop.PrimaryKey)

        Return Me.GetOne(j.GetMe)
    End Function
    Public Function GetFromEgmids(lst As List(Of Integer)) As List(Of OBJ.TempSesDirect)
        Dim j = Me.GetNewJoin
        j.WhereIn(prop.EGM_ID, lst)
        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' For refused events, a session matches when its LastPrevUpdate is at or after receivTime and
    ''' its LastUpdate is at or before it. Other types compare FirstUpdate and FirstNextUpdate the
    ''' same way. No ordering is set, so the Session_ID comes from the first row the query returns,
    ''' and 0 means no match.
    ''' </summary>
    Public Function GetPrevSssionIdByTime(egmid As Integer, receivTime As Date, ntype As NMPApp.NotifyTypes) As Long
        Dim j = Me.GetNewJoin
        j.Where(prop.EGM_ID, egmid)
        If ntype = NMPApp.NotifyTypes.EvenRefused Then
            j.WhereGreaterorEqual(prop.LastPrevUpdate, receivTime)
            j.WhereLessorEqual(prop.LastUpdate, receivTime)
        Else
            j.WhereGreaterorEqual(prop.FirstUpdate, receivTime)
            j.WhereLessorEqual(prop.FirstNextUpdate, receivTime)
        End If
        Dim lst = Me.GetListFromQuery(j.GetMe)
        If lst.Count > 0 Then
            Return CType(lst(0), OBJ.TempSesDirect).Session_ID
        Else
            j = Nothing
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Picks the time column by notification type in the same way as GetPrevSssionIdByTime, but
    ''' applies only the lower bound dt.
    ''' </summary>
    Public Function GetDataAfter(Of t As {New, OBJ.TempSesDirect})(dt As Date, ct As NMPApp.NotifyTypes) As List(Of t)
        Dim j = Me.GetNewJoin(Of t)
        If ct = NMPApp.NotifyTypes.EvenRefused Then
            j.WhereGreaterorEqual(prop.LastPrevUpdate, dt)
        Else
            j.WhereGreaterorEqual(prop.FirstUpdate, dt)
        End If

        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' Untyped counterpart of GetBySessionId that reads the list itself and returns Nothing when no
    ''' row has the session id.
    ''' </summary>
    Public Function ZGetOneBySession(ByVal sessionid As Long) As DAL.OBJ.TempSesDirect
        Dim j = Me.GetNewJoin
        j.Where(prop.Session_ID, sessionid)
        Dim lst = Me.GetListFromQuery(j.GetMe)
        If lst.Count > 0 Then
            Return lst(0)
        Else
            Return Nothing
        End If
    End Function
    Public Overrides Function SaveObjectOneProperty(obj As OBJ.TempSesDirect, sprop As String) As Boolean
        Return MyBase.SaveObjectOneProperty(obj, sprop)
    End Function
    
 End Class
 
End Namespace
