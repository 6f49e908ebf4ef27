' Supplies FileLogger with a PSAlert log whose debug messages are gated by a flag.
' StartLogginIfTime raises the flag at most once every two minutes and StopLogging lowers it,
' while LogAlways writes whatever the flag says.
Imports CR.Logging

Namespace Logging

    Public Class PSAlertLogger
        Inherits FileLogger

        Private Shared _inst As PSAlertLogger
        Private _reg As NMPApp.AmRegistry
        Private _shouldlog As Boolean
        Private _lastlogtime As Date = CR.DateFMT.DATENOTSET

        Public Shared ReadOnly Property Inst As PSAlertLogger
            Get
                If _inst Is Nothing Then
                    _inst = New PSAlertLogger
                End If
                Return _inst
            End Get
        End Property
        Sub New()

        End Sub

        Public Overrides ReadOnly Property Directorypath As String
            Get
                If _reg Is Nothing Then
                    _reg = New NMPApp.AmRegistry
                End If
                Return _reg.LogFilePath & "\PSAlert"
            End Get
        End Property

        Public Overrides Sub Logindebug(msg As String)
            ' Messages are skipped while the gate is down, even though ShouldLogDebug returns
            ' True.
            If _shouldlog Then
                Me.LogMessage(msg, True)
            End If
        End Sub

        Public Overrides Sub LogAlways(msg As String)
            Me.LogMessage(msg, True)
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

        Public Sub StartLogginIfTime()
            ' For example, a start at 10:00 stamps 10:00; a call at 10:01 does nothing, and one at
            ' 10:02:30 raises the flag again. StopLogging keeps the stamp, so stopping at 10:00:30
            ' leaves logging off until after 10:02.
            If Now > _lastlogtime.AddMinutes(2) Then
                _shouldlog = True
                _lastlogtime = Now
            End If
        End Sub

        Public Sub StopLogging()
            _shouldlog = False
        End Sub

    End Class

End Namespace
