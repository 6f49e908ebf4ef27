Namespace Common

    ''' <summary>
    ''' Root of the connection settings classes (TComm.Sock.SockSettingstBase derives from it).
    ''' </summary>
    Public MustInherit Class CommonSettingsBase
    End Class

End Namespace
