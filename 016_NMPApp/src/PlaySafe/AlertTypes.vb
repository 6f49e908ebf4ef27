Namespace PlaySafe

    ''' <summary>
    ''' There is no zero member, so an unset value matches no alert type.
    ''' </summary>
    Public Enum AlertTypes
        One_Session_Time_At_Machine = 1
        One_Session_Funds_In = 2
        One_Session_Loss_Percent = 3
        Multi_Session_Loss_Percent = 4
        Multi_Session_TimeAt_Machine = 5
        Multi_Session_Funds_In = 6
        One_Off_Funds_Out = 7
        FundsInAlert = 8
        LossRatio = 9
        TimeAsMachine = 10
        High_SAP_Won = 11
        TimeAtSingleSite = 12
        GameLossPercent = 13
        SessionLossPercent = 14
        FundsIn_WithMinBreak = 15
        LossRatio_WithMinBreak = 16
        TimeAsMachine_WithMinBreak = 17
        Funds_In = 18
        FundsOut = 19
        NormalMemberSessCompleted = 20
        NormalNonMemberSessRead = 21
        NormalNonMemberSessionStarted = 22
        FundsOutAlert = 23
        NormalMemberSessionStarted = 24
        NormalMemberSessRead = 25
        NormalNonMemberSessCompleted = 26
        MultiHittingMax = 27
        HittingLmitQuickly = 28
        MultisessionWinning = 29
        Game_And_SAP_Won = 30
        High_Game_Wins = 31
        TimeAtMultiSites = 32
        DayFunds = 33
        SessionInFunds = 34
        SessionTimeAtMachine = 35
        DayTime = 36
        Time_Atmachine = 37
    End Enum

End Namespace
