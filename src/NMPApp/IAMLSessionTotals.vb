''' <summary>
''' Figures for the aml report
''' </summary>
''' <remarks></remarks>
Public Interface IAMLSessionTotals
    Property ElectronicFundsIn As Long 'Formerly Credit GMP
    Property Debit_Non_Electronic As Long
    Property HandpayAndVoucher As Long


    ''' <summary>
    ''' Credit_Cash and Credit_Electronic share names with WatchTypes 5 and 6.
    ''' </summary>
    Property Credit_Cash As Long

    ''' <summary>
    ''' Debit electronic  Player Transfer from Link
    ''' </summary>
    Property Credit_Electronic As Long


    ''' <summary>
    ''' The amount actually played. NOT WINS/PAYTABLE
    ''' </summary>
    Property TotalTurnover As Long

    ''' <summary>
    ''' Prgressive and games wins
    ''' </summary>
    Property TotalGamesandSAPWon As Long

    ''' <summary>
    ''' A count of games, not money; keep it out of amount totals.
    ''' </summary>
    Property TotalGamesPlayed As Long

    ''' <summary>
    ''' Covers this session; LastTicketedFundsOut below is the previous session's 190 ticket.
    ''' </summary>
    Property TicketedFundsOut As Long
    Property TicketedFundsIn As Long
    ''' <summary>
    ''' All ticket money in (the AML factors take it off the non-electronic debit).
    ''' </summary>
    Property TotalTicketsIn As Long


#Region "AML Report AMJ sessions"
    ''' <summary>
    ''' Cash that has been held at a machine between Currency_Exchange (3's) 
    ''' </summary>
    Property CashTransferedBeteweenSessions As Long

    ''' <summary>
    ''' The prevoius session ticket coded 190. Used with money in at start of session for aml report
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>To calculate the before and after matched amounts used in the aml report</remarks>
    Property LastTicketedFundsOut As Long

#End Region

End Interface
