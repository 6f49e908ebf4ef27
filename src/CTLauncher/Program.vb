' Entry point of the launcher.
Public Module Program

    ' The taskbar identifier of the back office. It is set before any window
    ' is on screen, so the launcher's own window counts too.
    Public Const BackOfficeAppId As String = "PRIROBEX.SelteTo.BackOffice"

    ' Puts the process in the taskbar group with this ID.
    Private Declare Unicode Function SetCurrentProcessExplicitAppUserModelID Lib "shell32.dll" (ByVal appId As String) As Integer

    ' Runs the launcher and returns the exit code for Windows; 2 on bad
    ' command usage.
    <STAThread>
    Public Function Main(args As String()) As Integer
        Dim status As Integer
        Dim cmd As String = ""
        Dim options As LaunchFlow.Options = ParseArgs(args, LauncherSettings.DefaultDataPath(), cmd)
        ' The log folder follows --data-folder when one is given, even on bad usage.
        Dim log As LauncherLog = New LauncherLog(IO.Path.Combine(options.DataFolder, "logs"))
        If cmd <> "" Then
            log.Write("Error", "LAUNCHER_BAD_USAGE",
                cmd & ". Usage: SelteToLauncher.exe --app backoffice [--check] [-- program arguments]", Nothing, Nothing)
            ' A message box only when the mistake is on a launch.
            If options.CheckOnly = False AndAlso options.SaveSqlLoginFile = "" Then MessageBox.Show(
                "SelteTo Launcher: " & cmd & ".",
                "SelteTo Launcher", MessageBoxButtons.OK, MessageBoxIcon.[Error])
            Return ExitCodes.BadUsage
        End If

        ' One mode per run.
        If options.SaveSqlLoginFile <> "" Then Return SqlLoginStore.RunSaveFromFile(
            options.SaveSqlLoginFile, options.Registry, log)

        ' No window: everything the launcher does, minus opening the program,
        ' writes to the log and the result is the exit code.
        If options.CheckOnly Then Return RunSafely(
            Function() New LaunchFlow(options, New SilentUi(), log).Run(), log, Nothing)

        ' The launcher window appears only here, when a launch is really
        ' done.
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        ' Started with no program (no --app word): the launcher starts the
        ' back office.
        If options.AppKey = "" Then
            options.AppKey = ChooseWithoutArgs(log)
            ' RawArgs is replaced so the flow sees the same arguments as an explicit "--app
            ' backoffice" launch.
            options.RawArgs = New String() {"--app", options.AppKey}
        End If

        ' This must stay above the creation of the window so the window joins the back office's
        ' taskbar group.
        SetTaskbarAppId(options.AppKey, log)

        ' The program's path from the application settings; "" when the
        ' settings don't give one.
        Dim exePath As String = ""
        Try
            Dim app As LauncherSettings.AppEntry = Nothing
            If LauncherSettings.Load(options.DataFolder).Apps.TryGetValue(options.AppKey, app) _
                AndAlso app.Folder <> "" Then
                ' With no exe in the settings the program file is SelteTo.exe.
                Dim exe As String = If(app.Exe <> "", app.Exe, "SelteTo.exe")
                Dim found As ProgramFolder.Result = ProgramFolder.Find(app.Folder, exe)
                ' exePath is set only when the program file exists in the folder found.
                If found.HasExe Then exePath = IO.Path.Combine(found.Folder, exe)
            End If
        Catch
            ' No settings, or not readable: no path.
        End Try
        Dim window As LauncherWindow = New LauncherWindow("SelteTo", exePath)

