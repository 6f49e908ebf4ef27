''' <summary>
''' Numbers the socket kinds and the events of a data connection; each DataEvent alias at the end
''' equals one of the names above it, so both names store and compare as one value.
''' </summary>
Public Enum SocketTypes
    Client = 1
    Server = 2
    HTTPS = 3
    UDP = 4
    Tcp = 5
End Enum

Public Enum DataEvent
    Client_Connection = 7
    Maxgaming_Connection = 8
    MaxGaming_Client_Data = 9
    Data_Received_at_Server = 10
    Heartbeat_From_Client = 11
    MaxGaming_Exception = 12
    MaxGaming_Closed = 13
    Msg_Group_End = 14
    DataSent = 15
    ReadCycleEnd = 16
    Null = 17
    Data = 18
    ''' <summary>
    ''' Bracketed because Nothing is a Visual Basic keyword.
    ''' </summary>
    [Nothing] = 19
    StDebug = 20
    ' The events a site's connection data records (PMConnection_Data.Update) are the collector events above.
    ClientConnection = Client_Connection
    DataReceivedAtServer = Data_Received_at_Server
    HeartBeatReceived = Heartbeat_From_Client
    MaxGamingClientData = MaxGaming_Client_Data
    MaxGamingConnected = Maxgaming_Connection
    MaxGamingException = MaxGaming_Exception
End Enum
