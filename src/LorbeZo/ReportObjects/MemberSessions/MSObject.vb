Imports Algorithms
Imports CR
Imports DAL.OBJ
Imports NMPApp.MemSess
Imports NMPApp.PlaySafe

Namespace ReportObjects.MemberSessions
''' <summary>
''' Wraps one member session for reports and supplies its times, sort order and running totals.
''' GMID, Machineid, SiteName and MachineTypeString stay empty until setEgm or setEgmObject is
''' called. Member must be assigned before MemberName and MemberId return anything but "".
''' </summary>
Public Class MSObject
    Implements IComparable(Of MSObject)
    Implements IComparable
    Implements WGD.ISessionObject
    Private _ms As IMemberSessionEx
    Public Sub New(ByVal ms As IMemberSessionEx)
        _ms = ms
    End Sub
    Public ReadOnly Property Ms() As IMemberSessionEx
        Get
            Return _ms
        End Get
    End Property

    Public ReadOnly Property SortTime() As Date Implements WGD.ISessionObject.SortTime
        Get
            Return _ms.LastWGDUpdateTime
        End Get
    End Property


    ''' <summary>
    ''' Card-in time is used unless it is the 1/1/1900 "unset" value or is more than five minutes
    ''' before the first meter update. Card in at 09:50 with a first update at 10:00 gives 10:00,
    ''' while card in at 09:57 is kept.
    ''' </summary>
    Public ReadOnly Property SessionStartTime() As Date
        Get
            Dim d = _ms.CardTimeStart
            Dim f = _ms.FirstUpdateTime
            If d = #1/1/1900# Or d < f.AddMinutes(-5) Then d = _ms.FirstUpdateTime
            Return d
        End Get
    End Property


    ReadOnly Property SessionTimeString() As String
        Get
            ' The duration runs from the start above to the last meter update, or to card finish
            ' when no update was recorded.
            Dim fd = SessionStartTime
            If fd = #1/1/1900# Then Return ""
            Dim lsd = _ms.LastWGDUpdateTime
            Dim fcd = _ms.CardTimeFinish
            If lsd = #1/1/1900# Then
                lsd = _ms.CardTimeFinish
            End If
            Dim ts = lsd - fd
            If ts.Ticks > 0 Then

                ' The span is added to today's midnight and printed as a clock time, so 1 h 5 m 3
                ' s shows as "01:05:03".
                Return Format((Now.Date + ts), "HH:mm:ss")
            Else
                Return "00:00:00"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fills running totals in the dictionary's enumeration order. Every session but the last adds
    ''' funds in less funds out, and the last adds only funds in. Sessions of 1000/400, 500/100 and
    ''' 300/50 (in/out) give 600, 1000 and 1300. Net win/loss is summed the same way into
    ''' NetWinLossTotal.
    ''' </summary>
    Public Shared Sub SetSessionTotals(_dictmso As Dictionary(Of Long, MSObject))
        Dim ltotal As Long
        Dim ltotalnetwinloss As Long
        Dim count As Integer = 0
        For Each mso In _dictmso.Values
            If count = _dictmso.Count - 1 Then
                ltotal += mso._ms.TotaFundsIn
            Else
                ltotal += mso._ms.TotaFundsIn - mso.Ms.FundsOut
            End If
            ltotalnetwinloss += mso._ms.NetWinLoss
            mso.NetWinLossTotal = ltotalnetwinloss
            mso.Ms.NetTotalFundsInd = ltotal
            count += 1
        Next

    End Sub

    Public ReadOnly Property LastWGDUpdateTime As Date
        Get
            Return _ms.LastWGDUpdateTime
        End Get
    End Property


    Public Property NetWinLossTotal As Long

    Public Property Member As Member
    Dim _egm As IEGM
    Public Sub setEgm(dict As IEgmdict)

        ' Looks the machine up by the session's EGM_ID. It must run before the machine-derived
        ' properties are read.
        _egm = dict.GetEgm(_ms.EGM_ID)
    End Sub

    Public Sub setEgmObject(egm As EGM)
        _egm = egm
    End Sub
    Public Property IsLastOfMulti As Boolean Implements WGD.ISessionObject.IsLastOfMulti

    Public ReadOnly Property MemberSession_ID As Object
        Get
            Return _ms.MemberSession_ID
        End Get
    End Property

    Public ReadOnly Property GMID As String
        Get
            Return _egm?.GMID
        End Get
    End Property

    Public ReadOnly Property Machineid As String
        Get
            Return _egm?.MachineId
        End Get
    End Property
    Public ReadOnly Property MachineTypeString As String
        Get
            If _egm IsNot Nothing Then

                ' Enum name with underscores shown as spaces. Without a machine the result is "".
                Return _egm.MachineType.ToString.Replace("_", " ")
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property SiteName As String
        Get
            Return _egm?.SiteName
        End Get
    End Property

    Public ReadOnly Property TempMember_ID As Long
        Get
            Return _ms.TempMember_ID
        End Get
    End Property

    Public ReadOnly Property MemberName As String
        Get
            If Member IsNot Nothing Then Return Member.Member_Name
            Return ""
        End Get
    End Property
    Public ReadOnly Property MemberId As String
        Get
            If Member IsNot Nothing Then Return Member.MemberId
            Return ""
        End Get
    End Property

    Public ReadOnly Property CardTimeStart() As Date
        Get
            Return _ms.CardTimeStart
        End Get
    End Property


    Public ReadOnly Property CardTimeFinish() As Date
        Get
            Return _ms.CardTimeFinish
        End Get
    End Property

    Public ReadOnly Property CardOutTime As DateTime
        Get
            Return _ms.CardOutTime
        End Get
    End Property
    Public ReadOnly Property TimeatMachine() As TimeSpan
        Get
            Return _ms.CardTimeFinish - _ms.CardTimeStart
        End Get
    End Property

    ReadOnly Property TotalTimeatMachine() As String
        Get
            ' Card finish less card start. A non-positive span, such as one from an unset finish
            ' time, shows as "00:00:00".
            Dim ts = _ms.CardTimeFinish - _ms.CardTimeStart
            If ts.Ticks > 0 Then

                Return Format((Now.Date + ts), "HH:mm:ss")
            Else
                Return "00:00:00"
            End If

        End Get

    End Property


    ''' <summary>
    ''' Finish time is the card finish if set, else the last meter update, else the dtfinish passed
    ''' in. Start is always the card-in time.
    ''' </summary>
    Function GetTotalTimeatMachine(ByVal dtfinish As DateTime) As String
        If _ms.LastWGDUpdateTime <> #1/1/1900# Then dtfinish = _ms.LastWGDUpdateTime
        If _ms.CardTimeFinish <> #1/1/1900# Then
            dtfinish = _ms.CardTimeFinish
        ElseIf _ms.LastWGDUpdateTime <> #1/1/1900# Then
            dtfinish = _ms.LastWGDUpdateTime    'No finish time, use the time of the last wgd record.
        End If
        Dim ts = (dtfinish - _ms.CardTimeStart)
        If ts.Ticks > 0 Then

            Return Format((Now.Date + ts), "HH:mm:ss")
        Else
            Return "00:00:00"
        End If
    End Function

    ''' <summary>
    ''' Builds the session text that WGDMS puts into group headers.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim s As String = ""
        s &= "Card In: " & _ms.CardTimeStart.AusShortTime()
        If _ms.CardTimeFinish = #1/1/1900# Then
            s &= " No Card Out "
        Else
            s &= " Card Out: " & _ms.CardTimeFinish.AusShortTime()
        End If
        s &= " Session Time: " & SessionTimeString
        Return s

    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        Dim s As MSObject = TryCast(obj, MSObject)
        If s IsNot Nothing Then
            ' Two wrappers are equal when their wrapped sessions are equal.
            Return _ms.Equals(s._ms)

        End If
        Return False
    End Function

    ''' <summary>
    ''' Orders sessions by card-in time, earliest first.
    ''' </summary>
    Public Function CompareTo(other As MSObject) As Integer Implements IComparable(Of MSObject).CompareTo
        If Me.CardTimeStart > other.CardTimeStart Then Return 1
        If Me.CardTimeStart = other.CardTimeStart Then
            Return 0
        End If
        Return -1
    End Function

    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        Dim other As MSObject = TryCast(obj, MSObject)
        If Me.CardTimeStart > other.CardTimeStart Then Return 1
        If Me.CardTimeStart = other.CardTimeStart Then
            Return 0
        End If
        Return -1
    End Function
End Class

''' <summary>
''' One meter reading tied to a member session through Session or MSObject. Its time and header
''' strings draw on that session, and every property has a fallback when none is attached. Rows sort
''' by session, then by update time.
''' </summary>
Public Class WGDMS
    Inherits WGD
    Implements IComparable(Of WGD)

    Public Const Prop_TimeatMachine = "TimeatMachine"
    Public Const Prop_NetTotalFundsIn As String = "NetTotalFundsInDec"
    Public Const Prop_NetWinLossDec As String = "NetWinLossDec"
    Public Property MSObject As MSObject


    Public Property AlertUpdateTime As Date = #1/1/1900#

    Dim NetTotalFundsIn As Long

    Dim NetWinLoss As Long

    ''' <summary>
    ''' Shared by all instances. DailyStartTime adds it to the update date, so an update on any day
    ''' maps to 08:00 that day.
    ''' </summary>
    Public Shared DailyStartTimets As New TimeSpan(8, 0, 0)

    ''' <summary>
    ''' Machine details are added only for columns the report does not already show, then the
    ''' session's card text is appended.
    ''' </summary>
    Public Overrides Function GetGroupHeaderString(icc As IcontainsColumn) As String
        Dim hdr As String = ""
        If Not icc.ContainsColumn("MachineID") Then hdr &= "Machine ID " & MachineID
        If Not icc.ContainsColumn("MachineType") Then hdr &= " MachineType: " & MachineType
        If Not icc.ContainsColumn("GMID") Then hdr &= " GMID: " & GMID

        If hdr <> "" Then hdr &= " "

        If Session IsNot Nothing Then
            hdr &= Session.ToString()

        End If
        Return hdr
    End Function

    Public Overrides Property Session As WGD.ISessionObject
        Get
            Return MSObject
        End Get
        Set(value As WGD.ISessionObject)
            ' A session that is not an MSObject leaves MSObject as Nothing.
            MSObject = TryCast(value, MSObject)
        End Set
    End Property

    Public ReadOnly Property DailyStartTime As DateTime
        Get
            Return UpdateTime.Date + DailyStartTimets
        End Get

    End Property

    Public Overrides Property Session_ID As Long
        Get
            Return MyBase.Session_ID
        End Get
        Set(value As Long)
            MyBase.Session_ID = value
        End Set
    End Property

    Public ReadOnly Property MemberName As String
        Get
            Return MSObject?.MemberName
        End Get
    End Property

    Public ReadOnly Property MemberId As String
        Get
            Return MSObject?.MemberId
        End Get
    End Property

    Public Sub New()
    End Sub

    Public Overrides ReadOnly Property IssObject As WGD.ISessionObject
        Get
            Return Msobject
        End Get
    End Property

    Public Overrides ReadOnly Property SessionTimeString As String
        Get
            If MSObject IsNot Nothing Then
                Return MSObject.SessionTimeString
            End If
            Return ""
        End Get
    End Property
    Public ReadOnly Property TimeatMachine() As String
        Get
            If MSObject IsNot Nothing Then
                ' Elapsed time from session start up to this reading's UpdateTime, not to the end
                ' of the session.
                Dim ts = (UpdateTime - MSObject.SessionStartTime)
                If ts.Ticks > 0 Then

                    Return Format((Now.Date + ts), "HH:mm:ss")
                End If
            End If
            Return "00:00:00"
        End Get
    End Property

    ReadOnly Property TotalTimeatMachine As String
        Get
            If MSObject IsNot Nothing Then
                ' AlertUpdateTime is the finish time only when the session has neither a card
                ' finish nor a meter update time. Otherwise its 1/1/1900 default is not used.
                Return MSObject.GetTotalTimeatMachine(AlertUpdateTime)
            End If
            Return "00:00:00"
        End Get
    End Property
    ReadOnly Property LastUpdateTimeString As String
        Get
            If MSObject Is Nothing Then Return ""
            If MSObject.LastWGDUpdateTime = #1/1/1900# Then Return ""
            Return DateFMT.GetLongDate(MSObject.LastWGDUpdateTime)
        End Get
    End Property

    ReadOnly Property CardTimeStartString As String
        Get
            If MSObject IsNot Nothing Then
                ' The 1/1/1900 sentinel means no card in, which is shown as blank.
                If MSObject.CardTimeStart = #1/1/1900# Then Return ""
                Return DateFMT.GetLongDate(MSObject.CardTimeStart)
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property CardTimeStart As Date
        Get
            If MSObject IsNot Nothing Then
                Return MSObject.CardTimeStart
            End If
            Return #1/1/1900#
        End Get
    End Property

    ReadOnly Property Cardoutstring As String
        Get
            If MSObject IsNot Nothing Then
                If MSObject.CardOutTime = #1/1/1900# Then
                    Return ""

                End If
                Return DateFMT.GetLongDate(MSObject.CardOutTime)
            End If
            Return ""
        End Get
    End Property

    ReadOnly Property CardTimeHeaderString As String
        Get
            Dim hdr As String = ""
            ' Each part is added only when its time is set, so a session with no card-out shows
            ' only "Card In ...".
            If MSObject IsNot Nothing AndAlso MSObject.CardTimeStart <> #1/1/1900# Then

                hdr = "Card In " & MSObject.CardTimeStart.UseFriendlyLongerTime

            End If
            If MSObject IsNot Nothing AndAlso MSObject.CardOutTime <> #1/1/1900# Then

                hdr &= " Card Out " & MSObject.CardOutTime.UseFriendlyLongerTime
            End If
            Return hdr
        End Get
    End Property

    Public Overrides ReadOnly Property GroupHeaderString As String
        Get
            ' Without a session, Card In shows the 1/1/1900 default and time at machine shows
            ' "00:00:00".
            Return "GMID: " & GMID & " MachineId " & MachineID & " MachineType: " & MachineType & " Card In: " & DateFMT.GetLongDate(CardTimeStart) & " Card Out : " & Cardoutstring & " Time at Machine :" & TotalTimeatMachine
        End Get

    End Property


    ReadOnly Property GroupHeaderStringNoCard As String
        Get
            Return "GMID: " & GMID & " MachineId " & MachineID & " MachineType: " & MachineType & " Session Time at Machine :" & TotalTimeatMachine
        End Get

    End Property
#Region "IComparable"

    ''' <summary>
    ''' Rows sort by Session_ID first, then by UpdateTime, so each session's readings come together
    ''' in time order.
    ''' </summary>
    Public Overrides Function CompareTo(other As WGD) As Integer Implements IComparable(Of WGD).CompareTo
        '1st the session
        'Then the update time
        If Me.Session_ID > other.Session_ID Then
            Return 1
        ElseIf Me.Session_ID < other.Session_ID Then
            Return -1

        End If
        If Me.UpdateTime > other.UpdateTime Then
            Return 1
        ElseIf Me.UpdateTime < other.UpdateTime Then
            Return -1
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Lets GetGroupHeaderString ask the report which columns it already shows.
    ''' </summary>
    Public Interface IcontainsColumn
        Function ContainsColumn(ByVal colname As String) As Boolean
    End Interface


#End Region
End Class

End Namespace
