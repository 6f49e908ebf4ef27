Namespace Logging

    ''' <summary>
    ''' A form that shows log lines.
    ''' </summary>
    Public Interface IFormLogger
        ''' <summary>
        ''' Shows log lines on a form from any thread. When OneParameterDelegate.DelegateSub is
        ''' called off the form's thread, it queues itself again on that thread with BeginInvoke,
        ''' and there it hands the line to LogMessage. A line is dropped while AllowLog is False, or
        ''' when the form is disposed or has no handle.
        ''' </summary>
        ReadOnly Property Form As System.Windows.Forms.Form
        Property AllowLog As Boolean
        Sub LogMessage(msg As String)
    End Interface

    ''' <summary>
    ''' Hands a line to an IFormLogger on its form's own thread.
    ''' </summary>
    Public Class OneParameterDelegate
        Protected _ifrm As IFormLogger
        Private Delegate Sub OneParam(obj As Object)

        Public Sub New(frm As IFormLogger)
            _ifrm = frm
        End Sub

        Public Overridable Sub DelegateSub(obj As Object)
            Try
                If Not _ifrm.AllowLog Then Return
                Dim frm = _ifrm.Form
                If frm IsNot Nothing AndAlso frm.InvokeRequired Then
                    If frm.IsDisposed OrElse Not frm.IsHandleCreated Then Return
                    ' Queues DelegateSub again on the form's thread without waiting, so AllowLog
                    ' is checked a second time there before LogMessage runs.
                    frm.BeginInvoke(New OneParam(AddressOf DelegateSub), New Object() {obj})
                Else
                    _ifrm.LogMessage(CStr(obj))
                End If
            Catch ex As ObjectDisposedException
            Catch ex As InvalidOperationException
            End Try
        End Sub
    End Class

End Namespace
