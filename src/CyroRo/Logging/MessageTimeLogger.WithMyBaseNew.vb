' Provides one shared file logger for message timing entries. It writes MessageTimeLog files, with
' debug logging on, into a MessageTime subfolder under the log path read from AmRegistry.
Imports SQLLib

Namespace Logging
''' <summary>
''' message time log
''' </summary>
Public Class MessageTimeLogger
    Inherits CR.Logging.FileLogger

    Public Sub New()
        MyBase.New()
    End Sub

    Private Shared _inst As MessageTimeLogger
    Public Shared ReadOnly Property Inst As MessageTimeLogger
        Get
            ' The first access creates the shared logger, and later callers all get that instance.
            If _inst Is Nothing Then
                _inst = New MessageTimeLogger
            End If
            Return _inst
        End Get
    End Property

    Dim _reg As NMPApp.AmRegistry

    Public Overrides ReadOnly Property Directorypath As String
        Get
            ' The registry object is created on the first path request and reused by later
            ' requests.
            If _reg Is Nothing Then _reg = New NMPApp.AmRegistry
            Return _reg.LogFilePath & "\MessageTime"
        End Get
    End Property

    Public Overrides ReadOnly Property GetfileNameNoex As String
        Get
            Return "MessageTimeLog"
        End Get
    End Property

    Public Overrides ReadOnly Property ShouldLogDebug As Boolean
        Get
            Return True
        End Get
    End Property

End Class


End Namespace
