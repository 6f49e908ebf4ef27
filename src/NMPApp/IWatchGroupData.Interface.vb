Imports NMPApp.PlaySafe

' Must be possible to save dermined values to the database at a later date

Public Interface IWatchGroupData
    Property Cash_In As Long
    Property ElectronicFundsIn As Long

    Property TicketedFundsIn As Long


    Property FundsOut As Long


    ''' <summary>
    ''' GameAndSAPWon includes progressives and WinsMeter does not, so their difference is the
    ''' progressive part, e.g. 1200 - 1000 = 200.
    ''' </summary>
    Property Turnover As Long

    ''' <summary>
    ''' Game Wins and Progressive
    ''' </summary>
    Property GameAndSAPWon As Long

    ''' <summary>
    ''' Just games. (does not include progressives) Does not reflect turnover
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property WinsMeter As Long

    Property GamesPlayed As Long


End Interface
