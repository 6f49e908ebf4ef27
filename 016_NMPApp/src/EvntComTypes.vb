''' <summary>
''' Input and FileInput keep the numbers 4 and 5 from ConnectionTypes, so a cast between the two
''' holds.
''' </summary>
Public Enum ConInputTypes

    Input = 4     'tservercommand
    FileInput = 5
    DataBase = 6
    ' A file connection's InputType is its ConType: the file names below are all FileInput.
    File = FileInput
    CsvFile = FileInput
End Enum

Public Enum ConnectionTypes
    CSV = 1
    Json = 2
    SMS = 3
    Input = 4
    FileInput = 5
    AmCtrlInput = 6
    InputConnection = 7
    Persentec = 8
    File = FileInput     ' the file-input connections (AMConnectionSv.GetFileInputConnections), read as ConInputTypes.FileInput
    Member_Pass_Through_Scanner = 10
    FileConnection = FileInput
    FILE_IMPORT = FileInput
    ImportFileInput = FileInput
    InputDevice = 14
    OutputDevice = 15
    Neogate = 16
    Tito = 17
    Server = 18
    ' The NotifyMe JSON outputs whose confirmation keys the service's output handler collects (003).
    NotifyMeV1Json = 19
    NotifyMeJsonTcpip = 20
End Enum

Public Enum ConnectionAlertType
    None = 0
    SMS = 1
    Email = 2
    ''' <summary>
    ''' SMS_and_Email (3) equals SMS Or Email (1 Or 2).
    ''' </summary>
    SMS_and_Email = 3
    SMSAndEmail = 4
    Both = 5
End Enum

Public Enum ChangeOverMode
    Old_MultipleTable_Mode = 1
    New_SingleTable_Mode = 2
    Concurrent_Mode = 3
End Enum

Public Enum ThreadMode
    Muilthread = 1
    Asysconoustask = 2
    ManualThread = 3
End Enum
