''' <summary>
''' Here 3 is Jackpot_Link_Controller; in MachineAlertTypes the combined value is 4.
''' </summary>
Public Enum MachineTypes
    EGM = 1
    MTGM = 2
    Jackpot_Link_Controller = 3
    ' The jackpot link controllers: EGMSv.ZGetUnlinked leaves out "MachineType <> 3" where Configs.vb's and
    ' EGMJackpotLevelSv's ZGetUnlinked leave out LinkedController and LinkController; the link import (ServiceFuncs.PMSLogic)
    ' makes its controllers Link machines, as ImportSpecLogic makes them Jackpot_Link_Controller.
    LinkedController = Jackpot_Link_Controller
    LinkController = Jackpot_Link_Controller
    SGM = 6
    SSM = 7
    Link = Jackpot_Link_Controller
    Slot = 9
    _NonJackpot = 11
    JPPort = _NonJackpot     ' EGMSv.FewerLookups.vb ZGetnullupdatTime, ZGetBefore; _NonJackpot in EGMSv.vb
    Linked = 12
    SAPS = 13
    Poker = 14
    Gaming = 15
    FTG = 16
    EBT = 17
    AGM = 18
    MGTM = MTGM     ' a site's default groups are one each of EGM, MGTM and LinkedController (Configs.vb BuildDefaultgroups)
    LargeLink_Machine = 20
    Bank = 21
    MobileAuthentication = 22
    Controller = 23
    VGT = 24
    DScale = 25
    VFM = 26
    eCONN_Control = 27
    EGMs = 29
    jcp = EGMs     ' EGMSv.FewerLookups.vb ZGetFirstEGMType, EGMs in EGMSv.vb
    JPlink = JackpotLink     ' FundsInTurnoverSv.TableSpecific.vb, JackpotLink in FundsInTurnoverSv.vb
    Other = 31
    Fixed = 32
    jackpotlink = 33
    noapprovalid = 34
End Enum
