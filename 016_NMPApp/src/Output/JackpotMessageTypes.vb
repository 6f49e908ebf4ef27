Imports NMPApp.PlaySafe

Namespace Output
    ''' <summary>
    ''' Starts at 1; the default 0 is neither type.
    ''' </summary>
    Public Enum JackpotMessageTypes
        SameLevelGameType = 1
        SameGameType = 2
    End Enum
End Namespace
