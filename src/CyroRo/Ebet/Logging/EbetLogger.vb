' Singleton file logger for the Ebet component, writing files named SeltetoEbetTKLog into an Ebet
' subfolder under the log path read from the application registry settings.
Imports System.Xml.Serialization
Imports CR.Logging
Imports NMPApp

Namespace Ebet.Logging
Public Class EbetLogger
    Inherits FileLogger
    Shared _inst As EbetLogger
    Public Shared ReadOnly Property Inst As EbetLogger
        Get
            ' Created lazily on first access, and the same instance is returned after that.
            If _inst Is Nothing Then
                _inst = New EbetLogger
            End If
            Return _inst
        End Get
    End Property
    Private _reg As AmRegistry
    Public Overrides ReadOnly Property Directorypath As String
        Get
            ' The registry object is created once and reused, so the log path is read from it on
            ' every access without building a new one each time.
            If _reg Is Nothing Then
                _reg = New AmRegistry
            End If
            Return _reg.LogFilePath & "\Ebet"
        End Get
    End Property

    Public Overrides ReadOnly Property GetfileNameNoex As String
        Get
            Return "SeltetoEbetTKLog"
        End Get
    End Property

    ''' <summary>
    ''' Always reports debug logging as enabled to the base logger.
    ''' </summary>
    Public Overrides ReadOnly Property ShouldLogDebug As Boolean
        Get
            Return True
        End Get
    End Property
End Class
End Namespace
