' Stand-in: the program's end of the link to the upgrader, an outside program ("the upgrader
' service") that is not part of this project and is not rebuilt. No upgrader is attached here, so
' the clients connect to nothing: they say so in the log and never ask their program to shut down.
Imports CR.Logging

Namespace ParentApps

    ''' <summary>What the service and the back office share: the grandparent and the log.</summary>
    Public MustInherit Class UpgradeClientBase
        Inherits LoggingClass

        Protected _grandparent As FileClient.IGrandParent
        Protected _isRunning As Boolean

        Protected Sub New(Optional grandparent As FileClient.IGrandParent = Nothing)
            _grandparent = grandparent
        End Sub

        ''' <summary>False: no upgrader is attached to this program.</summary>
        Public Function ConnectandStart() As Boolean
            Dim name As String = If(_grandparent Is Nothing, "", _grandparent.ApplicationName)
            LogAlways("Upgrader not connected for " & name & ": no upgrader service is attached; upgrades are not received")
            _isRunning = False
            Return False
        End Function

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return _isRunning
            End Get
        End Property
    End Class

    ''' <summary>The back office's upgrade client (main or client install).</summary>
    Public Class ShellParent
        Inherits UpgradeClientBase

        Public ReadOnly Property IsMainAppClient As Boolean

        Public Sub New(isMainAppClient As Boolean)
            Me.IsMainAppClient = isMainAppClient
        End Sub

        Public Sub Init(grandparent As FileClient.IGrandParent, logger As ALogBase, settings As Object)
            _grandparent = grandparent
            If logger IsNot Nothing Then Me.Logger = logger
        End Sub

        ''' <summary>The program is closing by itself: the link ends without calling the program back.</summary>
        Public Sub ShutDownExternal()
            _isRunning = False
        End Sub
    End Class

    Public NotInheritable Class ClientParent
        Private Sub New()
        End Sub

        Public Shared Function GetApplicationApp(isMainAppClient As Boolean) As ShellParent
            Return New ShellParent(isMainAppClient)
        End Function
    End Class

    Namespace ApplicationService

        ''' <summary>The service's upgrade client.</summary>
        Public Class Client_in_ApplicationService
            Inherits UpgradeClientBase

            Public Sub New(grandparent As FileClient.IGrandParent)
                MyBase.New(grandparent)
            End Sub

            Public Sub Init(logger As ALogBase, settings As Object)
                If logger IsNot Nothing Then Me.Logger = logger
            End Sub

            Public Sub Stopme()
                _isRunning = False
            End Sub
        End Class

    End Namespace

End Namespace
