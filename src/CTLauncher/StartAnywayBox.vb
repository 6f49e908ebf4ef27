' A window that asks whether to start anyway: it shows the message, says that the
' programs will start on their own after a few seconds (with a count that goes
' down), and offers: Start anyway, or Don't start.
Public Class StartAnywayBox

    ' The way out the box you choose, read by whoever called it.
    Public Property Choice As StartChoice = StartChoice.Closed

    ''' <summary>
    ''' Seconds left before the box closes by itself with TimedOut; each timer tick lowers it by
    ''' one.
    ''' </summary>
    Private _remaining As Integer

    Public Sub New(title As String, windowIcon As Icon, message As String, seconds As Integer)
        Text = title
        If windowIcon IsNot Nothing Then Icon = windowIcon
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        TopMost = True
        Font = New Font("Segoe UI", 9.0F)
        BackColor = Color.White

        ' At least 1, so a zero or negative count still shows "1 s." and times out on the first
        ' tick.
        _remaining = Math.Max(1, seconds)
        ClientSize = New Size(460, 200)

        Dim warningPicture As New PictureBox() With {
            .Image = SystemIcons.Warning.ToBitmap(),
            .SizeMode = PictureBoxSizeMode.AutoSize,
            .Location = New Point(16, 16)}

        _body.AutoSize = True
        ' A width cap of 380 with height 0 makes the label wrap and grow downward, and
        ' PlaceBelowMessage builds on that height.
        _body.MaximumSize = New Size(380, 0)
        _body.Location = New Point(64, 16)
        _body.Text = message
        _body.ForeColor = ColorTranslator.FromHtml("#333333")

        _countdown.AutoSize = True
        _countdown.ForeColor = ColorTranslator.FromHtml("#777777")
        ShowRemaining()

        _start.Text = "Start anyway"
        _start.Size = New Size(110, 28)
        _dontStart.Text = "Don't start"
        _dontStart.Size = New Size(100, 28)

        AddHandler _start.Click, Sub() Finish(StartChoice.Start)
        AddHandler _dontStart.Click, Sub() Finish(StartChoice.DontStart)
        Controls.AddRange({warningPicture, _body, _countdown, _start, _dontStart})
        AcceptButton = _start
        ActiveControl = _start

        ' Layout waits for Load, when the wrapped message label has its size, and then places the
        ' countdown and buttons below it.
        AddHandler Load, Sub() PlaceBelowMessage()
        AddHandler _timer.Tick, Sub()
                                    _remaining -= 1
                                    If _remaining <= 0 Then
                                        ' A timeout gives TimedOut, so Choice keeps its starting
                                        ' Closed value only when the box is closed without a
                                        ' button or timeout, such as by its title-bar X.
                                        Finish(StartChoice.TimedOut)
                                    Else
                                        ShowRemaining()
                                    End If
                                End Sub
        AddHandler Shown, Sub()
                              Activate()
                              ' The countdown starts only once the box is on screen.
                              _timer.Start()
                          End Sub
        ' Stops the timer on every way out, so no tick comes after closing.
        AddHandler FormClosed, Sub() _timer.Stop()
    End Sub

    Private Sub PlaceBelowMessage()
        _countdown.Location = New Point(64, _body.Bottom + 12)
        Dim y As Integer = _countdown.Bottom + 18
        _dontStart.Location = New Point(ClientSize.Width - 16 - _dontStart.Width, y)
        _start.Location = New Point(_dontStart.Left - 8 - _start.Width, y)
        ' The height follows the message: buttons sit 18 px below the countdown and 14 px above
        ' the bottom edge.
        ClientSize = New Size(ClientSize.Width, y + _start.Height + 14)
    End Sub

    Private Sub ShowRemaining()
        _countdown.Text = "Starts by itself in " & CStr(_remaining) & " s."
    End Sub

    Private Sub Finish(c As StartChoice)
        _timer.Stop()
        Choice = c
        Close()
    End Sub

End Class
