''' <summary>
''' Values 1 to 5 match AlertdataSeverity member for member, but there is no Normal (0), so a
''' Normal severity has no report equivalent.
''' </summary>
Public Enum AlertdataReportSeverity
    Green = 1
    Orange = 2
    Red = 3
    ILGA = 4
    Funds_Out = 5
    Funds_in_no_play = 6
    Total_cash_out = 7
    Funds_out_immediately = 8
    Duration = 9
    all = 10
    ' The alert list hides these when ILGA alerts are not viewed (DAL's DBFGen and AlertDataSv name ILGA there).
    EFTIFailureWarning = ILGA
End Enum
Public Enum AlertdataSeverity
    Normal = 0
    Green = 1
    Orange = 2
    Red = 3
    ILGA = 4
    Funds_Out = 5   ' severity is alerttype for amlmiscalerts
    Misc = 6
    ' The misc alert's severity in AlertData.vb (AlertDescription, Threshold), which AlertData.PercentageOfFundsIn.vb names Misc.
    AmlTotalSession = Misc
    ' AlertData.vb's ILGA branches (AlertName, Threshold, Notification_ID) where AlertData.PercentageOfFundsIn.vb names ILGA.
    Approaching_Threshold = ILGA
    LargeWin = 9
    ' A rating under every threshold (ServiceFuncs.AllAlertBuilder raises an alert only for a severity <> 0).
    NoAlert = Normal
    greenalert = Green
    orangeAlert = Orange
    RedAlert = Red
    Critical = 11
    Medium = 12
    ' The service's ILGA alerts (ServiceFuncs.AllAlertBuilder BuildILGAAlert), which the ILGA queries find at Severity = 4 (DBFGen FindBadIlgas).
    OTHERILGA = ILGA
    AMLMiscAlert = 14
    FundsOutAlert = 15
    Low = 16
    High = 17
    Custom1 = 18
    Custom2 = 19
    Custom3 = 20
    Custom4 = 21
    Info = 22
    SoftAlarm = 23
    HardAlarm = 24
    DefaultSeverty = 25
    LocationDiagnosticsCleared = 26
    MajorWin = 27
    Sev6 = 28
    FundsOut = Funds_Out
    HighCashOnHand = 29
    RunDownHighCashOnHand = 30
    Minor = 31
    ' DBFGen.vb GetIlgaAlerts reads these where AlertDataSv.vb's GetIlgaAlerts reads ILGA.
    EFTIFailureWarning = ILGA
    ' The service's misc alert builders raise these.
    DisableNonLoggernHang = 33
    JustDiscoveredMachineOutOfService = 34
    AutoUnLockCardNotAtAllGamesMutigame = 35
    MachinesetupReviewrequired = 36
    ' The funds-out misc alerts (ServiceFuncs.FundsOut): a misc alert's severity is its type, Funds_Out for funds out (see Funds_Out).
    EGM_FundsOut_Alerts = Funds_Out
    PriceAnomaly = 38
    ' The service's AMLAlertKeeper files these under the AlertdataReportSeverity of the same name.
    Funds_out_immediately = AlertdataReportSeverity.Funds_out_immediately
    Duration = AlertdataReportSeverity.Duration
End Enum

Public Enum AlertdataType
    AML = 1
    ILGA = 2
    FundsOut = 3
    ' AlertData.vb's AML alert (default type, Notification_ID, user filter) where AlertData.PercentageOfFundsIn.vb names AML.
    Approaching_Threshold = AML
    NMSessionRead = 5
    NMSessionClosed = 6
    NMSessionStarted = 7
    WashdaySales = 8
    ' The rated AML alert whose AML setting the alert list opens (frmViewAMLAlertwithCols), AML in AlertData.PercentageOfFundsIn.vb.
    AMLAlert = AML
    Immediate_RaisedPlayer = 10
    CardingPlayerInactivity_RaisedPlayer = 11
    ExtendedPlay_RaisedPlayer = 12
    EGM_FundsOut = 13
    ' The service's ILGA report is for the ILGA alerts it raises as ILGA (ServiceFuncs.ReportScheduler GetReport, ServiceFuncs.AllAlertBuilder BuildILGAAlert).
    IlgaWatchData = ILGA
    ' The service's rated alert (ServiceFuncs.AllAlertBuilder BuildAmlAlert): AlertData.PercentageOfFundsIn.vb sends and numbers rated alerts as AML.
    RatingExceed = AML
    ' frmAlertmachineHistoryTest picks a report for the three types AML, ILGA (the ILGA report) and funds out (FundOut).
    AmlHit = AML
    IlgaEvent = ILGA
    FundOut = FundsOut
    TripleI = 18
    Test = 19
End Enum

Public Enum AmlMiscAlertType
    Funds_Out = 1
    HighCashable = 2
    LargeWin = 3
    FundsOut = Funds_Out
    Unknown = 4
End Enum

Public Enum MessageParts
    None = 0
    CardString = 1
    MemberName = 2
    MemberId = 3
    MachineId = 4
    FirstName = 5
    LastName = 6
    NotifyChars = 7
    TimeCreatedString = 8
    Ticket_InOut_Amount = 9
    BarCode = 10
    MachineOut = 11
    Notification_Type = 12
    Notification_DateTime = 13
    NotifyType = 14
End Enum

Public Enum SplitterTypes
    End_Character = 1
    End_And_StartChar = 3
    End_String = 4
    Start_and_End_String = 6
    ' The service's splitters for these types (ServiceFuncs.OutputConnectionHandler2 GetNewSplitter) are the types above.
    EndCharacter = End_Character
    EndString = End_String
    StartEndString = Start_and_End_String
    StartEndChar = End_And_StartChar
    SingleByte = 11
    StartEnd = 12
    StartCharsEndByte = 13
    StartEndBytes = 14
    Tabs = 15
End Enum

''' <summary>
''' Each value is taken from UserAcess, so a cast between the two keeps the access level;
''' SuperUser is left out.
''' </summary>
Public Enum AdminLimitedUserAccess
    Viewer = NMPApp.UserAcess.Viewer
    Admin = NMPApp.UserAcess.Admin
    ' AnUserSv's limit for the users a LimitedadminUser lists ("at or below Administrator").
    Administrator = Admin
    SuperAdmin = Admin
End Enum

Public Enum ViewerLimitedUserAccess
    Viewer = NMPApp.UserAcess.Viewer
End Enum
