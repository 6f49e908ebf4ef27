''' <summary>
''' Here 3 is Jackpot_Link_Controller; in MachineAlertTypes the combined value is 4.
''' </summary>
Public Enum MachineTypes
    EGM = 1
    MTGM = 2
    Jackpot_Link_Controller = 3
End Enum
