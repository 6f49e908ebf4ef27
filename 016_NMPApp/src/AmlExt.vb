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
    EFTIFailureWarning = 11
End Enum
Public Enum AlertdataSeverity
    Normal = 0
    Green = 1
    Orange = 2
    Red = 3
    ILGA = 4
    Funds_Out = 5   ' severity is alerttype for amlmiscalerts
    Misc = 6
    AmlTotalSession = 7
    Approaching_Threshold = 8
    LargeWin = 9
    ' A rating under every threshold (ServiceFuncs.45 raises an alert only for a severity <> 0).
    NoAlert = Normal
    greenalert = Green
    orangeAlert = Orange
    RedAlert = Red
    Critical = 11
    Medium = 12
    OTHERILGA = 13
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
    EFTIFailureWarning = 32
    ' The service's misc alert builders (003) raise these.
    DisableNonLoggernHang = 33
    JustDiscoveredMachineOutOfService = 34
    AutoUnLockCardNotAtAllGamesMutigame = 35
    MachinesetupReviewrequired = 36
    EGM_FundsOut_Alerts = 37
    PriceAnomaly = 38
    ' The service's AMLAlertKeeper files these under the AlertdataReportSeverity of the same name.
    Funds_out_immediately = AlertdataReportSeverity.Funds_out_immediately
    Duration = AlertdataReportSeverity.Duration
End Enum

Public Enum AlertdataType
    AML = 1
    ILGA = 2
    FundsOut = 3
    Approaching_Threshold = 4
    NMSessionRead = 5
    NMSessionClosed = 6
    NMSessionStarted = 7
    WashdaySales = 8
    AMLAlert = 9
    Immediate_RaisedPlayer = 10
    CardingPlayerInactivity_RaisedPlayer = 11
    ExtendedPlay_RaisedPlayer = 12
    EGM_FundsOut = 13
    IlgaWatchData = 14
    RatingExceed = 15
    AmlHit = 16
    IlgaEvent = 17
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
    EndCharacter = 7
    EndString = 8
    StartEndString = 9
    StartEndChar = 10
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
