' Provides one shared file logger for general entries. It writes NMPLog files, with debug logging
' on, directly into the AmRegistry log path rather than a subfolder.
Imports SQLLib

Namespace Logging
''' <summary>
''' nmp log
''' </summary>
Public Class NMLogger
    Inherits CR.Logging.FileLogger


    Public Sub New()
        MyBase.New()
    End Sub

    Private Shared _inst As NMLogger
    Public Shared ReadOnly Property Inst As NMLogger
        Get
            ' The first access creates the shared logger, and later calls return it.
            If _inst Is Nothing Then
                _inst = New NMLogger
            End If
            Return _inst
        End Get
    End Property

    Dim _reg As NMPApp.AmRegistry


    Public Overrides ReadOnly Property Directorypath As String
        Get
            ' The registry object is created on the first request and reused afterwards.
            If _reg Is Nothing Then _reg = New NMPApp.AmRegistry
            Return _reg.LogFilePath
        End Get
    End Property


    Public Overrides ReadOnly Property GetfileNameNoex As String
        Get
            Return "NMPLog"
        End Get
    End Property

    Public Overrides ReadOnly Property ShouldLogDebug As Boolean
        Get
            Return True
        End Get
    End Property

End Class


End Namespace
