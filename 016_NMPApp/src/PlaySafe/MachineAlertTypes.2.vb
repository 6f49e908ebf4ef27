Imports NMPApp.Report

Namespace PlaySafe

    ''' <summary>
    ''' EGM_and_MTGM is 4, not EGM Or MTGM (3), so test it by equality.
    ''' </summary>
    Public Enum MachineAlertTypes
        EGM = 1
        MTGM = 2
        EGM_and_MTGM = 4
    End Enum


End Namespace
