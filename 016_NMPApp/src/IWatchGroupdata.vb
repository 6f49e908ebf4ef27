''' <summary>
''' -1 and 0 match CInt(True) and CInt(False) in Visual Basic.
''' </summary>
Public Enum MultiSessionStat
    IsMultisession = -1
    IsSinglession = 0
    Multisession = 1
    NotMultisession = 2
    SessionsTogether = 3
    AllSessions = 4
    SingleSession = 5
    Unknown = 6
    AnySession = 7
    Active = 8
    GeneralMultiSession = 9
    NotSet = 10
    Any = 11
    CurrentOnly = 12
    NOTMultiSessionStat = 13
    Inactive = 14
End Enum

Public Enum UserAcess
    NmpNoAccess = 0
    Viewer = 1
    Admin = 9
    SuperUser = 10
    NmpAcessSoftwareHouse = 11
    Edit_AMLSettings = 12
    LimitedadminUser = 13
    limitedViewer = 14
    GaldaTiaAdmin = 15
    Add_Connections = 16
    Cleanup = 17
    AMLSettings = 19
End Enum

Public Enum LinkTypes
    Unknown = 0
    LPJS = 1 ' Link Progressive Jackpot System
    Random_Link = 2
    None_Linked = 3
    None = 4
End Enum
