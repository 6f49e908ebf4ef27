Partial Class StartAnywayBox
    Inherits Form

    Private ReadOnly _body As New Label()
    Private ReadOnly _countdown As New Label()
    Private ReadOnly _start As New Button()
    Private ReadOnly _dontStart As New NoKeyButton()
    Private ReadOnly _timer As New Windows.Forms.Timer() With {.Interval = 1000}

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then _timer.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
