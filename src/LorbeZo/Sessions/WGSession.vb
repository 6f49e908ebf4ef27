' Collects watch-group data records for one session and sums them into a Totals object. Records go
' in through AddWgd into a Bagholder. The Bagholder keeps them in a ConcurrentBag and remembers
' the first and last added, since the bag itself keeps no order. GetTotals either extends a Totals
' passed in or creates a fresh one through the overridable GetNewTotals hook, then feeds every
' record to Totals.Addwgd. Totals adjusts ticket funds-in, electronic funds-in and funds-out using
' each record's previous and next matched records, so those links change the result and must be
' set before totals are computed.
Option Explicit On
Imports LorbeZo.Sessions
Imports NMPApp
Imports System.Collections.Concurrent
Imports DevExpress.Utils.Extensions
Namespace Sessions
Public Class WGSession
    ''' <summary>
    ''' Store shared with subclasses; WGSessionex queries it with Where when linking records across
    ''' sessions.
    ''' </summary>
    Protected _Bag As New Bagholder
    ''' <summary>
    ''' Span between the UpdateTime of the last and first added records, so one record gives a zero
    ''' span. Both records must implement IWGDExtra or the cast throws. With no records it is a zero
    ''' span.
    ''' </summary>
    Public ReadOnly Property tsAtMachine As System.TimeSpan
        Get
            If _Bag.Count > 0 Then
                Return CType(_Bag.Last, NMPApp.IWGDExtra).UpdateTime - CType(_Bag.First, NMPApp.IWGDExtra).UpdateTime
            Else
                Return New TimeSpan()
            End If
        End Get
    End Property
    Public ReadOnly Property Count As Integer
        Get
            Return _Bag.Count
        End Get
    End Property
    ''' <summary>
    ''' Most recently added record, not necessarily the one with the latest time or highest ID;
    ''' Nothing when empty.
    ''' </summary>
    Public ReadOnly Property Last As NMPApp.IWGDWithMatching
        Get
            Return _bag.Last
        End Get
    End Property
    Public ReadOnly Property First As NMPApp.IWGDWithMatching
        Get
            Return _bag.First
        End Get
    End Property
    ''' <summary>
    ''' Adds this session's records onto tot and returns it, so callers can chain several sessions
    ''' into one total. Passing Nothing starts from GetNewTotals, which subclasses replace with a
    ''' richer type.
    ''' </summary>
    Public Overridable Function GetTotals(Optional tot As Totals = Nothing) As Totals
        If tot Is Nothing Then
            tot = GetNewTotals()
        End If
        ' Foreach enumerates a list snapshot of the bag, so records added during the loop are not
        ' included.
        _Bag.Foreach(Sub(iwgd) tot.Addwgd(iwgd))
        Return tot
    End Function
    Public Overridable Sub AddWgd(wgd As NMPApp.IWGDWithMatching)
        _Bag.Add(wgd)
    End Sub
    ''' <summary>
    ''' Built from a fresh GetTotals call, so subclass overrides of GetTotals and GetNewTotals apply
    ''' here too.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim s = ""
        Dim tt = GetTotals()
        s &= "Cash_In = " & (tt.Cash_In) &
                " ElectronicFundsIn = " & (tt.ElectronicFundsIn) &
                " TicketedFundsIn = " & (tt.TicketedFundsIn) &
                " FundsOut = " & (tt.FundsOut) &
                " Turnover = " & (tt.Turnover & " GameAndSAPWon = " & tt.GameAndSAPWon & " GamesPlayed = " & tt.GamesPlayed)
        Return s
    End Function
    Protected Overridable Function GetNewTotals() As Totals
        Return New Totals
    End Function
    ''' <summary>
    ''' Running sums of meter values across records or sessions, plus derived ratios and values
    ''' divided by 100.
    ''' </summary>
    Public Class Totals
        Implements NMPApp.IWatchGroupData, NMPApp.IFundHolder, NMPApp.ISessionTotals
        Public Overridable Property Cash_In As Long Implements NMPApp.IWatchGroupData.Cash_In
        Public Overridable Property ElectronicFundsIn As Long Implements NMPApp.IWatchGroupData.ElectronicFundsIn
        Public Overridable Property TicketedFundsIn As Long Implements NMPApp.IWatchGroupData.TicketedFundsIn
        Public Overridable Property FundsOut As Long Implements NMPApp.IWatchGroupData.FundsOut
        Public Overridable Property Turnover As Long Implements NMPApp.IWatchGroupData.Turnover
        Public Overridable Property GameAndSAPWon As Long Implements NMPApp.IWatchGroupData.GameAndSAPWon
        Public Overridable Property WinsMeter As Long Implements NMPApp.IWatchGroupData.WinsMeter
        Public Overridable Property GamesPlayed As Long Implements NMPApp.IWatchGroupData.GamesPlayed
        ''' <summary>
        ''' Adds this total into tot, or into a new one when tot is Nothing, and returns it. This
        ''' lets a Totals be folded into another total the same way a session's GetTotals is.
        ''' </summary>
        Public Overridable Function GetTotals(Optional tot As Totals = Nothing) As Totals
            If tot Is Nothing Then
                tot = New Totals
            End If
            tot.AddTotal(Me)
            Return tot
        End Function
        ''' <summary>
        ''' Field-by-field sum of another total; a Nothing argument is ignored. Unlike Addwgd, the
        ''' funds-in and funds-out fields are added directly, with no matching adjustment.
        ''' </summary>
        Public Overridable Sub AddTotal(iwgd As Totals)
            If iwgd IsNot Nothing Then
                Cash_In += iwgd.Cash_In
                FundsOut += iwgd.FundsOut
                TicketedFundsIn += iwgd.TicketedFundsIn
                ElectronicFundsIn += iwgd.ElectronicFundsIn
                Turnover += iwgd.Turnover
                GameAndSAPWon += iwgd.GameAndSAPWon
                WinsMeter += iwgd.WinsMeter
                GamesPlayed += iwgd.GamesPlayed
            End If
        End Sub
        ''' <summary>
        ''' Adds one record. Ticketed funds-in, electronic funds-in and funds-out are not added
        ''' directly but go through AddTicketsCashout. The record must not be Nothing.
        ''' </summary>
        Public Overridable Sub Addwgd(iwgd As NMPApp.IWGDWithMatching)
            Cash_In += iwgd.Cash_In
            AddTicketsCashout(iwgd)
            Turnover += iwgd.Turnover
            GameAndSAPWon += iwgd.GameAndSAPWon
            WinsMeter += iwgd.WinsMeter
            GamesPlayed += iwgd.GamesPlayed
        End Sub
        ''' <summary>
        ''' Keeps money from being counted twice when the funds-out of one record comes back as
        ''' funds-in on the matched next record.
        ''' </summary>
        Protected Overridable Sub AddTicketsCashout(iwgd As NMPApp.IWGDWithMatching)
            Dim tktin As Long
            Dim eftin As Long

            'handle cashfalls and expirations
            If iwgd.PeviousMatchedWgd IsNot Nothing Then
                ' Tickets take precedence: electronic funds-in is reduced only when there are no
                ' ticketed funds-in, and if neither is positive both stay 0. Example: previous
                ' FundsOut 500 and this TicketedFundsIn 700 give tktin 200.
                If iwgd.TicketedFundsIn > 0 Then
                    tktin = iwgd.TicketedFundsIn - iwgd.PeviousMatchedWgd.FundsOut
                ElseIf iwgd.ElectronicFundsIn > 0 Then
                    eftin = iwgd.ElectronicFundsIn - iwgd.PeviousMatchedWgd.FundsOut
                End If
            Else
                tktin = iwgd.TicketedFundsIn
                eftin = iwgd.ElectronicFundsIn
            End If


            Dim addedFundsOut As Long
            ' When the remaining ticket-in equals this record's own funds-out, both are dropped;
            ' for example, tktin 300 and FundsOut 300 add 0 to both. Otherwise funds-out counts
            ' only on a record with no next match, because a matched next record has already
            ' subtracted it from its own funds-in.
            If tktin = iwgd.FundsOut Then
                tktin = 0
                addedFundsOut = 0
            ElseIf iwgd.NextMatchedWgd Is Nothing Then
                addedFundsOut = iwgd.FundsOut
            Else
                addedFundsOut = 0
            End If

            FundsOut += addedFundsOut
            TicketedFundsIn += tktin
            ElectronicFundsIn += eftin
        End Sub

        ''' <summary>
        ''' Values are scaled down by 100, so FundsOut 1250 gives 12.5; Long divided by Long with /
        ''' yields a Double.
        ''' </summary>
        Public ReadOnly Property FundOutDec As Double Implements IFundHolder.FundOutDec
            Get
                Return FundsOut / 100
            End Get
        End Property

        Public ReadOnly Property TotalWinsDec As Double Implements IFundHolder.TotalWinsDec, ISessionTotals.TotalWinsDec
            Get
                Return GameAndSAPWon / 100
            End Get
        End Property

        Public Property FundsOutDec As Double Implements ISessionTotals.FundsOutDec
            Get
                Return FundsOut / 100
            End Get
            Set(value As Double)

            End Set
        End Property

        Public ReadOnly Property TotalWins As Long Implements ISessionTotals.TotalWins
            Get
                Return GameAndSAPWon
            End Get
        End Property

        Public ReadOnly Property AllFundsInDec As Double Implements ISessionTotals.AllFundsInDec, IFundHolder.AllFundsInDec
            Get
                ' Sum of all three funds-in sources after the matching adjustments, divided by
                ' 100.
                Return (Cash_In + TicketedFundsIn + ElectronicFundsIn) / 100
            End Get
        End Property

        Public Property TurnoverDec As Double Implements IFundHolder.TurnoverDec, ISessionTotals.TurnoverDec
            Get
                Return Turnover / 100
            End Get
            Set(value As Double)

            End Set
        End Property

        ''' <summary>
        ''' Covers Cash_In only, unlike AllFundsInDec.
        ''' </summary>
        Public Property FundsinDec As Double Implements ISessionTotals.FundsinDec
            Get
                Return Cash_In / 100
            End Get
            Set(value As Double)

            End Set
        End Property

        Public Property WinsMeterDec As Double Implements ISessionTotals.WinsMeterDec
            Get
                Return 0
            End Get
            Set(value As Double)

            End Set
        End Property

        Public Property GameAndSAPWonDec As Double Implements ISessionTotals.GameAndSAPWonDec
            Get
                Return GameAndSAPWon / 100
            End Get
            Set(value As Double)

            End Set
        End Property

        ''' <summary>
        ''' Turnover per unit of funds-in, or -1 when funds-in sums to 0. Example: Turnover 3000 and
        ''' funds-in 1000 give 3.0.
        ''' </summary>
        Public ReadOnly Property TurnoverToFundsIn As Double Implements ISessionTotals.TurnoverToFundsIn
            Get
                Dim tfi = Cash_In + ElectronicFundsIn + TicketedFundsIn
                If tfi <> 0 Then
                    Return Turnover / tfi
                Else
                    Return -1
                End If
            End Get
        End Property

        ''' <summary>
        ''' Relative distance of funds-out from cash-in: Cash_In 1000 and FundsOut 900 give 0.1.
        ''' Returns -1 when Cash_In is 0 or negative.
        ''' </summary>
        Public ReadOnly Property FundOutToInProximity As Double Implements ISessionTotals.FundOutToInProximity
            Get
                If Cash_In > 0 Then
                    Return Math.Abs(FundsOut - Cash_In) / Cash_In
                Else
                    Return -1
                End If
            End Get
        End Property

        ''' <summary>
        ''' Average turnover per game in scaled units: Turnover 5000 over 25 games gives 50 / 25 =
        ''' 2.0. Returns 0.0 when no games were played.
        ''' </summary>
        Public ReadOnly Property TurnoverToGPDec As Double Implements ISessionTotals.TurnoverToGPDec
            Get
                Dim i = GamesPlayed
                If i <> 0 Then
                    Return TurnoverDec / i
                End If
                Return 0.0
            End Get
        End Property

        Public ReadOnly Property MatchedTicketsOutDec As Double Implements ISessionTotals.MatchedTicketsOutDec
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property TotalTicketsIn As Long
            Get
                Return TicketedFundsIn
            End Get
        End Property

        Public Overrides Function ToString() As String
            Dim s = ""
            s &= "Cash_In = " & (Cash_In) &
                " ElectronicFundsIn = " & (ElectronicFundsIn) &
                " TicketedFundsIn = " & (TicketedFundsIn) &
                " FundsOut = " & (FundsOut) &
                " Turnover = " & (Turnover & " GameAndSAPWon = " & GameAndSAPWon & " WinsMeter = " & WinsMeter & " GamesPlayed = " & GamesPlayed)
            Return s
        End Function
    End Class
    ''' <summary>
    ''' Holds one session's records. A ConcurrentBag allows adds from several threads but keeps no
    ''' insertion order, so the first and last records are tracked on Add.
    ''' </summary>
    Public Class Bagholder
        Private _BagofWGL As New ConcurrentBag(Of NMPApp.IWGDWithMatching)
        Private _first As NMPApp.IWGDWithMatching
        Private _last As NMPApp.IWGDWithMatching
        Public Function Contains(wg As NMPApp.IWGDWithMatching) As Boolean
            Return _BagofWGL.Contains(wg)
        End Function
        Public Sub Add(wg As NMPApp.IWGDWithMatching)
            ' The first record ever added stays First, while Last is overwritten on every Add.
            If _first Is Nothing Then
                _first = wg
            End If
            _last = wg
            _BagofWGL.Add(wg)
        End Sub

        Public ReadOnly Property First As NMPApp.IWGDWithMatching
            Get
                Return _first
            End Get
        End Property
        Public ReadOnly Property Last As NMPApp.IWGDWithMatching
            Get
                Return _last
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _BagofWGL.Count
            End Get
        End Property
        ''' <summary>
        ''' Deferred LINQ query over the live bag; it runs only when enumerated.
        ''' </summary>
        Public Function Where(predicate As Func(Of NMPApp.IWGDWithMatching, Boolean)) As IEnumerable(Of NMPApp.IWGDWithMatching)
            Return _BagofWGL.Where(predicate)
        End Function
        Public Sub Foreach(action As Action(Of NMPApp.IWGDWithMatching))
            _BagofWGL.ToList().ForEach(action)
        End Sub
    End Class

End Class
End Namespace
