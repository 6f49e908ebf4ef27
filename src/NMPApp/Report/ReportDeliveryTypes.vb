Namespace Report
    ''' <summary>
    ''' A second ReportTypes exists in NMPApp.PlaySafe (AllAlerts = 0); files importing both
    ''' namespaces must qualify the name.
    ''' </summary>
    Public Enum ReportTypes
        ScheduledAMLSummary = 1
        PlayerAlerts = 2
        MemberSummary = 3
        AMLAlerts = 4
        MSessWGD = 5
        AML = 6
        ' The member summary set up in the back office (frmEReports opens memSummary in frmGridReportAddEdit, which saves and
        ' tests it as MemberSummaryReport) is the one the service makes and sends as MemberSummary (ServiceFuncs.ReportScheduler).
        memSummary = MemberSummary
        MemberSummaryReport = MemberSummary
        NonMemberSessions = 9
        SeptXAlarmlogXXX_Scheduled = 10
        Alerts = 11
        NM_SessionReport = 12
        AllAlertMessages = 13
        PlaySafeAlerts = 14
        amlReport = 15
        ' The player alert report frmEReports opens in frmPlayerAlertReportEdit, whose test send and the service's scheduler make as PlaySafeAlerts (ServiceFuncs.ReportScheduler Getreportmaker).
        PlayerAlertReport = PlaySafeAlerts
        DailyAlert = 17
        AlertsFilter = Alerts     ' ReportItem.FilterString, Alerts in EReport.FilterString
        ' GetoneScheduledamlreport and getamlreports in EReportSv.WithoutGetoneByReportTypes.vb (ScheduledReport, amlReport) and EGMService.vb
        ' (AMLD_Scheduled, AMLD).
        AMLD_Scheduled = AML
        ScheduledReport = AML
        ' frmAlertmachineHistoryTest saves its AML report layout as AML; getamlreports (EReportSv.vb) reads it as AMLChange.
        AMLChange = AML
        AMLD = amlReport
    End Enum
End Namespace

#Region "output connections"

Namespace Output
    Public Enum OutPutdataTypes
        Test = 1
        AML_Alert = 3
        Player_Alert = 4
        PSOIncrementData = 5
        OutConnections = 6
        JackPot_Hits = 7
        Total_Funds_Summary = 8
        Turnover_Summary = 9
        JackpotData = 10
        SentAMLAlert = 11
        MachineMeters = 12
        TestData = 13
        SentPayerAlert = 14
        AlertData = 15
        AMLAlert = 16
        PlayerAlertdata = 17
        FundsOut = 19
        psodata = 20
        FITSummary = 21
        ' The fund summary FundSmmaryOutputData sends (ServiceFuncs.Outputdata) is the one Wirely's ManipulateObjForSending fills (OutputConnectionHandler2).
        TrueSummaryFund = FITSummary
        turnoversummary = 22
        Debug = 23
        Balance = 24
        PlayerTrax = 25
        MIN_JACKPOT_DEC = 26
        SentinelMachineMeters = 27
        ' The data types the service's output connections check before sending.
        PlayerAlerts = 28
        MachineAlert = 29
        JackpotAlert = 30
    End Enum

    ''' <summary>
    ''' CSV, Json and SMS keep the numbers used in ConnectionTypes.
    ''' </summary>
    Public Enum OutputTypes
        CSV = 1
        Json = 2
        SMS = 3
        Web_Output_With_No_PDF = 6
        NotifyMe_Old = 7
        Web_Output_With_PDF = 8
        Email = 9
        Passthrough = 10
        PrecisionSigns = 11
        Json_TCPIP_Output = 12
        NotifyMe_Json_TCPIP = 13
        Wirely = 14
        Wirely_TCPIP = 15
        MemberPassThrough = 16
        HTTP_NMPa_BLStyle = 17
        HTTP_NoPDF = 18
        NotifyMe = 19
        WirelessLCD_INplay = 20
        WirelessLCD_Txeltek = 21
        NotifyMeTcpIp = 22
        JsonTcpip = 23
        NotifyMeJsonTcpip = 24
        Neogate = 25
        HttpConnectEachTime = 26
        NeogateSMSModem = Neogate     ' frmOutputConnections edits it in the SMS connection's form, frmNeogateSettings
        ' frmOutputConnections opens its HTTP editor (frmHttpOutput) for these; the service builds them (ServiceFuncs.OutputConnectionHandler2 Getconnection).
        CustomHTTP = HTTP_NMPa_BLStyle
        WebService = HTTP_NoPDF
        CustomTCPIP = 30
        JackpotsAndPSO = 31
        AccountStmtAndExtAcc = 32
        LiveMonitor = 33
        NMPRaw = 34
        GameSales = 35
        WirelyTCPIP = WirelessLCD_Txeltek     ' frmOutputConnections opens frmWirelyOutputTCPIP for it, whose test send builds WirelyTcpipConnection as the service does (ServiceFuncs.OutputConnectionHandler2 Getconnection)
        SkyCasino = 37
        SkyCasinoV2 = 38
        SetXmlAll = 39
        IntermaxCsv = 40
        WiriNotifyme = 41
        Wiribank = 42
        webdotconfig = 43
        webjson = 44
        memberViewerPassthrough = 45
        Valuetable = 46
        WebConnection = 47
        FirstWebAudit = 48
        FirstValueAudit = 49
    End Enum

End Namespace

#End Region
