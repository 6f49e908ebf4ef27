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
    End Enum

End Namespace

#End Region
