' Supplies FileLogger with the NMPLog file, which is written straight into the registry's log
' folder rather than a subfolder as the other loggers here do, with debug output on. Inst gives
' one shared instance.
Imports CR.Logging

Namespace Logging

    Public Class NMLogger
        Inherits FileLogger

        Private Shared _inst As NMLogger
        Private _reg As NMPApp.AmRegistry

        Public Shared ReadOnly Property Inst As NMLogger
            Get
                If _inst Is Nothing Then
                    _inst = New NMLogger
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
                ' No subfolder is appended, so the log file sits beside the AML, Jackpots,
                ' MessageTime and PSAlert folders.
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
