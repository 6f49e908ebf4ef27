Imports System.IO
Imports System.Runtime.Serialization
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports WeldeTra.AppLogging

Namespace Health

    <DataContract>
    Public Class HungRestartLog
        ''' <summary>
        ''' Order fixes the element order in the serialized form; readers of the file depend on the
        ''' names "schema" and "entries".
        ''' </summary>
        <DataMember(Name:="schema", Order:=1)>
        Public Property Schema As Integer = 1
        <DataMember(Name:="entries", Order:=2)>
        Public Property Entries As List(Of HungRestartEntry) = New List(Of HungRestartEntry)
    End Class

    ''' <summary>The file-based state channel that lets other programs on this computer see whether
    ''' each part of WeldeTra is running, without reading the log.
    '''
    ''' A background thread writes the state file when it starts and then once per period. It waits
    ''' on a manual-reset stop event with the period as the timeout, so it blocks between writes
    ''' instead of polling. A write that fails or throws is logged (at most once an hour) and is tried
    ''' again on the next period; the writer never gives up while the service is alive. Stop sets the
    ''' event, the wait returns true and the thread exits.
    ''' </summary>
    Public Class StateWriter
        Private ReadOnly _fileName As String
        Private ReadOnly _writerName As String
        Private ReadOnly _snapshot As Func(Of StateBase)
        Private ReadOnly _startedUtc As DateTime = DateTime.UtcNow
        Private ReadOnly _stop As New Threading.ManualResetEvent(initialState:=False)
        Private _thread As Threading.Thread
        Private _seq As Long = 0
        Private _lastErrorLog As DateTime = DateTime.MinValue
        Public Property AfterWrite As Action
        Public Property StartReason As String = "normal"
        Public Property RunningState As String = "Running"
        Public Property Site As String
        Private _finalizing As Boolean
        Public Sub New(ByVal fileName As String, ByVal writerName As String, ByVal snapshot As Func(Of StateBase))
            _fileName = fileName
            _writerName = writerName
            _snapshot = snapshot
        End Sub
        Public ReadOnly Property Seq As Long
            Get
                Return Threading.Interlocked.Read(_seq)
            End Get
        End Property
        ''' <summary>
        ''' This only raises the counter and never lowers it, so numbering can carry on past a value
        ''' from an earlier run.
        ''' </summary>
        Public Sub ContinueSeqFrom(ByVal previous As Long)
            If previous > Threading.Interlocked.Read(_seq) Then
                Threading.Interlocked.Exchange(_seq, previous)
            End If
        End Sub
        Public ReadOnly Property Finalizing As Boolean
            Get
                Return Threading.Volatile.Read(_finalizing)
            End Get
        End Property
        Public Sub Start()
            If _thread Is Nothing Then
                ' A background thread does not keep the process alive if Stop is never called.
                _thread = New Threading.Thread(AddressOf Run) With {
                    .IsBackground = True,
                    .Priority = Threading.ThreadPriority.BelowNormal,
                    .Name = "SelteTo state writer (" & _fileName & ")"
                }
                _thread.Start()
            End If
        End Sub
        Public Sub [Stop](Optional ByVal finalState As String = "Stopped")
            Try
                _stop.Set()
                ' The join is bounded at 3 s. If the thread is still alive after it, the final
                ' write below can still run because its lock wait is also bounded.
                If _thread IsNot Nothing Then _thread.Join(3000)
                ' Passing Nothing stops the loop without writing a final state.
                If finalState Is Nothing Then Return
                ' Finalizing reads True from before the final write starts, and it is never
                ' cleared.
                Threading.Volatile.Write(_finalizing, True)
                WriteOnce(finalState, 2000)
            Catch
            End Try
        End Sub
        Public Property ClockJumpSeconds As Integer = 60
        Public Property DetectClockJumps As Boolean = True
        Private _lastWall As DateTime = DateTime.MinValue
        Private _tick As Stopwatch
        Private Sub CheckJump()
            Try
                Dim nowUtc = DateTime.UtcNow
                ' The first call has no stopwatch yet, so it only sets the baseline and never
                ' reports a jump.
                If _tick IsNot Nothing Then
                    ' Wall-clock time passed minus monotonic time passed since the last check.
                    ' With a 15 s period, if the stopwatch shows 15 s but UtcNow moved 135 s,
                    ' deltaSec is 120 and a FORWARD jump of 120 s is logged; a negative value
                    ' means the clock went back.
                    Dim deltaSec = (nowUtc - _lastWall).TotalSeconds - _tick.Elapsed.TotalSeconds
                    If Math.Abs(deltaSec) > ClockJumpSeconds Then
                        _lastJumpUtc = nowUtc
                        _lastJumpSeconds = Math.Round(deltaSec)
                        AppLogger.Inst.Log(AppLogLevel.Warning, "Health",
                                           "CLOCK_JUMP the system clock moved " & If(deltaSec > 0, "FORWARD", "BACK") &
                                           " by " & CInt(Math.Abs(deltaSec)) & " s (seen by the " & _writerName & " health writer). " &
                                           "Times in the log around " & nowUtc.ToLocalTime.ToString("dd/MM/yyyy HH:mm:ss") & " are not continuous.",
                                           New String() {"Service", "Clock"}, Nothing, False, Nothing, Nothing, Nothing)
                    End If
                End If
                ' The baseline is reset on every call, so each jump is reported once rather than
                ' on every later period.
                _lastWall = nowUtc
                _tick = Stopwatch.StartNew()
            Catch
            End Try
        End Sub
        Public ReadOnly Property LastJumpUtc As DateTime?
            Get
                Return _lastJumpUtc
            End Get
        End Property

        Public ReadOnly Property LastJumpSeconds As Double?
            Get
                Return _lastJumpSeconds
            End Get
        End Property
        Private _lastJumpUtc As DateTime?
        Private _lastJumpSeconds As Double?
        Private Sub Run()
            Do
                If DetectClockJumps Then CheckJump()
                '-- write the state file first, then run the after-write check
                WriteOnce(RunningState)

                '-- a failing after-write check is logged and the loop goes on; the wait
                '   below blocks for one period, and Stop sets _stop to end the loop.
                Try
                    ' The after-write check runs only after a write attempt, including one that
                    ' failed.
                    AfterWrite?.Invoke()
                Catch ex As Exception
                    LogProblem("the after-write check failed: " & ex.GetType.Name & ": " & StateFiles.Scrub(ex.Message))
                End Try
            Loop While Not _stop.WaitOne(15000)
        End Sub

        Private ReadOnly _writeLock As New Object()

        Private Sub WriteOnce(ByVal state As String, Optional ByVal lockWaitMs As Integer = -1)
            ' Run waits for the lock without limit (-1). Stop passes 2000 ms, so a writer thread
            ' stuck inside a write cannot block shutdown; when the lock is not taken, nothing is
            ' written.
            If Not Threading.Monitor.TryEnter(_writeLock, lockWaitMs) Then Return
            Try
                Dim snap As StateBase = Nothing
                Try
                    snap = _snapshot()
                Catch ex As Exception
                    snap = New StateBase() With {
                        .Status = "WARN",
                        .Summary = "state snapshot failed: " & ex.GetType.Name & ": " & StateFiles.Scrub(ex.Message)
                    }
                    snap.Issues.Add(New HealthIssue() With {
                        .Code = "STATE_SNAPSHOT_FAILED",
                        .Severity = "WARN",
                        .SinceUtc = StateFiles.Iso(DateTime.UtcNow),
                        .Message = snap.Summary
                    })
                End Try
                ' The snapshot delegate may return Nothing. A placeholder is written so the
                ' heartbeat still moves.
                If snap Is Nothing Then snap = New StateBase() With {.Status = "WARN", .Summary = "no state available"}
                Try
                    snap.Writer = _writerName
                    snap.ServiceVersion = ServiceVersion()
                    snap.Machine = Environment.MachineName
                    snap.Site = Site
                    snap.State = state
                    snap.StartReason = StartReason
                    snap.StartedUtc = StateFiles.Iso(_startedUtc)
                    snap.HeartbeatUtc = StateFiles.Iso(DateTime.UtcNow)
                    ' Any state other than Running or Starting, such as the default "Stopped", is
                    ' treated as stopped and stamped with the same time as the heartbeat.
                    If state <> "Running" AndAlso state <> "Starting" Then snap.StoppedUtc = snap.HeartbeatUtc
                    ' Seq is increased before the write is tried, so a failed write still uses up
                    ' a number. Readers should expect gaps, but never a repeat or a decrease.
                    snap.Seq = Interlocked.Increment(_seq)
                    Dim lastError = ""
                    If Not StateFiles.WriteObject(_fileName, snap, lastError, False) Then LogProblem("could not write " & StateFiles.PathOf(_fileName) & ": " & lastError)
                Catch ex As Exception
                    LogProblem("write failed: " & ex.GetType.Name & ": " & StateFiles.Scrub(ex.Message))
                End Try
            Finally
                Threading.Monitor.Exit(_writeLock)
            End Try
        End Sub
        Private Sub LogProblem(ByVal msg As String)
            Try
                ' The first problem is always logged because _lastErrorLog starts at MinValue.
                ' Problems within the next 60 minutes are dropped, not queued.
                If (DateTime.UtcNow - _lastErrorLog).TotalMinutes < 60 Then Return
                _lastErrorLog = DateTime.UtcNow
                AppLogger.Inst.Log(AppLogLevel.Warning, "Health",
                                   "STATE_FILE " & _fileName & " - " & msg &
                                   ". Monitoring that reads this file will report the service as not running until it is written again.",
                                   New String() {"Service"}, Nothing, False, Nothing, Nothing, Nothing)
            Catch
            End Try
        End Sub
        Private Shared _version As String
        Public Shared Function ServiceVersion() As String
            ' The version is read once per process. A failure caches "(unknown)" too and is not
            ' retried.
            If _version Is Nothing Then
                Try
                    _version = FileVersionInfo.GetVersionInfo(If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetExecutingAssembly()).Location).FileVersion
                Catch
                    _version = "(unknown)"
                End Try
            End If
            Return _version
        End Function
    End Class

    ''' <summary>The heartbeat a worker loop reports. The worker calls <see cref="Beat"/>
    ''' (and <see cref="Progress"/>) as its loop runs; the heartbeat writer only reads.
    ''' Each value is read and written atomically, so no locking is needed: this only has
    ''' to tell whether the worker is moving right now.</summary>
    Public NotInheritable Class WorkerPulse
        Private ReadOnly _startTicks As Long = Stopwatch.GetTimestamp()
        Private _lastTicks As Long = 0
        Private _cycles As Long = 0
        Private _stage As String = ""
        Private _failingSinceTicks As Long = 0
        Private _lastFailure As String
        Private _blocked As String = ""
        Public Sub Beat()
            ' Beat counts a completed cycle. Progress only refreshes the time, for long steps
            ' within one cycle.
            Interlocked.Increment(_cycles)
            Interlocked.Exchange(_lastTicks, Stopwatch.GetTimestamp())
        End Sub
        Public Sub Progress()
            Interlocked.Exchange(_lastTicks, Stopwatch.GetTimestamp())
        End Sub
        Public Sub CycleFailed(Optional ByVal failure As String = Nothing)
            ' The failure start time is set only while it is 0. Repeated failures keep the time of
            ' the first one, so SecondsFailing measures the whole failing run.
            Interlocked.CompareExchange(_failingSinceTicks, Stopwatch.GetTimestamp(), 0L)
            Volatile.Write(_lastFailure, failure)
        End Sub
        Public ReadOnly Property LastFailure As String
            Get
                Return Volatile.Read(_lastFailure)
            End Get
        End Property
        Public Sub CycleSucceeded()
            ' One success ends the failing run; the next failure starts a new one.
            If Interlocked.Read(_failingSinceTicks) <> 0L Then Interlocked.Exchange(_failingSinceTicks, 0L)
        End Sub
        Public ReadOnly Property SecondsFailing As Double
            Get
                Dim since As Long = Interlocked.Read(_failingSinceTicks)
                If since = 0L Then Return 0.0
                ' Stopwatch ticks divided by Frequency give seconds. For example, 30,000,000 ticks
                ' at a frequency of 10,000,000 is 3 s.
                Return ((Stopwatch.GetTimestamp() - since) / Stopwatch.Frequency)
            End Get
        End Property

        Public Property Stage As String
            Get
                Return Volatile.Read(_stage)
            End Get
            Set(ByVal value As String)
                Volatile.Write(_stage, If(value, ""))
            End Set
        End Property
        Public Property Blocked As String
            Get
                Return Volatile.Read(_blocked)
            End Get
            Set(ByVal value As String)
                Volatile.Write(_blocked, If(value, ""))
            End Set
        End Property
        Public ReadOnly Property Cycles As Long
            Get
                Return Interlocked.Read(_cycles)
            End Get
        End Property
        ''' <summary>True once the worker has reported a beat or progress at least once.</summary>
        Public ReadOnly Property HasCompletedACycle As Boolean
            Get
                Return Interlocked.Read(_lastTicks) <> 0L
            End Get
        End Property

        ''' <summary>Seconds since the worker last reported a step, or -- before the first
        ''' one -- since it started. A loop stuck on one step keeps growing this.</summary>
        Public ReadOnly Property SecondsSinceLastCycle As Double
            Get
                Dim last As Long = Interlocked.Read(_lastTicks)
                ' Before the first beat or progress, age is measured from construction, so a
                ' worker that never starts still shows a growing value.
                If last = 0L Then last = _startTicks
                Return ((Stopwatch.GetTimestamp() - last) / Stopwatch.Frequency)
            End Get
        End Property
    End Class
