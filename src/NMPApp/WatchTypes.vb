''' <summary>
''' Values 11 to 20 are unused.
''' </summary>
Public Enum WatchTypes
    Games_Played_Since_Power_Up = 1

    Debit_Non_Electronic = 2
    Debit_Electronic = 3


    Credit_HandpayAndVoucher = 4
    Credit_Cash = 5

    Credit_Electronic = 6  'GMP

    Turnover = 7
    GameAndSAPWon = 8   '** Games + Progressive


    WinsMeter = 9
    TicketedFundsIn = 10

    displayValueGauge = 21
    currentValueGauge = 22
    hitsCounter = 23
    positiveAdjustmentsMeter = 24
    negativeAdjustmentsMeter = 25
    roundingMeter = 26
    pendingExcessGauge = 27
    resetContributionsMeter = 28
    incrementContributionsMeter = 29
    Cashable = 30
    Coin_In = 31
End Enum

''' <summary>
''' Numbers differ from WatchTypes for the same names (Turnover is 7 there, 4 here), so never
''' cast one enum to the other.
''' </summary>
Public Enum WatchGoups
    Games_Played = 1
    Funds_In = 2
    Funds_Out = 3
    Turnover = 4
    GameAndSAPWon = 5
    WinsMeter = 6
    ElectronicFundsIn = 7
    TicketedFundsIn = 8
    HistoryOnly = 9
    Cashable = 10
    ' A machine's meter increments are grouped by the service (ServiceFuncs.PMMachineInfoHandler GetWatchgroup and
    ' OnIncrement) and read back under other names by the watch data builder (ServiceFuncs.Listbase BuildWgd, UpdatePMS) and
    ' the machine totals updater (ServiceFuncs.MachineData PmUpdater); the stored watch rows are grouped by ServiceFuncs.TotalFundKeeper5
    ' GetWatchgroup and read by WatchReportData, which adds Cash_In to its funds in. Each name below is one of these groups.
    Cash_In = Funds_In
    Cashin = Cash_In
    FundsIn = Cash_In
    ecbillin = Cash_In
    Ticketsin = TicketedFundsIn
    TicketIn = TicketedFundsIn
    EFundsIn = ElectronicFundsIn
    EFT_FundsIn = ElectronicFundsIn
    hpin = ElectronicFundsIn
    Cashdrop = Funds_Out
    Fundout = Funds_Out
    BILLOUT = Funds_Out
    FundsOut = Funds_Out     ' PmWatchdataDirectSv's funds-out search of the stored rows
    GameWon = GameAndSAPWon
    sapaftgames = GameAndSAPWon
    Games = Games_Played
    Wins = Games     ' PmUpdater's games played (its gamesplayed case sets turnover, so GamesPlayed keeps a number of its own)
    WinMeter = WinsMeter
    Meters = WinMeter
    Ignore = 18
    Ticket_Creation = 19
    TicketEgm = 20
    GraphicalNotPresent = TicketEgm     ' PmWatchdataDirectSv.vb, TicketEgm in its .2.vb
    GamesPlayed = 25
    ChangeVersion = 28
    [Nothing] = 29
    FundsinCalculated = 36
    FundsTransferFromEgm = 38
    ' PmWatchdataDirectSv.vb's funds searches, FundsOut, FundsIn and FundsTransferFromEgm in its .2.vb.
    CardOut = FundsOut
    CardIn = FundsIn
    ManualPreSet = FundsTransferFromEgm
    ManualIn = 42
End Enum
