Imports DAL.OBJ
Imports NMPApp
Namespace Serv
''' <summary>
''' Every query method builds a fresh JoinInfo from GetNewJoin, stacks filters and ordering on it,
''' then passes jn.GetMe to GetListFromQuery for the rows.
''' </summary>
Public Class PmWatchdataDirectSv
    Inherits BaseService(Of DAL.OBJ.PMWatchDataDirect)
#Region "SINGLETONE CODE"
    ''' <summary>
    ''' Same lazy singleton as the other services: built on the first read of Inst, then reused.
    ''' </summary>
    Private Shared _inst As PmWatchdataDirectSv
    Public Shared ReadOnly Property Inst() As PmWatchdataDirectSv
        Get
            If _inst Is Nothing Then
                _inst = New PmWatchdataDirectSv
            End If
            Return _inst
        End Get
    End Property
    ''' <summary>
    ''' Column descriptors from PMWatchDataDirect.Prop, used by every query below to name the
    ''' filtered and ordered fields.
    ''' </summary>
    Private prop As DAL.OBJ.PMWatchDataDirect.lProp
    Private Sub New()
        prop = DAL.OBJ.PMWatchDataDirect.Prop
    End Sub
#End Region
    ''' <summary>
    ''' No filter or ordering is added, so the whole table comes back.
    ''' </summary>
    Public Function SampleFunction() As List(Of DAL.OBJ.PMWatchDataDirect)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Return Me.GetListFromQuery(jn.GetMe)
    End Function

    ''' <summary>
    ''' Looks back from dt. For example, dt 10:30, timeinminutes 15, amount 20, amtPlusminus 0.5
    ''' gives updatedTime 10:15 to 10:30 and Increment 19.5 to 20.5, CardOut group only.
    ''' </summary>
    Public Function ZSearchWatchAmountFundsOut(dt As Date, amount As Double, timeinminutes As Integer, amtPlusminus As Single, siteid As Int32) As List(Of DAL.OBJ.PMWatchDataDirect)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin


        ' A negative timeinminutes pushes the lower bound past dt: dt 10:30 with -5 gives 10:35 to
        ' 10:30, which no row can satisfy.
        jn.WhereGreaterorEqual(prop.updatedTime, dt.AddMinutes(-timeinminutes))
        jn.WhereLessorEqual(prop.updatedTime, dt)
        ' A negative amtPlusminus inverts the band: amount 20 with amtPlusminus -0.5 asks for
        ' Increment at most 19.5 and at least 20.5, so the result is empty.
        jn.WhereLessorEqual(prop.Increment, amount + amtPlusminus)
        jn.WhereGreaterorEqual(prop.Increment, amount - amtPlusminus)
        jn.Where(prop.WatchGroup, WatchGoups.CardOut)


        ' Rows come back in ascending primary key order.
        jn.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
    ''' <summary>
    ''' Looks forward from dt, unlike the funds-out search: dt to dt + timeinminutes. It accepts any
    ''' of the three groups listed below.
    ''' </summary>
    Public Function ZSearchWatchAmountFundsin(dt As Date, amount As Double, timeinminutes As Integer, amtPlusminus As Single, siteid As Int32) As List(Of DAL.OBJ.PMWatchDataDirect)

        ' WhereIn matches a row whose WatchGroup equals any of these three values.
        Dim li As New List(Of WatchGoups)
        li.Add(WatchGoups.CardIn)
        li.Add(WatchGoups.ManualPreSet)
        li.Add(WatchGoups.ManualIn)

        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin

        ' With dt 10:30 and timeinminutes 15 the window is 10:30 to 10:45, both ends inclusive.
        jn.WhereLessorEqual(prop.updatedTime, dt.AddMinutes(timeinminutes))
        jn.WhereGreaterorEqual(prop.updatedTime, dt)
        jn.WhereLessorEqual(prop.Increment, amount + amtPlusminus)
        jn.WhereGreaterorEqual(prop.Increment, amount - amtPlusminus)
        jn.WhereIn(prop.WatchGroup, li)
        jn.OrderAscending(prop.PrimaryKey)

        Return Me.GetListFromQuery(jn.GetMe)
    End Function

    ''' <summary>
    ''' Only -1 skips the machine filter; any other value, negatives included, is applied.
    ''' </summary>
    Public Function GetTop500(Optional egmpk As Integer = -1) As List(Of DAL.OBJ.PMWatchDataDirect)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' Top with descending primary key keeps the 500 highest keys, highest first; when egmpk is
        ' given, the 500 are taken only from rows with that EGM_ID.
        jn.Top(500)
        jn.OrderDescending(prop.PrimaryKey)
        If egmpk <> -1 Then
            jn.Where(prop.EGM_ID, egmpk)
        End If
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
    ''' <summary>
    ''' Both reset numbers are inclusive. Rows with zero or negative Increment and
    ''' GraphicalNotPresent rows are excluded.
    ''' </summary>
    Public Function WatchdataBetweenResets(ByVal startreset As Long, ByVal endresetno As Long, egmpk As Integer) As List(Of DAL.OBJ.PMWatchDataDirect)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' If startreset is greater than endresetno, the two bounds cannot both hold and the list
        ' is empty.
        jn.WhereGreaterorEqual(prop.ResetNo, startreset)
        jn.WhereLessorEqual(prop.ResetNo, endresetno)
        jn.Where(prop.EGM_ID, egmpk)
        jn.WhereGreater(prop.Increment, 0)
        jn.OrderAscending(prop.PrimaryKey)
        jn.WhereNotEqual(prop.WatchGroup, WatchGoups.GraphicalNotPresent)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function

    Public Function PmWatchdataBetween(startdate As Date, enddate As Date, Optional egmpk As Integer = -1) As List(Of DAL.OBJ.PMWatchDataDirect)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' Filters on ReadTime, both ends inclusive. The reset-based queries filter on ResetNo
        ' instead.
        jn.WhereGreaterorEqual(prop.ReadTime, startdate)
        jn.WhereLessorEqual(prop.ReadTime, enddate)
        ' The default -1 returns rows for every EGM_ID.
        If egmpk <> -1 Then
            jn.Where(prop.EGM_ID, egmpk)
        End If
        ' Unlike the reset queries, no WatchGroup filter is applied, so GraphicalNotPresent rows
        ' with a positive Increment are returned.
        jn.WhereGreater(prop.Increment, 0)
        jn.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
    Public Function WatchDataAtReset(ByVal resetno As Long, egmpk As Integer) As List(Of DAL.OBJ.PMWatchDataDirect)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' Exact match on one reset number, with the same Increment and WatchGroup exclusions as
        ' WatchdataBetweenResets.
        jn.Where(prop.ResetNo, resetno)
        jn.Where(prop.EGM_ID, egmpk)
        jn.WhereGreater(prop.Increment, 0)
        jn.WhereNotEqual(prop.WatchGroup, WatchGoups.GraphicalNotPresent)
        jn.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
End Class
End Namespace
