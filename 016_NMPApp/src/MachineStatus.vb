''' <summary>
''' Dormant is 0, so an unset status reads as Dormant.
''' </summary>
Public Enum MachineStatus
    Dormant = 0
    Playing = 1
    Awaiting_Funds = 2
    Active = 3
    SeedingOnly = 4
    Redundant = 5
    Deactivated = 6
    Online = 7
    Idle = 8
    NotCommunicating = 9
    Offline = 10
End Enum
