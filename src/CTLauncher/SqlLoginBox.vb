' A dialog for entering a SQL login. The user types a name and password; Test runs the prompt's
' Test delegate, and Save runs Test first and then the prompt's Save delegate. Each delegate runs
' on a new background STA thread so the window stays responsive, and it returns an empty string on
' success or a message to show. While one runs, setBusy disables every input and FormClosing is
' cancelled, so only one operation is in flight at a time. Layout is computed at Load and
' recomputed whenever the status or busy text changes.
Imports System.Threading

Public Class SqlLoginBox
    Inherits Form
'***********************************************************************************
' Window whose only job is one action: the user types a SQL login, and the
' launcher tests that login against its server and saves it for this PC.
' Everything goes through the SqlLoginPrompt the launcher handed it.
'***********************************************************************************
    Private ReadOnly _prompt As SqlLoginPrompt
    Private ReadOnly _intro As New Label()
    Private ReadOnly _serverValue As New Label()
    Private ReadOnly _databaseValue As New Label()
    Private ReadOnly _user As New TextBox()
    Private ReadOnly _password As New TextBox()
    Private ReadOnly _status As New Label()
    Private ReadOnly _adminNote As New Label()
    Private ReadOnly _test As New Button()
    Private ReadOnly _save As New Button()
    Private ReadOnly _cancel As New Button()
    Private _busy As Boolean
    ''' <summary>
    ''' The top of the status/note/button block, set once by place and reused when placeBelow is
    ''' called with no argument.
    ''' </summary>
    Private _belowTop As Integer
    ''' True only when a test succeeded and the save went through.
    Public Property Saved As Boolean

    Public Sub New(
        ByVal title As String,
        ByVal windowIcon As Icon,
        ByVal prompt As SqlLoginPrompt)

        _prompt = prompt
        Text = title & " - SQL login"
        If windowIcon IsNot Nothing Then
            Icon = windowIcon
        End If

        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        TopMost = True
        Font = New Font("Segoe UI", 9.0!)
        BackColor = Color.White
        ClientSize = New Size(460, 300)

        Dim dark As Color = ColorTranslator.FromHtml("#333333")

        _intro.AutoSize = True
        _intro.MaximumSize = New Size(428, 0)
        _intro.Location = New Point(16, 14)
        _intro.ForeColor = dark
        _intro.Text = "Enter the SQL login SelteTo uses to sign in to this server. " &
            "It is tested first, then saved for every user of this PC, the same way SelteTo saves it."
        Controls.Add(_intro)

        ' server + database as plain label rows above the two boxes
        Dim keyValueLabels As New List(Of Label)
        ' The order here (Server, Database, SQL login, Password) must match the boxes array in
        ' place, because place pairs labels(i) with boxes(i) by index.
        For Each pair In New Tuple(Of String, Control)() {
            Tuple.Create("Server", DirectCast(_serverValue, Control)),
            Tuple.Create("Database", DirectCast(_databaseValue, Control)),
            Tuple.Create("SQL login", DirectCast(_user, Control)),
            Tuple.Create("Password", DirectCast(_password, Control))}

            Dim key As New Label With {.Text = pair.Item1 & ":", .AutoSize = True, .ForeColor = dark}
            keyValueLabels.Add(key)
            Controls.Add(key)
            Controls.Add(pair.Item2)
        Next

        _serverValue.AutoSize = True
        _serverValue.Text = prompt.ServerName
        _serverValue.ForeColor = dark
        _databaseValue.AutoSize = True
        _databaseValue.Text = prompt.Database
        _databaseValue.ForeColor = dark
        _user.Width = 300
        ' A prompt with no current user gives an empty box, and onShown then focuses the user box
        ' instead of the password box.
        _user.Text = If(prompt.CurrentUser, "")
        _password.Width = 300
        _password.UseSystemPasswordChar = True

        _status.AutoSize = True
        _status.MaximumSize = New Size(428, 0)
        _adminNote.AutoSize = True
        _adminNote.MaximumSize = New Size(428, 0)
        _adminNote.ForeColor = ColorTranslator.FromHtml("#777777")
        ' An empty note takes no vertical space in placeBelow, so the buttons move up when no
        ' admin approval is needed.
        _adminNote.Text = If(prompt.NeedsAdmin,
            "Saving will ask Windows for an administrator's approval.", "")

        _test.Text = "Test"
        _test.Size = New Size(80, 28)
        _save.Text = "Save"
        _save.Size = New Size(80, 28)
        _cancel.Text = "Cancel"
        _cancel.Size = New Size(80, 28)

        AddHandler _test.Click, AddressOf onTestClick
        AddHandler _save.Click, AddressOf onSaveClick
        AddHandler _cancel.Click, AddressOf onCancel
        AddHandler _user.TextChanged, AddressOf clearStatus
        AddHandler _password.TextChanged, AddressOf clearStatus

        Controls.AddRange({_status, _adminNote, _test, _save, _cancel})
        ' Enter triggers Save, which tests the login before saving. Escape triggers Cancel, which
        ' is disabled while busy.
        AcceptButton = _save
        CancelButton = _cancel

        ' Layout waits for Load so auto-sized labels and text boxes report their real heights.
        AddHandler Load, Sub() place(keyValueLabels)
        AddHandler Shown, AddressOf onShown
        ' This blocks every close path, including the title-bar button, while a test or save is
        ' still running on its thread.
        AddHandler FormClosing, Sub(s, e) If _busy Then e.Cancel = True
    End Sub

    Private Sub place(
        ByVal labels As List(Of Label))

        ' Each row is as tall as its taller control, and the shorter one is centred in it. For a
        ' 15-pixel label beside a 23-pixel text box, the row is 23 high, the label sits 4 pixels
        ' down, and the next row starts 31 pixels lower.
        Dim y = _intro.Bottom + 14
        Dim boxes As Control() = {_serverValue, _databaseValue, _user, _password}
        For i = 0 To boxes.Length - 1
            Dim box = boxes(i)
            Dim lbl = labels(i)
            Dim rowHeight = Math.Max(box.Height, lbl.Height)
            lbl.Location = New Point(16, y + (rowHeight - lbl.Height) \ 2)
            box.Location = New Point(112, y + (rowHeight - box.Height) \ 2)
            y += rowHeight + 8
        Next

        placeBelow(y + 4)
    End Sub

    ''' The status line can wrap to two lines; the rows below it follow its
    ''' bottom. A given top is remembered for the calls that give none.
    Private Sub placeBelow(
        Optional ByVal top As Integer = -1)

        ' A negative top means "keep the last one", so showStatus and setBusy can re-lay out
        ' without knowing where the rows ended.
        If top >= 0 Then
            _belowTop = top
        End If

        Dim y = _belowTop
        _status.Location = New Point(16, y)
        If _status.Text <> "" Then
            y = _status.Bottom + 8
        End If
        _adminNote.Location = New Point(16, y)
        If _adminNote.Text <> "" Then
            y = _adminNote.Bottom + 8
        End If
        y += 6
        ' Buttons are right-aligned with 8-pixel gaps. At width 460, Cancel sits at x 364, Save at
        ' 276 and Test at 188.
        _cancel.Location = New Point(ClientSize.Width - 16 - _cancel.Width, y)
        _save.Location = New Point(_cancel.Left - 8 - _save.Width, y)
        _test.Location = New Point(_save.Left - 8 - _test.Width, y)
        ' The window grows or shrinks to fit, so a two-line status pushes the buttons down rather
        ' than clipping them.
        ClientSize = New Size(ClientSize.Width, _cancel.Bottom + 14)
    End Sub

    Private Sub showStatus(
        ByVal message As String,
        ByVal good As Boolean)

        _status.ForeColor = If(good, ColorTranslator.FromHtml("#1b6e2a"), ColorTranslator.FromHtml("#b00020"))
        _status.Text = message
        placeBelow()
    End Sub

    Private Sub clearStatus()

        ' Editing after a result clears the stale message. While busy, the message in the status
        ' line is the busy text and is kept.
        If _busy OrElse _status.Text = "" Then
            Return
        End If

        _status.Text = ""
        placeBelow()
    End Sub

    ''' While a test or save runs, everything that could start another one
    ''' is closed off.
    Private Sub setBusy(
        ByVal busy As Boolean,
        Optional ByVal message As String = "")

        ' Cancel is disabled too, and together with the FormClosing handler this keeps the window
        ' open until the thread's answer arrives. Turning busy off leaves the status text for the
        ' caller to replace.
        _busy = busy
        _user.Enabled = Not busy
        _password.Enabled = Not busy
        _test.Enabled = Not busy
        _save.Enabled = Not busy
        _cancel.Enabled = Not busy
        UseWaitCursor = busy
        If busy Then
            _status.ForeColor = ColorTranslator.FromHtml("#333333")
            _status.Text = message
            placeBelow()
        End If
    End Sub

    ''' <summary>
    ''' The contract is: an empty string means success, and any other text is the message to show. A
    ''' Nothing result counts as success, and a missing delegate or a thrown exception becomes a
    ''' failure message.
    ''' </summary>
    Private Shared Function safe(
        ByVal f As Func(Of String, String, String),
        ByVal user As String,
        ByVal password As String) As String

        Try
            If f Is Nothing Then
                Return "this isn't available here"
            End If
            Return If(f(user, password), "")

        Catch ex As Exception
            Return "something went wrong (" & ex.GetType().Name & "): " & ex.Message
        End Try
    End Function

    ''' Runs the work on its own STA thread and hands back its string answer;
    ''' an exception there becomes the answer.
    Private Shared Function onStaThread(
        ByVal f As Func(Of String)) As Task(Of String)

        ' A new thread is made per call. The task completes with the string, and the awaiting
        ' handler resumes on the form's UI thread.
        Dim tcs As New TaskCompletionSource(Of String)()
        Dim t As New Thread(Sub()
            Try
                tcs.SetResult(f())
            Catch ex As Exception
                ' This is a fallback behind safe, which already catches; it reports only the
                ' exception type.
                tcs.SetResult("something went wrong (" & ex.GetType().Name & ")")
            End Try
        End Sub) With {.IsBackground = True, .Name = "SQL login"}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return tcs.Task
    End Function

    Private Sub onTestClick()
        runTest(thenSave:=False)
    End Sub

    Private Sub onSaveClick()
        runTest(thenSave:=True)
    End Sub

    Private Sub onCancel()
        Close()
    End Sub

    Private Sub onShown()
        Activate()
        If _user.Text = "" Then
            _user.Focus()
        Else
            _password.Focus()
        End If
    End Sub

    Private Async Sub runTest(
        ByVal thenSave As Boolean)

        ' This guard stops a second click, or Enter, from starting a test while one is still
        ' running.
        If _busy Then
            Return
        End If
        ' The login name is trimmed, but the password is taken exactly as typed.
        Dim user = _user.Text.Trim()
        Dim password = _password.Text

        If user = "" Then
            showStatus("Type the SQL login name.", False)
            _user.Focus()
            Return
        End If
        setBusy(True, "Testing the login on " & _prompt.ServerName & "...")

        ' Save also goes through this test, so a login the server refuses is never saved.
        Dim answer = Await onStaThread(Function() safe(_prompt.Test, user, password))
        If answer <> "" Then
            setBusy(False)
            showStatus(answer, False)
            Return
        End If

        If Not thenSave Then
            setBusy(False)
            showStatus("The server accepts this login. Press Save to keep it on this PC.", True)
            Return
        End If
        setBusy(True, If(_prompt.NeedsAdmin, "Saving: accept the Windows administrator prompt...", "Saving..."))
        ' The window drops out of always-on-top while saving, so other windows, such as the
        ' administrator prompt the status text mentions, can come above it.
        TopMost = False
        Dim result = Await onStaThread(Function() safe(_prompt.Save, user, password))
        TopMost = True
        setBusy(False)
        If result <> "" Then
            ' Trailing periods are cut and exactly one is added, so "Access denied." shows as "Not
            ' saved: Access denied."
            showStatus("Not saved: " & result.TrimEnd("."c) & ".", False)
            Return
        End If
        ' _busy is already false at this point, so the FormClosing handler lets this Close
        ' through.
        Saved = True
        Close()
    End Sub

End Class
