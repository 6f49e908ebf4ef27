Imports System.IO
Imports System.Text

''' <summary>
''' The launcher's whole job. It finds the SelteTo server and the
''' program's folder, waits for the server's database (or lets the
''' person enter its login), checks the folder against the server's
''' release and repairs what differs, and then starts the program and
''' watches it for a crash soon after it starts.
'''
''' An error box is shown only when the person cannot go on alone. Each
''' one says in plain words what happened and whom to contact, and the
''' details go into the launcher's log. A question is asked only when
''' the server holds no release to compare with.
''' </summary>
Public Class LaunchFlow

    Public Class Options
        Public Property AppKey As String = "backoffice"
        Public ProgramArgs As String = ""
        Public CheckOnly As Boolean
        Public AfterSelfUpdate As Boolean
        Public DataFolder As String = ""
        Public TestDatabase As String
        Public TestRegistry As String = ""
        Public SaveSqlLoginFile As String = ""
        Public Watch As TimeSpan = TimeSpan.FromMinutes(5)
        Public RawArgs As String() = New String() {}

        Public ReadOnly Property Registry As RegistryPlace
            Get
                Return RegistryPlace.ForTest(TestRegistry)
            End Get
        End Property
    End Class

    Private ReadOnly _o As Options
    Private ReadOnly _ui As ILauncherUi
    Private ReadOnly _log As ILauncherLog
    Private ReadOnly _settings As LauncherSettings
    Private ReadOnly _state As LauncherState
    Private ReadOnly _locator As IServerLocator
    Private ReadOnly _runner As IProgramRunner

    ''' <summary>
    ''' Where the release comes from. It starts as the database's
    ''' file store, and when the launcher's settings allow it and the
    ''' HTTP route answers, a HttpDownloadSource. The server's database
    ''' itself is always _sql.
    ''' </summary>
    Private _source As IReleaseSource
    Private _sql As SqlReleaseSource
    ''' <summary>
    ''' The person answered "Don't start" (or closed the box) when the
    ''' server held no release, so the program is not started.
    ''' </summary>
    Private _startDeclined As Boolean
    ''' <summary>
    ''' Records this PC's launcher, started program and repairs on the
    ''' server once it is reached.
    ''' </summary>
    Private _recorder As ClientRecorder
    ''' <summary>
    ''' Carries the launcher's log files up to the server in the
    ''' background while the program loads.
    ''' </summary>
    Private _logUpload As LogUploader
    ''' <summary>
    ''' Saves the SQL login that the person enters.
    ''' </summary>
    Private ReadOnly _loginStore As SqlLoginStore
    ''' <summary>
    ''' How many boxes were shown this run, so a crash the launcher has
    ''' already said something about gets no second box.
    ''' </summary>
    Private _boxesShown As Integer
    ''' <summary>
    ''' Whether the last crash was silent: the program closed with an
    ''' exit code other than 70 and left no crash report. Such a crash
    ''' is told on screen by the launcher, unless a box was shown since.
    ''' </summary>
    Private _crashSilent As Boolean
    Private _crashExit As Integer?
    Private _boxesAtCrash As Integer
    ''' <summary>
    ''' How many files the repairs of this run have replaced, so the
    ''' check after a crash can tell whether its own repair replaced any.
    ''' </summary>
    Private _lastReplaced As Integer
    ''' <summary>
    ''' What the last EnsureFolder run found.
    ''' </summary>
    Private _lastOutcome As FolderOutcome = FolderOutcome.NotChecked
    ''' <summary>
    ''' The files the repair cap held back, already short enough to
    ''' say in a box.
    ''' </summary>
    Private _cappedNames As String = ""
    ''' <summary>
    ''' Why the folder is being checked: "start" or "crash".
    ''' </summary>
    Private _why As String = "start"
    ''' <summary>
    ''' Whether the warning that the data folder cannot be written has
    ''' already been logged this run.
    ''' </summary>
    Private _stateWarned As Boolean
    ''' <summary>
    ''' The last failed attempt to reach the database, and how many
    ''' attempts have failed so far.
    ''' </summary>
    Private _sqlFailure As ConnectFailure
    Private _sqlTries As Integer
    ''' <summary>
    ''' How long the launcher waits between tries to reach the database,
    ''' and how long the start-anyway question runs.
    ''' </summary>
    Public Shared SqlRetrySeconds As Integer = 30
    Public Shared StartAnywaySeconds As Integer = 60
    ''' <summary>
    ''' How many failed tries go by before the person is offered to
    ''' start the program anyway.
    ''' </summary>
    Public Shared SqlStartAnywayAfterTries As Integer = 2

    Private Enum ConnectResult
        Connected
        GaveUp
        StartAnyway
    End Enum

    ' What one EnsureFolder run found.
    Private Enum FolderOutcome
        NotChecked
        Matched
        Repaired
        Capped
        InUse
        RepairFailed
        NoRelease
        NewerThanServer
    End Enum

    Public Sub New(o As Options, ui As ILauncherUi, log As ILauncherLog)
        Me.New(o, ui, log,
               New ServerLocator(o.TestDatabase, o.Registry),
               New ProgramRunner(log))
    End Sub

    Public Sub New(o As Options, ui As ILauncherUi, log As ILauncherLog,
                   locator As IServerLocator, runner As IProgramRunner)
        _o = o
        _ui = ui
        _log = log
        _settings = LauncherSettings.Load(o.DataFolder)
        _state = New LauncherState(o.DataFolder)
        _locator = locator
        _runner = runner
        _loginStore = New SqlLoginStore(o.Registry, log, o.DataFolder)
    End Sub

    ''' <summary>
    ''' The ways to give the person one box; each is counted.
    ''' </summary>
    Private Sub Warn(text As String)
        _boxesShown += 1
        _ui.Warn(text)
    End Sub

    Private Sub ShowError(text As String)
        _boxesShown += 1
        _ui.ShowError(text)
    End Sub

    ''' <summary>
    ''' The tail of an error box: the path of the launcher's own log,
    ''' so a person can send it when calling for help. Empty if there
    ''' is no log.
    ''' </summary>
    Private Function LogLine() As String
        Dim f As String = ""
        Try
            f = _log.LogFile
        Catch
        End Try
        Return If(String.IsNullOrEmpty(f), "", vbCrLf & vbCrLf & "The launcher's log: " & f)
    End Function

    Public Function Run() As Integer
        Dim version As String =
            Versions.FileVersionOf(
                System.Reflection.Assembly.GetEntryAssembly().Location)
        ' The first line of this session's log: launching started.
        _log.Write("Info", "LAUNCHER_START",
            "SelteTo Launcher " & version & " for '" & _o.AppKey & "'" &
            If(_o.CheckOnly, " (check only)", "") &
            If(_o.AfterSelfUpdate, " (just updated itself)", "") & ".",
            Nothing, LauncherLog.Fields("app", _o.AppKey,
                                        "launcher_version", version,
                                        "check", If(_o.CheckOnly, "yes", Nothing)))

        If _settings.LoadProblem <> "" Then
            ' A log line only, no box: the launcher goes on with its
            ' defaults.
            _log.Write("Warning", "LAUNCHER_SETTINGS_UNREADABLE",
                "settings.json could not be read (" & _settings.LoadProblem &
                "); using the defaults.", Nothing, Nothing)
        End If

        If Environment.GetEnvironmentVariable("SelteTo_LAUNCHER_TEST_FAULT") = "1" Then
            Throw New InvalidOperationException("test fault (SelteTo_LAUNCHER_TEST_FAULT=1)")
        End If

        ' A kept- folder left by an earlier update that could not put
        ' every old file back is reported before anything else.
        Try
            Dim staging = StagingRoot()
            If Directory.Exists(staging) Then
                For Each kept In Directory.GetDirectories(staging, "kept-*")
                    _log.Write("Warning", "LAUNCHER_KEPT_FILES",
                        "an earlier repair could not put every old file back; " &
                        "the old files are kept in " & kept &
                        ". The program folder may be mixed: check it, then delete that folder.",
                        Nothing, Nothing)
                    ' A check-only run shows no box; the log line
                    ' above still goes out.
                    If Not _o.CheckOnly Then
                        Warn("An earlier SelteTo update could not be fully " &
                            "undone. The old files are kept in:" & vbCrLf &
                            kept & vbCrLf & vbCrLf &
                            "Please tell PRIROBEX support. SelteTo will carry on.")
                    End If
                Next
            End If
        Catch
            ' A folder that cannot be looked at is not worth stopping
            ' the launcher for.
        End Try

        Dim problem = ""
        Dim server = _locator.Locate(problem)
        Dim app = ResolveApp(server)

        If app Is Nothing Then
            If Not _o.CheckOnly Then
                ShowError("SelteTo Launcher was started with --app '" & _o.AppKey &
                          "', which is not 'backoffice', so nothing was started." & vbCrLf & vbCrLf &
                          "Check the shortcut, or contact your SelteTo " &
                          "administrator or PRIROBEX support." & LogLine())
            End If
            Return ExitCodes.BadUsage
        End If

        If app.Folder = "" Then Return FolderNotFound(app)

        If server Is Nothing Then
            ' With no server, nothing can be compared: start the
            ' program as it is.
            _log.Write("Warning", "LAUNCHER_NO_SERVER",
                "cannot check " & app.DisplayName & ": " & problem &
                ". Starting it as it is.", Nothing, Nothing)
            If _o.CheckOnly Then Return ExitCodes.Failed
            Warn("SelteTo could not be checked against the server: " &
                 problem & "." & vbCrLf & vbCrLf &
                 app.DisplayName & " will start as it is.")
            Return StartAndWatch(app)
        End If

        Select Case Connect(server)
            Case ConnectResult.GaveUp
                If _o.CheckOnly Then Return ExitCodes.SqlUnreachable
                _log.Write("Warning", "LAUNCHER_SQL_GAVE_UP",
                    "the person closed the wait for " & server.Describe &
                    "; " & app.DisplayName & " was not started.",
                    Nothing, LauncherLog.Fields("app", app.Key,
                                                "reason", _sqlFailure?.Reason.ToString(),
                                                "tries", _sqlTries))
                Return ExitCodes.SqlUnreachable
            Case ConnectResult.StartAnyway
                ' The person chose to start before the database
                ' answered: the program starts as it is, unchecked.
                _log.Write("Warning", "LAUNCHER_START_ANYWAY",
                    app.DisplayName & " starts as it is, unchecked: the " &
                    "person chose Start anyway after " & _sqlTries &
                    " failed tries to reach the SelteTo database on " &
                    server.Describe & " (" & _sqlFailure?.Problem & ").",
                    Nothing, LauncherLog.Fields("app", app.Key, "reason", "sql",
                                                "sql_reason", _sqlFailure?.Reason.ToString(),
                                                "sql_error", _sqlFailure?.Number,
                                                "tries", _sqlTries))
                Return StartAndWatch(app)
        End Select

        ' The database is reached.
        _recorder = New ClientRecorder(server.ConnectionString, _log)

        ' Log files this PC left behind are carried up to the server
        ' while SelteTo loads. A check-only run sends nothing.
        If Not _o.CheckOnly Then
            _logUpload = New LogUploader(server.ConnectionString, _o.DataFolder,
                LogUploader.IsThisPc(server.ServerName), _log)
        End If

        ' A check-only run only says whether the server holds a newer
        ' launcher than this one.
        If _o.CheckOnly Then
            Dim newer = New SelfUpdater(_source, _log, Nothing).NewerOnServer()
            If newer <> "" Then
                _log.Write("Info", "LAUNCHER_CHECK_NEWER_LAUNCHER",
                    "the server holds launcher " & newer & ", newer than this one (" & version &
                    "); a normal start updates itself first, then checks " & app.DisplayName & ".",
                    Nothing, LauncherLog.Fields("server_launcher", newer, "launcher_version", version))
                Return ExitCodes.NewerLauncherOnServer
            End If
        End If

        ' Leftovers of an earlier self-update are cleaned up, and a
        ' newer launcher on the server replaces this one first.
        If Not _o.CheckOnly Then
            Dim updater = New SelfUpdater(_source, _log, Nothing)
            updater.CleanUpOld()
            If Not _o.AfterSelfUpdate AndAlso
               updater.Run(_o.RawArgs) = SelfUpdater.Outcome.Restarted Then
                Return ExitCodes.Ok
            End If
            ' The launcher's own line on the server, with its version.
            _recorder.Record(ClientRecorder.LauncherAppType, version)
        End If

        ' The program's folder is checked against the server's release
        ' before it starts, and repaired where it differs.
        Dim code = EnsureFolder(app, "start")
        If _o.CheckOnly Then Return code

        ' The person answered "Don't start" to the no-release question.
        If _startDeclined Then Return code

        ' The started program's component and build.
        Dim pcVersion = Versions.FileVersionOf(app.ExePath)
        If pcVersion <> "" Then
            _recorder.Record(ClientRecorder.StartedAppType(app.Component), pcVersion)
        End If

        Dim started = StartAndWatch(app)

        ' A few seconds for the background log upload to finish; the
        ' rest goes on the next start.
        If _logUpload IsNot Nothing Then
            _logUpload.WaitBriefly(TimeSpan.FromSeconds(5))
        End If

        Return started
    End Function

    ''' <summary>
    ''' Closes the progress box, starts the program and watches it. A
    ''' crash soon after the start has the folder checked again; a
    ''' folder that was repaired gets the program started once more.
    ''' </summary>
    Private Function StartAndWatch(app As AppTarget) As Integer
        _ui.Finish()
        If _logUpload IsNot Nothing Then _logUpload.StartInBackground()
        Select Case _runner.StartAndWatch(app, _o.ProgramArgs, _o.Watch)
            Case RunOutcome.StartFailed
                Return StartFailed(app)

            Case RunOutcome.Crashed
                Dim code = _runner.LastExitCode
                _crashSilent = SilentCrash(_runner)
                _crashExit = code
                _boxesAtCrash = _boxesShown
                Dim exitCodeText = ExitText(code)
                _log.Write("Warning", "LAUNCHER_CRASH_DETECTED",
                    app.DisplayName & " closed abnormally within " & CInt(_o.Watch.TotalMinutes) &
                    " minute(s) of starting (exit code " & exitCodeText &
                    If(_runner.LastCrashReport <> "", ", crash report " & _runner.LastCrashReport, "") &
                    "). Checking its files.", Nothing,
                    LauncherLog.Fields("app", app.Key, "exit_code", code,
                                       "crash_report",
                                       If(_runner.LastCrashReport = "", Nothing, Path.GetFileName(_runner.LastCrashReport))))

                ' Without a reachable server no files can be checked.
                If _source Is Nothing Then
                    _lastOutcome = FolderOutcome.NotChecked
                    Return CrashNotRestarted(app, "the server could not be found or reached, so its files could not be checked")
                End If

                ' Only a repair made by this check restarts the program.
                Dim prior = _lastReplaced
                EnsureFolder(app, "crash")

                If _lastOutcome = FolderOutcome.Repaired AndAlso _lastReplaced > prior Then
                    _log.Write("Info", "LAUNCHER_RESTARTING",
                               app.DisplayName & " was repaired after its crash; starting it once more.",
                               Nothing, Nothing)
                    _ui.Finish()
                    Dim second = _runner.StartAndWatch(app, _o.ProgramArgs, _o.Watch)
                    If second = RunOutcome.StartFailed Then Return StartFailed(app)
                    If second = RunOutcome.Crashed Then
                        _log.Write("Error", "LAUNCHER_CRASHED_AGAIN",
                            app.DisplayName & " crashed again after the repair (exit code " &
                            ExitText(_runner.LastExitCode) &
                            "). Not restarted again; its crash report says why.", Nothing, Nothing)
                        _crashSilent = SilentCrash(_runner)
                        _crashExit = _runner.LastExitCode
                        _boxesAtCrash = _boxesShown
                        TellSilentCrash(app, "It had just been repaired after an earlier crash, " &
                                             "so it was not started again.")
                        Return ExitCodes.Failed
                    End If
                    Return ExitCodes.Ok ' Started again and running
                End If

                ' Nothing was repaired, so the launcher does not start
                ' the same program again.
                Select Case _lastOutcome
                    Case FolderOutcome.Matched
                        _log.Write("Info", "LAUNCHER_CRASH_FILES_OK",
                            "after the crash, " & app.DisplayName & "'s files matched the server's release, " &
                            "so it was not restarted. Its own crash box and report say what happened.",
                            Nothing, LauncherLog.Fields("app", app.Key))
                        TellSilentCrash(app, "Its files match the server's, so it was not started again.")
                        Return ExitCodes.Failed
                    Case FolderOutcome.Capped
                        Return CrashNotRestarted(app, "the repair cap blocked the repair (" &
                            _cappedNames & " already replaced " & LauncherState.MaxReplacementsPerDay & " times in the last 24 hours)")
                    Case FolderOutcome.InUse
                        Return CrashNotRestarted(app, "its folder was in use, so no file was replaced")
                    Case FolderOutcome.RepairFailed
                        Return CrashNotRestarted(app, "the repair failed")
                    Case FolderOutcome.NoRelease
                        Return CrashNotRestarted(app, "the server holds no release to compare its files with")
                    Case FolderOutcome.NewerThanServer
                        Return CrashNotRestarted(app, "this PC's copy is newer than the server's release, " &
                                                       "and the launcher never downgrades")
                    Case FolderOutcome.Repaired
                        Return CrashNotRestarted(app, "the repair replaced no file")
                    Case Else
                        Return CrashNotRestarted(app, "the server's release could not be read or used")
                End Select

            Case Else
                Return ExitCodes.Ok ' Started and still running
        End Select
    End Function

    ''' <summary>
    ''' A crash is silent when the program closed with an exit code
    ''' other than 70 and left no crash report of its own.
    ''' </summary>
    Private Shared Function SilentCrash(r As IProgramRunner) As Boolean
        Return r.LastExitCode.HasValue AndAlso
               r.LastExitCode.Value <> ProgramRunner.CrashExitCode AndAlso
               r.LastCrashReport = ""
    End Function

    Private Sub TellSilentCrash(app As AppTarget, why As String)
        If _o.CheckOnly OrElse Not _crashSilent OrElse
           _boxesShown <> _boxesAtCrash Then Return

        _log.Write("Info", "LAUNCHER_CRASH_SHOWN",
            app.DisplayName & " closed with exit code " & ExitText(_crashExit) &
            " and no box of its own; the launcher said so on screen.",
            Nothing, LauncherLog.Fields("app", app.Key, "exit_code", _crashExit))
        ShowError(app.DisplayName & " closed unexpectedly soon after it started (exit code " &
                  ExitText(_crashExit) & "), before SelteTo could show an error of its own." &
                  vbCrLf & vbCrLf & why & vbCrLf & vbCrLf &
                  "Try starting it again. If it keeps happening, contact your SelteTo " &
                  "administrator or PRIROBEX support." & LogLine())
    End Sub

    Private Function StartFailed(app As AppTarget) As Integer
        If _o.CheckOnly Then Return ExitCodes.Failed
        ' Windows did not start the program at all. The box says why,
        ' and whether the .exe is missing from this and the other
        ' folders that were checked.
        Dim fnf = True
        Try
            fnf = Not File.Exists(app.ExePath)
        Catch
        End Try
        Dim why = (If(String.IsNullOrEmpty(_runner.StartProblem),
                      If(fnf, app.Exe & " is not in " & app.Folder, "Windows did not say why"),
                      _runner.StartProblem)).TrimEnd("."c)
        Dim elsewhere = app.FoldersChecked.Where(
            Function(f) Not String.Equals(f, app.Folder, StringComparison.OrdinalIgnoreCase)) _
                .ToList()
        Dim head = If(fnf, "SELTETO CANNOT START: " & app.Exe & " was not found on this PC." & vbCrLf & vbCrLf, "") &
            app.DisplayName & " could not be started from this folder:" & vbCrLf &
            app.Folder & vbCrLf & vbCrLf &
            "Why: " & why & "." & vbCrLf & vbCrLf
        ShowError(head &
            If(fnf AndAlso elsewhere.Count > 0,
               "It is not in these folders either:" & vbCrLf &
                   String.Join(vbCrLf, elsewhere.Select(Function(f) "   " & f)) & vbCrLf & vbCrLf,
               "") &
            If(fnf, "SelteTo is not set up on this PC: contact your SelteTo " &
                    "administrator or PRIROBEX support.",
                    "Contact your SelteTo administrator or PRIROBEX support.") & LogLine())
        Return ExitCodes.Failed
    End Function

    Private Function CrashNotRestarted(app As AppTarget, why As String) As Integer
        _log.Write("Warning", "LAUNCHER_CRASH_NOT_REPAIRED",
            "after the crash, " & app.DisplayName & " was not repaired: " & why &
            ". It was not restarted. Its own crash box and report say what happened.",
            Nothing, LauncherLog.Fields("app", app.Key, "outcome", _lastOutcome.ToString()))
        ' A silent crash is also told on screen.
        TellSilentCrash(app, "It was not started again: " & why & ".")
        Return ExitCodes.Failed
    End Function

    Private Sub NoRelease(app As AppTarget, why As String)
        Dim r = If(_sql Is Nothing,
                   New NoReleaseInfo With {.Problem = "no SQL source"},
                   _sql.WhyNoRelease(app.Component))
        Dim who As String
        Dim screen As String
        Select Case r.Reason
            Case NoReleaseReason.NoStore
                who = "the server's database has no client file store " &
                      "(no dbo.FileStoreReleases table: its SQL script has not been run there)"
                screen = "The SelteTo server is not set up to send updates to this PC. " &
                         "Its upgrade may not have finished."
            Case NoReleaseReason.Loading
                who = "the SelteTo Service on the server is storing " & app.Component &
                      " " & r.Version & " now (since " &
                      r.SinceUtc.ToLocalTime().ToString("HH:mm") & ")"
                screen = "The SelteTo server is still getting the update ready for this PC. " &
                         "Try again in a few minutes."
            Case NoReleaseReason.Empty
                who = "the server's client file store holds no release of " & app.Component &
                      ". The SelteTo Service fills it when it starts, so " &
                      "check that it is running on the server; if it is, its AppLog's " &
                      "CLIENT_STORE_ line says why it stored nothing"
                screen = "The SelteTo server has no update ready for this PC. " &
                         "This usually means the SelteTo Service on the server is not running."
            Case Else
                who = "the server holds no release of " & app.Component &
                      " (why could not be read: " & r.Problem & ")"
                screen = "The SelteTo server has no update ready for this PC."
        End Select
        _log.Write("Warning", "LAUNCHER_NO_RELEASE", who & ".", Nothing,
            LauncherLog.Fields("component", app.Component, "reason", r.Reason.ToString(),
                               "version", If(r.Version = "", Nothing, r.Version)))
        ' At a start, the person is asked whether to start the program
        ' as it is. A check-only run asks nothing.
        Dim compare = CompareWithServerExe(app)
        If Not _o.CheckOnly AndAlso why = "start" Then
            Dim go = _ui.AskStartAnyway(
                app.DisplayName & " could not be checked for updates." & vbCrLf & vbCrLf &
                screen &
                If(compare = "", "", vbCrLf & vbCrLf & compare) &
                If(r.Reason = NoReleaseReason.Loading, "",
                   vbCrLf & vbCrLf & "Please tell your SelteTo administrator or PRIROBEX support.") &
                vbCrLf & vbCrLf & "Start " & app.DisplayName & " anyway, as it is?",
                StartAnywaySeconds)
            If go = StartChoice.DontStart OrElse go = StartChoice.Closed Then
                _startDeclined = True
                _log.Write("Warning", "LAUNCHER_NOT_STARTED",
                    app.DisplayName & " was not started: the person " &
                    If(go = StartChoice.DontStart, "pressed Don't start", "closed the box") &
                    " after the server held no release.",
                    Nothing, LauncherLog.Fields("app", app.Key, "reason", "no_release", "choice", go.ToString()))
            Else
                _log.Write("Info", "LAUNCHER_START_ANYWAY",
                    app.DisplayName & " starts as it is, unchecked (" &
                    If(go = StartChoice.Start, "the person chose Start anyway",
                       "nobody answered the box within " & StartAnywaySeconds & " s") & ").",
                    Nothing, LauncherLog.Fields("app", app.Key, "reason", "no_release", "choice", go.ToString()))
            End If
        End If
    End Sub

    Private Function CompareWithServerExe(app As AppTarget) As String
        If _sql Is Nothing Then Return ""
        Try
            Dim at As DateTime, reason = ""
            Dim serverVer = _sql.ServerExeVersion(at, reason)
            Dim pcVer = Versions.FileVersionOf(app.ExePath)
            If serverVer = "" OrElse pcVer = "" Then
                _log.Write("Info", "LAUNCHER_VERSION_UNKNOWN",
                    "this PC's " & app.Exe & " could not be compared with the server's: " &
                    If(pcVer = "", "there is no " & app.ExePath, reason) & ".",
                    Nothing, LauncherLog.Fields("app", app.Key,
                                                "pc_version", If(pcVer = "", Nothing, pcVer),
                                                "server_version", If(serverVer = "", Nothing, serverVer)))
                Return ""
            End If
            Dim known As Boolean
            Dim order = Versions.CompareBuild(pcVer, serverVer, known)
            Dim whenText = If(at = Nothing, "",
                              " (recorded by the SelteTo service at " &
                              at.ToString("d MMM yyyy HH:mm") & ")")
            Dim fields = LauncherLog.Fields("app", app.Key, "pc_version", pcVer,
                                            "server_version", serverVer,
                                            "result", If(Not known, "unknown",
                                                         If(order = 0, "same",
                                                            If(order < 0, "older", "newer"))))
            If Not known Then
                _log.Write("Info", "LAUNCHER_VERSION_UNKNOWN",
                    "this PC's " & app.Exe & " (" & pcVer &
                    ") and the server's (" & serverVer & ") are not both versions; not compared.",
                    Nothing, fields)
                Return ""
            ElseIf order = 0 Then
                _log.Write("Info", "LAUNCHER_VERSION_SAME",
                    "this PC's " & app.Exe & " " & pcVer & " is the same build as the server's " &
                    serverVer & whenText & ".", Nothing, fields)
                Return "This PC's SelteTo (" & Versions.ShortVersion(pcVer) &
                       ") is the same version as the server's."
            ElseIf order < 0 Then
                _log.Write("Warning", "LAUNCHER_VERSION_OLDER",
                    "this PC's " & app.Exe & " " & pcVer & " is OLDER than the server's " &
                    serverVer & whenText & ", and cannot be updated until the server's file " &
                    "store holds a release.", Nothing, fields)
                Return "This PC's SelteTo (" & Versions.ShortVersion(pcVer) &
                       ") is OLDER than the server's (" & Versions.ShortVersion(serverVer) & ")."
            Else
                _log.Write("Warning", "LAUNCHER_VERSION_NEWER",
                    "this PC's " & app.Exe & " " & pcVer & " is NEWER than the server's " &
                    serverVer & whenText & ".", Nothing, fields)
                Return "This PC's SelteTo (" & Versions.ShortVersion(pcVer) &
                       ") is NEWER than the server's (" & Versions.ShortVersion(serverVer) & ")."
            End If
        Catch ex As Exception
            _log.Write("Info", "LAUNCHER_VERSION_UNKNOWN",
                "this PC's " & app.Exe & " could not be compared with the server's (" &
                ex.GetType().Name & ": " & SqlReleaseSource.FirstLine(ex.Message) & ").",
                Nothing, Nothing)
            Return ""
        End Try
    End Function

    Private Shared Function Names(files As List(Of String), max As Integer) As String
        Dim shown = files.Take(max).ToList()
        Return String.Join(", ", shown) &
               If(files.Count > max, " and " & (files.Count - max) & " more", "")
    End Function

    ''' <summary>
    ''' Checks one program's folder against the server's release,
    ''' replaces what does not match, and writes every step into the
    ''' launcher's log. Returns 0 when the folder matches or was
    ''' repaired, 4 when a check-only run found differences, 5 when this
    ''' PC's program is newer than the server's, 6 when the server holds
    ''' no release, 7 when the file list is newer than this launcher
    ''' understands, and 1 on any other problem.
    ''' </summary>
    Private Function EnsureFolder(app As AppTarget, why As String) As Integer
        _why = why
        _lastOutcome = FolderOutcome.NotChecked
        Dim rel As ReleaseInfo
        Try
            rel = _source.CurrentRelease(app.Component)
        Catch ex As Exception
            Return WarnAndStart(app, "LAUNCHER_REPAIR_FAILED",
                "the server's release of " & app.Component &
                " could not be read (" & SqlReleaseSource.FirstLine(ex.Message) & ")",
                ex.ToString(), ExitCodes.Failed,
                "SelteTo could not read the update information from the server, " &
                "so " & app.DisplayName & " was not checked")
        End Try

        If rel Is Nothing Then
            ' No release at all for this program on the server.
            _lastOutcome = FolderOutcome.NoRelease
            NoRelease(app, why)
            Return ExitCodes.NoRelease
        End If

        Dim list As FileListFormat
        Try
            ' The list must match its own hash before it is used. A
            ' list in a newer format than this launcher understands is
            ' told apart from a broken one.
            If FileListFormat.TextSha256(rel.ListText) <> rel.ListSha256 Then
                Throw New FileListFormat.UnreadableListException(
                    "the list does not match its ListSha256", False)
            End If
            list = FileListFormat.Parse(rel.ListText)
        Catch ex As FileListFormat.UnreadableListException
            Return WarnAndStart(app,
                If(ex.IsNewerFormat, "LAUNCHER_FORMAT_UNKNOWN", "LAUNCHER_LIST_UNREADABLE"),
                "the server's file list for " & app.Component & " " & rel.Version &
                " cannot be used (" & ex.Message & ")",
                Nothing, If(ex.IsNewerFormat, 7, 1),
                If(ex.IsNewerFormat,
                   "SelteTo's update information on the server is newer than this " &
                       "launcher understands, so " & app.DisplayName & " was not checked",
                   "SelteTo's update information on the server could not be read (" &
                       "details are in the launcher's log), so " & app.DisplayName & " was not checked"))
        End Try

        ' A program newer than the server's release is never
        ' downgraded.
        Dim pcVer = Versions.FileVersionOf(app.ExePath)
        Dim known As Boolean
        Dim cmp = Versions.CompareBuild(pcVer, rel.Version, known)
        If known AndAlso cmp > 0 Then
            _log.Write("Warning", "LAUNCHER_NEWER_THAN_SERVER",
                app.DisplayName & " on this PC (" & pcVer & ") is NEWER than the server's (" &
                rel.Version & "); nothing changed.", Nothing,
                LauncherLog.Fields("app", app.Key, "pc_version", pcVer,
                                   "server_version", rel.Version))
            If Not _o.CheckOnly AndAlso why = "start" Then
                Warn(app.DisplayName & " on this PC is version " & Versions.ShortVersion(pcVer) &
                     ", which is NEWER than the server's (" & Versions.ShortVersion(rel.Version) & ")." & vbCrLf & vbCrLf &
                     "The server may be part-way through an upgrade. If SelteTo misbehaves, " &
                     "contact PRIROBEX support." & vbCrLf & vbCrLf &
                     app.DisplayName & " will start now.")
            End If
            _lastOutcome = FolderOutcome.NewerThanServer
            Return ExitCodes.NewerThanServer
        End If

        Dim inspector = New FolderInspector()
        Dim result = inspector.Compare(app.Folder, list)
        If result.Needed.Count = 0 Then
            ' The files match; the folder's own file list is rewritten
            ' if it differs from the release's.
            Dim listFile = Path.Combine(app.Folder, "SelteTo.files.sha256")
            Dim same = File.Exists(listFile) AndAlso SafeRead(listFile) = rel.ListText
            If Not same AndAlso Not _o.CheckOnly Then
                Dim r = New FolderRepairer(_source, StagingRoot(), _ui)
                r.WriteListOnly(app.Folder, rel)
            End If
            _log.Write("Info", "LAUNCHER_UP_TO_DATE",
                app.DisplayName & " matches the server's " & rel.Version & " (" &
                list.Entries.Count & " files checked in " &
                result.Elapsed.TotalSeconds.ToString("0.0") & " s)" &
                If(same, "", "; its file list was rewritten") & ".", Nothing,
                LauncherLog.Fields("app", app.Key, "version", rel.Version,
                                   "files", list.Entries.Count,
                                   "seconds", result.Elapsed.TotalSeconds.ToString("0.0")))
            _lastOutcome = FolderOutcome.Matched
            Return ExitCodes.Ok
        End If

        Dim relation = If(known AndAlso cmp < 0, "older than", "the same release as")
        _log.Write("Info", "LAUNCHER_FOLDER_DIFFERS",
            app.DisplayName & " (" & If(pcVer = "", "no exe", pcVer) & ", " & relation &
            " the server's " & rel.Version & "): " & result.Summary() &
            " of " & list.Entries.Count & " (" & result.Names(20) & ").", Nothing,
            LauncherLog.Fields("app", app.Key,
                               "pc_version", pcVer, "server_version", rel.Version,
                               "needed", result.Needed.Count, "differ", result.Differ,
                               "missing", result.Missing, "unreadable", result.Unreadable,
                               "why", why))

        If _o.CheckOnly Then Return ExitCodes.WouldRepair

        Dim needed = result.Needed.Select(Function(e) e.RelPath).ToList()
        Dim capped = _state.CappedFiles(app.Component, needed)
        If _state.ReadProblem <> "" Then
            _log.Write("Warning", "LAUNCHER_STATE_UNREADABLE",
                       "state.json could not be read (" & _state.ReadProblem &
                       "); the repair cap counts from nothing.", Nothing, Nothing)
        End If
        If capped.Count > 0 Then
            ' These files keep coming back after being replaced: a
            ' repair loop. Nothing is replaced this time.
            _lastOutcome = FolderOutcome.Capped
            _cappedNames = Names(capped, 5)
            Return WarnAndStart(app, "LAUNCHER_REPAIR_CAPPED",
                app.DisplayName & " needs " & needed.Count & " file(s) replaced, but " & _cappedNames &
                If(capped.Count = 1, " has", " have") & " already been replaced " & LauncherState.MaxReplacementsPerDay &
                " times in the last 24 hours and keep" & If(capped.Count = 1, "s", "") &
                " coming back, so nothing was replaced (something on this PC, or a broken copy" &
                " on the server, keeps changing " & If(capped.Count = 1, "it", "them") & "; a repair must not loop)",
                Nothing, ExitCodes.Failed,
                "SelteTo has already replaced " & If(capped.Count = 1, "this file ", "these files ") &
                    LauncherState.MaxReplacementsPerDay & " times today and " & If(capped.Count = 1, "it keeps", "they keep") &
                    " changing back:" & vbCrLf & _cappedNames & vbCrLf & vbCrLf & "Nothing was replaced this time",
                LauncherLog.Fields("app", app.Key, "why", _why,
                                   "capped_files", String.Join("|", capped),
                                   "needed", needed.Count))
        End If

        ' A program running from this folder holds its files open: the
        ' launcher closes no program, and the files are replaced at a
        ' start when nothing runs from the folder.
        Dim inUseBy = RunningFrom(app)
        If inUseBy <> "" Then
            _lastOutcome = FolderOutcome.InUse
            _log.Write("Warning", "LAUNCHER_IN_USE",
                app.DisplayName & "'s folder is in use (" & inUseBy &
                "), so its files are not replaced now; they will be at a start when nothing runs " &
                "from it.",
                Nothing, LauncherLog.Fields("app", app.Key))
            Return ExitCodes.Ok
        End If

        ' The replacement is counted for the repair cap before it is
        ' made.
        If Not _state.NoteReplaced(app.Component, needed) Then
            StateUnwritable("state.json could not be written (" & _state.SaveProblem & ")")
        End If

        Dim watch = Stopwatch.StartNew()
        Dim repair = New FolderRepairer(_source, StagingRoot(), _ui) _
            .Repair(app.Folder, rel, result.Needed, app.DisplayName)
        If repair.StagingUnwritable Then StateUnwritable(repair.Problem)
        If Not repair.Ok Then
            ' The details stay in the launcher's log; the box says it
            ' in plain words.
            _lastOutcome = FolderOutcome.RepairFailed
            Return WarnAndStart(app, "LAUNCHER_REPAIR_FAILED",
                app.DisplayName & " could not be updated to " & rel.Version &
                ": " & repair.Problem, repair.Detail, ExitCodes.Failed,
                app.DisplayName & " could not be updated to " & Versions.ShortVersion(rel.Version) &
                    If(repair.Problem.Contains("SelteTo.update.lock"),
                       " because another program was updating it at the same time", "") &
                    " (the details are in the launcher's log)")
        End If

        _lastReplaced += repair.Replaced
        _lastOutcome = FolderOutcome.Repaired
        _log.Write("Info", "LAUNCHER_REPAIRED",
            app.DisplayName & " updated from " & If(pcVer = "", "(no exe)", pcVer) &
            " to " & rel.Version & ": " & repair.Replaced & " file(s), " &
            repair.Bytes \ 1024 & " KB downloaded over " & _source.Name & " in " &
            watch.Elapsed.TotalSeconds.ToString("0.0") & " s.", Nothing,
            LauncherLog.Fields("app", app.Key, "from", pcVer, "to", rel.Version,
                               "files", repair.Replaced, "kb", repair.Bytes \ 1024,
                               "seconds", watch.Elapsed.TotalSeconds.ToString("0.0"),
                               "source", _source.Name, "why", why))
        ' The repair is recorded on the server with its build and file
        ' count.
        _recorder.Record(ClientRecorder.RepairAppType(app.Component),
                         rel.Version & " (" & repair.Replaced & " files)")
        Return ExitCodes.Ok
    End Function

    ''' <summary>
    ''' A data folder that cannot be written stops no work; it is
    ''' logged once per run.
    ''' </summary>
    Private Sub StateUnwritable(why As String)
        If Not _stateWarned Then
            _stateWarned = True
            _log.Write("Warning", "LAUNCHER_STATE_UNWRITABLE",
                "the launcher cannot write its data folder " & _o.DataFolder & ": " & why &
                ". The repair cap cannot count repairs until it can; running the one-time " &
                "installer again restores the folder's rights.", Nothing, LauncherLog.Fields("data_folder", _o.DataFolder))
        End If
    End Sub

    ''' <summary>
    ''' A warning with its own words for the launcher's log and the
    ''' box: the program starts as it is, and the given code is
    ''' returned.
    ''' </summary>
    Private Function WarnAndStart(app As AppTarget, code As String, message As String,
                                  detail As String, checkCode As Integer,
                                  Optional screen As String = Nothing,
                                  Optional fields As String = Nothing) As Integer
        Dim crashed As Boolean = (_why = "crash")
        Dim after = If(crashed,
                       " It is not started again.",
                       " " & app.DisplayName & " starts as it is.")
        _log.Write("Warning", code, message & "." & after, detail,
                   If(fields, LauncherLog.Fields("app", app.Key, "why", _why)))
        If Not _o.CheckOnly Then
            Warn(If(screen, message) & "." & vbCrLf & vbCrLf &
                 If(crashed,
                    app.DisplayName & " closed because of an error and has not been restarted. " &
                        "Contact PRIROBEX support if it keeps happening.",
                    app.DisplayName & " will start as it is. If it does not work, contact PRIROBEX support."))
        End If
        Return checkCode
    End Function

    Private Function Connect(server As ServerDetails) As ConnectResult
        Dim source = New SqlReleaseSource(server.ConnectionString)
        Dim since = DateTime.Now
        Dim failing = False
        Do
            _ui.Status("Connecting to the SelteTo server " & server.ServerName & "...")
            Dim wrong = source.TryConnect()
            If wrong Is Nothing Then Exit Do
            _sqlTries += 1
            If Not failing OrElse wrong.Reason <> _sqlFailure.Reason Then
                _log.Write("Warning", "LAUNCHER_SQL_WAIT",
                    "cannot reach the SelteTo database on " & server.Describe &
                    " (" & wrong.Problem & "; " & wrong.Reason.ToString() &
                    If(wrong.NeedsSettingsChange, ", which a retry cannot fix", "") &
                    If(wrong.Reason = SqlFailReason.LoginRefused AndAlso server.PasswordProblem <> "",
                       "; " & server.PasswordProblem, "") & ")" &
                    If(failing, ", after " & (_sqlTries - 1) & " earlier failed tries", "") &
                    ". Waiting and retrying every " & SqlRetrySeconds & " s.", Nothing,
                    LauncherLog.Fields("server", server.ServerName, "database", server.Database,
                                       "reason", wrong.Reason.ToString(),
                                       "sql_error", wrong.Number, "tries", _sqlTries))
                failing = True
            End If
            _sqlFailure = wrong

            If _o.CheckOnly Then Return ConnectResult.GaveUp

            Select Case _ui.WaitBeforeRetry(SqlWaitText(server, wrong),
                                            SqlRetrySeconds,
                                            _sqlTries >= SqlStartAnywayAfterTries,
                                            wrong.Reason = SqlFailReason.LoginRefused)
                Case WaitChoice.Close
                    Return ConnectResult.GaveUp
                Case WaitChoice.StartAnyway
                    Return ConnectResult.StartAnyway
                Case WaitChoice.EnterLogin
                    If EnterLogin(server) Then
                        source = New SqlReleaseSource(server.ConnectionString)
                    End If
            End Select
        Loop

        If failing Then
            _log.Write("Info", "LAUNCHER_SQL_BACK",
                "the SelteTo database answered after " &
                CInt((DateTime.Now - since).TotalSeconds) & " s.", Nothing,
                LauncherLog.Fields("waited_sec", CInt((DateTime.Now - since).TotalSeconds)))
        End If

        _source = source
        _sql = source

        ' When the launcher's settings turn it on and the route
        ' answers, files come over HTTP; otherwise over SQL. _sql stays
        ' the database's own source.
        If _settings.HttpEnabled AndAlso _settings.HttpBaseUrl <> "" Then
            Dim http = New HttpReleaseSource(_settings.HttpBaseUrl)
            Dim why = ""
            If http.CanConnect(why) Then
                _source = New HttpDownloadSource(source, http, _log)
            Else
                _log.Write("Info", "LAUNCHER_HTTP_UNAVAILABLE",
                    "the HTTP route " & _settings.HttpBaseUrl & " did not answer (" & why &
                    "); files come over SQL.", Nothing, Nothing)
            End If
        End If
        Return ConnectResult.Connected
    End Function

    ''' <summary>
    ''' The wait screen in plain words: why the server cannot be
    ''' reached, which server and database this PC uses, and whether a
    ''' retry can help.
    ''' </summary>
    Public Shared Function SqlWaitText(server As ServerDetails, failure As ConnectFailure) As String
        Dim where = server.ServerName
        Return PlainReason(server, failure) & vbCrLf & vbCrLf &
            "This PC is set to use " & where & ", database " & server.Database & "." &
            If(failure.NeedsSettingsChange,
               vbCrLf & vbCrLf &
               "Retrying won't fix this: the settings on this PC or the server need " &
               "changing.", "")
    End Function

    ''' <summary>
    ''' Why the database could not be reached, in plain words.
    ''' </summary>
    Public Shared Function PlainReason(server As ServerDetails, failure As ConnectFailure) As String
        Dim where = server.ServerName
        Select Case failure.Reason
            Case SqlFailReason.LoginRefused
                Return "The server " & where & " refused SelteTo's sign-in. This PC's " &
                       "saved SQL login or password doesn't match the server's."
            Case SqlFailReason.NoDatabase
                Return "The server " & where & " has no " & server.Database & " database."
            Case SqlFailReason.NotAnswering
                Return "The server " & where & " isn't answering. Check the server PC is on " &
                       "and SelteTo's SQL Server is running."
            Case SqlFailReason.TimedOut
                Return "No reply from " & where & " in " & ServerLocator.ConnectTimeoutSeconds & " s."
            Case Else
                Return "Can't reach the SelteTo server " & where & ": " &
                       If(failure.FirstLine = "", failure.Problem, failure.FirstLine)
        End Select
    End Function

    ''' <summary>
    ''' Lets the person enter the SQL login. True only if a working
    ''' login was saved and the server's settings were read again with
    ''' it.
    ''' </summary>
    Private Function EnterLogin(server As ServerDetails) As Boolean
        Dim needsAdmin = Not _loginStore.CanWriteDirectly()
        _log.Write("Info", "LAUNCHER_SQL_LOGIN_OPENED",
            "the person opened the SQL login box for " & server.Describe &
            If(needsAdmin, "; saving will need the Windows administrator prompt", "") & ".", Nothing,
            LauncherLog.Fields("server", server.ServerName, "database", server.Database,
                               "needs_admin", If(needsAdmin, "yes", "no")))
        Dim prompt As New SqlLoginPrompt With {
            .ServerName = server.ServerName,
            .Database = server.Database,
            .CurrentUser = server.UserId,
            .NeedsAdmin = needsAdmin,
            .Test = Function(user, password) TestLogin(server, user, password, "test"),
            .Save = Function(user, password) SaveLogin(server, user, password)
        }
        If Not _ui.AskSqlLogin(prompt) Then
            _log.Write("Info", "LAUNCHER_SQL_LOGIN_CLOSED",
                       "the SQL login box was closed without saving; still waiting for " & server.Describe & ".",
                       Nothing, Nothing)
            Return False
        End If
        ' A working login was saved: the server's settings are read
        ' again with it.
        Dim problem = ""
        Dim fresh = _locator.Locate(problem)
        If fresh Is Nothing Then
            _log.Write("Warning", "LAUNCHER_SQL_LOGIN_REREAD_FAILED",
                "the SQL login was saved, but the settings could not be read again (" & problem &
                "); still waiting with the old ones.", Nothing, Nothing)
            Return False
        End If
        server.ConnectionString = fresh.ConnectionString
        server.UserId = fresh.UserId
        server.PasswordProblem = fresh.PasswordProblem
        Return True
    End Function

    ''' <summary>
    ''' Tries a login against the server and logs the result (the user
    ''' name, never the password). Returns "" when it signs in, else
    ''' the reason in plain words.
    ''' </summary>
    Private Function TestLogin(server As ServerDetails, user As String, password As String,
                               purpose As String) As String
        Dim wrong = New SqlReleaseSource(
            ServerLocator.BuildConnectionString(server.ServerName, server.Database,
                                                user, password)).TryConnect()
        _log.Write(If(wrong Is Nothing, "Info", "Warning"),
            "LAUNCHER_SQL_LOGIN_TEST",
            "the SQL login '" & user & "' " &
            If(wrong Is Nothing, "signed in to " & server.Describe,
               "did not sign in to " & server.Describe & " (" & wrong.Problem & ")") &
            If(purpose = "save", ", before saving.", "."), Nothing,
            LauncherLog.Fields("user", user, "result", If(wrong Is Nothing, "ok", wrong.Reason.ToString()),
                               "sql_error", If(wrong Is Nothing, Nothing, wrong.Number), "for", purpose))
        If wrong Is Nothing Then Return ""
        If wrong.Reason = SqlFailReason.LoginRefused Then
            Return "The server refused this login name or password."
        End If
        Return PlainReason(server, wrong)
    End Function

    ''' <summary>
    ''' Saves a login only after it has signed in. Returns "" when it
    ''' was saved, else the reason.
    ''' </summary>
    Private Function SaveLogin(server As ServerDetails, user As String, password As String) As String
        Dim wrong = TestLogin(server, user, password, "save")
        If wrong <> "" Then Return wrong

        Dim how = ""
        wrong = _loginStore.Save(user, password, how)
        If wrong = "" Then
            _log.Write("Info", "LAUNCHER_SQL_LOGIN_SAVED",
                "the SQL login for " & server.Describe & " was saved as '" & user & "' (it was '" &
                server.UserId & "')" &
                If(how = "administrator", ", through the Windows administrator prompt", "") &
                ". Trying the server again now.", Nothing, LauncherLog.Fields("user", user, "was", server.UserId, "how", how))
        Else
            _log.Write("Warning", "LAUNCHER_SQL_LOGIN_NOT_SAVED",
                "the SQL login '" & user & "' signs in, but was not saved: " & wrong & ".", Nothing,
                LauncherLog.Fields("user", user, "how", how))
        End If
        Return wrong
    End Function

    ''' <summary>
    ''' Resolves the program to start: only 'backoffice' is known. Its
    ''' component and exe can be set in settings.json, and its folder is
    ''' searched for under SelteTo's root folder, found through the
    ''' server's details or on this PC.
    ''' </summary>
    Private Function ResolveApp(server As ServerDetails) As AppTarget
        Dim key = _o.AppKey.ToLowerInvariant()
        Dim app As New AppTarget With {.Key = key}
        If key <> "backoffice" Then
            _log.Write("Error", "LAUNCHER_BAD_USAGE",
                       "--app must be 'backoffice' (got '" & _o.AppKey & "').", Nothing, Nothing)
            Return Nothing
        End If
        app.Component = "SelteTo Server"
        app.Exe = "SelteTo.exe"
        app.CrashPrefix = "SelteTo_crash_"

        Dim configured = ""
        Dim entry As LauncherSettings.AppEntry = Nothing
        If _settings.Apps.TryGetValue(key, entry) Then
            If entry.Component <> "" Then app.Component = entry.Component
            If entry.Exe <> "" Then app.Exe = entry.Exe
            configured = entry.Folder
        End If

        ' SelteTo's root folder comes from the server's details, or is
        ' looked for on this PC.
        Dim root = ""
        Dim rootSource = ""
        Dim rootNote = ""
        If server IsNot Nothing AndAlso server.SelteToRootPath <> "" Then
            root = server.SelteToRootPath
            rootSource = server.SelteToRootSource
            rootNote = server.SelteToRootNote
        Else
            root = SelteToRoot.Find(rootSource, rootNote)
        End If
        If root <> "" Then
            _log.Write("Info", "LAUNCHER_ROOT_FOUND",
                "SelteTo's root folder is " & root & " (from " & rootSource & ").", Nothing, Nothing)
        End If
        If rootNote <> "" Then
            _log.Write("Warning", "LAUNCHER_ROOT_NOTE",
                "finding SelteTo's root folder: " & rootNote & ".", Nothing, Nothing)
        End If
        Dim found = ProgramFolder.Find(configured, app.Exe, {root})
        app.Folder = found.Folder
        app.FoldersChecked = found.Checked
        If found.Folder = "" Then Return app

        ' Which folder was chosen, and whether the exe is in it.
        If found.HasExe Then
            _log.Write("Info", "LAUNCHER_FOLDER_FOUND",
                "using " & found.Folder & " (" & app.Exe & " is there).", Nothing,
                LauncherLog.Fields("app", key, "folder", found.Folder))
        Else
            _log.Write("Warning", "LAUNCHER_FOLDER_EMPTY",
                "none of " & String.Join(", ", found.Checked) & " holds " & app.Exe &
                "; using " & found.Folder & ", which exists, and filling it from the server's file store.", Nothing,
                LauncherLog.Fields("app", key, "folder", found.Folder))
        End If

        ' The folder named in settings.json was not the one found.
        If configured <> "" AndAlso Not String.Equals(
            Path.GetFullPath(configured).TrimEnd("\"c), found.Folder,
            StringComparison.OrdinalIgnoreCase) Then
            _log.Write("Info", "LAUNCHER_FOLDER_NOT_SETTINGS",
                "settings.json names " & configured & ", but the search found " & found.Folder & " first; using that.",
                Nothing, Nothing)
        End If

        Return app
    End Function

    Private Function FolderNotFound(app As AppTarget) As Integer
        Dim where = If(app.FoldersChecked.Count <> 0,
                       String.Join(vbCrLf, app.FoldersChecked.Select(Function(f) "   " & f)),
                       "(no SelteTo folder is set in settings.json or the registry)")
        _log.Write("Error", "LAUNCHER_FOLDER_NOT_FOUND",
            "no SelteTo back-office folder was found, so nothing was " &
            If(_o.CheckOnly, "checked", "started") & ". Looked for " & app.Exe & " in: " &
            If(app.FoldersChecked.Count = 0, "nothing (no root folder in settings.json or the registry)",
               String.Join("; ", app.FoldersChecked)) & ".", Nothing,
            LauncherLog.Fields("app", app.Key, "checked", String.Join("|", app.FoldersChecked)))
        If Not _o.CheckOnly Then
            ShowError("SELTETO CANNOT START: its folder was not found on this PC." & vbCrLf & vbCrLf &
                      "The launcher looked for " & app.Exe & " in these folders, in this order:" & vbCrLf &
                      where & vbCrLf & vbCrLf &
                      "None of them exists. The SelteTo folder must be named " &
                      """SelteTo Client"", ""SelteTo"" or ""SelteTo Server"", inside the " &
                      "SelteTo install folder." & vbCrLf & vbCrLf &
                      "Nothing was started. " &
                      "Contact your SelteTo administrator or PRIROBEX support." & LogLine())
        End If
        Return ExitCodes.ProgramFolderNotFound
    End Function

    Private Function StagingRoot() As String
        Return Path.Combine(_o.DataFolder, "staging")
    End Function

    ''' <summary>
    ''' The processes of the program that run from its folder, as one
    ''' line; "" when none does. A process whose path cannot be read is
    ''' assumed to run from the folder.
    ''' </summary>
    Private Shared Function RunningFrom(app As AppTarget) As String
        Dim prefix = Path.GetFullPath(app.Folder).TrimEnd("\"c) & "\"
        Dim hits As New List(Of String)
        Dim stem = Path.GetFileNameWithoutExtension(app.Exe)
        For Each proc In Process.GetProcessesByName(stem)
            Try
                If Path.GetFullPath(proc.MainModule.FileName) _
                        .StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then
                    hits.Add(stem & ".exe (process " & proc.Id & ")")
                End If
            Catch
                ' Another user's process, or one whose module cannot be
                ' read.
                hits.Add(stem & ".exe (process " & proc.Id &
                         ", in another session or not readable - assumed to be from this folder)")
            End Try
        Next
        Return String.Join("; ", hits)
    End Function

    Private Shared Function SafeRead(f As String) As String
        Try
            Return File.ReadAllText(f, New UTF8Encoding(False))
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' An exit code for a box or log line; codes outside 0 to 255 also
    ''' in hexadecimal.
    ''' </summary>
    Friend Shared Function ExitText(code As Integer?) As String
        If Not code.HasValue Then Return "unknown"
        Return code.Value &
               If(code.Value < 0 OrElse code.Value > 255,
                  " (0x" & code.Value.ToString("X8") & ")", "")
    End Function

End Class
