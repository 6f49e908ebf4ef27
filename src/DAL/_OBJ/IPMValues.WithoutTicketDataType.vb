' Declares game counts and meter totals as Long values; TotalFundsOutBal is read-only.
Imports System.ComponentModel.DataAnnotations
Imports SQLLib

Namespace OBJ
Public Interface IPMValues
    Property GamesPlayed As Long
    ReadOnly Property TotalFundsOutBal() As Long
    Property Turnover As Long
    Property GameAndSAPWon As Long
    Property Cashable As Long
End Interface
End Namespace
