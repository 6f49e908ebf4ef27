''' <summary>
''' Numbers the import kinds and the columns of a jackpot link import. Not_Set is 0 in both column
''' enums, which is the value an unset variable holds.
''' </summary>
Public Enum ImportColumnBase
    Not_Set = 0
End Enum

Public Enum ImportTypes
    EGM_and_MTGM = 1
    Jackpot_Link_Controller = 2
    EGMimport = 3
    NewEGMsCleanIt = 4
    JackpotLink = 5
    EJournalLevel = 6
    EGM = EGMimport     ' frmImportFiles's machine import (EGMImportColumns), EGMimport in ImportSpecLogic and ImportSpec
End Enum

Public Enum JackpotImportColumns
    Not_Set = 0
    Venue_ID = 1
    Link_ID = 2
    Link_Serial = 3
    Jackpot_Level_1 = 4
    Level_1_Maximum = 5
    Jackpot_Level_2 = 6
    Level_2_Maximum = 7
    Jackpot_Level_3 = 8
    Level_3_Maximum = 9
    ActiveInactive = 10
    Link_Name = 11
    Link_Type = 12
    ''' <summary>
    ''' Level 4's columns take 13 and 14, after the link columns, rather than sitting beside levels
    ''' 1-3.
    ''' </summary>
    Jackpot_Level_4 = 13
    Level_4_Maximum = 14
End Enum
