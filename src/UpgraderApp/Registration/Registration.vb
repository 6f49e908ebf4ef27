' The registration types the programs share with the outside registration server (the
' server is not part of this project). Only the members the callers use.
Namespace Registration

    ''' <summary>The application family a site registers for.</summary>
    Public Enum ApplicationGroups
        nmp
        NFMReceiver
    End Enum

    ''' <summary>
    ''' The program a registration client works for: it hands the client the site and application
    ''' and is told the registration status (with the server's reply bytes to store).
    ''' </summary>
    Public Interface IRegGrandparent
        Sub StartupComplete()
        Sub SetRegistrationStatus(regstatus As RegStatus, bas As CR.Bytes.ByteAppender)
        ReadOnly Property ApplicationGroup As ApplicationGroups
        ReadOnly Property ApplicationName As String
        Function GetSiteName() As String
        Sub TryRegister()
        Sub Deregister()
    End Interface

    ''' <summary>Where a site's registration stands.</summary>
    Public Class RegStatus
        Public Enum States
            NotRegistered
            Registered
            Refused
        End Enum

        Public ReadOnly Property State As States
        Public ReadOnly Property Message As String

        Public Sub New(state As States, Optional message As String = "")
            Me.State = state
            Me.Message = message
        End Sub

        Public Overrides Function ToString() As String
            If String.IsNullOrEmpty(Message) Then Return State.ToString
            Return State.ToString & ": " & Message
        End Function
    End Class

    ''' <summary>A registration that was refused or could not be made.</summary>
    Public Class RegistrationException
        Inherits Exception

        Public ReadOnly Property Status As RegStatus

        Public Sub New(status As RegStatus)
            MyBase.New(status.ToString)
            Me.Status = status
        End Sub
    End Class

End Namespace
