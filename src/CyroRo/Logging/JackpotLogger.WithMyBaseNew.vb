' Provides one shared file logger for jackpot entries. It writes JackpotLog files, with debug
' logging on, into a Jackpots subfolder under the log path read from AmRegistry.
Imports SQLLib

Namespace Logging
''' <summary>
''' jackpot log
''' </summary>
Public Class JackpotLogger
    Inherits CR.Logging.FileLogger

    Public Sub New()
        MyBase.New()
    End Sub

    Private Shared _inst As JackpotLogger
    Public Shared ReadOnly Property Inst As JackpotLogger
        Get
            ' The first access creates the shared logger, and later calls return the same one.
            If _inst Is Nothing Then
                _inst = New JackpotLogger
            End If
            Return _inst
        End Get
    End Property

    Dim _reg As NMPApp.AmRegistry

    Public Overrides ReadOnly Property Directorypath As String
        Get
            ' The registry object is created on the first path request and kept for later
            ' requests.
            If _reg Is Nothing Then _reg = New NMPApp.AmRegistry
            Return _reg.LogFilePath & "\Jackpots"
        End Get
    End Property

    Public Overrides ReadOnly Property GetfileNameNoex As String
        Get
            Return "JackpotLog"
        End Get
    End Property

    Public Overrides ReadOnly Property ShouldLogDebug As Boolean
        Get
            Return True
        End Get
    End Property

End Class


End Namespace
