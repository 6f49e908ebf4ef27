' Builds and runs queries over direct member-data records. Outside the class they are reached only
' through the shared Inst instance. Each method starts a fresh join from the base service and adds
' filters and ordering through the cached property descriptor. It then hands the finished query to
' the base service, which reads rows or applies an update. Card-out lookups treat a NULL or zero
' MeterData_ID as a record not yet linked to meter data, and the session updates treat a zero
' Session_ID as a record not yet in a session.
Imports DAL.OBJ
Imports SQLLib

Namespace Serv
Public Class TempMemDataDirectSv
    Inherits BaseService(Of TempMemDataDirect)

    Private Shared _inst As TempMemDataDirectSv
    Public Shared ReadOnly Property Inst As TempMemDataDirectSv
        Get
            ' Created on the first read of Inst; later reads return the same instance.
            If IsNothing(_inst) Then
                _inst = New TempMemDataDirectSv()
            End If
            Return _inst
        End Get
    End Property

    ''' <summary>
    ''' Property descriptor taken once from TempMemDataDirect.Prop; every filter below names its
    ''' columns through it.
    ''' </summary>
    Private prop As TempMemDataDirect.lProp
    Private Sub New()
        prop = TempMemDataDirect.Prop
    End Sub

    ''' <summary>
    ''' Returns card-out records for one EGM whose ReadTime is between startdate and enddate, both
    ''' ends inclusive, and that have no meter data linked yet.
    ''' </summary>
    Public Function ZGetCardOutBetweenDatesUnmatched(Of t As {New, TempMemDataDirect})(startdate As Date, enddate As Date, egmid As Integer) As List(Of t)
        Dim k = GetNewJoin(Of t)()
        k.WhereGreaterorEqual(prop.ReadTime, startdate)
        k.WhereLessorEqual(prop.ReadTime, enddate)
        ' Raw SQL fragment so that both a NULL and a 0 MeterData_ID count as unlinked.
        k.Where("(" & prop.MeterData_ID & " is Null or " & prop.MeterData_ID & " = 0)")
        k.Where(prop.EGM_ID, egmid)
        k.Where(prop.NotifyType, NMPApp.NotifyTypes.cardout)
        Return GetListFromQuery(Of t)(k.GetMe)
    End Function

    ''' <summary>
    ''' The window is measured back from dt: dt 10:00 with minutes 15 keeps ReadTime at or after
    ''' 09:45, newest primary key first, and has no upper bound.
    ''' </summary>
    Public Function GetAllGreater(Of t As {New, TempMemDataDirect})(dt As Date, minutes As Integer) As List(Of t)
        Dim k = GetNewJoin(Of t)()
        k.OrderDescending(prop.PrimaryKey)
        k.WhereGreaterorEqual(prop.ReadTime, dt.AddMinutes(-minutes))
        Return GetListFromQuery(Of t)(k.GetMe)
    End Function
    ''' <summary>
    ''' Fixed 20-minute look-back with no upper bound: dtnow 12:00 keeps ReadTime at or after 11:40,
    ''' for any EGM in the list, oldest read first.
    ''' </summary>
    Public Function GetCardOutRecentNotUpdatedFromlist(Of T As {New, TempMemDataDirect})(dtnow As Date, egmidlst As List(Of Integer)) As List(Of T)
        Dim k = GetNewJoin(Of T)()
        k.WhereIn(prop.EGM_ID, egmidlst)
        k.WhereGreaterorEqual(prop.ReadTime, dtnow.AddMinutes(-20))
        k.Where(prop.NotifyType, NMPApp.NotifyTypes.cardout)
        k.Where("(" & prop.MeterData_ID & " is Null or " & prop.MeterData_ID & " = 0)")
        k.OrderAscending(prop.ReadTime)
        Return GetListFromQuery(Of T)(k.GetMe)

    End Function
    ''' <summary>
    ''' busecreateTime picks whether the inclusive range applies to TimeCreated or to ReadTime; the
    ''' EGM and notify-type filters apply either way.
    ''' </summary>
    Public Function ZGetBetweenDates(Of t As {New, TempMemDataDirect})(startdate As Date, enddate As Date, egmid As Integer, busecreateTime As Boolean, nottype As NMPApp.NotifyTypes) As List(Of t)
        Dim k = GetNewJoin(Of t)()

        If busecreateTime Then
            k.WhereGreaterorEqual(prop.TimeCreated, startdate)
            k.WhereLessorEqual(prop.TimeCreated, enddate)
        Else
            k.WhereGreaterorEqual(prop.ReadTime, startdate)
            k.WhereLessorEqual(prop.ReadTime, enddate)
        End If

        k.Where(prop.EGM_ID, egmid)
        k.Where(prop.NotifyType, nottype)
        Return GetListFromQuery(Of t)(k.GetMe)
    End Function

    ''' <summary>
    ''' Puts the session id on the card-out member-data row only while its Session_ID is still 0, so
    ''' a row already in a session is left alone; the card-in variant below differs only in using
    ''' MemberData_ID_In.
    ''' </summary>
    Public Sub UpdateSessionIdCardout(sess As TempSesDirect, tsd As TempMemSessDirect)
        Dim j = GetNewJoin()
        j.AddUpdate(prop.Session_ID, sess.Session_ID)
        j.Where(prop.Session_ID, 0)
        j.Where(prop.MemberData_ID, tsd.MemberData_ID_Out)
        PerformActionQuery(j.GetMe, SqlObject.JoinInfo.queryTypes.Action_Update)
        j = Nothing

    End Sub
    Public Sub UpdateSessionIdCardIn(sess As TempSesDirect, tsd As TempMemSessDirect)
        Dim j = GetNewJoin()
        j.AddUpdate(prop.Session_ID, sess.Session_ID)
        j.Where(prop.Session_ID, 0)
        j.Where(prop.MemberData_ID, tsd.MemberData_ID_In)
        PerformActionQuery(j.GetMe, SqlObject.JoinInfo.queryTypes.Action_Update)
        j = Nothing

    End Sub

    ''' <summary>
    ''' Returns the single record whose MemberData_ID matches.
    ''' </summary>
    Public Function GetByMemdataid(Of t As {New, TempMemDataDirect})(memberdataid As Long) As t
        Dim k = GetNewJoin(Of t)()
        k.Where(prop.MemberData_ID, memberdataid)
        Return GetOne(Of t)(k.GetMe)
    End Function

    ''' <summary>
    ''' Records whose SyncComplete is false, oldest primary key first.
    ''' </summary>
    Public Function GetIncomplete(Of t As {New, TempMemDataDirect})() As List(Of t)
        Dim k = GetNewJoin(Of t)()
        k.Where(prop.SyncComplete, False)
        k.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(Of t)(k.GetMe)
    End Function

    ''' <summary>
    ''' All records that belong to any of the listed sessions, in primary-key order.
    ''' </summary>
    Public Function GetfromSessions(Of t As {New, TempMemDataDirect})(lstsessio As List(Of Long)) As List(Of t)
        Dim k = GetNewJoin(Of t)()
        k.WhereIn(prop.Session_ID, lstsessio)
        k.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(Of t)(k.GetMe)
    End Function

End Class
End Namespace
