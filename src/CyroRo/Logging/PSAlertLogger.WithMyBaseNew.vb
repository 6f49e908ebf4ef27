' Provides one shared file logger for alert entries, written as PSAlertLog files in a PSAlert
' subfolder under the AmRegistry log path. Debug output is written only while a switch is on.
' Callers turn the switch on with StartLogginIfTime, which acts at most once every two minutes,
' and off with StopLogging. LogAlways ignores the switch.
Imports SQLLib

Namespace Logging
''' <summary>
''' ps alert log
''' </summary>
Public Class PSAlertLogger
    Inherits CR.Logging.FileLogger

    Public Sub New()
        MyBase.New()
    End Sub


    Private Shared _inst As PSAlertLogger
    Public Shared ReadOnly Property Inst As PSAlertLogger
        Get
            If _inst Is Nothing Then
                _inst = New PSAlertLogger
            End If
            Return _inst
        End Get
    End Property

    Dim _reg As NMPApp.AmRegistry
    Public Overrides ReadOnly Property Directorypath As String
        Get
            If _reg Is Nothing Then _reg = New NMPApp.AmRegistry
            Return _reg.LogFilePath & "\PSAlert"
        End Get
    End Property

    Dim _shouldlog As Boolean
    Dim _lastlogtime As Date = CR.DateFMT.DATENOTSET
    Public Sub StartLogginIfTime()
        ' This throttles re-enabling. A call at 10:00 turns logging on and records the time. A
        ' call at 10:01 changes nothing. A call after 10:02 turns logging on again.
        If Now > _lastlogtime.AddMinutes(2) Then
            _shouldlog = True
            _lastlogtime = Now
        End If
    End Sub
    Public Sub StopLogging()
        _shouldlog = False
    End Sub

    Public Overrides Sub Logindebug(msg As String)
        ' Debug messages pass through only while the switch set by StartLogginIfTime is on.
        If _shouldlog Then
            MyBase.LogMessage(msg, True)
        End If
    End Sub

    Public Overrides Sub LogAlways(msg As String)
        ' Always writes, whatever the state of the switch.
        MyBase.LogMessage(msg, True)
    End Sub

    Public Overrides ReadOnly Property GetfileNameNoex As String
        Get
            Return "PSAlertLog"
        End Get
    End Property

    Public Overrides ReadOnly Property ShouldLogDebug As Boolean
        Get
            Return True
        End Get
    End Property

End Class


End Namespace
