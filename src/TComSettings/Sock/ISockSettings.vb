Namespace Sock

    ''' <summary>
    ''' The address a socket connects to or listens on, shared by server and client settings.
    ''' </summary>
    Public Interface ISockSettings
        Property IPAddress As String
    End Interface

End Namespace
