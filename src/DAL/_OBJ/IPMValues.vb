' Declares a set of Long-valued game and fund properties, plus a two-member ticket type enum.
Namespace OBJ
Public Interface IPMValues

    Property GamesPlayed() As Long
    ''' <summary>
    ''' This is the only property without a setter, so callers can only read it through this
    ''' interface.
    ''' </summary>
    ReadOnly Property TotalFundsOutBal() As Long
    Property Turnover() As Long
    Property GameAndSAPWon() As Long
    Property Cashable() As Long
End Interface

Public Enum TicketDataType
    ''' <summary>
    ''' The values start at 1, so a default zero matches neither member.
    ''' </summary>
    TicketIn = 1
    TicketOut = 2
End Enum

End Namespace
