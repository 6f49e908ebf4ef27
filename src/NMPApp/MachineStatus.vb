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
    Offline = 10
    ' The status a machine's cleared meters are saved with: Offline in PMMachineInfoSv.vb, NotCommunicating in its .2.vb,
    ' Idle in EGMService.vb.
    NotCommunicating = Offline
    Idle = Offline
End Enum
