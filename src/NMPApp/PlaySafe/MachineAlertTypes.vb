' Numbers the machine groups an alert can cover. These values are not those of MachineTypes: Poker
' is 11 here but 14 there.
Imports NMPApp.Report

Namespace PlaySafe

    Public Enum MachineAlertTypes
        EGM = 1
        MTGM = 2
        EGM_and_MTGM = 4
        All = 5
        SGM = 6
        Both = 7
        SSM = 8
        SAPS = 9
        SapsPoker = 10
        Poker = 11
        Gaming = 12
        Gaming_FTG = 13
        FTG = 14
        EBT = 15
        TVG = 16
        Unknown = 17
        Everything = 18
        Bingo_NPG = 19
        Fixed = 20
    End Enum


End Namespace
