''' <summary>
''' Session totals read by the AML factors; money in cents.
''' </summary>
Public Interface IAMLSessionTotals2
    ReadOnly Property AMLCash_In As Long
    ReadOnly Property AMLElectronicFundsIn As Long
    ReadOnly Property AMLTicketedFundsIn As Long
    ReadOnly Property AMLFundsOutNotToEGM As Long
    ReadOnly Property AMLFundsOuttoEGM As Long
    ReadOnly Property AMLCashTransferedBeteweenSessions As Long
    ReadOnly Property AMLLastTicketedFundsOut As Long
    ReadOnly Property AMLTurnover As Long
    ReadOnly Property AMLGamesPlayed As Long
    ReadOnly Property AMLGamesandSAPWon As Long
End Interface
