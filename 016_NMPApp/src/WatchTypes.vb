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
    Cashin = 11
    Ticketsin = 12
    Cash_In = 13
    FundsIn = 14
    Cashdrop = 15
    GameWon = 16
    Games = 17
    Ignore = 18
    Ticket_Creation = 19
    TicketEgm = 20
    GraphicalNotPresent = 21
    EFT_FundsIn = 22
    WinMeter = 23
    Fundout = 24
    GamesPlayed = 25
    TicketIn = 26
    EFundsIn = 27
    ChangeVersion = 28
    [Nothing] = 29
    ecbillin = 30
    BILLOUT = 31
    sapaftgames = 32
    Wins = 33
    hpin = 34
    Meters = 35
    FundsinCalculated = 36
    FundsOut = 37
    FundsTransferFromEgm = 38
    CardOut = 39
    CardIn = 40
    ManualPreSet = 41
    ManualIn = 42
End Enum
