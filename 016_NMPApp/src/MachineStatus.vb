''' <summary>
''' Dormant is 0, so an unset status reads as Dormant.
''' </summary>
Public Enum MachineStatus
    Dormant = 0
    Playing = 1
    Awaiting_Funds = 2
End Enum
