''' <summary>
''' -1 and 0 match CInt(True) and CInt(False) in Visual Basic.
''' </summary>
Public Enum MultiSessionStat
    IsMultisession = -1
    IsSinglession = 0
    Multisession = IsMultisession     ' WGSessionEx.vb's multi-session lists, CType(-1, MultiSessionStat) in WGSessionex.exTotalsWithoutNetFundsOut.vb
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

''' <summary>
''' Ordered: frmlogin lets a user pass when AccessLevel >= the level asked for.
''' Viewer, Admin and SuperUser are the first values; the others are placed by their callers:
''' NmpNoAccess is frmlogin's default minimum, so every user may sign in; the levels 2-8 are
''' asked for by the AML settings screens (AMLSettings, Edit_AMLSettings, Add_Connections) and the
''' jackpot links' EGM delete (Cleanup), each below Admin, which frmTestImport asks for to delete
''' everything; limitedViewer lists and grants only viewers (frmUsers); LimitedadminUser lists and
''' grants up to Admin (AdminLimitedUserAccess); GaldaTiaAdmin lists and grants every level;
''' NmpAcessSoftwareHouse, the built-in login, is above all, as frmlogin asks it nothing.
''' </summary>
Public Enum UserAcess
    NmpNoAccess = 0
    Viewer = 1
    limitedViewer = 2
    AMLSettings = 3
    Edit_AMLSettings = 4
    Add_Connections = 5
    Cleanup = 6
    Admin = 9
    SuperUser = 10
    LimitedadminUser = 11
    GaldaTiaAdmin = 12
    NmpAcessSoftwareHouse = 13
End Enum

Public Enum LinkTypes
    Unknown = 0
    LPJS = 1 ' Link Progressive Jackpot System
    Random_Link = 2
    None_Linked = 3
    None = 4
End Enum
