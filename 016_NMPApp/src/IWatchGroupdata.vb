''' <summary>
''' -1 and 0 match CInt(True) and CInt(False) in Visual Basic.
''' </summary>
Public Enum MultiSessionStat
    IsMultisession = -1
    IsSinglession = 0
End Enum

Public Enum UserAcess
    Viewer = 1
    Admin = 9
    SuperUser = 10
End Enum

Public Enum LinkTypes
    Unknown = 0
    LPJS = 1 ' Link Progressive Jackpot System
    Random_Link = 2
End Enum