' The checks run on a thread of their own; starting the program blocks
' while the program runs, so it must not run on the window's thread,
' which shows the cancel button from the start.
        status = 1
        Dim launchThread As Threading.Thread = New Threading.Thread(
            Sub()
                ' The flow waits until the window is ready before it uses it.
                window.WaitUntilReady()
                status = RunSafely(Function() New LaunchFlow(options, window, log).Run(), log, options)
                ' Closing here ends Application.Run on the main thread.
                window.CloseForGood()
            End Sub) With {
            .IsBackground = False,
            .Name = "Launch flow"}
        ' The apartment must be set before Start; .NET refuses the change once the thread runs.
        launchThread.SetApartmentState(Threading.ApartmentState.STA)
        launchThread.Start()
        Application.Run(window)
        ' Application.Run returns when the window closes; Join waits for the flow so status holds
        ' its result.
        launchThread.Join()
        Return status
    End Function

    ' Reads the command line. usage gets an error message on bad usage,
    ' else "".
    Public Function ParseArgs(args As String(), defaultDataFolder As String,
        ByRef usage As String) As LaunchFlow.Options
        ' RawArgs keeps the command line as given.
        Dim options As LaunchFlow.Options = New LaunchFlow.Options With {.RawArgs = args, .AppKey = "",
            .DataFolder = defaultDataFolder}
        usage = ""
        Dim after As List(Of String) = New List(Of String)()
        Dim i As Integer = 0
        Dim wordAfterDashes As String
        Do While i < args.Length
            ' Switches match in any case; their values are kept as typed.
            Select Case args(i).ToLowerInvariant()
                Case "--"
                    ' Everything after goes to the started program.
                    after.AddRange(args.Skip(i + 1))
                    ' Ends the loop; the words after '--' are not read as switches.
                    i = args.Length
                Case "--app"
                    If i + 1 < args.Length Then
                        options.AppKey = args(i + 1)
                        i += 1
                    Else
                        usage = "--app needs backoffice"
                    End If
                Case "--check"
                    options.CheckOnly = True
                Case "--after-self-update"
                    options.AfterSelfUpdate = True
                Case "--data-folder"
                    If i + 1 < args.Length Then
                        options.DataFolder = args(i + 1)
                        i += 1
                    Else
                        usage = "--data-folder needs a folder"
                    End If
                Case "--test-db"
                    If i + 1 < args.Length Then
                        options.TestDatabase = args(i + 1)
                        i += 1
                    Else
                        usage = "--test-db needs a database name"
                    End If
                Case "--test-registry"
                    If i + 1 < args.Length AndAlso RegistryPlace.IsValidTestName(args(i + 1)) Then
                        options.TestRegistry = args(i + 1)
                        i += 1
                    Else
                        usage = "--test-registry needs a name of letters, digits, '-' or '_'"
                        If i + 1 < args.Length AndAlso Not args(i + 1).StartsWith("--") Then i += 1
                    End If
                Case "--save-sql-login"
                    If i + 1 < args.Length Then
                        options.SaveSqlLoginFile = args(i + 1)
                        i += 1
                    Else
                        usage = "--save-sql-login needs a file"
                    End If
                Case "--watch-seconds"
                    Dim watchSeconds As Integer
                    If i + 1 < args.Length AndAlso Integer.TryParse(args(i + 1), watchSeconds) Then
                        options.Watch = TimeSpan.FromSeconds(watchSeconds)
                        i += 1
                    Else
                        usage = "--watch-seconds needs a number"
                        If i + 1 < args.Length AndAlso Not args(i + 1).StartsWith("--") Then i += 1
                    End If
                Case Else
                    ' Parsing goes on after an error, so a later error replaces an earlier one and
                    ' only the last is reported.
                    usage = "unknown argument '" & args(i) & "'"
            End Select
            i += 1
        Loop

        ' A run with no arguments at all is allowed and starts the back office; any other run
        ' without --app is an error, unless it saves a SQL login.
        If usage = "" AndAlso options.AppKey = "" AndAlso args.Length > 0 AndAlso options.SaveSqlLoginFile = "" Then
            usage = "--app backoffice is required"
        End If

        ' The back office is the only program the launcher starts.
        If usage = "" AndAlso options.AppKey <> "" AndAlso options.AppKey.ToLowerInvariant() <> "backoffice" Then
            usage = "--app must be backoffice (it was '" & options.AppKey & "'; SelteTo has no client program)"
        End If

        ' A launcher switch after '--' would be passed to the program by
        ' mistake.
        Dim cmdSwitches() As String = {"--app", "--check", "--data-folder",
            "--test-db", "--test-registry", "--watch-seconds", "--after-self-update",
            "--save-sql-login"}
        ' Only the first launcher switch found after '--' is named in the message.
        wordAfterDashes = after.FirstOrDefault(
            Function(a) cmdSwitches.Contains(a.ToLowerInvariant()))
        If usage = "" AndAlso wordAfterDashes IsNot Nothing Then
            usage = "the launcher switch '" & wordAfterDashes & "' comes after '--', where it would be passed to the program; put it before '--'"
        End If

        ' Quoting the words again lets the started program receive the same words the launcher got
        ' after '--'.
        options.ProgramArgs = QuoteArgs(after)
        Return options
    End Function

    ' The decision when the launcher is run with no --app word: it starts
    ' the back office.
    Public Function ChooseWithoutArgs(log As ILauncherLog) As String
        log.Write("Info", "LAUNCHER_NO_APP_ARG",
            "started with no arguments (no --app): starting the back office.",
            Nothing, LauncherLog.Fields("app", "backoffice", "how", "default"))
        Return "backoffice"
    End Function

    ' Gives the launcher the back office's taskbar identifier, so the
    ' taskbar shows one button for both.
    Private Sub SetTaskbarAppId(appKey As String, log As ILauncherLog)
        ' Only the back office has a taskbar ID; the key matches in any case.
        If appKey.ToLowerInvariant() <> "backoffice" Then Return
        Dim appId As String = BackOfficeAppId
        Try
            Dim result As Integer = SetCurrentProcessExplicitAppUserModelID(appId)
            ' A non-zero HRESULT is a failure; "X8" prints it as eight hex digits, so -1 shows as
            ' FFFFFFFF.
            If result <> 0 Then log.Write("Warning", "LAUNCHER_APP_ID_FAILED",
                "the taskbar ID " & appId & " could not be set (HRESULT 0x" &
                result.ToString("X8") & "); the launcher's window may show as its own taskbar button.", Nothing, Nothing)
        Catch ex As Exception
            log.Write("Warning", "LAUNCHER_APP_ID_FAILED",
                "the taskbar ID " & appId & " could not be set (" & ex.GetType().Name & ": " & ex.Message &
                "); the launcher's window may show as its own taskbar button.", Nothing, Nothing)
        End Try
    End Sub

    ' A flow that throws is logged; with options given, the program is then
    ' started directly. Returns the exit code, 1 when the flow failed.
    Private Function RunSafely(flow As Func(Of Integer), log As ILauncherLog,
        options As LaunchFlow.Options) As Integer
        Try
            Return flow()
        Catch ex As Exception
            log.Write("Error", "LAUNCHER_FAILED",
                "the launcher failed unexpectedly (" & ex.GetType().Name & ": " & ex.Message & ")" &
                If(options Is Nothing, ".", "; starting the program directly, without a check."), ex.ToString(), Nothing)
            ' options is Nothing in check mode, so a failed check never starts the program.
            If options IsNot Nothing Then FallbackStart(options, log)
            Return ExitCodes.Failed
        End Try
    End Function

    ' The last way to open the program, with no version check: the folder
    ' from the settings, else the folders found by SelteToRoot.Find, then
    ' start, and a message box when even that fails.
    Private Sub FallbackStart(o As LaunchFlow.Options, log As ILauncherLog)
        ' Stays "" until a path is known, so the message box leaves out "from" when the fault came
        ' earlier.
        Dim startedPath As String = ""
        Try
            Dim appKey As String = o.AppKey.ToLowerInvariant()
            Dim exe As String = "SelteTo.exe"
            Dim configuredFolder As String = ""
            Dim app As LauncherSettings.AppEntry = Nothing
            ' Without settings for the key, the folder is "" and only the SelteTo folders found
            ' are searched.
            If LauncherSettings.Load(o.DataFolder).Apps.TryGetValue(appKey, app) Then
                configuredFolder = app.Folder
                If app.Exe <> "" Then exe = app.Exe
            End If
            Dim noSessionFolder As String = ""
            Dim noSessionNote As String = ""
            ' The configured folder is tried before the folders SelteToRoot.Find gives; its two
            ' notes are not used.
            Dim hit As ProgramFolder.Result = ProgramFolder.Find(configuredFolder, exe,
                SelteToRoot.Find(noSessionFolder, noSessionNote))
            ' Folder is "" when none of the checked folders exists; Checked lists them all for the
            ' message.
            If hit.Folder = "" Then Throw New IO.DirectoryNotFoundException(
                "none of these SelteTo folders exists: " & String.Join("; ", hit.Checked))
            Dim root As String = hit.Folder
            startedPath = IO.Path.Combine(root, exe)
            ProgramRunner.StartProgram(startedPath, o.ProgramArgs, root, log, "SelteTo", False)
            log.Write("Warning", "LAUNCHER_FAILED_STARTED_ANYWAY",
                "started " & startedPath & " directly, without a check, after the launcher fault above " &
                "(a launcher fault must never stop SelteTo opening; only an unreachable SQL server does).", Nothing, Nothing)
        Catch ex As Exception
            log.Write("Error", "LAUNCHER_FALLBACK_FAILED",
                "the program could not be started directly either (" & ex.GetType().Name & ": " & ex.Message & ").",
                ex.ToString(), Nothing)
            Try
                ' MessageBox.Show can throw when there is no desktop, so it has its own Try.
                MessageBox.Show(
                    "SelteTo could not be started" &
                    If(startedPath = "", "", " from " & startedPath) &
                    " (" & ex.Message.TrimEnd("."c) & ")." & vbCrLf & vbCrLf &
                    "Contact your SelteTo administrator or PRIROBEX support." & vbCrLf & vbCrLf &
                    "The launcher's log: " & log.LogFile,
                    "SelteTo", MessageBoxButtons.OK, MessageBoxIcon.[Error])
            Catch
                ' No GUI either; the log and the exit code stay.
            End Try
        End Try
    End Sub

    ' One command line from the parts, quoted the way Windows splits it.
    Public Function QuoteArgs(args As IEnumerable(Of String)) As String
        Return String.Join(" ", args.Select(
            Function(a)
                Dim result As String
                ' An empty word is quoted as "" so it still counts as an argument instead of
                ' disappearing.
                If a <> "" AndAlso a.IndexOfAny({" "c, ControlChars.Tab, """"c}) < 0 Then
                    result = a
                Else
                    Dim quoted As New Text.StringBuilder("""")
                    Dim backslashes As Integer = 0
                    For Each ch As Char In a
                        If ch = "\"c Then
                            backslashes += 1
                        ElseIf ch = """"c Then
                            ' A quote is escaped as its run of backslashes doubled plus one more,
                            ' then the quote: a\"b becomes "a\\\"b", so the program gets back
                            ' a\"b.
                            quoted.Append("\"c, backslashes * 2 + 1).Append(""""c)
                            backslashes = 0
                        Else
                            ' Backslashes not followed by a quote are taken literally by Windows,
                            ' so they are copied as they are.
                            quoted.Append("\"c, backslashes).Append(ch)
                            backslashes = 0
                        End If
                    Next
                    ' Backslashes at the end are doubled so they don't escape the closing quote:
                    ' C:\My Dir\ becomes "C:\My Dir\\".
                    quoted.Append("\"c, backslashes * 2).Append(""""c)
                    result = quoted.ToString()
                End If
                Return result
            End Function))
    End Function

End Module


' The SQL server and database of the back office, and the login to them.
Public Class ServerDetails
    Public ServerName As String = ""
    Public Database As String = ""
    Public ConnectionString As String = ""
    ' The root folder of the program; "" unknown.
    Public SelteToRootPath As String = ""
    ' Where SelteToRootPath came from.
    Public SelteToRootSource As String = ""
    ' What was noticed on the way to the root; "" none.
    Public SelteToRootNote As String = ""
    ' The login's user; "" unknown.
    Public UserId As String = ""
    ' Not "" when a saved password can no longer be used (the reason, in
    ' plain language).
    Public PasswordProblem As String = ""
    Public ReadOnly Property Describe As String
        Get
            ' With ServerName "SRV" and Database "Shop" this gives "SRV (database Shop)"; with no
            ' database, just "SRV".
            Return ServerName & If(Database = "", "",
                " (database " & Database & ")")
        End Get
    End Property
End Class

' The back office release allowed for this computer: its list of
' components and the list's SHA-256.
Public Class ReleaseInfo
    Public ReleaseId As Integer
    Public Component As String = ""
    Public Version As String = ""
    Public ListText As String = ""
    Public ListSha256 As String = ""
End Class

' What the save-sql-login window needs.
Public Class SqlLoginPrompt
    Public ServerName As String = ""
    Public Database As String = ""
    ' The Windows user the connection would use.
    Public CurrentUser As String = ""
    Public NeedsAdmin As Boolean
    ' Tries a login; Nothing on a good check, else the reason.
    Public Test As Func(Of String, String, String)
    Public Save As Func(Of String, String, String)
End Class

' What is needed to start one of the programs (there is only the back
' office).
Public Class AppTarget
    Public Key As String = ""
    Public Component As String = ""
    ' The folder the program is found in.
    Public Folder As String = ""
    ' The folders looked through before Folder was found.
    Public FoldersChecked As New List(Of String)
    ' The file name of the program in the folder.
    Public Exe As String = ""
    Public CrashPrefix As String = ""
    Public ReadOnly Property ExePath As String
        Get
            ' Gives just Exe when Folder is "".
            Return IO.Path.Combine(Folder, Exe)
        End Get
    End Property
    Public ReadOnly Property DisplayName As String
        Get
            Return "SelteTo (back office)"
        End Get
    End Property
End Class
