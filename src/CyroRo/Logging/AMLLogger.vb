' Supplies FileLogger with an AML log: a folder under the registry's log path, the file name
' AMLLog, and debug output switched on. A single shared instance is reached through Inst.
Imports CR.Logging

Namespace Logging

    Public Class AMLLogger
        Inherits FileLogger

        Private Shared _inst As AMLLogger
        Private _reg As NMPApp.AmRegistry

        Public Shared ReadOnly Property Inst As AMLLogger
            Get
                ' The instance is created lazily on the first read of Inst. Sub New is public, so
                ' this is not the only instance that can exist.
                If _inst Is Nothing Then
                    _inst = New AMLLogger
                End If
                Return _inst
            End Get
        End Property
        Sub New()

        End Sub

        Public Overrides ReadOnly Property Directorypath As String
            Get
                ' The registry object is made on the first folder lookup and kept, but LogFilePath
                ' is read from it again on every call.
                If _reg Is Nothing Then
                    _reg = New NMPApp.AmRegistry
                End If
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