End Namespace

Namespace Versions

    ''' <summary>Checks an installed folder against the SHA-256 file list that ships with the release.</summary>
    Public NotInheritable Class FileList

        Public Const FileName As String = "SelteTo.files.sha256"

        ''' <summary>The highest file list format this code understands. A list with a higher
        ''' format makes the check fail rather than be misread.</summary>
        Public Const SupportedFormat As Integer = 1

        Private Sub New()
        End Sub

        Public Enum States
            ''' <summary>every listed file matches</summary>
            Ok
            ''' <summary>no list file - this release is too old, or the list did not survive copying</summary>
            NoList
            ''' <summary>files are missing, changed or unreadable; the report names them</summary>
            Mismatch
            ''' <summary>the check itself could not be completed; <see cref="Result.ErrorText"/> says why</summary>
            Failed
        End Enum

        Public Class Result
            Public State As States = States.Failed
            Public Folder As String = ""

            ''' <summary>the version the list itself records - what the release claims to be</summary>
            Public ListedVersion As String = ""

            ''' <summary>how many files the list names</summary>
            Public Listed As Integer

            ''' <summary>present, but a different hash - a copy damaged in transfer, or mixed releases</summary>
            Public Differ As New List(Of String)

            ''' <summary>named in the list and absent here</summary>
            Public Missing As New List(Of String)

            ''' <summary>present but not readable at the moment</summary>
            Public Unreadable As New List(Of String)

            Public ErrorText As String = ""
            Public Elapsed As TimeSpan

            Public Function Summary() As String
                Select Case State
                    Case States.Ok
                        Return "OK (" & Listed & " files)"
                    Case States.NoList
                        Return "no file list"
                    Case States.Mismatch
                        Dim parts As New List(Of String)
                        If Differ.Count > 0 Then parts.Add(Differ.Count & " differ")
                        If Missing.Count > 0 Then parts.Add(Missing.Count & " missing")
                        If Unreadable.Count > 0 Then parts.Add(Unreadable.Count & " unreadable")
                        ' For example, with 2 changed and 1 absent of 40 files this gives "2
                        ' differ, 1 missing of 40".
                        Return String.Join(", ", parts) & " of " & Listed
                    Case Else
                        Return "check failed"
                End Select
            End Function

            ''' <summary>Names the problem files - a count alone is useless for diagnosis.</summary>
            Public Function Detail(Optional maxNames As Integer = 20) As String
                Dim parts As New List(Of String)
                AddNames(parts, "differ", Differ, maxNames)
                AddNames(parts, "missing", Missing, maxNames)
                AddNames(parts, "unreadable", Unreadable, maxNames)
                Return String.Join("; ", parts)
            End Function

            Private Shared Sub AddNames(ByVal parts As List(Of String), ByVal label As String,
                                        ByVal names As List(Of String), ByVal max As Integer)
                If names.Count = 0 Then Return
                Dim shown As List(Of String) = names.Take(max).ToList()
                ' With 25 names and max 20, the first 20 are listed, then " and 5 more".
                parts.Add(label & ": " & String.Join(", ", shown) &
                          If(names.Count > max, " and " & (names.Count - max) & " more", ""))
            End Sub
        End Class

        ''' <summary>Compares a folder against its own file list: is this copy of the software
        ''' intact and complete?</summary>
        Public Shared Function Check(ByVal folder As String) As Result
            Dim r As New Result With {.Folder = If(folder, "")}
            Dim sw = Stopwatch.StartNew()

            Try

                Dim listPath = Path.Combine(r.Folder, FileName)
                If Not File.Exists(listPath) Then
                    r.State = States.NoList
                    Return r
                End If

                ' One hash object serves all files. ComputeHash leaves it ready for the next
                ' stream.
                Using sha As New SHA256CryptoServiceProvider()

                    For Each line In File.ReadAllLines(listPath)
                        Dim ln = line.Trim()

                        If ln = "" Then Continue For

                        If ln.StartsWith("#") Then
                            Dim colon = ln.IndexOf(":"c)
                            ' The key must have at least one character between "#" and the colon.
                            ' Comment lines without a colon are skipped.
                            If colon > 1 Then
                                Dim key = ln.Substring(1, colon - 1).Trim().ToLowerInvariant()
                                Dim value = ln.Substring(colon + 1).Trim()

                                ' Only the first version line counts; later ones are ignored.
                                If key = "version" AndAlso r.ListedVersion = "" Then r.ListedVersion = value

                                If key = "format" Then
                                    Dim format As Integer
                                    If Not Integer.TryParse(value, format) Then
                                        Throw New InvalidDataException("unreadable format line: " & ln)
                                    End If
                                    ' A format number that is higher than supported, or
                                    ' unreadable, turns the whole result into Failed, even after
                                    ' some files were already checked.
                                    If format > SupportedFormat Then
                                        Throw New InvalidDataException("the list is format " & format & "; this program reads up to format " & SupportedFormat & " (a newer release wrote it)")
                                    End If
                                End If
                            End If
                            Continue For
                        End If

                        ' A file line is exactly 64 hex characters, then " *", then the name. Any
                        ' other position of the separator makes the whole check Failed.
                        Dim sep = ln.IndexOf(" *")
                        If sep <> 64 Then
                            Throw New InvalidDataException("not a file list line: " & ln)
                        End If
                        Dim expectedHash = ln.Substring(0, 64)
                        Dim name = ln.Substring(sep + 2)
                        r.Listed += 1

                        Dim filePath = Path.Combine(r.Folder, name)

                        If Not File.Exists(filePath) Then
                            '-- a listed file that is not here is reported as missing
                            r.Missing.Add(name)
                            Continue For
                        End If

                        '-- the file is opened with sharing, only long enough to hash it, because a
                        '   running service may hold its own files open; a file that still cannot be
                        '   opened is reported as unreadable, not as changed
                        Try
                            Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                                ' Hex produces lowercase text, and the comparison ignores case, so
                                ' lists written in either case match.
                                If Not String.Equals(Hex(sha.ComputeHash(fs)), expectedHash, StringComparison.OrdinalIgnoreCase) Then r.Differ.Add(name)
                            End Using
                        Catch ex As IOException
                            r.Unreadable.Add(name)
                        Catch ex As UnauthorizedAccessException
                            r.Unreadable.Add(name)
                        End Try
                    Next

                End Using

                ' A list with only comments or blank lines is Failed, not Ok, so an empty list
                ' cannot pass as intact.
                If r.Listed = 0 Then Throw New InvalidDataException("the list names no files")

                ' Mismatch covers differ, missing and unreadable alike; Detail tells them apart.
                r.State = If(r.Differ.Count + r.Missing.Count + r.Unreadable.Count = 0, States.Ok, States.Mismatch)

            Catch ex As Exception
                ' After a throw, lists filled before it, such as Missing, keep their entries.
                ' Callers should rely on State, not on the counts.
                r.State = States.Failed
                r.ErrorText = ex.GetType().Name & ": " & ex.Message
            Finally
                ' Elapsed is set on every path, including the early NoList return.
                r.Elapsed = sw.Elapsed
            End Try

            Return r
        End Function

        Private Shared Function Hex(ByVal bytes As Byte()) As String
            Dim sb As New Text.StringBuilder(bytes.Length * 2)
            For Each b In bytes
                sb.Append(b.ToString("x2"))
            Next
            Return sb.ToString()
        End Function
    End Class
End Namespace

Namespace AppLogging

    Public Enum AppLogLevel As Integer
        Critical = -1
        [Error] = 0
        Warning = 1
        Notice = 2
        Info = 3
        Debug = 4
        Verbose = 5
    End Enum

    Public Enum CallLogModes As Integer
        Normal = 0
        Background = 1
        Do_Not_Log = 2
    End Enum
End Namespace
