Namespace Sock

    ''' <summary>
    ''' Settings of a TCP client that keeps its connection, reconnecting every RetryConnectwaitSecs.
    ''' </summary>
    Public Interface IClientRegularConnectSettings
        Inherits ISockSettings
        Property RemotePort As Integer
        Property LocalPort As Integer
        Property RetryConnectwaitSecs As Integer
        Property TimeoutMS As Integer
        Property AMName As String
        Property ReceiveBuffLen As Integer
    End Interface

End Namespace
