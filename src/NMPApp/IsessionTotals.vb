' Extends the Long meter totals of IWatchGroupData with Double copies of them and with derived
' figures, such as turnover to funds in and funds out against funds in.
Imports NMPApp.PlaySafe

Public Interface ISessionTotals
    Inherits IWatchGroupData

    'Computed overridable
    ReadOnly Property TotalWinsDec As Double
    Property FundsOutDec As Double
    ReadOnly Property TotalWins As Long

    ReadOnly Property AllFundsInDec As Double

    Property TurnoverDec As Double

    Property FundsinDec As Double

    Property WinsMeterDec As Double
    Property GameAndSAPWonDec As Double

    ReadOnly Property TurnoverToFundsIn As Double


    ReadOnly Property FundOutToInProximity As Double

    ReadOnly Property TurnoverToGPDec As Double

    ReadOnly Property MatchedTicketsOutDec As Double

End Interface
