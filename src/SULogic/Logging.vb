Imports CR.Logging

''' <summary>The logs of the registration and upgrade clients, in the program's Logs folder.</summary>
Public Class Logging

    ''' <summary>
    ''' Logs the registration client; it differs from UpgradeLogger only in its file name and writes
    ''' to the same folder.
    ''' </summary>
    Public Class RegClientLogger
        Inherits FileLogger
        Private Shared _inst As RegClientLogger
        Public Shared ReadOnly Property Inst As RegClientLogger
            Get
                ' The first read creates the instance; later reads return that same object, so
                ' callers share one logger.
                If _inst Is Nothing Then _inst = New RegClientLogger
                Return _inst
            End Get
        End Property
        Public Overrides ReadOnly Property Directorypath As String
            Get
                ' Built from the program's base directory, not the current directory, so the
                ' folder does not move with the start-up directory.
                Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Logs")
            End Get
        End Property
        Public Overrides ReadOnly Property GetfileNameNoex As String
            Get
                ' Without extension; it must differ from UpgradeLogger's name, since both logs
                ' share one folder.
                Return "RegClient"
            End Get
        End Property
    End Class

    Public Class UpgradeLogger
        Inherits FileLogger
        Private Shared _inst As UpgradeLogger
        Public Shared ReadOnly Property Inst As UpgradeLogger
            Get
                ' Same lazy single instance as RegClientLogger.Inst, kept separately for the
                ' upgrade log.
                If _inst Is Nothing Then _inst = New UpgradeLogger
                Return _inst
            End Get
        End Property
        Public Overrides ReadOnly Property Directorypath As String
            Get
                Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Logs")
            End Get
        End Property
        Public Overrides ReadOnly Property GetfileNameNoex As String
            Get
                Return "Upgrade"
            End Get
        End Property
    End Class

End Class
