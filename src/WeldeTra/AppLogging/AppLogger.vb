' Writes tab-separated log lines to one file per day, with a separate daily file for background
' lines. Callers format lines at once, and a single writer thread takes them from a concurrent
' queue. WriteNow, under _ioLock, gathers failed lines from the retry list, then queued lines,
' then an optional extra line, and adds pending notices. WriteBatch groups the lines by file,
' drops low lines when the file is capped or the disk is low, and appends them through cached
' streams. A failed group goes back to _retry, and the first later success writes an outage
' notice. The writer thread also purges old files once a day and checks free disk space every
' minute.
Imports System.Collections.Concurrent
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

Namespace AppLogging
''' <summary>
''' Used as one shared instance through Inst. The private constructor starts the writer thread.
''' </summary>
Public Class AppLogger

    Public Const MainPrefix As String = "AppLog_"
    ''' <summary>
    ''' Background file names also begin with MainPrefix, so TryFileDate must test this prefix
    ''' first.
    ''' </summary>
    Public Const BackgroundPrefix As String = "AppLog_Background_"
    Public Const BackgroundTag As String = "Background"

    ''' <summary>
    ''' A line already formatted and waiting for its file. Day and Background choose the file. Low
    ''' marks a line as the first to be refused or dropped.
    ''' </summary>
    Private Class Pending
        Public Line As String
        Public Day As Date
        Public Background As Boolean
        Public Low As Boolean
    End Class

    Private Shared _inst As AppLogger
    Private ReadOnly _queue As New ConcurrentQueue(Of Pending)
    ''' <summary>
    ''' Above MaxQueued waiting lines, only lines that are not low are accepted. Above
    ''' HardMaxQueued, every line is refused. Each refusal is counted in _droppedFull.
    ''' </summary>
    Private Const MaxQueued As Integer = 20000
    Private Const HardMaxQueued As Integer = 100000
    ''' <summary>
    ''' This limit is measured in StringBuilder characters. A single line longer than the limit is
    ''' still written as one chunk.
    ''' </summary>
    Private Const MaxChunkBytes As Integer = 1024 * 1024
    Private Const ExitWaitMs As Integer = 3000
    ''' <summary>
    ''' Kept in step with the queue through Interlocked. LogAt and LogToDisk increment it before
    ''' enqueuing. WriteNow decrements it once for each dequeued line, and LogAt decrements it for
    ''' each refused line.
    ''' </summary>
    Private _queued As Integer = 0
    ''' <summary>
    ''' Wakes the writer before its 250 ms wait ends.
    ''' </summary>
    Private ReadOnly _signal As New AutoResetEvent(False)
    Private _thread As Thread
    ''' <summary>
    ''' Guards the streams, the retry list, the failure fields and the cap-notice set. Each file
    ''' write in this class runs while holding it.
    ''' </summary>
    Private ReadOnly _ioLock As New Object()
    ''' <summary>
    ''' Open append streams, keyed by path. GetStream keeps no more than two open.
    ''' </summary>
    Private ReadOnly _streams As New Dictionary(Of String, FileStream)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Lines whose write failed. WriteNow puts them at the front of the next batch, so they are
    ''' retried before newer lines, in their original order.
    ''' </summary>
    Private ReadOnly _retry As New List(Of Pending)
    Private _droppedFull As Integer = 0
    Private _droppedRetry As Integer = 0
    ''' <summary>
    ''' Nothing while writes succeed. It is set at the first failure and cleared by the next
    ''' successful WriteLines, which also writes the outage notice.
    ''' </summary>
    Private _failingSince As Date = Nothing
    Private _failReason As String = ""
    ''' <summary>
    ''' Files that already carry their size-cap notice. Housekeeping clears this set at each new
    ''' day.
    ''' </summary>
    Private ReadOnly _capNoticeWritten As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Set by CheckDisk. While it is true, ApplyLimits leaves low lines out of every file.
    ''' </summary>
    Private _diskLow As Boolean = False
    Private _diskCheckedAt As Date = Nothing
    Private _diskNoticeAt As Date = Nothing
    ''' <summary>
    ''' The day Purge last ran. The initial Nothing makes the first housekeeping pass purge.
    ''' </summary>
    Private _purgedFor As Date = Nothing

    Public Const ClientFloorMB As Long = 2048
    Private Const DefaultMinFreeMB As Integer = 5120
    ''' <summary>
    ''' IsServerPc caches its result here for ServerPcCacheMinutes. _serverPcWhy records which test
    ''' matched.
    ''' </summary>
    Private Shared _serverPc As Boolean
    Private Const ServerPcCacheMinutes As Integer = 60
    Private Shared _serverPcAt As Date = Nothing
    Private Shared _serverPcWhy As String = ""

    ''' <summary>
    ''' When these are set, TestServiceInstalled replaces the service lookup, and TestDiskMB, given
    ''' as {free, total}, replaces the disk query.
    ''' </summary>
    Friend Shared TestServiceInstalled As Boolean? = Nothing
    Friend Shared TestDiskMB As Long() = Nothing

    ''' <summary>
    ''' Free-space samples, spaced at least ReadingEveryMinutes apart. FreeSpaceTrend uses them for
    ''' the trend text.
    ''' </summary>
    Private ReadOnly _readings As New List(Of KeyValuePair(Of Date, Long))
    Private ReadOnly _readingsLock As New Object()
    Private Const ReadingEveryMinutes As Integer = 5
    Private Const TrendMinMinutes As Integer = 10

    ''' <summary>
    ''' Set once the registry read fails, so LogDirectory stops trying. The notice waits here until
    ''' AddNotices takes it.
    ''' </summary>
    Private Shared _registryUnreadable As Boolean = False
    Private Shared _registryNotice As String = Nothing

    Public Shared ReadOnly AllTags() As String = {
        "Database", "SqlOutage", "Network", "Connection", "Bind", "Silence", "Pager", "DECT",
        "Api", "Service", "Startup", "Shutdown", "UncleanStop", "ClosedByRestart", "WindowsEvent", "Clock",
        "Licence", "Registration", "Login", "User", "Attendant", "Software", "Break",
        "Message", "Device", "Scheduling", "Config", "Zone", "Refresh",
        "Call", "New", "Assignment", "Escalation", "Acknowledged", "StillOpen", "CannotClose", "Expired", "Cancelled",
        "Closed", "CancelSource", "Finalised",
        "Dropped", "Compliance", "Alert", "ConnTrace", "Mobile", "Push", "Test",
        "Reports", "Email", "Scheduled", "SMTP", "Walkthrough", "APK", "Watchdog", "Background",
        "Settings", "Invalid", "Session", "Screen", "Command", "Error", "Web", "Archive"
    }

    ''' <summary>
    ''' A line carrying any of these tags counts as low, like a Debug line.
    ''' </summary>
    Public Shared ReadOnly NoiseTags() As String = {"ConnTrace"}

    ''' <summary>
    ''' Tag names are compared case-insensitively. Null tags are never noise.
    ''' </summary>
    Public Shared Function IsNoise(entryTags As IEnumerable(Of String)) As Boolean
        If entryTags Is Nothing Then Return False
        Return entryTags.Any(Function(t) NoiseTags.Contains(t, StringComparer.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' Replaces each control character (code below 32, or 127) with a hex marker, so hidden
    ''' characters can be seen. For example, a tab becomes &lt;0x09&gt; and a line feed becomes
    ''' &lt;0x0A&gt;.
    ''' </summary>
    Public Shared Function Printable(s As String) As String
        If s Is Nothing Then Return ""
        Dim sb As New StringBuilder(s.Length + 16)
        For Each c As Char In s
            Select Case AscW(c)
                Case Is < 32, 127
                    sb.Append("<0x").Append(AscW(c).ToString("X2")).Append(">")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The length is counted after escaping. With the default limit of 150, a 200-character result
    ''' keeps its first 150 characters and then "... (200 chars, full text in Detail)".
    ''' </summary>
    Public Shared Function PrintableShort(s As String, Optional maxLen As Integer = 150) As String
        Dim p As String = Printable(s)
        If p.Length <= maxLen Then Return p
        Return p.Substring(0, maxLen) & "... (" & p.Length & " chars, full text in Detail)"
    End Function

    ''' <summary>
    ''' Returns the same array when it already holds the tag, compared case-insensitively. Otherwise
    ''' it returns a new array with the tag added at the end.
    ''' </summary>
    Public Shared Function WithBackgroundTag(tags As String()) As String()
        If tags Is Nothing OrElse tags.Length = 0 Then Return {BackgroundTag}
        If tags.Contains(BackgroundTag, StringComparer.OrdinalIgnoreCase) Then Return tags
        Return tags.Concat({BackgroundTag}).ToArray()
    End Function

    ''' <summary>
    ''' Double-checked creation. The lock is taken only while no instance exists yet.
    ''' </summary>
    Public Shared ReadOnly Property Inst() As AppLogger
        Get
            If _inst Is Nothing Then
                SyncLock _instLock
                    If _inst Is Nothing Then _inst = New AppLogger()
                End SyncLock
            End If
            Return _inst
        End Get
    End Property
    Private Shared ReadOnly _instLock As New Object()
    Private Shared ReadOnly Utf8NoBom As New UTF8Encoding(False)
    Private Shared ReadOnly Inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture

    Private Shared _defaultActor As String = ""
    ''' <summary>
    ''' A null value is stored as "", so FormatLine's empty check falls through to
    ''' ActorOnThisMachine.
    ''' </summary>
    Public Shared Property DefaultActor() As String
        Get
            Return _defaultActor
        End Get
        Set(value As String)
            _defaultActor = If(value, "")
        End Set
    End Property
    ''' <summary>
    ''' A blank or whitespace name becomes "(not signed in)". The result is the trimmed name, " @ ",
    ''' and the machine name.
    ''' </summary>
    Public Shared Function ActorOnThisMachine(who As String) As String
        If String.IsNullOrWhiteSpace(who) Then who = "(not signed in)"
        Return who.Trim() & " @ " & Environment.MachineName
    End Function

    ''' <summary>
    ''' The exit handlers call Close, so queued lines are flushed at shutdown. If the thread cannot
    ''' be created, _thread stays Nothing and LogAt writes each line straight away.
    ''' </summary>
    Private Sub New()
        Try
            AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf OnExit
            AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf OnExit
        Catch
        End Try
        Try
            _thread = New Thread(AddressOf WriterLoop) With {
                .IsBackground = True,
                .Name = "AppLog writer"
            }
            AppLogContext.StartWithoutAmbient(_thread)
        Catch
            _thread = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The time is taken here, so a line that AppLogContext holds keeps its original time when it
    ''' later comes back through LogHeld. Every exception is swallowed, so logging never throws into
    ''' the caller.
    ''' </summary>
    Public Sub Log(level As AppLogLevel, source As String, message As String,
                   Optional tags As String() = Nothing, Optional detail As String = Nothing, Optional background As Boolean = False,
                   Optional actor As String = Nothing, Optional ref As String = Nothing, Optional fields As String = Nothing)
        Try
            Dim stamp As Date = Now
            If AppLogContext.TryHold(New AppLogContext.HeldLine() With {
                .Stamp = stamp, .Level = level, .Source = source, .Message = message, .Tags = tags,
                .Detail = detail, .Background = background, .Actor = actor, .Ref = ref, .Fields = fields}) Then Exit Sub
            LogAt(stamp, level, source, message, tags, detail, background, actor, ref, fields)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Writes a line that AppLogContext held, using the ref decided later instead of the one passed
    ''' to Log.
    ''' </summary>
    Friend Sub LogHeld(h As AppLogContext.HeldLine, finalRef As String)
        LogAt(h.Stamp, h.Level, h.Source, h.Message, h.Tags, h.Detail, h.Background, h.Actor, finalRef, h.Fields)
    End Sub

    Private Sub LogAt(stamp As Date, level As AppLogLevel, source As String, message As String,
                      tags As String(), detail As String, background As Boolean, actor As String, ref As String,
                      Optional fields As String = Nothing)
        Try
            ' Debug and Verbose lines count as low, as do lines carrying a noise tag. Low lines are
            ' the first refused or dropped.
            Dim p As New Pending With {
                .Line = FormatLine(stamp, level, source, tags, message, detail, actor, ref, fields),
                .Day = stamp.Date,
                .Background = background,
                .Low = (CInt(level) >= CInt(AppLogLevel.Debug)) OrElse IsNoise(tags)
            }
            ' Critical lines, and every line when there is no writer thread, are written at once,
            ' waiting up to ExitWaitMs for the lock. If the lock is not gained, the line falls
            ' through to the queue.
            If CInt(level) = CInt(AppLogLevel.Critical) OrElse _thread Is Nothing Then
                If WriteNow(p, ExitWaitMs) Then Exit Sub
            End If
            ' Example: with 20,000 lines already counted, a Debug line makes the count 20,001 and
            ' is refused. A Warning line is still queued until the count passes 100,000.
            Dim count As Integer = Interlocked.Increment(_queued)
            If (count > MaxQueued AndAlso p.Low) OrElse count > HardMaxQueued Then
                Interlocked.Decrement(_queued)
                Interlocked.Increment(_droppedFull)
            Else
                _queue.Enqueue(p)
                ' Smaller backlogs wait for the writer's 250 ms timeout, so lines are written in
                ' batches instead of waking the writer for each one.
                If count >= 500 Then _signal.Set()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Writes one line synchronously and reports whether it reached the file. On success it also
    ''' returns the path of the day's main file.
    ''' </summary>
    Public Function LogToDisk(level As AppLogLevel, source As String, message As String,
                              tags As String(), detail As String,
                              ByRef filePath As String, ByRef failReason As String) As Boolean
        filePath = "" : failReason = ""
        Try
            Dim stamp As Date = Now
            Dim p As New Pending With {
                .Line = FormatLine(stamp, level, source, tags, message, detail, Nothing, Nothing),
                .Day = stamp.Date,
                .Background = False,
                .Low = False
            }
            If Not WriteNow(p, ExitWaitMs) Then
                ' the files were held longer than a click should wait; queue the line to be written later
                Interlocked.Increment(_queued)
                _queue.Enqueue(p)
                _signal.Set()
                failReason = "the log files were held by another thread for more than " & ExitWaitMs \ 1000 & " seconds"
                Return False
            End If
            SyncLock _ioLock
                ' WriteBatch moves lines that failed into _retry. Pending does not override
                ' Equals, so finding this same object there means its own write failed.
                If _retry.Contains(p) Then
                    failReason = If(String.IsNullOrEmpty(_failReason), "the write failed", _failReason)
                    Return False
                End If
            End SyncLock
            Try
                filePath = LogFilePath(stamp.Date, False)
            Catch
            End Try
            Return True
        Catch ex As Exception
            failReason = ex.GetType().Name & ": " & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the queued and retry lines now, waiting up to ExitWaitMs for the lock. If the lock is
    ''' not gained, it returns without writing.
    ''' </summary>
    Public Sub Flush()
        Try
            WriteNow(Nothing, ExitWaitMs)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Builds nine tab-separated fields: time, level, source, tags joined with "|", message,
    ''' detail, actor, ref and fields. An empty actor falls back to DefaultActor and then to
    ''' ActorOnThisMachine. If ResolveRef throws, the ref is "N/A".
    ''' </summary>
    Private Shared Function FormatLine(stamp As Date, level As AppLogLevel, source As String,
                                       tags As String(), message As String, detail As String, actor As String,
                                       Optional ref As String = Nothing, Optional fields As String = Nothing) As String
        Dim t As String = If(tags IsNot Nothing AndAlso tags.Length > 0, String.Join("|", tags), "")
        If String.IsNullOrEmpty(actor) Then actor = _defaultActor
        If String.IsNullOrEmpty(actor) Then actor = ActorOnThisMachine(Nothing)
        Dim rf As String
        Try
            rf = AppLogContext.ResolveRef(ref, message)
        Catch
            rf = "N/A"
        End Try
        Return stamp.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv) & vbTab &
               level.ToString() & vbTab & OneLine(source) & vbTab & OneLine(t) & vbTab & OneLine(message) & vbTab &
               DetailField(detail) & vbTab & OneLine(actor) & vbTab & OneLine(rf) & vbTab & OneLine(fields)
    End Function

    ''' <summary>
    ''' Tabs and line breaks become spaces, so a field cannot split a column or a row.
    ''' </summary>
    Private Shared Function OneLine(s As String) As String
        If String.IsNullOrEmpty(s) Then Return ""
        Return s.Replace(vbTab, " ").Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
    End Function

    Private Shared Function DetailField(s As String) As String
        If String.IsNullOrEmpty(s) Then Return ""
        ' A real line break inside a plain line would split one entry onto two rows of the file, so
        ' a multi-line detail is written as the literal two characters "\n".
        Return s.Replace(vbTab, " ").Replace(vbCrLf, "\n").Replace(vbCr, "\n").Replace(vbLf, "\n")
    End Function

    ''' <summary>
    ''' Runs for the life of the process. Each pass waits for the signal or 250 ms, writes
    ''' everything waiting, then does housekeeping. A waitMs of -1 makes Monitor.TryEnter wait
    ''' without limit. Exceptions are swallowed so the thread keeps running.
    ''' </summary>
    Private Sub WriterLoop()
        While True
            Try
                _signal.WaitOne(250)
                WriteNow(Nothing, -1)
                Housekeeping()
            Catch
            End Try
        End While
    End Sub

    Private Sub OnExit(sender As Object, e As EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' Returns False only when the lock is not gained within waitMs. A failed write still returns
    ''' True, with its lines moved to _retry. Lines from the retry list come first, then queued
    ''' lines, then the extra line.
    ''' </summary>
    Private Function WriteNow(extra As Pending, waitMs As Integer) As Boolean
        If Not Monitor.TryEnter(_ioLock, waitMs) Then Return False
        Try
            Dim batch As New List(Of Pending)(_retry)
            _retry.Clear()
            Dim p As Pending = Nothing
            While _queue.TryDequeue(p)
                Interlocked.Decrement(_queued)
                batch.Add(p)
            End While
            If extra IsNot Nothing Then batch.Add(extra)
            ' Called before AddNotices, so a registry failure found by this call already has its
            ' notice in the same batch.
            LogDirectory()
            AddNotices(batch)
            If batch.Count > 0 Then WriteBatch(batch)
            Return True
        Finally
            Monitor.Exit(_ioLock)
        End Try
    End Function

    Private Sub AddNotices(batch As List(Of Pending))
        ' Interlocked.Exchange reads and resets each value in one step, so a drop counted by
        ' another thread meanwhile is kept for the next batch. Both notices are inserted at index
        ' 0, so the drop notice ends up first.
        Dim regNotice As String = Interlocked.Exchange(_registryNotice, Nothing)
        If regNotice IsNot Nothing Then batch.Insert(0, Notice(AppLogLevel.Error, regNotice))
        Dim dropped As Integer = Interlocked.Exchange(_droppedFull, 0)
        If dropped > 0 Then batch.Insert(0, Notice(AppLogLevel.Warning,
            String.Format(Inv, "{0:N0} log lines were not written because more than {1:N0} were waiting (Debug, Verbose and ConnTrace lines are refused first)", dropped, MaxQueued)))
    End Sub

    ''' <summary>
    ''' The source is "AppLog " plus the process file name, the tag is Software, and the line is
    ''' never low.
    ''' </summary>
    Private Function Notice(level As AppLogLevel, message As String) As Pending
        Dim stamp As Date = Now
        Return New Pending With {
            .Line = FormatLine(stamp, level, "AppLog " & ProcessName(), {"Software"}, message, Nothing, Nothing, Nothing),
            .Day = stamp.Date,
            .Background = False,
            .Low = False
        }
    End Function

    Private Shared Function ProcessName() As String
        Try
            Return Path.GetFileName(Process.GetCurrentProcess().MainModule.FileName)
        Catch
            Return "process"
        End Try
    End Function

    ''' <summary>
    ''' Lines keep their order within each file, and files are written in the order they first
    ''' appear in the batch.
    ''' </summary>
    Private Sub WriteBatch(batch As List(Of Pending))
        ' Group first so each file is written in one pass.
        Dim groups As New List(Of KeyValuePair(Of String, List(Of Pending)))
        Dim byPath As New Dictionary(Of String, List(Of Pending))(StringComparer.OrdinalIgnoreCase)
        ' LogFilePath can throw here. The whole batch then goes back to _retry untouched.
        Try
            For Each p In batch
                Dim path As String = LogFilePath(p.Day, p.Background)
                Dim g As List(Of Pending) = Nothing
                If Not byPath.TryGetValue(path, g) Then
                    g = New List(Of Pending)()
                    byPath(path) = g
                    groups.Add(New KeyValuePair(Of String, List(Of Pending))(path, g))
                End If
                g.Add(p)
            Next
        Catch ex As Exception
            If _failingSince = Nothing Then _failingSince = Now
            _failReason = ex.GetType().Name & ": " & ex.Message
            _retry.AddRange(batch)
            TrimRetry()
            Return
        End Try
        For gIdx As Integer = 0 To groups.Count - 1
            Dim path As String = groups(gIdx).Key
            Dim g As List(Of Pending) = ApplyLimits(path, groups(gIdx).Value)
            Try
                WriteLines(path, g)
                ' The outage notice goes into the file that just worked.
                If _failingSince <> Nothing Then
                    ' The disk works again after a failing spell: record how long the
                    ' application log was failing and how many lines were lost.
                    Dim span As TimeSpan = Now - _failingSince
                    Dim dropped As Integer = _droppedRetry
                    _failingSince = Nothing
                    _droppedRetry = 0
                    WriteLines(path, New List(Of Pending) From {
                        Notice(AppLogLevel.Error, String.Format(Inv,
                            "The application log could not be written for {0:N0} seconds ({1}). {2:N0} lines were lost; the rest were written late, with their original times.",
                            span.TotalSeconds, _failReason, dropped))})
                End If
            Catch ex As Exception
                ' Closing the streams makes the next attempt reopen them. Groups before this one
                ' are already written. This group and all later ones go to _retry in their
                ' unfiltered form.
                CloseStreams()
                If _failingSince = Nothing Then _failingSince = Now
                _failReason = ex.GetType().Name & ": " & ex.Message
                For i As Integer = gIdx To groups.Count - 1
                    _retry.AddRange(groups(i).Value)
                Next
                TrimRetry()
                Exit Sub
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Low lines are dropped first. If the list is still too long, the oldest lines go. Example:
    ''' 25,000 lines, 3,000 of them low, leaves 22,000; the first 2,000 are then removed, and 5,000
    ''' are added to _droppedRetry.
    ''' </summary>
    Private Sub TrimRetry()
        If _retry.Count > MaxQueued Then
            Dim before As Integer = _retry.Count
            _retry.RemoveAll(Function(r) r.Low)
            If _retry.Count > MaxQueued Then _retry.RemoveRange(0, _retry.Count - MaxQueued)
            _droppedRetry += before - _retry.Count
        End If
    End Sub

    ''' <summary>
    ''' The cap comes from AppLogMaxFileMB; a value below 1 means 512 MB. The size is read from the
    ''' file on disk before these lines are added, so a batch that starts under the cap is written
    ''' in full.
    ''' </summary>
    Private Function ApplyLimits(path As String, lines As List(Of Pending)) As List(Of Pending)
        ' Has this day's file reached its cap? When it has, or the disk is low, the low lines are
        ' left out; the cap notice is added once per file.
        Dim capped As Boolean = False
        Try
            Dim maxMB As Integer = Reg.AIShitRegSettings.Inst.AppLogMaxFileMB
            If maxMB < 1 Then maxMB = 512
            Dim fi As New FileInfo(path)
            capped = fi.Exists AndAlso fi.Length >= CLng(maxMB) * 1024L * 1024L
        Catch
        End Try
        If Not capped AndAlso Not _diskLow Then Return lines
        Dim g As List(Of Pending) = lines.Where(Function(l) Not l.Low).ToList()
        If capped AndAlso Not _capNoticeWritten.Contains(path) Then
            _capNoticeWritten.Add(path)
            g.Insert(0, Notice(AppLogLevel.Warning,
                String.Format(Inv, "This day's log file reached its {0:N0} MB limit (AppLogMaxFileMB). Debug, Verbose and ConnTrace lines stop until tomorrow's file; Info, Warning and Error still write.", Reg.AIShitRegSettings.Inst.AppLogMaxFileMB)))
        End If
        Return g
    End Function

    Private Sub WriteLines(path As String, lines As List(Of Pending))
        If lines.Count = 0 Then Return
        Dim fs As FileStream = GetStream(path)
        Dim chunk As New StringBuilder()
        For Each p In lines
            ' Example with the 1 MiB limit: if the chunk holds 1,048,000 characters and the next
            ' line has 600, the sum plus 2 passes 1,048,576, so the chunk is written before the
            ' line is appended.
            If chunk.Length > 0 AndAlso chunk.Length + p.Line.Length + 2 > MaxChunkBytes Then WriteChunk(fs, chunk)
            chunk.Append(p.Line).Append(vbCrLf)
        Next
        WriteChunk(fs, chunk)
    End Sub

    ''' <summary>
    ''' Encodes as UTF-8 without a byte-order mark and flushes after each chunk, so each chunk
    ''' reaches the file before the next one starts.
    ''' </summary>
    Private Shared Sub WriteChunk(fs As FileStream, sb As StringBuilder)
        If sb.Length = 0 Then Return
        Dim bytes As Byte() = Utf8NoBom.GetBytes(sb.ToString())
        fs.Write(bytes, 0, bytes.Length) : fs.Flush()
        sb.Clear()
    End Sub

    ''' <summary>
    ''' Normally the two open streams are the day's main file and its background file. Needing a
    ''' third, as at a change of day, closes them all first. FileShare.ReadWrite lets other handles
    ''' read and write the file while it is open.
    ''' </summary>
    Private Function GetStream(filePath As String) As FileStream
        Dim existing As FileStream = Nothing
        If _streams.TryGetValue(filePath, existing) Then Return existing
        If _streams.Count >= 2 Then CloseStreams()
        Directory.CreateDirectory(Path.GetDirectoryName(filePath))
        existing = New FileStream(filePath, FileMode.Append, Security.AccessControl.FileSystemRights.AppendData, FileShare.ReadWrite, 1, FileOptions.None)
        _streams(filePath) = existing
        Return existing
    End Function

    ''' <summary>
    ''' Dispose errors are ignored, so one bad stream cannot keep the others open.
    ''' </summary>
    Private Sub CloseStreams()
        For Each fs In _streams.Values
            Try : fs.Dispose() : Catch : End Try
        Next
        _streams.Clear()
    End Sub

    ''' <summary>
    ''' Runs on the writer thread after each write pass. At each new day it clears the cap notices
    ''' and purges old files. It checks the disk every 60 seconds, and the initial Nothing time
    ''' makes the first pass check at once.
    ''' </summary>
    Private Sub Housekeeping()
        If _purgedFor <> Date.Today Then
            _purgedFor = Date.Today
            SyncLock _ioLock
                _capNoticeWritten.Clear()
            End SyncLock
            Purge()
        End If
        If (Now - _diskCheckedAt).TotalSeconds >= 60 Then
            _diskCheckedAt = Now
            CheckDisk()
        End If
        AppLogContext.ReleaseStaleHolds()
    End Sub
    ''' <summary>
    ''' Win32 call returning the free bytes available to this process and the total size of the
    ''' drive that holds the directory.
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function GetDiskFreeSpaceEx(directoryName As String,
                                               ByRef freeBytesAvailable As ULong,
                                               ByRef totalBytes As ULong,
                                               ByRef totalFreeBytes As ULong) As Boolean
    End Function

    ''' <summary>
    ''' Shifting by 20 divides by 1,048,576 and rounds down. For example, 5,368,709,120 bytes
    ''' becomes 5,120 MB.
    ''' </summary>
    Public Shared Function DiskMB(dir As String, ByRef freeMB As Long, ByRef totalMB As Long) As Boolean
        Try
            Dim freeAvail As ULong, totalBytes As ULong, dummy As ULong
            If GetDiskFreeSpaceEx(dir, freeAvail, totalBytes, dummy) Then
                freeMB = CLng(freeAvail >> 20)
                totalMB = CLng(totalBytes >> 20)
                Return True
            End If
        Catch
        End Try
        Return False
    End Function

    Public Shared Function FloorMB(totalMB As Long) As Long
        Return FloorMB(totalMB, IsServerPc())
    End Function
    ''' <summary>
    ''' A setting of 0 or less turns the floor off. Server example: a setting of 5,120 on a 500,000
    ''' MB drive gives Max(5,120, Min(50,000, 20,480)) = 20,480. A client gets 2,048 unless the
    ''' setting is above 5,120; a setting of 8,000 gives 8,000.
    ''' </summary>
    Public Shared Function FloorMB(totalMB As Long, forServer As Boolean) As Long
        Dim minFreeMB As Integer = MinFreeSettingMB()
        If minFreeMB <= 0 Then Return 0
        If forServer Then Return Math.Max(CLng(minFreeMB), Math.Min(totalMB \ 10, 20480L))
        Return If(minFreeMB > DefaultMinFreeMB, minFreeMB, ClientFloorMB)
    End Function
    ''' <summary>
    ''' If the setting cannot be read, the 5,120 MB default is used.
    ''' </summary>
    Private Shared Function MinFreeSettingMB() As Integer
        Try
            Return Reg.AIShitRegSettings.Inst.AppLogMinFreeDiskMB
        Catch
            Return DefaultMinFreeMB
        End Try
    End Function
    ''' <summary>
    ''' The result is cached for 60 minutes. The second test makes it re-evaluate if the clock has
    ''' gone back. The PC counts as a server when the service is installed or the database server
    ''' name points at this machine. An exception returns False and nothing is cached.
    ''' </summary>
    Public Shared Function IsServerPc() As Boolean
        Try
            If (Now - _serverPcAt).TotalMinutes < ServerPcCacheMinutes AndAlso _serverPcAt <= Now Then Return _serverPc
            Dim svc As Boolean = If(TestServiceInstalled, SelteToServiceInstalled())
            Dim server As String = ""
            Try
                server = NMPApp.AmRegistry.DataBaseSettings.Inst.ServerName
            Catch
            End Try
            Dim sql As Boolean = SqlServerIsThisPc(server)
            _serverPcWhy = If(svc AndAlso sql, "service_and_sql", If(svc, "service", If(sql, "sql", "neither")))
            _serverPc = Not (Not svc AndAlso Not sql)
            _serverPcAt = Now
            Return _serverPc
        Catch
            Return False
        End Try
    End Function

    Public Shared ReadOnly Property ServerPcReason() As String
        Get
            ' Refreshes the cached result first, so the reason matches the current answer.
            IsServerPc()
            Return _serverPcWhy
        End Get
    End Property

    Friend Shared Sub ResetServerPcCache()
        _serverPcAt = Nothing
    End Sub

    ''' <summary>
    ''' Compares each installed service's name case-insensitively with the name in the code and
    ''' disposes each controller. Any error leaves the result False.
    ''' </summary>
    Friend Shared Function SelteToServiceInstalled() As Boolean
        Dim found As Boolean = False
        Try
            Dim name As String = "SelteTo Service"
            For Each sc In ServiceProcess.ServiceController.GetServices()
                Try
                    If String.Equals(sc.ServiceName, name, StringComparison.OrdinalIgnoreCase) Then found = True
                Catch
                End Try
                sc.Dispose()
            Next
        Catch
        End Try
        Return found
    End Function
    ''' <summary>
    ''' Strips "tcp:" and keeps the text before any "\" or ",". For example, "tcp:.\INST,1433" gives
    ''' ".", which counts as this PC, and so do local aliases and this machine's name.
    ''' </summary>
    Friend Shared Function SqlServerIsThisPc(serverName As String) As Boolean
        Try
            Dim s As String = (If(serverName, "")).Trim()
            If s.StartsWith("tcp:", StringComparison.OrdinalIgnoreCase) Then s = s.Substring(4)
            Dim host As String = s.Split("\"c, ","c)(0).Trim()
            If host = "" Then Return False
            Return host = "." OrElse host.Equals("(local)", StringComparison.OrdinalIgnoreCase) OrElse
                   host.Equals("localhost", StringComparison.OrdinalIgnoreCase) OrElse host = "127.0.0.1" OrElse
                   host = "::1" OrElse host.Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function
    Friend Shared Function ReadDiskMB(dir As String, ByRef freeMB As Long, ByRef totalMB As Long) As Boolean
        Dim o As Long() = TestDiskMB
        If o IsNot Nothing AndAlso o.Length >= 2 Then
            freeMB = o(0) : totalMB = o(1) : Return True
        End If
        Return DiskMB(dir, freeMB, totalMB)
    End Function

    ''' <summary>
    ''' A sample taken earlier than the last one, as after a clock change, clears the history. A
    ''' sample taken less than five minutes after the last one is skipped.
    ''' </summary>
    Friend Sub RecordReading(at As Date, freeMB As Long)
        Try
            SyncLock _readingsLock
                If _readings.Count > 0 Then
                    Dim last As Date = _readings(_readings.Count - 1).Key
                    If at < last Then
                        _readings.Clear()
                    ElseIf (at - last).TotalMinutes < ReadingEveryMinutes Then
                        Return
                    End If
                End If
                _readings.Add(New KeyValuePair(Of Date, Long)(at, freeMB))
                Dim cutoff As Date = at.AddHours(-24)
                ' Keeps one sample at or before the 24-hour cutoff as the day's baseline and
                ' removes anything older. The new sample is always newer than the cutoff, so
                ' FindIndex cannot return -1.
                Dim i As Integer = _readings.FindIndex(Function(r) r.Key > cutoff)
                If i > 1 Then _readings.RemoveRange(0, i - 1)
            End SyncLock
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The baseline is the newest sample at least 24 hours old, or else the oldest sample. Example:
    ''' a baseline of 30,000 MB and 27,500 MB now gives "free space fell 2,500 MB in the last 24 h",
    ''' changeMB -2,500 and periodHours 24. Spans under ten minutes return "".
    ''' </summary>
    Friend Function FreeSpaceTrend(at As Date, freeNowMB As Long,
                                   ByRef changeMB As Long?, ByRef periodHours As Double?) As String
        changeMB = Nothing : periodHours = Nothing
        Try
            Dim oldest As KeyValuePair(Of Date, Long), have24h As Boolean
            SyncLock _readingsLock
                If _readings.Count = 0 Then Return ""
                Dim cutoff As Date = at.AddHours(-24)
                Dim day As List(Of KeyValuePair(Of Date, Long)) = _readings.Where(Function(r) r.Key <= cutoff).ToList()
                have24h = day.Count > 0
                oldest = If(have24h, day(day.Count - 1), _readings(0))
            End SyncLock
            Dim span As TimeSpan = at - oldest.Key
            If span.TotalMinutes < TrendMinMinutes Then Return ""
            Dim change As Long = freeNowMB - oldest.Value
            changeMB = change
            periodHours = Math.Round(If(have24h, 24.0, span.TotalHours), 1)
            Dim [when] As String = If(have24h, "the last 24 h", "the last " & HumanSpan(span) & " (readings since this program started)")
            If change < 0 Then Return String.Format(Inv, "free space fell {0:N0} MB in {1}", -change, [when])
            If change > 0 Then Return String.Format(Inv, "free space rose {0:N0} MB in {1}", change, [when])
            Return "free space did not change in " & [when]
        Catch
            changeMB = Nothing : periodHours = Nothing
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Examples: 2.5 hours gives "2 h 30 min", and 45 minutes gives "45 min".
    ''' </summary>
    Private Shared Function HumanSpan(span As TimeSpan) As String
        If span.TotalHours >= 1 Then
            Return String.Format(Inv, "{0} h {1} min", Math.Floor(span.TotalHours), span.Minutes)
        End If
        Return String.Format(Inv, "{0} min", Math.Floor(span.TotalMinutes))
    End Function

    ''' <summary>
    ''' Records a sample, then compares free space with the floor. The notice that space is back is
    ''' written only when the state changes from low to not low.
    ''' </summary>
    Private Sub CheckDisk()
        Try
            Dim minFreeMB As Integer = MinFreeSettingMB()
            If minFreeMB <= 0 Then
                _diskLow = False
                Return
            End If
            Dim dir As String = LogDirectory()
            If Not Directory.Exists(dir) Then Return
            Dim freeMB As Long, totalMB As Long
            If Not ReadDiskMB(dir, freeMB, totalMB) Then Return

            Dim sampledAt As Date = Now
            RecordReading(sampledAt, freeMB)

            Dim forServer As Boolean = IsServerPc()
            Dim floor As Long = FloorMB(totalMB, forServer)
            Dim freeNowMB As Long = freeMB
            Dim lowBefore As Boolean = _diskLow
            _diskLow = freeMB < floor
            If Not _diskLow Then
                If lowBefore Then WriteBatchSafe(Notice(AppLogLevel.Warning,
                    String.Format(Inv, "Free disk space is back above the log's floor ({0:N0} MB free, floor {1:N0} MB). Debug, Verbose and ConnTrace lines resume.", freeMB, floor)))
                Return
            End If

            Dim deleted As New List(Of String)
            ' Deletes the oldest files first, main and background alike, but never one dated
            ' yesterday or today. Free space is estimated by adding the size of each deleted file
            ' instead of reading the disk again.
            Dim breakBefore As Date = Date.Today.AddDays(-1)
            For Each f In OldestLogFiles(dir)
                If freeMB >= floor OrElse f.Value >= breakBefore Then Exit For
                Try
                    Dim size As Long = New FileInfo(f.Key).Length
                    File.Delete(f.Key)
                    deleted.Add(Path.GetFileName(f.Key))
                    freeMB += size \ 1048576
                Catch
                End Try
            Next
            ' When nothing was deleted, the low-disk line is repeated at most once an hour.
            If deleted.Count = 0 AndAlso (Now - _diskNoticeAt).TotalMinutes < 60 Then Return
            _diskNoticeAt = Now
            Dim showPeriodChange As Long? = Nothing, showPeriodHours As Double? = Nothing
            Dim trend As String = FreeSpaceTrend(sampledAt, freeNowMB, showPeriodChange, showPeriodHours)
            Dim why As String
            If forServer Then
                why = "This PC is the SelteTo server (" & _serverPcWhy & "): the floor is AppLogMinFreeDiskMB, or 10% of the drive up to 20 GB, whichever is larger."
            ElseIf minFreeMB > DefaultMinFreeMB Then
                why = "This is a client PC: the floor is AppLogMinFreeDiskMB (" & minFreeMB.ToString("N0", Inv) & " MB), set above the 5,120 MB default."
            Else
                why = "This is a client PC (the SelteTo Service is not installed here and the SQL server is another PC): the floor is 2 GB."
            End If
            why &= If(deleted.Count > 0, vbLf & "Deleted:" & vbLf & String.Join(vbLf, deleted), "")
            ' The message reports free space after deletions, while the trend uses the reading
            ' from before them. The line is Critical on a server and Error on a client.
            Dim p As New Pending With {
                .Line = FormatLine(Now, If(forServer, AppLogLevel.Critical, AppLogLevel.Error), "AppLog " & ProcessName(),
                                   If(forServer, {"Software", "Error"}, {"Software"}),
                                   String.Format(Inv, "LOW DISK SPACE on the log drive: {0:N0} MB free, below this {1}'s floor of {2:N0} MB{3}. Debug, Verbose and ConnTrace lines are stopped; {4} old log file(s) deleted to make room.", freeMB, If(forServer, "server", "client PC"), floor, If(trend = "", "", "; " & trend), deleted.Count),
                                   why, Nothing, Nothing,
                                   AppLogFields.Build(New Object() {
                                       "free_mb", freeMB, "floor_mb", floor, "total_mb", totalMB,
                                       "role", If(forServer, "server", "client"), "server_by", _serverPcWhy,
                                       "deleted", deleted.Count,
                                       "change_mb", If(showPeriodChange IsNot Nothing, CObj(showPeriodChange), CObj(Nothing)),
                                       "change_period_h", If(showPeriodHours IsNot Nothing, CObj(showPeriodHours), CObj(Nothing))
                                   })),
                .Day = Date.Today,
                .Background = False,
                .Low = False
            }
            WriteBatchSafe(p)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' CheckDisk runs outside WriteNow, so the lock is taken here to keep its write from
    ''' overlapping another.
    ''' </summary>
    Private Sub WriteBatchSafe(p As Pending)
        SyncLock _ioLock
            WriteBatch(New List(Of Pending) From {p})
        End SyncLock
    End Sub

    ''' <summary>
    ''' Only names that TryFileDate can parse are included. They are sorted oldest first by the date
    ''' in the name, not by the file time.
    ''' </summary>
    Private Shared Function OldestLogFiles(dir As String) As List(Of KeyValuePair(Of String, Date))
        Dim result As New List(Of KeyValuePair(Of String, Date))
        For Each f In Directory.GetFiles(dir, "AppLog_*.txt")
            Dim d As Date
            If TryFileDate(f, d) Then result.Add(New KeyValuePair(Of String, Date)(f, d))
        Next
        Return result.OrderBy(Function(k) k.Value).ToList()
    End Function

    Public Shared Function TryFileDate(filePath As String, ByRef fileDate As Date) As Boolean
        Dim fileName As String = Path.GetFileNameWithoutExtension(filePath)
        Dim datePart As String
        If fileName.StartsWith(BackgroundPrefix, StringComparison.OrdinalIgnoreCase) Then
            datePart = fileName.Substring(BackgroundPrefix.Length)
        ElseIf fileName.StartsWith(MainPrefix, StringComparison.OrdinalIgnoreCase) Then
            datePart = fileName.Substring(MainPrefix.Length)
        Else
            Return False
        End If
        Return Date.TryParseExact(datePart, "yyyy-MM-dd", Inv, Globalization.DateTimeStyles.None, fileDate)
    End Function
    ''' <summary>
    ''' The configured folder plus "AppLog", or the application folder's Logs\AppLog when the
    ''' setting is blank. The first failure stops further registry reads for this process and leaves
    ''' a notice for the next batch.
    ''' </summary>
    Public Shared Function LogDirectory() As String
        If Not _registryUnreadable Then
            Try
                Dim baseDir As String = NMPApp.AmRegistry.Inst.LogFilePath
                If String.IsNullOrWhiteSpace(baseDir) Then baseDir = Path.Combine(My.Application.Info.DirectoryPath, "Logs")
                Return Path.Combine(baseDir, "AppLog")
            Catch ex As Exception
                _registryUnreadable = True
                _registryNotice = "The SelteTo registry settings could not be read (" & ExceptionChain(ex) &
                    "), so this program is writing its log to the fallback folder " & RegistryFallbackDirectory() & " instead of the configured one."
            End Try
        End If
        Return RegistryFallbackDirectory()
    End Function

    ''' <summary>
    ''' Uses a "Log Files" folder beside the application folder when one exists, and otherwise the
    ''' parent's Logs folder. If even that fails, it falls back to the temp folder.
    ''' </summary>
    Public Shared Function RegistryFallbackDirectory() As String
        Try
            Dim dir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c)
            Dim parent As String = Path.GetDirectoryName(dir)
            If String.IsNullOrEmpty(parent) Then parent = dir
            Dim [shared] As String = Path.Combine(parent, "Log Files")
            If Directory.Exists([shared]) Then Return Path.Combine([shared], "AppLog")
            Return Path.Combine(parent, "Logs", "AppLog")
        Catch
            Return Path.Combine(Path.GetTempPath(), "SelteTo", "AppLog")
        End Try
    End Function

    ''' <summary>
    ''' Follows InnerException for at most six levels and joins each type and message with " -&gt;
    ''' ".
    ''' </summary>
    Public Shared Function ExceptionChain(ex As Exception) As String
        Dim parts As New List(Of String)()
        Dim e As Exception = ex
        Do While e IsNot Nothing AndAlso parts.Count < 6
            parts.Add(e.GetType().Name & ": " & e.Message)
            e = e.InnerException
        Loop
        Return String.Join(" -> ", parts)
    End Function

    Public Shared Function LogFilePath(forDate As Date, background As Boolean) As String
        Dim prefix As String = If(background, BackgroundPrefix, MainPrefix)
        Return Path.Combine(LogDirectory(), String.Format(Inv, "{0}{1:yyyy-MM-dd}.txt", prefix, forDate))
    End Function

    ''' <summary>
    ''' A value below 1, or a setting that cannot be read, gives 60 days.
    ''' </summary>
    Public Shared Function RetentionDays() As Integer
        Dim n As Integer = 0
        Try
            n = Reg.AIShitRegSettings.Inst.AppLogRetentionDays
        Catch
        End Try
        Const DefaultRetentionDays As Integer = 60
        Return If(n < 1, DefaultRetentionDays, n)
    End Function

    ''' <summary>
    ''' The list is sorted oldest first, so the loop stops at the first file that is not old enough.
    ''' With 60 days, a file dated 61 days ago is deleted and one dated exactly 60 days ago is kept.
    ''' </summary>
    Public Sub Purge()
        Try
            Dim days As Integer = RetentionDays()
            Dim dir As String = LogDirectory()
            If Not Directory.Exists(dir) Then Return
            Dim cutoff As Date = Date.Today.AddDays(-days)
            For Each f In OldestLogFiles(dir)
                If f.Value >= cutoff Then Exit For
                Try
                    File.Delete(f.Key)
                Catch
                End Try
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Called at process exit and domain unload. It writes everything pending and closes the
    ''' streams. If the lock is not gained within ExitWaitMs, nothing is written.
    ''' </summary>
    Public Sub Close()
        Try
            If Monitor.TryEnter(_ioLock, ExitWaitMs) Then
                Try
                    WriteNow(Nothing, 0)
                    CloseStreams()
                Finally
                    Monitor.Exit(_ioLock)
                End Try
            End If
        Catch
        End Try
    End Sub

End Class
End Namespace
