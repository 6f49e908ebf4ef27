Imports System.Windows.Forms

Namespace Layout
Public Class MDIForm

    ''' <summary>
    ''' Shows at most one child of type t: an existing non-disposed instance is brought to the
    ''' front; otherwise a new one is created, maximised, inside frmmdi, which must be an MDI
    ''' container.
    ''' </summary>
    Public Overloads Shared Sub Openchild(Of t As {Form, New})(ByVal frmmdi As Form)
        For Each createdfrm As Form In frmmdi.MdiChildren
            ' Exact type match, so an open subclass of t does not count as an existing instance.
            If createdfrm.GetType Is GetType(t) AndAlso Not createdfrm.IsDisposed Then
                createdfrm.BringToFront()
                Return
            End If
        Next

        Dim frm As New t
        frm.MdiParent = frmmdi
        frm.WindowState = FormWindowState.Maximized
        frm.Show()

    End Sub

End Class
End Namespace
