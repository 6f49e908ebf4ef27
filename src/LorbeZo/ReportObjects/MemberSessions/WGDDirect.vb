' Extends a WGD row with its member session, running net totals and display strings for report
' columns and group headers. SetNetTotals walks a list in order and stores cumulative funds-in and
' win/loss on each row, so it must run on the list, typically ordered by CompareTo (session, then
' update time), before NetWinLossDec or NetTotalFundsInDec are read; until then both read 0. Time
' and date strings come from MSObject and fall back to 00:00:00 or an empty string when there is
' no session, with a 1900 placeholder date meaning no date.
Imports MivaLio
Imports NMPApp
Imports NMPApp.PLAYSAFE.WGD
Imports NMPApp.PLAYSAFE.WGD.WatchGroupCommonInfo

Namespace ReportObjects.MemberSessions
Public Class WGDDirect
    Inherits WGD
    Implements IComparable(Of WGD)

    ''' <summary>
    ''' Property names for binding report columns; NameOf keeps them in step if the properties are
    ''' renamed.
    ''' </summary>
    Public Const Prop_TimeatMachine As String = NameOf(TimeatMachine)
    Public Const Prop_NetTotalFundsIn As String = NameOf(NetTotalFundsInDec)
    Public Const Prop_NetWinLossDec As String = NameOf(NetWinLossDec)
    Public Property MSObject As MSObject
    Public Property AlertUpdateTime As DateTime = New Date(1900, 1, 1)
    Private NetTotalFundsIn As Long
    Private NetWinLoss As Long
    ''' <summary>
    ''' Shared by every instance, so changing it moves DailyStartTime for all rows; for an
    ''' UpdateTime at 17:30, DailyStartTime is 08:00 on that same day.
    ''' </summary>
    Public Shared DailyStartTimets As TimeSpan = New TimeSpan(hours:=8, minutes:=0, seconds:=0)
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
    Sub New()


    End Sub
    ''' <summary>
    ''' Totals run across the whole list, not per session, so the result depends on list order.
    ''' </summary>
    Public Shared Sub SetNetTotals(Of t As WGDDirect)(lst As List(Of t))
        Dim i As Integer
        Dim netIN, netWinLoss As Decimal
        For Each d In lst

            If d.MSObject IsNot Nothing Then
                ' Rows with a member session add funds in minus funds out, except where IsLastOfMulti is
                ' set, which adds nothing. Rows without one add all funds in. For example, in 1000
                ' and out 200, followed by a row with no session and in 500, gives 800 then 1300.
                If Not d.MSObject.IsLastOfMulti Then
                    netIN += d.AllFundsIn - d.Funds_Out
                End If
            Else
                netIN += d.AllFundsIn
            End If

            ' Win/loss accumulates for every row whether or not it has a session: won 300 with
            ' turnover 500, then won 0 with turnover 100, gives -200 then -300.
            netWinLoss += d.GameAndSAPWon - d.Turnover
            ' The cast lets the generic item reach the private Long fields; the Decimal totals are
            ' converted to Long on assignment.
            CType(d, WGDDirect).NetWinLoss = netWinLoss
            CType(d, WGDDirect).NetTotalFundsIn = netIN
            i += 1
        Next

    End Sub
    Public ReadOnly Property NetWinLossDec As Double
        Get
            ' Divides the stored total by 100, so 1300 reads as 13.
            Return NetWinLoss / 100
        End Get
    End Property
    Public ReadOnly Property NetTotalFundsInDec As Double
        Get
            Return NetTotalFundsIn / 100
        End Get
    End Property
    Public ReadOnly Property AllFundsIn As Decimal
        Get
            ' Uses the overridable Cash_In, so a subclass that computes Cash_In differently
            ' changes this sum too.
            Return Cash_In + TicketedFundsIn + ElectronicFundsIn
        End Get
    End Property

    Public ReadOnly Property TimeatMachine As String
        Get
            If MSObject IsNot Nothing Then

                ' Elapsed time from card-in to this row's update; a zero or negative span, or no
                ' session, shows 00:00:00.
                Dim ts = UpdateTime - MSObject.CardTimeStart
                If ts.Ticks > 0 Then
                    ' Adding the span to midnight and formatting the clock time drops whole days,
                    ' so 25 hours 30 minutes shows as 01:30:00.
                    Return Format(DateAndTime.Now.Date.Add(ts), "HH:mm:ss")

                End If

            End If
            Return "00:00:00"
        End Get

    End Property
    Public ReadOnly Property TotalTimeatMachine As String
        Get
            If MSObject IsNot Nothing Then
                ' The member session works out the total against AlertUpdateTime, which starts at
                ' the 1900 placeholder.
                Return MSObject.GetTotalTimeatMachine(AlertUpdateTime)
            Else
                Return "00:00:00"
            End If
        End Get

    End Property

    Public ReadOnly Property LastUpdateTimeString As String
        Get
            If MSObject IsNot Nothing Then
                ' The 1900 placeholder means no update time and is shown as an empty string.
                Return If(MSObject.LastWGDUpdateTime = #1/1/1900#, "", CR.DateFMT.GetLongDate(MSObject.LastWGDUpdateTime))

            End If
            Return ""
        End Get

    End Property
    Public ReadOnly Property CardTimeStartString As String
        Get
            If MSObject IsNot Nothing Then
                Return If(MSObject.CardTimeStart = #1/1/1900#, "", CR.DateFMT.GetLongDate(MSObject.CardTimeStart))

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
    Public ReadOnly Property Cardoutstring As String
        Get
            If MSObject IsNot Nothing Then
                Return If(MSObject.CardOutTime = #1/1/1900#, "", CR.DateFMT.GetLongDate(MSObject.CardOutTime))

            End If
            Return ""
        End Get

    End Property
    Public ReadOnly Property CardTimeHeaderString As String
        Get
            Dim s = ""
            ' Either part may be missing; with only a card-out time the result starts with a
            ' space.
            If MSObject IsNot Nothing AndAlso MSObject.CardTimeStart <> #1/1/1900# Then
                s = "Card In " + DateExtensions.UseFriendlyLongerTime(MSObject.CardTimeStart)
            End If
            If MSObject IsNot Nothing AndAlso MSObject.CardOutTime <> #1/1/1900# Then
                s += " Card " +
                                        "Out " + DateExtensions.UseFriendlyLongerTime(MSObject.CardOutTime)
            End If
            Return s
        End Get

    End Property
    Public Overrides ReadOnly Property GroupHeaderString As String
        Get
            ' Header for report group sections; GroupHeaderStringNoCard below is the same without
            ' the card times.
            Return "GMID: " + GMID + " MachineId " + MachineID + " MachineType: " + MachineType + " Card In: " + CR.DateFMT.GetLongDate(CardTimeStart) + " Card Out : " +
                Cardoutstring + " Time at Machine :" + TotalTimeatMachine
        End Get

    End Property
    Public ReadOnly Property GroupHeaderStringNoCard As String
        Get
            Return "GMID: " + GMID + " MachineId " + MachineID + " MachineType: " + MachineType + " Time at Machine :" + TotalTimeatMachine
        End Get

    End Property
    Overrides Function ToString() As String
        Try
            ' Returns the card-in time as text, or the exception message if the conversion fails.
            Dim d = CardTimeStart
            Return CStr(d)
        Catch ex As Exception


            Return ex.Message
        End Try

    End Function
    Public Overrides Function CompareTo(other As WGD) As Integer Implements IComparable(Of WGD).CompareTo
        ' Orders by session first, then by update time within a session: session 5 at 10:00 sorts
        ' before session 5 at 11:00, which sorts before session 6.
        If Me.Session_ID > other.Session_ID Then Return 1
        If Me.Session_ID < other.Session_ID Then Return -1
        If Me.UpdateTime > other.UpdateTime Then Return 1
        If Me.UpdateTime < other.UpdateTime Then Return -1
        Return 0
    End Function
End Class
End Namespace
