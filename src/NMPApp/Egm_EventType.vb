''' <summary>
''' Numbers the jackpot level states and the columns of a machine import.
''' </summary>
Public Enum JackpotLevelState
    Null = 0
    BelowWarningLevel = 1
    CloseToJackpot = 2
    OverJackpot = 3
    More_Than_JackpotWarnPercent = 4
    JACKPOT_WARNING = 5
    JACKPOT_GONE = 6
End Enum

Public Enum EGMImportColumns
    GMID = 1
    Floor_Number = 2
    Game_Name = 3
    Serial_Number = 4
    ActiveInactive = 5
    Device_Type = 6
    Venue_ID = 7
    Link1_Serial = 8
    Link1_ID = 9
    Link1_Name = 10
    Link1_Type = 11
    Link2_Serial = 12
    Link2_ID = 13
    Link2_Name = 14
    Link2_Type = 15
    Game_Type = 16
    ''' <summary>
    ''' The numbers, not the order here, place each column: the SAP level names take 17-20, between
    ''' Game_Type and the jackpot level names.
    ''' </summary>
    Jackpot_Level_1_Name = 21
    Jackpot_Level_2_Name = 22
    Jackpot_Level_3_Name = 23
    Jackpot_Level_4 = 24
    SAP_Level_1_Name = 17
    SAP_Level_2_Name = 18
    SAP_Level_3_Name = 19
    SAP_Level_4_Name = 20
    SAP_Level_1_Max = 25
    SAP_Level_2_Max = 26
    SAP_Level_3_Max = 27
    SAP_Level_4_Max = 28
    Tag_Location = 29
    Tag_Number = 30
    ''' <summary>
    ''' 0 is the value of an unset variable, so an unset column reads as Not_Set.
    ''' </summary>
    Not_Set = 0
    DeviceActive_Inactive_Yes_No_ = 31
End Enum
