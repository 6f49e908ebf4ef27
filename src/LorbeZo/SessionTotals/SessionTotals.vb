' Accumulates meter totals across watch group records: AddToTotals adds one record into the
' running sums, AddList feeds a whole list through it, and Clear resets all of them to zero. Every
' total is a Long, and ToString gives a one-line dump of them.
Namespace SessionTotals
Public Class SessionTotals
    Implements NMPApp.IWatchGroupData

    Public Overridable Property Cash_In As Long Implements NMPApp.IWatchGroupData.Cash_In
    Public Overridable Property ElectronicFundsIn As Long Implements NMPApp.IWatchGroupData.ElectronicFundsIn
    Public Overridable Property TicketedFundsIn As Long Implements NMPApp.IWatchGroupData.TicketedFundsIn

    Public Overridable Property FundsOut As Long Implements NMPApp.IWatchGroupData.FundsOut
    Public Overridable Property Turnover As Long Implements NMPApp.IWatchGroupData.Turnover
    Public Overridable Property GameAndSAPWon As Long Implements NMPApp.IWatchGroupData.GameAndSAPWon
    Public Overridable Property WinsMeter As Long Implements NMPApp.IWatchGroupData.WinsMeter
    Public Overridable Property GamesPlayed As Long Implements NMPApp.IWatchGroupData.GamesPlayed

    ''' <summary>
    ''' Same value as TicketedFundsIn, exposed read-only.
    ''' </summary>
    Public ReadOnly Property TotalTicketsIn As Long
        Get
            Return TicketedFundsIn
        End Get
    End Property


    Public Overridable Sub AddToTotals(ByVal iwgd As NMPApp.IWatchGroupData)
        Cash_In += iwgd.Cash_In
        ElectronicFundsIn += iwgd.ElectronicFundsIn
        ' A record whose ticketed funds in equals its funds out adds to neither total; for
        ' example, 200 in and 200 out adds nothing, while 300 in and 100 out adds 300 and 100. The
        ' other meters are always added.
        If iwgd.TicketedFundsIn <> iwgd.FundsOut Then
            TicketedFundsIn += iwgd.TicketedFundsIn
            FundsOut += iwgd.FundsOut
        End If
        Turnover += iwgd.Turnover
        GameAndSAPWon += iwgd.GameAndSAPWon
        WinsMeter += iwgd.WinsMeter
        GamesPlayed += iwgd.GamesPlayed
    End Sub

    Public Overridable Sub Clear()
        Cash_In = 0
        ElectronicFundsIn = 0
        TicketedFundsIn = 0
        FundsOut = 0
        Turnover = 0
        GameAndSAPWon = 0
        WinsMeter = 0
        GamesPlayed = 0
    End Sub

    Public Sub AddList(Of t As NMPApp.IWatchGroupData)(ByVal lst As List(Of t))
        ' Calls go through the Overridable AddToTotals, so a subclass override also applies to
        ' list adds.
        For Each wgd In lst
            AddToTotals(wgd)
        Next
    End Sub

    Public Overrides Function ToString() As String
        Return "" &
                            "Cash_In = " & Cash_In &
                            " ElectronicFundsIn = " & ElectronicFundsIn &
                            " TicketedFundsIn = " & TicketedFundsIn &
                            " FundsOut = " & FundsOut &
                            " Turnover = " & Turnover &
                            " GameAndSAPWon = " & GameAndSAPWon &
                            " WinsMeter = " & WinsMeter &
                            " GamesPlayed = " & GamesPlayed
    End Function

End Class
End Namespace
