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
        FundsInAlert = One_Session_Funds_In
        LossRatio = One_Session_Loss_Percent
        TimeAsMachine = One_Session_Time_At_Machine
        High_SAP_Won = 11
        TimeAtSingleSite = 12
        GameLossPercent = 13
        SessionLossPercent = 14
        FundsIn_WithMinBreak = Multi_Session_Funds_In
        LossRatio_WithMinBreak = Multi_Session_Loss_Percent
        TimeAsMachine_WithMinBreak = Multi_Session_TimeAt_Machine
        Funds_In = One_Session_Funds_In
        FundsOut = One_Off_Funds_Out
        NormalMemberSessCompleted = 20
        NormalNonMemberSessRead = 21
        NormalNonMemberSessionStarted = 22
        FundsOutAlert = One_Off_Funds_Out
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
        Time_Atmachine = One_Session_Time_At_Machine
        ' The player alert builder (021_PSLogic) and the message builders name the stored types so.
        FundsIn = One_Session_Funds_In
        TimeAtMachine = One_Session_Time_At_Machine
        Loss_Percentage = One_Session_Loss_Percent
        MultiSessionFundsIn = Multi_Session_Funds_In
        MultiSessionTimeAtMachine = Multi_Session_TimeAt_Machine
        MultiSessionLossRatio = Multi_Session_Loss_Percent
        MemFundsIn = Multi_Session_Funds_In
        MemMCTime = Multi_Session_TimeAt_Machine
        MemMCLoss = Multi_Session_Loss_Percent
        Both = 38
        BigJackPot = 39
        SmallJackpot = 40
        ProgessiveJackpot = 41
        ' The service (003) checks and raises these.
        ImmediateTicketIn = 42
        PlayerInactivity = 43
        ExtendedPlay = 44
        CardoutZeroCredits = 45
        NoActivtyHandpay = 46
        MultiSessionOver3Hours = 47
        MultiSessionBreak = 48
        ExceedLoss = 49
        ExceedTimeatMachine = 50
        MultiSessionExceedNetLoss = 51
        ExceedFunds = 52
        Excessive_play_without_resting = 53
        Multi_Excessive_play_without_resting = 54
        High_loss_per_deposit_ratio = 55
        Multi_High_loss_per_deposit_ratio = 56
        Maximum_depletion_and_resting_time = 57
        Multi_Maximum_depletion_and_resting_time = 58
    End Enum

End Namespace
