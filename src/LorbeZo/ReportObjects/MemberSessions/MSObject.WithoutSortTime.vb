' Wraps one member session record (IMemberSessionEx) for reporting. It adds a machine, looked up
' through setEgm or assigned through setEgmObject, and an optional Member. From the session's
' timestamps it derives start times, durations and display strings. Dates equal to 1/1/1900 are
' treated as not set. SetSessionTotals writes running totals back into every wrapper and its
' session, so it has to run after all of them are built.
Imports NMPApp.MemSess

Namespace ReportObjects.MemberSessions
Public Class MSObject
    Implements IComparable(Of MSObject)
    Implements IComparable
    Implements WGD.ISessionObject
    Public ReadOnly Property Ms As IMemberSessionEx
    ''' <summary>
    ''' Running net win/loss written by SetSessionTotals; it stays zero until that runs.
    ''' </summary>
    Private _NetWinLossTotal As Long

    Private _egm As NMPApp.PlaySafe.IEGM
    Public Property Member As DAL.OBJ.Member

    Public Sub New(ms As IMemberSessionEx)
        ' VB names are case-insensitive, so _ms is the backing field of the auto-property Ms, and
        ' both names reach the same session object.
        _ms = ms
    End Sub

    Public ReadOnly Property SessionStartTime As DateTime
        Get
            Dim dout = _ms.CardTimeStart
            ' The card-in time is replaced by the first update time when it is unset or more than
            ' five minutes earlier. For example, card-in 10:00 with first update 10:10 gives
            ' 10:10, while card-in 10:07 is kept.
            If dout = #1/1/1900# Or dout < _ms.FirstUpdateTime.AddMinutes(-5) Then
                dout = _ms.FirstUpdateTime
            End If
            Return dout
        End Get
    End Property
    Public ReadOnly Property SessionTimeString As String
        Get
            Dim dout = SessionStartTime
            If dout = #1/1/1900# Then Return ""
            Dim dtfinish = _ms.LastWGDUpdateTime
            ' The end is the last WGD update, falling back to card-out when no update was
            ' recorded.
            If dtfinish = #1/1/1900# Then dtfinish = _ms.CardTimeFinish
            Dim ts As TimeSpan = dtfinish - dout
            If ts.Ticks > 0 Then
                ' Adding the span to today's midnight and formatting as HH:mm:ss keeps only the
                ' time-of-day part, so a 25-hour span displays as 01:00:00.
                Return Format(Now.Date + ts, "HH:mm:ss")
            Else
                Return "00:00:00"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Accumulates running totals in the dictionary's enumeration order. Net win/loss is summed as
    ''' is, and funds in is summed net of funds out for every entry except the last, which adds its
    ''' full funds in. Example: a first entry with in 100, out 40 and win/loss -10 stores 60 and
    ''' -10; a second with in 50 and win/loss 5 stores 110 and -5.
    ''' </summary>
    Shared Sub SetSessionTotals(_dictmso As Dictionary(Of Long, MSObject))
        Dim nij As Long, nwl As Long
        Dim i = 0
        For Each mso In _dictmso.Values
            If i = _dictmso.Count - 1 Then
                nij += mso._ms.TotaFundsIn
            Else
                nij += (mso._ms.TotaFundsIn - mso.Ms.FundsOut)
            End If
            nwl += mso._ms.NetWinLoss
            mso.NetWinLossTotal = nwl
            mso.Ms.NetTotalFundsInd = nij
            i += 1
        Next
    End Sub

    Public ReadOnly Property LastWGDUpdateTime As DateTime
        Get
            Return _ms.LastWGDUpdateTime
        End Get
    End Property
    Public Property NetWinLossTotal As Long
        Get
            Return _NetWinLossTotal
        End Get
        Set(value As Long)
            _NetWinLossTotal = value
        End Set
    End Property
    Public Sub setEgm(dict As NMPApp.PlaySafe.IEgmdict)
        ' Looks up the machine by the session's EGM_ID. Until one of the two setters runs, GMID,
        ' Machineid and SiteName return Nothing and MachineTypeString returns "".
        _egm = dict.GetEgm(_ms.EGM_ID)
    End Sub
    Public Sub setEgmObject(egm As DAL.OBJ.EGM)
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
            If _egm IsNot Nothing Then Return _egm.MachineType.ToString.Replace("_", " ")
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
    Public ReadOnly Property CardTimeStart As DateTime
        Get
            Return _ms.CardTimeStart
        End Get
    End Property
    Public ReadOnly Property CardTimeFinish As DateTime
        Get
            Return _ms.CardTimeFinish
        End Get
    End Property
    Public ReadOnly Property CardOutTime As Date
        Get
            Return _ms.CardOutTime
        End Get
    End Property
    Public ReadOnly Property TimeatMachine As TimeSpan
        Get
            ' With card-out still at 1/1/1900 the span is zero or negative; TotalTimeatMachine
            ' below shows such spans as 00:00:00.
            Return _ms.CardTimeFinish - _ms.CardTimeStart
        End Get
    End Property
    Public ReadOnly Property TotalTimeatMachine As String
        Get
            Dim ts As TimeSpan = _ms.CardTimeFinish - _ms.CardTimeStart
            If ts.Ticks > 0 Then
                Return Format(Now.Date + ts, "HH:mm:ss")
            Else
                Return "00:00:00"
            End If
        End Get
    End Property
    ''' <summary>
    ''' The end time is card-out if set, otherwise the last WGD update if set, otherwise the
    ''' supplied dtfinish. For example, with no card-out, no update, a 10:00 card-in and dtfinish
    ''' 11:30, it returns 01:30:00.
    ''' </summary>
    Public Function GetTotalTimeatMachine(dtfinish As Date) As String
        If _ms.LastWGDUpdateTime <> #1/1/1900# Then dtfinish = _ms.LastWGDUpdateTime
        If _ms.CardTimeFinish <> #1/1/1900# Then
            dtfinish = _ms.CardTimeFinish
        ElseIf _ms.LastWGDUpdateTime <> #1/1/1900# Then
            dtfinish = _ms.LastWGDUpdateTime
        End If
        Dim ts As TimeSpan = dtfinish - _ms.CardTimeStart
        If ts.Ticks > 0 Then
            Return Format(Now.Date + ts, "HH:mm:ss")
        Else
            Return "00:00:00"
        End If
    End Function
    Public Overrides Function ToString() As String
        Dim sout As String = ""
        sout &= "Card In: " & _ms.CardTimeStart.AusShortTime
        If _ms.CardTimeFinish = #1/1/1900# Then
            sout &= " No Card Out "
        Else
            sout &= " Card Out: " & _ms.CardTimeFinish.AusShortTime
        End If
        sout &= " Session Time: " & SessionTimeString
        Return sout
    End Function
    Public Overrides Function Equals(obj As Object) As Boolean
        Dim mso = TryCast(obj, MSObject)
        If mso IsNot Nothing Then
            Return _ms.Equals(mso._ms)
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Orders by card-in time only, so two sessions with the same card-in compare as 0 even when
    ''' Equals is False.
    ''' </summary>
    Public Function CompareTo(other As MSObject) As Integer Implements IComparable(Of MSObject).CompareTo
        If Me.CardTimeStart > other.CardTimeStart Then
            Return 1
        ElseIf Me.CardTimeStart = other.CardTimeStart Then
            Return 0
        Else
            Return -1
        End If
    End Function
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        Dim other = TryCast(obj, MSObject)
        If Me.CardTimeStart > other.CardTimeStart Then
            Return 1
        ElseIf Me.CardTimeStart = other.CardTimeStart Then
            Return 0
        Else
            Return -1
        End If
    End Function
End Class
End Namespace
