' Numbers a meter's reset state; NotReset is 0, so an unset value reads as NotReset.
Imports NMPApp.PlaySafe

Public Enum ResetStatus
    NotReset = 0
    WasReset = 1
    Reset = 2
    No = 3
    Idle = 4
End Enum
