Namespace SycroSocket

    ''' <summary>
    ''' Settings of the synchronous socket (TComm.SycroSocket.BaseSock).
    ''' </summary>
    Public Interface ISettings
        Inherits Sock.ISockSettings
        Property Name As String
        Property Port As Integer
        Property Receivebuflen As Integer
    End Interface

End Namespace
