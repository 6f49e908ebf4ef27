''' <summary>
''' Here 3 is Jackpot_Link_Controller; in MachineAlertTypes the combined value is 4.
''' </summary>
Public Enum MachineTypes
    EGM = 1
    MTGM = 2
    Jackpot_Link_Controller = 3
    LinkedController = 4
    LinkController = 5
    SGM = 6
    SSM = 7
    Link = 8
    Slot = 9
    JPPort = 10
    _NonJackpot = 11
    Linked = 12
    SAPS = 13
    Poker = 14
    Gaming = 15
    FTG = 16
    EBT = 17
    AGM = 18
    MGTM = 19
    LargeLink_Machine = 20
    Bank = 21
    MobileAuthentication = 22
    Controller = 23
    VGT = 24
    DScale = 25
    VFM = 26
    eCONN_Control = 27
    jcp = 28
    EGMs = 29
    JPlink = 30
    Other = 31
    Fixed = 32
    jackpotlink = 33
    noapprovalid = 34
End Enum
