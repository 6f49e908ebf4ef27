' Numbers the kinds of jackpot message, from level and game-type matches to hits and full link
' messages.
Imports NMPApp.PlaySafe

Namespace Output
    Public Enum JackpotMessageTypes
        SameLevelGameType = 1
        SameGameType = 2
        MachineLimits = 3
        JackpotHit = 4
        Increment = 5
        Complete = 6
        FullLinkMessage = 7
        Xml = 8
    End Enum
End Namespace
