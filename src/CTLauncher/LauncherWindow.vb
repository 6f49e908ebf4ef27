' Shows the launcher's progress in a window that another thread drives through ILauncherUi. The
' form starts at zero opacity, so once shown it raises Shown, which releases WaitUntilReady.
' Status then arms a timer that reveals the window after ShowDelay unless Finish or CloseForGood
' comes first, while Progress, warnings, errors, questions and retry waits reveal it at once.
' Finish only makes the window invisible again, so later calls can reveal it, and user attempts to
' close it are refused until CloseForGood. The shared _waitChoice field carries button clicks from
' the window's thread to the polling loop in WaitBeforeRetry.
Imports System.Threading
' The launcher's window, shown only when something needs the user: it appears
' after a short delay, then shows what is going on, so the user always
' knows why the machine has paused.
'
' The work always runs on a background thread; the ILauncherUi methods here are
' therefore called from that thread. Each one hops onto the window's own thread
' (Invoke) so that touching the controls stays safe. Waiting gets the user's
' answer back the same way: the buttons set the answer and the background thread
' polls until it arrives.
Public Class LauncherWindow
    Implements ILauncherUi

    ''' <summary>
    ''' How long a Status message may stand before the window appears; work that calls Finish sooner
    ''' never shows the window.
    ''' </summary>
    Private Shared ReadOnly ShowDelay As TimeSpan = TimeSpan.FromMilliseconds(1500)
    ''' <summary>
    ''' Least height of the message label, so the bar and buttons keep their place for short
    ''' messages.
    ''' </summary>
    Private Const MinTextHeight As Integer = 52

    ''' <summary>
    ''' Latest button answer, a WaitChoice held as an Integer so that Volatile and Interlocked can
    ''' work on it; WaitChoice.Retry means no answer yet.
    ''' </summary>
    Private _waitChoice As Integer
    Private ReadOnly _ready As New ManualResetEvent(False)
    ''' <summary>
    ''' Set by CloseForGood; while it is False, the user cannot close the window and the delayed
    ''' reveal may still happen.
    ''' </summary>
    Private _finished As Boolean

    Public Sub New(title As String, iconFrom As String)
        Text = title
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(460, 132)
        ShowInTaskbar = False
        Font = New Font("Segoe UI", 9.0F)
        BackColor = Color.White

        Try
            ' A missing or Nothing path falls back to the running program's own file, and any
            ' failure leaves the form's default icon.
            If Not System.IO.File.Exists(If(iconFrom, "")) Then iconFrom = Reflection.Assembly.GetEntryAssembly().Location
            Icon = Icon.ExtractAssociatedIcon(iconFrom)
        Catch
        End Try

        _text.SetBounds(16, 14, 428, MinTextHeight)
        _text.ForeColor = ColorTranslator.FromHtml("#333333")
        _bar.Style = ProgressBarStyle.Marquee
        _close.Text = "Close"
        _close.Size = New Size(80, 26)
        _close.Visible = False
        _startAnyway.Text = "Start anyway"
        _startAnyway.Size = New Size(110, 26)
        _startAnyway.Visible = False
        _enterLogin.Text = "Enter SQL login..."
        _enterLogin.Size = New Size(130, 26)
        _enterLogin.Visible = False
        AddHandler _close.Click, Sub() SetWaitChoice(WaitChoice.Close)
        AddHandler _startAnyway.Click, Sub() SetWaitChoice(WaitChoice.StartAnyway)
        AddHandler _enterLogin.Click, Sub() SetWaitChoice(WaitChoice.EnterLogin)
        Controls.AddRange({_text, _bar, _close, _startAnyway, _enterLogin})
        PlaceControls()

        _showTimer.Interval = CInt(ShowDelay.TotalMilliseconds)
        AddHandler _showTimer.Tick, Sub()
                                        _showTimer.Stop()
                                        ' Skips the reveal when a tick arrives after CloseForGood.
                                        If Not _finished Then Reveal()
                                    End Sub

        ' Invisible but real, so the window has a handle for Invoke long before the user sees
        ' anything.
        Opacity = 0
        AddHandler Shown, Sub() _ready.Set()
        AddHandler FormClosing, Sub(s, e)
                                    ' While not finished, every close by the user is cancelled;
                                    ' during a retry wait, where Close is visible, the attempt
                                    ' counts as pressing Close.
                                    If Not _finished AndAlso e.CloseReason = CloseReason.UserClosing Then
                                        If _close.Visible Then SetWaitChoice(WaitChoice.Close)
                                        e.Cancel = True
                                    End If
                                End Sub
    End Sub

    Public Sub WaitUntilReady()
        ' Waits at most 10 s for Shown, then carries on whether or not it came.
        _ready.WaitOne(10000)
    End Sub

    Private Sub PlaceControls()
        ' Measures the wrapped message at the label's width; for example, a text 80 px tall gives
        ' an 84 px label, and one 30 px tall keeps 52.
        Dim h As Integer = TextRenderer.MeasureText(If(_text.Text, ""), _text.Font, New Size(_text.Width, 0), TextFormatFlags.WordBreak).Height
        _text.Height = Math.Max(MinTextHeight, h + 4)
        _bar.SetBounds(16, _text.Bottom + 4, 428, 16)
        ' Buttons are right-aligned at x 444, inside the 16 px margin of the 460 px width: Close
        ' sits at 364, Start anyway at 246, and Enter SQL login at 108, or at 226 when Start
        ' anyway is hidden.
        _close.Location = New Point(444 - _close.Width, _bar.Bottom + 10)
        _startAnyway.Location = New Point(_close.Left - 8 - _startAnyway.Width, _close.Top)
        _enterLogin.Location = New Point((If(_startAnyway.Visible, _startAnyway.Left, _close.Left)) - 8 - _enterLogin.Width, _close.Top)
        ClientSize = New Size(460, _close.Bottom + 10)
    End Sub

    Private Sub SetText(message As String)
        If _text.Text <> message Then
            _text.Text = message
            PlaceControls()
        End If
    End Sub

    Private Sub SetWaitChoice(c As WaitChoice)
        ' Written on the window's thread by the buttons and FormClosing, and read on the
        ' background thread by WaitBeforeRetry.
        Volatile.Write(_waitChoice, CInt(c))
    End Sub

    ' Puts the window in front, and if it is currently invisible makes it visible.
    Private Sub Reveal()
        ' Activate runs only on the first reveal, so later calls keep the window on top without
        ' pulling focus back each time.
        Dim first As Boolean = (Opacity = 0)
        Opacity = 1
        TopMost = True
        If first Then Activate()
    End Sub

    Private Sub OnUi(a As System.Action)
        Try
            ' Calls made after disposal are dropped and any exception is swallowed, so the ask
            ' methods then return their starting values.
            If IsDisposed Then Return
            If InvokeRequired Then
                ' Invoke blocks the background thread until the action has finished, including any
                ' modal box it opens.
                Invoke(a)
            Else
                a()
            End If
        Catch
        End Try
    End Sub

