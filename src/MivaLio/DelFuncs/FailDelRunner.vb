Namespace DelFuncs
    ''' <summary>
    ''' Hands a failure to its form's Handlefail, on the form's own thread.
    ''' </summary>
    Public Class FailDelRunner
        Private _frm As IFormWithEXHandler

        Public Sub New(frm As IFormWithEXHandler)
            _frm = frm
        End Sub

        Public Sub Runsub(preamble As String, ex As Exception)
            Dim f = _frm.Form
            If f IsNot Nothing AndAlso f.InvokeRequired Then
                f.BeginInvoke(New Action(Of String, Exception)(AddressOf _frm.Handlefail), preamble, ex)
            Else
                _frm.Handlefail(preamble, ex)
            End If
        End Sub
    End Class
End Namespace
