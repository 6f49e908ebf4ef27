''' <summary>
''' Input and FileInput keep the numbers 4 and 5 from ConnectionTypes, so a cast between the two
''' holds.
''' </summary>
Public Enum ConInputTypes

    Input = 4     'tservercommand
    FileInput = 5
End Enum

Public Enum ConnectionTypes
    CSV = 1
    Json = 2
    SMS = 3
    Input = 4
    FileInput = 5
End Enum

Public Enum ConnectionAlertType
    None = 0
    SMS = 1
    Email = 2
    ''' <summary>
    ''' SMS_and_Email (3) equals SMS Or Email (1 Or 2).
    ''' </summary>
    SMS_and_Email = 3
End Enum

Public Enum ChangeOverMode
    Old_MultipleTable_Mode = 1
    New_SingleTable_Mode = 2
    Concurrent_Mode = 3
End Enum

Public Enum ThreadMode
    Muilthread = 1
    Asysconoustask = 2
End Enum
