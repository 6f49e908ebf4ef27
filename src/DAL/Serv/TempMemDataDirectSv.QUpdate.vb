' Reads and tags TempMemDataDirect rows. The readers are generic over any t that derives from
' TempMemDataDirect and has a parameterless constructor. Callers therefore choose the object type
' the rows are mapped into, while the filters still use TempMemDataDirect's column names. The two
' update methods locate rows by their MemberData_ID column, not by the primary key, and only
' change rows whose Session_ID is still 0.
Imports NMPApp
Imports SQLLib

Namespace Serv
Public Class TempMemDataDirectSv
#Region "Singleton"
    Inherits BaseService(Of OBJ.TempMemDataDirect)
    Private Shared _inst As TempMemDataDirectSv
    Private prop As OBJ.TempMemDataDirect.lProp
    Public Shared ReadOnly Property Inst As TempMemDataDirectSv
        Get
            If _inst Is Nothing Then
                _inst = New TempMemDataDirectSv
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()
        MyBase.New()
        prop = OBJ.TempMemDataDirect.Prop
    End Sub

#End Region

    Function ZGetCardOutBetweenDatesUnmatched(Of t As {OBJ.TempMemDataDirect, New})(startdate As DateTime, enddate As DateTime, egmid As Integer) As List(Of t)
        ' A builder typed to t, so the list comes back as t rather than as the base type.
        Dim qjb As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        qjb.WhereGreaterorEqual(prop.ReadTime, startdate)
        qjb.WhereLessorEqual(prop.ReadTime, enddate)
        ' A raw SQL condition built from the column name, so a row counts as unmatched whether
        ' MeterData_ID is Null or 0.
        qjb.Where("(" & prop.MeterData_ID & " is Null or " & prop.MeterData_ID & " = 0)")
        qjb.Where(prop.EGM_ID, egmid)
        qjb.Where(prop.NotifyType, NMPApp.NotifyTypes.ntCardOut)
        Return GetListFromQuery(Of t)(qjb.GetMe)
    End Function

    Function GetAllGreater(Of t As {OBJ.TempMemDataDirect, New})(dt As DateTime, minutes As Integer) As List(Of t)
        Dim qjb As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        qjb.OrderDescending(prop.PrimaryKey)
        ' The window reaches back the given number of minutes from dt, inclusive; dt 14:30 with
        ' minutes 45 keeps reads from 13:45 on, with the newest key first.
        qjb.WhereGreaterorEqual(prop.ReadTime, dt.AddMinutes(-minutes))
        Return GetListFromQuery(Of t)(qjb.GetMe)
    End Function
    Function GetCardOutRecentNotUpdatedFromlist(Of t As {OBJ.TempMemDataDirect, New})(dtnow As DateTime, egmidlst As List(Of Integer)) As List(Of t)
        Dim qjb As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        qjb.WhereIn(prop.EGM_ID, egmidlst)
        ' Fixed 20-minute look-back: with dtnow 12:00 the earliest read kept is 11:40, and results
        ' come oldest read first.
        qjb.WhereGreaterorEqual(prop.ReadTime, dtnow.AddMinutes(-20))
        qjb.Where(prop.NotifyType, NMPApp.NotifyTypes.ntCardOut)
        qjb.Where("(" & prop.MeterData_ID & " is Null or " & prop.MeterData_ID & " = 0)")
        qjb.OrderAscending(prop.ReadTime)
        Return GetListFromQuery(Of t)(qjb.GetMe)
    End Function

    Function ZGetBetweenDates(Of t As {OBJ.TempMemDataDirect, New})(startdate As DateTime, enddate As DateTime, egmid As Integer, busecreateTime As Boolean, nottype As NotifyTypes) As List(Of t)
        Dim qjb As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        If busecreateTime Then
            qjb.WhereGreaterorEqual(prop.TimeCreated, startdate)
            qjb.WhereLessorEqual(prop.TimeCreated, enddate)
        Else
            qjb.WhereGreaterorEqual(prop.ReadTime, startdate)
            qjb.WhereLessorEqual(prop.ReadTime, enddate)
        End If
        qjb.Where(prop.EGM_ID, egmid)
        ' Also limited to one notify type, unlike the MemberDataDirect date readers.
        qjb.Where(prop.NotifyType, nottype)
        Return GetListFromQuery(Of t)(qjb.GetMe)
    End Function

    Sub UpdateSessionIdCardout(sess As OBJ.TempSesDirect, tsd As OBJ.TempMemSessDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.AddUpdate(prop.Session_ID, sess.Session_ID)
        qjb.Where(prop.Session_ID, 0)
        qjb.Where(prop.MemberData_ID, tsd.MemberData_ID_Out)
        PerformActionQuery(qjb.GetMe, SqlObject.JoinInfo.queryTypes.qUpdate)
        qjb = Nothing
    End Sub
    Sub UpdateSessionIdCardIn(sess As OBJ.TempSesDirect, tsd As OBJ.TempMemSessDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.AddUpdate(prop.Session_ID, sess.Session_ID)
        qjb.Where(prop.Session_ID, 0)
        qjb.Where(prop.MemberData_ID, tsd.MemberData_ID_In)
        PerformActionQuery(qjb.GetMe, SqlObject.JoinInfo.queryTypes.qUpdate)
        qjb = Nothing
    End Sub

    Function GetByMemdataid(Of t As {OBJ.TempMemDataDirect, New})(memberdataid As Long) As t
        Dim qjb As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        qjb.Where(prop.MemberData_ID, memberdataid)
        ' The single row from GetOne is cast to t; DirectCast succeeds only if the mapped object
        ' really is a t.
        Return DirectCast(GetOne(qjb.GetMe), t)
    End Function

    Function GetIncomplete(Of t As {OBJ.TempMemDataDirect, New})() As List(Of t)
        Dim qjb As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        ' Rows with SyncComplete False, lowest key first.
        qjb.Where(prop.SyncComplete, False)
        qjb.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(qjb.GetMe)
    End Function

    Function GetfromSessions(Of t As {OBJ.TempMemDataDirect, New})(lstsessio As List(Of Long)) As List(Of t)
        Dim qjb As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        ' Rows that belong to any session in lstsessio, in ascending key order.
        qjb.WhereIn(prop.Session_ID, lstsessio)
        qjb.OrderAscending(prop.PrimaryKey)
        Return GetListFromQuery(qjb.GetMe)
    End Function

End Class
End Namespace
