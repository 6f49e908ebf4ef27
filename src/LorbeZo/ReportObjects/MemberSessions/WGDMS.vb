' Extends the WGD row with a linked MSObject so report rows can show member-session data: card
' times, time at machine, member name and ID, and group header text. Session-derived values check
' MSObject for Nothing and fall back to "" or "00:00:00". Dates of 1/1/1900 are shown as blank in
' the string properties. Rows sort by Session_ID and then by UpdateTime, which keeps each
' session's updates together in time order.
Imports CR

Namespace ReportObjects.MemberSessions
''' <summary>
''' This subclass of the WGD object adds the session (Member Session) properties
''' </summary>
Public Class WGDMS
    Inherits WGD
    Implements IComparable(Of WGD)

    Public Const Prop_TimeatMachine = "TimeatMachine"
    Public Const Prop_NetTotalFundsIn = "NetTotalFundsInDec"
    Public Const Prop_NetWinLossDec As String = "NetWinLossDec"

    ''' <summary>
    ''' Shared by all instances, so changing it moves DailyStartTime for every row.
    ''' </summary>
    Public Shared DailyStartTimets As New TimeSpan(8, 0, 0)


    Public Property MSObject As MSObject
    ''' <summary>
    ''' Passed to MSObject.GetTotalTimeatMachine as the last-resort end time, used only when the
    ''' session has neither a card-out nor a WGD update.
    ''' </summary>
    Public Property AlertUpdateTime As DateTime = #1/1/1900#
    Private NetTotalFundsIn As Long, NetWinLoss As Long

    Public Overrides Function GetGroupHeaderString(icc As IcontainsColumn) As String
        Dim str = ""
        ' Each part is added only when the report lacks that column, so the header does not repeat
        ' values already shown. The session text follows after a separating space.
        If icc.ContainsColumn(NameOf(MachineID)) = False Then str &= "Machine ID " & MachineID
        If icc.ContainsColumn("MachineType") = False Then str &= " MachineType: " & MachineType
        If icc.ContainsColumn("GMID") = False Then str &= " GMID: " & GMID
        If str <> "" Then str &= " "
        If Me.Session IsNot Nothing Then
            str &= Me.Session.ToString
        End If
        Return str
    End Function
    Public Overrides Property Session As WGD.ISessionObject
        Get
            Return MSObject
        End Get
        Set(value As WGD.ISessionObject)
            ' Assigning any ISessionObject that is not an MSObject leaves MSObject as Nothing.
            MSObject = TryCast(value, MSObject)
        End Set
    End Property

    Public ReadOnly Property DailyStartTime As Date
        Get
            ' Takes the update's date plus 08:00, so an update at 02:00 still yields 08:00 of that
            ' same day rather than of the day before.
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
            Return MSObject
        End Get
    End Property
    Public Overrides ReadOnly Property SessionTimeString As String
        Get
            If MSObject IsNot Nothing Then Return MSObject.SessionTimeString
            Return ""
        End Get
    End Property

    Public ReadOnly Property TimeatMachine As String
        Get
            If MSObject IsNot Nothing Then
                Dim dout = UpdateTime
                ' Measures from the session start (card-in or first update, as MSObject chooses)
                ' up to this row's UpdateTime. A row timed at or before that start shows 00:00:00.
                Dim ts As TimeSpan = dout - MSObject.SessionStartTime
                If ts.Ticks > 0 Then
                    Return Format(Now.Date + ts, "HH:mm:ss")
                End If
            End If
            Return "00:00:00"
        End Get
    End Property
    Public ReadOnly Property TotalTimeatMachine As String
        Get
            If MSObject IsNot Nothing Then
                Return MSObject.GetTotalTimeatMachine(AlertUpdateTime)
            End If
            Return "00:00:00"
        End Get
    End Property

    Public ReadOnly Property LastUpdateTimeString As String
        Get
            If MSObject IsNot Nothing Then
                If MSObject.LastWGDUpdateTime = #1/1/1900# Then Return ""
                Return DateFMT.GetLongDate(MSObject.LastWGDUpdateTime)
            End If
            Return ""
        End Get
    End Property
    Public ReadOnly Property CardTimeStartString As String
        Get
            If MSObject IsNot Nothing Then
                If MSObject.CardTimeStart = #1/1/1900# Then Return ""
                Return DateFMT.GetLongDate(MSObject.CardTimeStart)
            End If
            Return ""
        End Get
    End Property
    Public ReadOnly Property CardTimeStart As DateTime
        Get
            If MSObject IsNot Nothing Then
                Return MSObject.CardTimeStart
            End If
            Return #1/1/1900#
        End Get
    End Property
    Public ReadOnly Property Cardoutstring As String
        Get
            If MSObject IsNot Nothing Then
                If MSObject.CardOutTime = #1/1/1900# Then Return ""
                Return DateFMT.GetLongDate(MSObject.CardOutTime)
            End If
            Return ""
        End Get
    End Property
    Public ReadOnly Property CardTimeHeaderString As String
        Get
            Dim str = ""
            ' Sentinel 1/1/1900 values are skipped, so the result can be empty, card-in only,
            ' card-out only, or both.
            If MSObject IsNot Nothing AndAlso MSObject.CardTimeStart <> CDate(#1/1/1900#) Then
                str = "Card In " & MSObject.CardTimeStart.UseFriendlyLongerTime
            End If
            If MSObject IsNot Nothing AndAlso MSObject.CardOutTime <> CDate(#1/1/1900#) Then
                str &= " Card Out " & MSObject.CardOutTime.UseFriendlyLongerTime
            End If
            Return str
        End Get
    End Property
    Public Overrides ReadOnly Property GroupHeaderString As String
        Get
            ' CardTimeStart is formatted even when it is the 1/1/1900 fallback, whereas
            ' Cardoutstring becomes empty in that case.
            Return "GMID: " & GMID & " MachineId " & MachineID &
                " MachineType: " & MachineType &
                " Card In: " & DateFMT.GetLongDate(CardTimeStart) & " Card Out : " & Cardoutstring &
                " Time at Machine :" & TotalTimeatMachine
        End Get
    End Property
    Public ReadOnly Property GroupHeaderStringNoCard As String
        Get
            Return "GMID: " & GMID & " MachineId " & MachineID &
                " MachineType: " & MachineType &
                " Session Time at Machine :" & TotalTimeatMachine
        End Get
    End Property

    ''' <summary>
    ''' Compares against any WGD, using only Session_ID and UpdateTime from the other row.
    ''' </summary>
    Public Overrides Function CompareTo(other As WGD) As Integer Implements IComparable(Of WGD).CompareTo
        If Session_ID > other.Session_ID Then
            Return 1
        ElseIf Session_ID < other.Session_ID Then
            Return -1
        Else
            If UpdateTime > other.UpdateTime Then
                Return 1
            ElseIf UpdateTime < other.UpdateTime Then
                Return -1
            Else
                Return 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Implemented on the report side so GetGroupHeaderString can ask which columns are already
    ''' displayed.
    ''' </summary>
    Public Interface IcontainsColumn
        Function ContainsColumn(colname As String) As Boolean
    End Interface
End Class

End Namespace
