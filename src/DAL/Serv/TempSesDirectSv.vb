' A single-instance service for TempSesDirect rows, which carry session and long-session IDs, an
' EGM_ID and several read and update timestamps. Most readers are generic over a TempSesDirect
' subtype, so callers get their own derived class back. Time windows are built from inclusive
' lower and upper bounds. Several queries also require FirstNextUpdate to be strictly later than a
' fixed base date. GetPrevSssionIdByTime and GetDataAfter choose which timestamp columns to
' compare depending on whether the notification type is CardOut.
Imports DAL.OBJ
Namespace Serv
Public Class TempSesDirectSv
    Inherits BaseService(Of TempSesDirect)
#Region "SINGLETONE CODE"
    Private Shared _inst As TempSesDirectSv
    Public Shared ReadOnly Property Inst() As TempSesDirectSv
        Get
            If _inst Is Nothing Then
                _inst = New TempSesDirectSv
            End If
            Return _inst
        End Get
    End Property
    Private prop As TempSesDirect.lProp
    Private Sub New()
        prop = TempSesDirect.Prop
    End Sub
#End Region
    Public Function HasSessionGreater(ByVal sessionid As Long, egmid As Integer) As Boolean
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' True when this EGM has any row with a strictly greater Session_ID; sessionid 100 matches
        ' a row holding 101 but not one holding 100.
        jn.WhereGreater(prop.Session_ID, sessionid)
        jn.Where(prop.EGM_ID, egmid)
        Return Me.GetListFromQuery(jn.GetMe).Count > 0
    End Function
    Public Function GetLongSessOrdered(Of t As {New, TempSesDirect})() As List(Of t)
        Dim jn As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        jn.OrderAscending(prop.LongSession_ID)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
    ''' <summary>
    ''' Declared without a return type and always returns Nothing; it rewrites LongSession_ID from
    ''' oldsessionid to newsessionid on every matching row.
    ''' </summary>
    Public Function UpdateLongsessionIds(newsessionid As Long, oldsessionid As Long)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin


        jn.Where(prop.LongSession_ID, oldsessionid)
        jn.AddUpdate(prop.LongSession_ID, newsessionid)
        Me.PerformActionQuery(jn.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.update)
        jn = Nothing
        Return Nothing
    End Function
    ''' <summary>
    ''' Takes rows whose LastReadTime lies in the inclusive range dtfrom to dateupto, newest key
    ''' first; unlike GetAllClosedBetween it ignores FirstNextUpdate.
    ''' </summary>
    Public Function GetAllBeteweenorfinished(Of t As {New, TempSesDirect})(dtfrom As Date, dateupto As Date) As List(Of t)
        Dim jn As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()

        jn.OrderDescending(prop.PrimaryKey)
        jn.WhereLessorEqual(prop.LastReadTime, dateupto)
        jn.WhereGreaterorEqual(prop.LastReadTime, dtfrom)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
