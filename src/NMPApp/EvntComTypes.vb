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
    ' ConType is one column for input and output types (AMConnection.OutputType/InputType), so an input type keeps off
    ' the output types' numbers (Output.OutputTypes 1-3, 6-49).
    Persentec = 50
    ' The back office adds its input connections as AmCtrlInput to the list that AMConnectionSv.GetConnections
    ' reads as Persentec (frmInputConnections); AMConnectionSv.WithoutFileInputConnections.vb's GetConnections and GetOutputConnections name it InputConnection.
    AmCtrlInput = Persentec
    InputConnection = Persentec
    File = FileInput     ' the file-input connections (AMConnectionSv.GetFileInputConnections), read as ConInputTypes.FileInput
    Member_Pass_Through_Scanner = 51     ' an input: off Output.OutputTypes.Passthrough (10), which GetPassthroughConnections reads
    FileConnection = FileInput
    FILE_IMPORT = FileInput
    ImportFileInput = FileInput
    InputDevice = 14
    OutputDevice = 15
    ' The back office's SMS connection (frmOutputConnections) that the service builds as OutputTypes.Neogate (ServiceFuncs.OutputConnectionHandler2 Getconnection).
    Neogate = Output.OutputTypes.Neogate
    Tito = 17
    Server = 18
    ' The NotifyMe JSON outputs whose confirmation keys the service's output handler collects.
    NotifyMeV1Json = 19
    NotifyMeJsonTcpip = Output.OutputTypes.NotifyMeJsonTcpip     ' the same ConType as the output type of that name
End Enum

Public Enum ConnectionAlertType
    None = 0
    SMS = 1
    Email = 2
    ''' <summary>
    ''' SMS_and_Email (3) equals SMS Or Email (1 Or 2).
    ''' </summary>
    SMS_and_Email = 3
    ' A user who takes connection alerts by SMS and e-mail: the e-mail sender (ServiceFuncs.OutputConnectionHandler2) takes SMSAndEmail or Email,
    ' the SMS sender (ServiceFuncs.SmsCon) SMS or Both.
    SMSAndEmail = SMS_and_Email
    Both = SMS_and_Email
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
