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
End Enum
Public Enum AlertdataSeverity
    Normal = 0
    Green = 1
    Orange = 2
    Red = 3
    ILGA = 4
    Funds_Out = 5   ' severity is alerttype for amlmiscalerts
End Enum

Public Enum AlertdataType
    AML = 1
    ILGA = 2
    FundsOut = 3
End Enum

Public Enum AmlMiscAlertType
    Funds_Out = 1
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
End Enum

Public Enum SplitterTypes
    End_Character = 1
    End_And_StartChar = 3
    End_String = 4
    Start_and_End_String = 6
End Enum

''' <summary>
''' Each value is taken from UserAcess, so a cast between the two keeps the access level;
''' SuperUser is left out.
''' </summary>
Public Enum AdminLimitedUserAccess
    Viewer = NMPApp.UserAcess.Viewer
    Admin = NMPApp.UserAcess.Admin
End Enum

Public Enum ViewerLimitedUserAccess
    Viewer = NMPApp.UserAcess.Viewer
End Enum
