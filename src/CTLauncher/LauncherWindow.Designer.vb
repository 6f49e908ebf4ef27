Partial Class LauncherWindow
    Inherits Form

    Private ReadOnly _text As New Label()
    Private ReadOnly _bar As New ProgressBar()
    Private ReadOnly _close As New NoKeyButton()
    Private ReadOnly _startAnyway As New NoKeyButton()
    Private ReadOnly _enterLogin As New NoKeyButton()
    Private ReadOnly _showTimer As New Windows.Forms.Timer()

End Class
