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
End Enum
