Namespace Sock

    ''' <summary>
    ''' Settings of a listening TCP server (AmRegistry for the service, AMConnection for input connections).
    ''' </summary>
    Public Interface IServerSettings
        Inherits ISockSettings
        Property ListeningPort As Integer
        Property TimeoutMS As Integer
        Property Name As String
        Property ReceiveBuffLen As Integer
    End Interface

End Namespace
