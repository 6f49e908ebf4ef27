Namespace Misc
    ''' <summary>
    ''' Complete_OK (7) equals Card_Out_Only Or Card_In_Only (1 Or 6); 4 and 5 are unused.
    ''' </summary>
    Public Enum CardInOutStatus
        Card_Out_Only = 1
        MachineId_Not_Matched = 2
        Card_Out_Before_Card_In = 3
        Card_In_Only = 6
        Complete_OK = 7
    End Enum

    Public Enum CardMatchingTypes
        UseOldMatching = 0
        UseNonElectronicNonRounded = 1
        UseNonElectronicAllAmount = 2
        UseElectronicandNonElectronicAllAmounts = 3
        UseElectronic = 4
    End Enum
End Namespace