#Region "SPECIFIC"
    Public Function GetBySessionId(Of t As {New, TempSesDirect})(sessionid As Long) As t
        Dim jn As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        jn.Where(prop.Session_ID, sessionid)
        Return Me.GetOne(jn.GetMe)
    End Function
    Public Function GetAllLatest(Of t As {New, TempSesDirect})() As List(Of t)
        Dim jn As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        jn.OrderDescending(prop.PrimaryKey)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
    Public Function GetAllFrom(Of t As {New, TempSesDirect})(dtfrom As Date) As List(Of t)
        Dim jn As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()

        jn.OrderDescending(prop.PrimaryKey)
        jn.WhereGreaterorEqual(prop.LastReadTime, dtfrom)
        ' Besides the LastReadTime lower bound, keeps only rows whose FirstNextUpdate is strictly
        ' after the fixed base date.
        jn.WhereGreater(prop.FirstNextUpdate, New Date(1900, 1, 1))
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
    Public Function GetAllfromsessionlist(Of t As {New, TempSesDirect})(lstsess As List(Of Long)) As List(Of t)
        Dim jn As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        jn.OrderDescending(prop.PrimaryKey)
        jn.WhereIn(prop.Session_ID, lstsess)
        Return Me.GetListFromQuery(jn.GetMe)

    End Function
    Public Function GetAllfromlongsid(Of t As {New, TempSesDirect})(longsid As Long) As List(Of t)
        Dim jn As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()

        jn.OrderDescending(prop.PrimaryKey)
        ' Upper bound only, so longsid 50 returns every row with LongSession_ID of 50 or less,
        ' such as 3 and 49.
        jn.WhereLessorEqual(prop.LongSession_ID, longsid)
        Return Me.GetListFromQuery(jn.GetMe)

    End Function
    Public Function GetAllBetween(Of t As {New, TempSesDirect})(dtfrom As Date, dateupto As Date, Optional firstegmpk As Integer = -1, Optional LastEgmpk As Integer = -1) As List(Of t)

        Dim jn As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()

        jn.OrderDescending(prop.PrimaryKey)
        jn.WhereLessorEqual(prop.LastUpdate, dateupto)
        jn.WhereGreaterorEqual(prop.LastUpdate, dtfrom)
        ' The EGM bounds are optional and independent: -1, the default, or any negative value
        ' skips a bound, so firstegmpk 5 alone returns EGM_ID 5 and above.
        If firstegmpk > -1 Then
            jn.WhereGreaterorEqual(prop.EGM_ID, firstegmpk)
        End If
        If LastEgmpk > -1 Then
            jn.WhereLessorEqual(prop.EGM_ID, LastEgmpk)
        End If
        Return Me.GetListFromQuery(jn.GetMe)

    End Function
    Public Function GetAllClosedBetween(Of t As {New, TempSesDirect})(dtfrom As Date, dateupto As Date) As List(Of t)

        Dim jn As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()

        jn.OrderDescending(prop.PrimaryKey)
        jn.WhereLessorEqual(prop.LastReadTime, dateupto)
        ' The window spans two columns: LastReadTime must not pass dateupto, while FirstNextUpdate
        ' must reach dtfrom and lie after the base date.
        jn.WhereGreaterorEqual(prop.FirstNextUpdate, dtfrom)
        jn.WhereGreater(prop.FirstNextUpdate, New Date(1900, 1, 1))
        Return Me.GetListFromQuery(jn.GetMe)

    End Function

    Public Function GetFirstafterCard(Of t As {New, TempSesDirect})(md As TempMemSessDirect) As t
        Dim jn As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        jn.Where(prop.EGM_ID, md.EGM_ID)
        jn.WhereGreaterorEqual(prop.LastUpdate, md.CardInTimePlus)
        ' When CardOutTime equals the base date, the window ends ten minutes after CardInTimePlus;
        ' otherwise it ends at CardOutTimePlus, and ascending key order puts the earliest match
        ' first.
        If md.CardOutTime <> New Date(1900, 1, 1) Then
            jn.WhereLessorEqual(prop.LastUpdate, md.CardOutTimePlus)
        Else
            jn.WhereLessorEqual(prop.LastUpdate, md.CardInTimePlus.AddMinutes(10))

        End If
        jn.OrderAscending(prop.PrimaryKey)
        Return Me.GetOne(jn.GetMe)
    End Function
    Public Function GetallbyEgmid(Of t As {New, TempSesDirect})() As List(Of t)
        Dim jn As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        ' Sorted by EGM_ID, then by descending key within each EGM, so each machine's newest row
        ' leads its group.
        jn.OrderAscending(prop.EGM_ID)
        jn.OrderDescending(prop.PrimaryKey)
        Return Me.GetListFromQuery(jn.GetMe)

    End Function
    Public Function GetLatest(Of t As {New, TempSesDirect})(egm As EGM) As t
        Dim jn As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        ' Top(1) with descending key order reads only the row with the highest primary key for
        ' this EGM.
        jn.Top(1)
        jn.Where(prop.EGM_ID, egm.PrimaryKey)
        jn.OrderDescending(prop.PrimaryKey)
        Return Me.GetOne(jn.GetMe)
    End Function
#End Region
    Public Function GetFromEgmids(lst As List(Of Int32)) As List(Of DAL.OBJ.TempSesDirect)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        jn.WhereIn(prop.EGM_ID, lst)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
    Public Function GetPrevSssionIdByTime(egmid As Integer, receivTime As Date, ntype As NMPApp.NotifyTypes) As Long
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        jn.Where(prop.EGM_ID, egmid)
        ' For CardOut, rows need LastPrevUpdate at or after receivTime and LastUpdate at or before
        ' it; for any other type, FirstUpdate at or after it and FirstNextUpdate at or before it.
        If ntype = NMPApp.NotifyTypes.CardOut Then
            jn.WhereGreaterorEqual(prop.LastPrevUpdate, receivTime)
            jn.WhereLessorEqual(prop.LastUpdate, receivTime)
        Else
            jn.WhereGreaterorEqual(prop.FirstUpdate, receivTime)
            jn.WhereLessorEqual(prop.FirstNextUpdate, receivTime)
        End If
        Dim l = Me.GetListFromQuery(jn.GetMe)
        ' Returns the Session_ID of the first row read, or 0 when nothing matches, so 0 means none
        ' was found.
        If l.Count > 0 Then
            Return l(0).Session_ID
        Else
            jn = Nothing
            Return 0
        End If

    End Function
    Public Function GetDataAfter(Of t As {New, TempSesDirect})(dt As Date, ct As NMPApp.NotifyTypes) As List(Of t)
        Dim jn As SQLLib.SqlObject.JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        ' Same column choice as GetPrevSssionIdByTime: LastPrevUpdate for CardOut and FirstUpdate
        ' otherwise, each at or after dt.
        If ct = NMPApp.NotifyTypes.CardOut Then
            jn.WhereGreaterorEqual(prop.LastPrevUpdate, dt)
        Else
            jn.WhereGreaterorEqual(prop.FirstUpdate, dt)

        End If

        Return Me.GetListFromQuery(jn.GetMe)
    End Function

    Public Function ZGetOneBySession(sessionid As Long) As TempSesDirect
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        jn.Where(prop.Session_ID, sessionid)
        Dim l = Me.GetListFromQuery(jn.GetMe)
        ' Nothing when no row has this Session_ID; with several matches, the first row read is
        ' returned.
        If l.Count > 0 Then
            Return l(0)
        Else
            Return Nothing
        End If
    End Function
    Public Overrides Function SaveObjectOneProperty(obj As OBJ.TempSesDirect, sprop As String) As Boolean
        Return MyBase.SaveObjectOneProperty(obj, sprop)
    End Function
End Class
End Namespace
