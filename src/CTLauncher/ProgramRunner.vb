Imports System.ComponentModel
Imports System.IO

''' <summary>Starts a program and watches it for a while. It tells a normal close from
''' a crash by the exit code and by any crash report that appeared since the
''' start.</summary>
Public Class ProgramRunner
    Implements IProgramRunner

    Public Const CrashExitCode As Integer = 70

    Private ReadOnly _log As ILauncherLog

    Public Property LastExitCode As Integer? Implements IProgramRunner.LastExitCode
    Public Property LastCrashReport As String = "" Implements IProgramRunner.LastCrashReport
    Public Property StartProblem As String = "" Implements IProgramRunner.StartProblem

    Public Sub New(log As ILauncherLog)
        _log = log
    End Sub

    Public Function StartAndWatch(app As AppTarget, args As String, watch As TimeSpan) As RunOutcome _
        Implements IProgramRunner.StartAndWatch

        ' These are reset so that values from an earlier call never carry over to this one.
        LastExitCode = Nothing
        LastCrashReport = ""
        StartProblem = ""

        ' Only crash reports that are new since this start, and not older than two
        ' seconds before it, belong to this start.
        Dim started As Date = Date.Now.AddSeconds(-2)
        ' This snapshot is taken before the start, so reports that already exist are excluded
        ' by name, even if they are rewritten later.
        Dim before As HashSet(Of String) = CrashReports(app.CrashPrefix)

        Dim proc As Process
        Dim elevated As Boolean = False
        Try
            proc = StartProgram(app.ExePath, If(args, ""), app.Folder, _log, app.DisplayName, elevated)
        Catch ex As Exception
            ' When the exe exists, the exception text is shown. Otherwise the message names
            ' the missing exe and its folder, and says when the folder itself is missing.
            StartProblem = If(SafeExists(app.ExePath), ex.Message,
                              app.Exe & " is not in " & app.Folder &
                              If(SafeDirExists(app.Folder), "", " (that folder does not exist)"))
            _log.Write("Error", "LAUNCHER_START_FAILED",
                       app.DisplayName & " could not be started from " & app.ExePath & " (" &
                       ex.GetType().Name & ": " & ex.Message & ").",
                       ex.ToString,
                       LauncherLog.Fields("app", app.Key, "exe_missing", If(SafeExists(app.ExePath), "no", "yes")))
            Return RunOutcome.StartFailed
        End Try
        Using proc

        Dim pid As String = SafePid(proc)

        _log.Write("Info", "LAUNCHER_PROGRAM_STARTED",
                   app.DisplayName & " started (process " & pid & ") from " & app.Folder & If(elevated, ", as administrator", "") & ".",
                   Nothing,
                   LauncherLog.Fields("app", app.Key, "pid", pid, "elevated", If(elevated, "yes", Nothing)))

        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim exit_code As Integer
        Try
            ' A program that is still running after the watch time is left running.
            If Not proc.WaitForExit(CInt(watch.TotalMilliseconds)) Then
                _log.Write("Info", "LAUNCHER_WATCH_ENDED",
                           app.DisplayName & " (process " & pid & ") is still running after " &
                           If(watch.TotalSeconds < 60, CInt(watch.TotalSeconds) & " s",
                              CInt(watch.TotalMinutes) & " minute(s)") &
                           "; the launcher stops watching it.",
                           Nothing, LauncherLog.Fields("app", app.Key, "pid", pid))
                Return RunOutcome.StillRunning
            End If
            ' Any failure to wait for the process or read its exit code ends in StillRunning,
            ' never in Crashed.
            exit_code = proc.ExitCode
        Catch ex As Exception
            ' A process that cannot be watched is treated as still running.
            _log.Write("Info", "LAUNCHER_WATCH_ENDED", app.DisplayName & " (process " & pid & ") can't be watched (" &
                       ex.GetType().Name & ": " & ex.Message & "); the launcher stops watching it.",
                       Nothing, LauncherLog.Fields("app", app.Key, "pid", pid, "elevated", If(elevated, "yes", Nothing)))
            Return RunOutcome.StillRunning
        End Try
        ' LastExitCode stays Nothing after StartFailed and StillRunning.
        LastExitCode = exit_code
        ' A crash report written since this start marks a crash, whatever the exit code.
        Dim crash As String = CrashReports(app.CrashPrefix).Where(
            Function(f) Not before.Contains(f) AndAlso File.GetLastWriteTime(f) >= started).FirstOrDefault
        LastCrashReport = If(crash, "")

        ' Only exit code 0 with no new report counts as a normal close. Any other exit code
        ' counts as a crash.
        Dim outcome As RunOutcome = If(exit_code = 0 AndAlso crash Is Nothing, RunOutcome.NormalClose, RunOutcome.Crashed)
        _log.Write("Info", "LAUNCHER_PROGRAM_EXITED",
                   app.DisplayName & " (process " & pid & ") exited after " & CInt(sw.Elapsed.TotalSeconds) &
                   " s with exit code " & LaunchFlow.ExitText(exit_code) &
                   If(crash Is Nothing, "", " and crash report " & Path.GetFileName(crash)) & If(outcome = RunOutcome.NormalClose, ": a normal close.", ": a crash."),
                   Nothing,
                   LauncherLog.Fields("app", app.Key, "pid", pid, "exit_code", exit_code,
                                      "seconds", CInt(sw.Elapsed.TotalSeconds), "outcome", outcome.ToString))
        Return outcome
        End Using
    End Function

    ''' <summary>Starts a program directly. When Windows answers that the program must
    ''' run as administrator (error 740), it is started again through the shell, which
    ''' shows the administrator prompt; <paramref name="elevated" /> then becomes True.
    ''' A cancelled prompt becomes an InvalidOperationException. Setting the environment
    ''' variable <see cref="TestElevationVariable" /> to 1 takes the elevated path for
    ''' tests.</summary>
    Public Shared Function StartProgram(exe As String, args As String, folder As String,
                                        log As ILauncherLog, what As String, ByRef elevated As Boolean) As Process

        elevated = False
        Try
            ' This raises the same error Windows would, so the shell fallback below runs
            ' without a manifest that demands elevation.
            If Environment.GetEnvironmentVariable(TestElevationVariable) = "1" Then _
                Throw New Win32Exception(ErrorElevationRequired)
            Return Process.Start(New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .WorkingDirectory = folder})
        Catch ex As Win32Exception When ex.NativeErrorCode = ErrorElevationRequired
            log.Write("Warning", "LAUNCHER_START_ELEVATED",
                      what & " must run as administrator on this PC (Windows error 740: its manifest, or ""Run this program as an administrator"" set for " &
                      exe & "), so it is started through the Windows administrator prompt.",
                      Nothing, LauncherLog.Fields("exe", Path.GetFileName(exe)))
        End Try
        Try
            ' This is reached only after error 740. Shell execute lets Windows show the
            ' administrator prompt, and Process.Start may then return Nothing.
            Dim p As Process = Process.Start(New ProcessStartInfo(exe, args) With {.UseShellExecute = True, .WorkingDirectory = folder})
            If p Is Nothing Then _
                Throw New InvalidOperationException("Windows started it through the shell but gave no process to watch")
            elevated = True
            Return p
        Catch ex As Win32Exception When ex.NativeErrorCode = ErrorCancelled
            ' Any other Win32 error is passed on unchanged.
            Throw New InvalidOperationException("It must run as administrator on this PC, and the Windows administrator prompt was cancelled", ex)
        End Try
    End Function

    Private Shared Function SafePid(p As Process) As String
        Try
            ' Reading Id can throw. "?" keeps the log lines readable.
            Return p.Id.ToString
        Catch
            Return "?"
        End Try
    End Function

    Private Shared Function SafeExists(f As String) As Boolean
        Try
            Return File.Exists(f)
        Catch
            Return False
        End Try
    End Function

    Private Shared Function SafeDirExists(d As String) As Boolean
        Try
            Return Directory.Exists(d)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>All crash reports with the given prefix. It looks in the crash report
    ''' folders under local application data and under the temp folder.</summary>
    Public Shared Function CrashReports(prefix As String) As HashSet(Of String)
        ' Paths are compared ignoring case, as Windows does. A report of the same name under
        ' both roots gives two entries, since the full paths differ.
        Dim files As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each root As String In {Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                                    Path.GetTempPath()}
            ' A root that cannot be read is skipped. Every root failing gives an empty set,
            ' not an error.
            Try
                Dim dir As String = Path.Combine(root, "PRIROBEX", "SelteTo", "CrashReports")
                If Directory.Exists(dir) Then
                    For Each f As String In Directory.GetFiles(dir, prefix & "*.txt")
                        files.Add(f)
                    Next
                End If
            Catch
            End Try
        Next
        Return files
    End Function

    ' Windows error codes: the program requires elevation; the user cancelled the prompt.
    Public Const ErrorElevationRequired As Integer = 740
    Public Const ErrorCancelled As Integer = 1223
    ' Set to 1 to simulate a program that requires elevation.
    Public Const TestElevationVariable As String = "SelteTo_LAUNCHER_TEST_ELEVATION_REQUIRED"

End Class
