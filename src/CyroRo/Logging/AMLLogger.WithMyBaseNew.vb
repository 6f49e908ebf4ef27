' Provides one shared file logger for AML entries. It writes AMLLog files, with debug logging on,
' into an AML subfolder under the log path read from AmRegistry.
Imports SQLLib

Namespace Logging
''' <summary>
''' aml log
''' </summary>
Public Class AMLLogger
    Inherits CR.Logging.FileLogger

    Public Sub New()
        MyBase.New()
    End Sub

    Private Shared _inst As AMLLogger
    Public Shared ReadOnly Property Inst As AMLLogger
        Get
            ' The first access creates the shared logger, and later calls reuse it.
            If _inst Is Nothing Then
                _inst = New AMLLogger
            End If
            Return _inst
        End Get
    End Property

    Dim _reg As NMPApp.AmRegistry

    Public Overrides ReadOnly Property Directorypath As String
        Get
            ' The registry object is created on the first path request and reused after that.
            If _reg Is Nothing Then _reg = New NMPApp.AmRegistry
            Return _reg.LogFilePath & "\AML"
        End Get
    End Property

    Public Overrides ReadOnly Property GetfileNameNoex As String
        Get
            Return "AMLLog"
        End Get
    End Property

    Public Overrides ReadOnly Property ShouldLogDebug As Boolean
        Get
            Return True
        End Get
    End Property

End Class


End Namespace
