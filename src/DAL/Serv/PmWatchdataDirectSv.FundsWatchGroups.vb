' Queries watch-data rows through a single shared instance that is created lazily. Each method
' builds a fresh join from GetNewJoin and adds filters and ordering through the prop field's
' column descriptors. It then hands the join to GetListFromQuery. The searches are of two kinds:
' amount matches inside a time window for funds groups, and per-EGM slices by reset number, read
' time or recency. The reset and read-time queries keep only rows with a positive Increment, and
' the reset ones also exclude the TicketEgm group.
Namespace Serv
Public Class PmWatchdataDirectSv
    Inherits BaseService(Of DAL.OBJ.PMWatchDataDirect)
    Private Shared _inst As PmWatchdataDirectSv
    Dim prop As OBJ.PMWatchDataDirect.lProp = OBJ.PMWatchDataDirect.Prop

    ''' <summary>
    ''' Creates the instance on first access and returns the same one afterwards. The private
    ''' constructor forces all use through this property.
    ''' </summary>
    Public Shared ReadOnly Property Inst() As PmWatchdataDirectSv
        Get
            If _inst Is Nothing Then
                _inst = New PmWatchdataDirectSv()
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()
        ' this class is a singleton class, 
        '  use classname.inst to access its properties and functions
    End Sub

    Public Function SampleFunction() As List(Of DAL.OBJ.PMWatchDataDirect)
        Dim j = Me.GetNewJoin
        'initialize a new join for the specific object use prop. to aceess its properties
        ' use Getnewjoin(of ) if you are also filling its children
        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' Looks backward from dt: it keeps rows updated within timeinminutes before dt, with Increment
    ''' within amount plus or minus amtPlusminus, in the FundsOut group, oldest key first. For dt
    ''' 10:30, 15 minutes, amount 100 and tolerance 0.5, the window is 10:15 to 10:30 and the amount
    ''' range is 99.5 to 100.5.
    ''' </summary>
    Public Function ZSearchWatchAmountFundsOut(ByVal dt As Date, ByVal amount As Double, ByVal timeinminutes As Integer, amtPlusminus As Single, siteid As Integer) As List(Of DAL.OBJ.PMWatchDataDirect)
        Dim j = Me.GetNewJoin()
        'from should be after thatime
        j.WhereGreaterorEqual(prop.updatedTime, dt.AddMinutes(-timeinminutes))
        j.WhereLessorEqual(prop.updatedTime, dt)
        j.WhereLessorEqual(prop.Increment, amount + amtPlusminus)
        j.WhereGreaterorEqual(prop.Increment, amount - amtPlusminus)
        j.Where(prop.WatchGroup, NMPApp.WatchGoups.FundsOut)
        j.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' Mirrors the funds-out search but looks forward, from dt to timeinminutes after it. It
    ''' accepts any of the three groups listed below, so transfers to and from the EGM match as well
    ''' as funds in.
    ''' </summary>
    Public Function ZSearchWatchAmountFundsin(ByVal dt As Date, ByVal amount As Double, ByVal timeinminutes As Integer, amtPlusminus As Single, siteid As Integer) As List(Of DAL.OBJ.PMWatchDataDirect)
        Dim grlist As New List(Of NMPApp.WatchGoups)
        grlist.Add(NMPApp.WatchGoups.FundsIn)
        grlist.Add(NMPApp.WatchGoups.FundsTransferFromEgm)
        grlist.Add(NMPApp.WatchGoups.FundsTransferToEgm)
        Dim j = Me.GetNewJoin()
        'from should be after thatime
        j.WhereLessorEqual(prop.updatedTime, dt.AddMinutes(timeinminutes))
        j.WhereGreaterorEqual(prop.updatedTime, dt)
        j.WhereLessorEqual(prop.Increment, amount + amtPlusminus)
        j.WhereGreaterorEqual(prop.Increment, amount - amtPlusminus)
        j.WhereIn(prop.WatchGroup, grlist)
        j.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(j.GetMe)
    End Function

    ''' <summary>
    ''' Descending primary-key order combined with Top(500) yields the 500 rows with the highest
    ''' keys. The default -1 skips the EGM filter and searches all EGMs.
    ''' </summary>
    Public Function GetTop500(Optional egmpk As Integer = -1) As List(Of OBJ.PMWatchDataDirect)
        Dim j = GetNewJoin
        j.Top(500)
        j.OrderDescending(prop.PrimaryKey)
        If egmpk <> -1 Then
            j.Where(prop.EGM_ID, egmpk)
        End If

        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' Both reset bounds are inclusive, so passing the same number to both returns the rows of one
    ''' reset. WatchDataAtReset below does that with a single equality test.
    ''' </summary>
    Public Function WatchdataBetweenResets(ByVal startreset As Long, ByVal endresetno As Long, ByVal egmpk As Integer) As List(Of DAL.OBJ.PMWatchDataDirect)
        Dim j = Me.GetNewJoin()
        j.WhereGreaterorEqual(prop.ResetNo, startreset)
        j.WhereLessorEqual(prop.ResetNo, endresetno)
        j.Where(prop.EGM_ID, egmpk)
        j.WhereGreater(prop.Increment, 0)
        j.OrderAscending(prop.PrimaryKey)
        j.WhereNotEqual(prop.WatchGroup, NMPApp.WatchGoups.TicketEgm)
        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' ReadTime is bounded inclusively at both ends, and -1 for egmpk leaves all EGMs in.
    ''' </summary>
    Public Function PmWatchdataBetween(ByVal startdate As Date, ByVal enddate As Date, Optional egmpk As Integer = -1) As List(Of DAL.OBJ.PMWatchDataDirect)
        Dim j = Me.GetNewJoin()
        j.WhereGreaterorEqual(prop.ReadTime, startdate)
        j.WhereLessorEqual(prop.ReadTime, enddate)
        If egmpk <> -1 Then
            j.Where(prop.EGM_ID, egmpk)

        End If
        j.WhereGreater(prop.Increment, 0)
        j.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(j.GetMe)
    End Function
    Public Function WatchDataAtReset(ByVal resetno As Long, ByVal egmpk As Integer) As List(Of OBJ.PMWatchDataDirect)
        Dim j = Me.GetNewJoin()
        j.Where(prop.ResetNo, resetno)
        j.Where(prop.EGM_ID, egmpk)
        j.WhereGreater(prop.Increment, 0)
        j.WhereNotEqual(prop.WatchGroup, NMPApp.WatchGoups.TicketEgm)
        j.OrderAscending(prop.PrimaryKey)
        Return Me.GetListFromQuery(j.GetMe)
    End Function

End Class
End Namespace
