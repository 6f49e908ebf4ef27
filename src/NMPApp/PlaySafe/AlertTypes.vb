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
        ' PSAlertData/PSAlertDataDir descriptions: loss lines for these two, one-machine time for the first, several-machine time for the second.
        High_SAP_Won = One_Session_Loss_Percent
        TimeAtSingleSite = Multi_Session_Loss_Percent
        GameLossPercent = One_Session_Loss_Percent
        SessionLossPercent = Multi_Session_Loss_Percent
        FundsIn_WithMinBreak = Multi_Session_Funds_In
        LossRatio_WithMinBreak = Multi_Session_Loss_Percent
        TimeAsMachine_WithMinBreak = Multi_Session_TimeAt_Machine
        Funds_In = One_Session_Funds_In
        FundsOut = One_Off_Funds_Out
        ' ServiceFuncs.FundsOutSessionHolder checks NormalNonMember* through PSAlertBuilder.CheckAlert, each then the multi-session type of its pair (AlertdataType NMSessionRead 5, NMSessionClosed 6); NormalMember* are those multi-session types.
        NormalMemberSessCompleted = Multi_Session_Funds_In
        NormalNonMemberSessRead = One_Session_Time_At_Machine
        NormalNonMemberSessionStarted = One_Session_Loss_Percent
        FundsOutAlert = One_Off_Funds_Out
        NormalMemberSessionStarted = Multi_Session_Loss_Percent
        NormalMemberSessRead = Multi_Session_TimeAt_Machine
        NormalNonMemberSessCompleted = One_Session_Funds_In
        ' SiteConfigSetting.AllowAlertifMultisessionorNot: the "always multisession" types.
        MultiHittingMax = Multi_Session_Loss_Percent
        HittingLmitQuickly = Multi_Session_TimeAt_Machine
        MultisessionWinning = Multi_Session_Funds_In
        ' PSAlertData/PSAlertDataDir descriptions: "Funds In" for Funds_In and these, machine time for High_Game_Wins/SessionTimeAtMachine, machines time for TimeAtMultiSites/DayTime.
        Game_And_SAP_Won = Multi_Session_Funds_In
        High_Game_Wins = One_Session_Time_At_Machine
        TimeAtMultiSites = Multi_Session_TimeAt_Machine
        DayFunds = Multi_Session_Funds_In
        SessionInFunds = One_Session_Funds_In
        SessionTimeAtMachine = One_Session_Time_At_Machine
        DayTime = Multi_Session_TimeAt_Machine
        Time_Atmachine = One_Session_Time_At_Machine
        ' The player alert builder (src/PSLogic) and the message builders name the stored types so.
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
        ' PSAlertSv.ZGetmulti: its caller (CyroRo's AlertRaiser.New) takes the multi-session rules' break times from them.
        BigJackPot = Multi_Session_Loss_Percent
        SmallJackpot = Multi_Session_TimeAt_Machine
        ProgessiveJackpot = Multi_Session_Funds_In
        ' ServiceFuncs.ADLHolder checks these through PSAlertBuilder.CheckAlert, as ServiceFuncs.FundsOutSessionHolder its three: ticket in = funds in, extended play = time.
        ImmediateTicketIn = One_Session_Funds_In
        PlayerInactivity = One_Session_Loss_Percent
        ExtendedPlay = One_Session_Time_At_Machine
        ' The service checks and raises these.
        CardoutZeroCredits = 45
        NoActivtyHandpay = 46
        ' The member alert raiser (ServiceFuncs.AllAlertBuilder Raiseall, one-session then multi-session type) over the rules its CheckRaiseAlert (ServiceFuncs.MemberAlertBuilder) tests.
        MultiSessionOver3Hours = One_Session_Time_At_Machine
        MultiSessionBreak = Multi_Session_TimeAt_Machine
        ExceedLoss = One_Session_Loss_Percent
        ExceedTimeatMachine = Multi_Session_Loss_Percent
        MultiSessionExceedNetLoss = One_Session_Funds_In
        ExceedFunds = Multi_Session_Funds_In
        ' ServiceFuncs.MemberAlertBuilder CheckRaiseAlert: time at machine; funds in; loss ratio and time (as PSAlertBuilder's CheckLossRatio).
        Excessive_play_without_resting = One_Session_Time_At_Machine
        Multi_Excessive_play_without_resting = Multi_Session_TimeAt_Machine
        High_loss_per_deposit_ratio = One_Session_Funds_In
        Multi_High_loss_per_deposit_ratio = Multi_Session_Funds_In
        Maximum_depletion_and_resting_time = One_Session_Loss_Percent
        Multi_Maximum_depletion_and_resting_time = Multi_Session_Loss_Percent
    End Enum

End Namespace
