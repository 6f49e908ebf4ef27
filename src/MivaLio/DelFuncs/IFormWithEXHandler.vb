' Declares a form that reports failures with a preamble text and the exception, and exposes a
' FailDelRunner.
Imports CR.Logging
Imports System.Windows.Forms
Imports MivaLio.DateTimes

Namespace DelFuncs
    Public Interface IFormWithEXHandler
        ReadOnly Property Form As Form
        Sub Handlefail(ByVal preamble As String, ByVal ex As Exception)
        ReadOnly Property FailRunner As FailDelRunner

    End Interface
End Namespace
