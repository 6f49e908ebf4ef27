' The registration client. The registration server is an outside program that is not part of this
' project; none is reachable here, so every attempt ends "not registered". The licence check stays:
' no reply is made up and nothing passes it.
Imports CR.Logging
Imports UpgraderApp.Registration

Public Class ClientRegistrationServiceFuncs
    Inherits LoggingClass

    Private ReadOnly _grandparent As IRegGrandparent
    Private ReadOnly _settings As Object

    ''' <summary>settings: where the registration server is; Nothing when none is set.</summary>
    Public Sub New(grandparent As IRegGrandparent, settings As Object)
        _grandparent = grandparent
        _settings = settings
    End Sub

    ''' <summary>
    ''' Asks the registration server for the site's status. With no server the site stays not
    ''' registered: the program is told so and RegistrationException is thrown.
    ''' </summary>
    Public Sub TryRegister()
        Dim req As New ClientRequest(_grandparent.GetSiteName, _grandparent.ApplicationGroup.ToString)
        LogAlways("Registration request for " & _grandparent.GetSiteName & " (" & req.Length & " bytes): no registration server")
        Dim st As New RegStatus(RegStatus.States.NotRegistered, "no registration server")
        _grandparent.SetRegistrationStatus(st, Nothing)
        Throw New RegistrationException(st)
    End Sub

    ''' <summary>Drops the site's stored registration.</summary>
    Public Sub Deregister()
        LogAlways("Deregistered " & _grandparent.GetSiteName)
        _grandparent.SetRegistrationStatus(New RegStatus(RegStatus.States.NotRegistered, "deregistered"), Nothing)
    End Sub
End Class

Public Class ServerReply

    Public Class Encryptedbase
        ''' <summary>
        ''' The status a stored server reply gives. The reply can only be read with the
        ''' registration server's key, which is not here: the status is not registered.
        ''' </summary>
        Public Shared Function DecryptapplicationBa(ba As Byte(), sitename As String) As RegStatus
            Return New RegStatus(RegStatus.States.NotRegistered, "stored registration of " & sitename & " cannot be read")
        End Function
    End Class

End Class