#Region "ILauncherUi"

    Public Sub Status(message As String) Implements ILauncherUi.Status
        OnUi(
            Sub()
                SetText(message)
                _close.Visible = False
                _startAnyway.Visible = False
                _enterLogin.Visible = False
                ' Checking Enabled keeps a stream of messages from restarting the delay; after
                ' Finish hides the window, the next message starts a fresh delay.
                If Opacity = 0 AndAlso Not _showTimer.Enabled Then _showTimer.Start()
            End Sub)
    End Sub

    Public Sub Progress(done As Long, total As Long) Implements ILauncherUi.Progress
        OnUi(
            Sub()
                If total > 0 Then
                    _bar.Style = ProgressBarStyle.Continuous
                    _bar.Maximum = 1000
                    ' Scaled to 0–1000 and clamped: 250 of 4000 gives 62, and 5 of 4 gives 1000.
                    ' With a total of 0 or less, the bar keeps its style and value.
                    _bar.Value = CInt(Math.Max(0, Math.Min(1000, done * 1000 \ total)))
                End If
                If Opacity = 0 Then Reveal()
            End Sub)
    End Sub

    Public Sub Warn(message As String) Implements ILauncherUi.Warn
        OnUi(
            Sub()
                _showTimer.Stop()
                Reveal()
                MessageBox.Show(Me, message, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Sub)
    End Sub

    Public Sub ShowError(message As String) Implements ILauncherUi.ShowError
        OnUi(
            Sub()
                _showTimer.Stop()
                Reveal()
                MessageBox.Show(Me, message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Sub)
    End Sub

    Public Function AskStartAnyway(message As String, seconds As Integer) As StartChoice Implements ILauncherUi.AskStartAnyway
        ' Stays TimedOut when OnUi drops the call.
        Dim answer As StartChoice = StartChoice.TimedOut
        OnUi(
            Sub()
                _showTimer.Stop()
                Reveal()
                Using box As New StartAnywayBox(Text, Icon, message, seconds)
                    box.ShowDialog(Me)
                    answer = box.Choice
                End Using
            End Sub)
        Return answer
    End Function

    Public Function AskSqlLogin(prompt As SqlLoginPrompt) As Boolean Implements ILauncherUi.AskSqlLogin
        Dim saved As Boolean = False
        OnUi(
            Sub()
                _showTimer.Stop()
                Reveal()
                Using box As New SqlLoginBox(Text, Icon, prompt)
                    box.ShowDialog(Me)
                    saved = box.Saved
                End Using
            End Sub)
        Return saved
    End Function

    Public Function WaitBeforeRetry(message As String, seconds As Integer, offerStartAnyway As Boolean, offerLogin As Boolean) As WaitChoice Implements ILauncherUi.WaitBeforeRetry
        ' Clears any earlier answer so an old click cannot end this wait. A Close pressed during
        ' the previous retry attempt is kept, so it ends this wait at once.
        Dim prior As Integer = Volatile.Read(_waitChoice)
        ' The exchange succeeds only if nothing was written since the read, so a click that lands
        ' in between is kept.
        If prior <> CInt(WaitChoice.Close) Then Interlocked.CompareExchange(_waitChoice, CInt(WaitChoice.Retry), prior)
        For remaining As Integer = seconds To 1 Step -1
            Dim secondsLeft As Integer = remaining
            OnUi(
                Sub()
                    ' Redrawn each second: with 5 seconds, the text counts 5, 4, 3, 2, 1 while the
                    ' bar steps from 0 to 4 of 5.
                    SetText(message & vbCrLf & vbCrLf & "Retrying in " & CStr(secondsLeft) & " s.")
                    _bar.Style = ProgressBarStyle.Continuous
                    _bar.Maximum = seconds
                    _bar.Value = seconds - secondsLeft
                    _close.Visible = True
                    _startAnyway.Visible = offerStartAnyway
                    _enterLogin.Visible = offerLogin
                    PlaceControls()
                    Reveal()
                End Sub)
            ' Ten checks 100 ms apart make up each second, so a click ends the wait within about
            ' 100 ms.
            For tick As Integer = 1 To 10
                Dim c As WaitChoice = CType(Volatile.Read(_waitChoice), WaitChoice)
                If c <> WaitChoice.Retry Then Return c
                Thread.Sleep(100)
            Next
        Next
        ' Catches a click made during the last sleep; a seconds value of 0 or less skips the
        ' countdown and comes straight here.
        Dim last As WaitChoice = CType(Volatile.Read(_waitChoice), WaitChoice)
        If last <> WaitChoice.Retry Then Return last
        OnUi(
            Sub()
                SetText(message & vbCrLf & vbCrLf & "Trying again...")
                ' Close stays visible while the next attempt runs, so the user can still stop it.
                _bar.Style = ProgressBarStyle.Marquee
                _startAnyway.Visible = False
                _enterLogin.Visible = False
            End Sub)
        Return WaitChoice.Retry
    End Function

    Public Sub Finish() Implements ILauncherUi.Finish
        OnUi(Sub()
                 _showTimer.Stop()
                 TopMost = False
                 ' Hides the window without closing it, so later calls can reveal it again.
                 Opacity = 0
             End Sub)
    End Sub

#End Region

    Public Sub CloseForGood()
        ' Set before Close so that FormClosing lets it through and a late timer tick does not
        ' reveal the window.
        _finished = True
        OnUi(
            Sub()
                _showTimer.Stop()
                Close()
            End Sub)
    End Sub

End Class
