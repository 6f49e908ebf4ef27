Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Threading
Imports WeldeTra.AppLogging

Namespace ClientLogging

''' <summary>
''' Sends the PC's logs to the SelteTo database in compressed chunks, so client and server
''' logs are in one place. It runs as a background thread in a SelteTo program. Whether it
''' sends, how often, how much per day and whether full logging is on are all read from the
''' server. Progress for each file is kept in a JSON file per program, so nothing is sent twice.
''' </summary>
Public NotInheritable Class ClientLogUploader

    ' the program names used on the tables and in the settings
    Public Const ClientProgram As String = "SelteTo Client"
    Public Const BackOfficeProgram As String = "SelteTo"

    Private Const Source As String = "ClientLogUpload"

    ' (tests only) redirect the progress folder, the AppLog folder and the candidate list
    Public Shared ProgressFolderOverride As String
    Public Shared AppLogFolderOverride As String
    Public Shared ProgressCandidatesOverride As String()

    ' the progress file name under which the shared AppLog files are tracked
    Public Const SharedAppLogProgram As String = "AppLog"

#Region "Program, debug folder and machine"

    Private Shared _program As String = ""
    Private Shared _debugFolder As String = ""
    Private Shared _machine As String = Environment.MachineName

    Private Sub New()
    End Sub

    Public Shared Property MachineName As String
        Get
            Return _machine
        End Get
        Set(value As String)
            ' Null or empty goes back to the real machine name.
            _machine = If(String.IsNullOrEmpty(value), Environment.MachineName, value)
        End Set
    End Property

#End Region

#Region "Timing and limits"

    Public Shared SettingsEvery As TimeSpan = TimeSpan.FromMinutes(5)
    Public Shared FirstDelay As TimeSpan = TimeSpan.FromSeconds(20)

    ' after this many failed attempts in a row the next attempt waits longer
    Public Shared BackoffAfterFailures As Integer = 3
    Public Shared BackoffInterval As TimeSpan = TimeSpan.FromMinutes(30)

    ' the largest compressed piece that is sent in one insert
    Public Shared MaxChunkKB As Integer = 1024

    ' files older than this many days are not sent
    Public Shared BacklogDays As Integer = 2

    ' when set, the server's own PC sends only if the server settings say "this PC"
    Public Shared SkipWhenThisPcIsTheServer As Boolean = True

#End Region

#Region "Thread and progress folder"

    ' at most one sending thread in each program, even if two callers call Start at once
    Private Shared ReadOnly _startLock As New Object
    Private Shared _thread As Thread
    Private Shared ReadOnly _wake As New AutoResetEvent(False)

    ' the folder for the progress files, found once by ProgressFolder; the note says why
    ' another folder than the first candidate is used
    Private Shared _progressFolder As String
    Private Shared _progressFolderNote As String = ""

#End Region

#Region "Types"

    Private Class FileToSend
        Public FullPath As String
        Public Name As String
        Public IsAppLog As Boolean
    End Class

    ' a piece of a file: the raw length it covers and its compressed bytes
    Private Class Piece
        Public RawLength As Integer
        Public Gz() As Byte
    End Class

    ' the contents of one progress file
    Private Class Progress
        Public Day As Date = Date.Today
        ''' <summary>
        ''' Compressed bytes, the same unit as the daily cap.
        ''' </summary>
        Public SentToday As Long
        Public ReadOnly Files As New Dictionary(Of String, FileState)(StringComparer.OrdinalIgnoreCase)
    End Class

    Private Class FileState
        ''' <summary>
        ''' Raw bytes of the file already sent, not compressed bytes.
        ''' </summary>
        Public Offset As Long
        Public PrintLength As Integer
        Public Print As String = ""
        Public SendAs As String = ""
        ''' <summary>
        ''' 1 means the file is sent under its own name; 2 and up mean a numbered name.
        ''' </summary>
        Public Generation As Integer = 1
    End Class

#End Region

#Region "State"

    Private Shared _lastError As String = ""
    ' the day on which the daily cap was last reported, so it is reported once a day
    Private Shared _cappedDay As Date = Date.MinValue

    ' the claim on the AppLog: only the program that holds it sends the AppLog files
    Private Shared _claim As FileStream
    Private Shared _claimTried As Boolean

    Private Shared _settings As ClientLogDb.Settings
    Private Shared _tablesMissing As Boolean
    Private Shared _isServerPc As Boolean
    Private Shared _failures As Integer
    Private Shared _nextSettings As Date
    Private Shared _nextUpload As Date

    ' how far the server clock is ahead of this PC's clock
    Private Shared _serverOffset As TimeSpan

    ' the first successful send is logged at a higher level than the later ones
    Private Shared _sentOnce As Boolean
    Private Shared _lastSentAt As Date?
    ' the compressed AppLog bytes this program sent today
    Private Shared _myAppLogBytes As Long
    Private Shared _myAppLogDay As Date = Date.MinValue

    ' the length of the file's beginning that is hashed to notice a replaced file
    Private Const PrintBytes As Integer = 4096

    Public Shared ReadOnly Property LastError As String
        Get
            Return _lastError
        End Get
    End Property

#End Region

#Region "Start and Stop"

    ''' <summary>Starts the sending thread once; later calls do nothing.</summary>
    Public Shared Sub Start(program As String, debugFolder As String)
        Try
            SyncLock _startLock
                ' Start is idempotent. The lock keeps two callers from both creating a thread.
                If _thread IsNot Nothing Then Return
                Configure(program, debugFolder)
                _thread = New Thread(AddressOf Loop_) With {
                    .IsBackground = True,
                    .Name = "Client log upload",
                    .Priority = ThreadPriority.BelowNormal
                }
                AppLogContext.StartWithoutAmbient(_thread)
            End SyncLock
        Catch
        End Try
    End Sub

    ''' <summary>Set the program name and debug folder. Call before Start.</summary>
    Public Shared Sub Configure(program As String, debugFolder As String)
        _program = program
        ' A null folder becomes "", which FilesToSend treats as no debug folder.
        _debugFolder = If(debugFolder, "")
    End Sub

    ''' <summary>Makes the thread read the settings and send at once.</summary>
    Public Shared Sub ForceDue()
        ' Clears _cappedDay so a cap reached again today is logged again.
        _nextSettings = Date.MinValue
        _nextUpload = Date.MinValue
        _cappedDay = Date.MinValue
        _wake.Set()
    End Sub

    ''' <summary>Gives up the claim on the AppLog.</summary>
    Public Shared Sub ReleaseAppLogClaim()
        Try
            If _claim IsNot Nothing Then _claim.Dispose()
        Catch
        End Try
        _claim = Nothing
        ' Resetting _claimTried lets the "another program" notice be logged again after the claim
        ' is given up.
        _claimTried = False
    End Sub

#End Region

#Region "Sending thread"

    ' runs for the life of the program and waits until the next settings read or upload is due
    Private Shared Sub Loop_()
        Try
            ' ForceDue can end this first delay early through _wake.
            _wake.WaitOne(FirstDelay)
            ' First guess before any settings arrive. ReadSettingsNow replaces it once the server
            ' names its machine.
            _isServerPc = SkipWhenThisPcIsTheServer AndAlso ServerIsThisPc()
        Catch
        End Try
        While True
            Try
                RunOnce()
            Catch ex As Exception
                Failed("unexpected: " & ex.GetType().Name & ": " & ex.Message, ex.ToString)
            End Try
            Try
                ' Waits for the upload only while sending is active and it is due before the next
                ' settings read.
                Dim [until] As Date = If(_settings IsNot Nothing AndAlso _settings.SendLogs AndAlso Not _tablesMissing AndAlso _nextUpload < _nextSettings,
                    _nextUpload, _nextSettings)
                ' The wait is kept between 1 s and 60 s. A due time in the past does not spin the
                ' loop, and the end of full logging is checked at least once a minute.
                Dim ms As Long = CLng(Math.Max(1000, Math.Min(60000, ([until] - Date.Now).TotalMilliseconds)))
                _wake.WaitOne(CInt(ms))
            Catch
                Thread.Sleep(60000)
            End Try
        End While
    End Sub

    ''' <summary>One pass: ends full logging when its end time has passed, reads the settings
    ''' when due and sends the logs when due.</summary>
    Public Shared Sub RunOnce()

        Dim now As Date = Date.Now

        ' full logging ends at the end time the server gave
        If FullLogging.Active AndAlso _settings IsNot Nothing AndAlso _settings.FullLoggingUntil.HasValue AndAlso
           now + _serverOffset >= _settings.FullLoggingUntil.Value Then
            SetFull(False, "its end time " & _settings.FullLoggingUntil.Value.ToString("yyyy-MM-dd HH:mm") & " has passed")
        End If

        If now >= _nextSettings Then ReadSettingsNow()

        ' Reads Date.Now again, so time spent reading settings counts toward the upload time.
        If _settings IsNot Nothing AndAlso Not _tablesMissing AndAlso _settings.SendLogs AndAlso
           Not ServerPcHeldBack() AndAlso Date.Now >= _nextUpload Then SendNow()

    End Sub

    Private Shared Sub ReadSettingsNow()
        Dim nextWait As TimeSpan = SettingsEvery
        Try
            Using sc = ClientLogDb.Open("SelteTo client log upload")
                Dim fromServer As ClientLogDb.Settings
                Try
                    fromServer = ClientLogDb.ReadSettings(sc, _machine)
                Catch ex As Exception When ClientLogDb.IsMissingTable(ex)
                    If Not _tablesMissing Then
                        Log(AppLogLevel.Info, "CLIENT_LOG_SETTINGS: the SelteTo database has no client logging tables yet (" & ClientLogDb.DescribeTarget() & "), so this PC sends no logs. It checks again every " & CInt(SettingsEvery.TotalMinutes) & " minutes.", AppLogFields.Build("send", "off", "reason", "no_tables"))
                    End If
                    _tablesMissing = True
                    ' Settings are kept non-null so the loop waits on the settings timer.
                    _settings = New ClientLogDb.Settings With {.SendLogs = False}

                    Recovered()
                    Return
                End Try

                _tablesMissing = False
                ' Includes the time the query took, so the offset is only approximate.
                _serverOffset = fromServer.ServerNow - Date.Now

                ' the server PC is the one the server names, or else the one the connection points to
                _isServerPc = SkipWhenThisPcIsTheServer AndAlso
                    If(fromServer.ServerMachine <> "",
                       String.Equals(fromServer.ServerMachine, _machine, StringComparison.OrdinalIgnoreCase),
                       ServerIsThisPc())

                ' the settings are logged the first time and whenever they change
                Dim wasHoldingBack As Boolean = _settings IsNot Nothing AndAlso ServerPcHeldBack()
                Dim changed As Boolean = Not fromServer.SameAs(_settings)
                Dim firstTime As Boolean = _settings Is Nothing
                _settings = fromServer
                If changed OrElse wasHoldingBack <> ServerPcHeldBack() Then
                    Log(AppLogLevel.Info, "CLIENT_LOG_SETTINGS: " & If(firstTime, "settings from the server: ", "the server changed this PC's log settings: ") _
                        & fromServer.Describe() & "." _
                        & If(_isServerPc, " " & ServerPcNote() & ".", ""),
                        AppLogFields.Build("send", If(fromServer.SendLogs, "on", "off"),
                            "full", If(fromServer.FullLogging, "on", "off"),
                            "until", If(fromServer.FullLoggingUntil.HasValue, fromServer.FullLoggingUntil.Value.ToString("yyyy-MM-dd HH:mm"), Nothing),
                            "minutes", fromServer.UploadMinutes,
                            "cap_mb", fromServer.DailyCapMB,
                            "server_pc", If(_isServerPc, If(ServerPcHeldBack(), "held_back", "sending_explicit"), Nothing)))
                End If

                ' full logging follows the server, in memory only
                If fromServer.FullLogging <> FullLogging.Active Then
                    SetFull(fromServer.FullLogging,
                            If(fromServer.FullLogging, "the server turned it on", "the server turned it off"))
                End If

                ' The first read makes an upload due at once.
                If firstTime OrElse _nextUpload = Date.MinValue Then _nextUpload = Date.Now

                Dim p As Progress = LoadProgress()
                ClientLogDb.UpsertStatus(sc, _machine, _program, Version(), WindowsUser(),
                                         True, FullLogging.Active,
                                         Notes(If(_isServerPc, ServerPcNote(), ""), _lastError),
                                         Nothing, p.SentToday + MyAppLogBytesToday(), Nothing)
            End Using
            Recovered()
        Catch ex As Exception
            Failed("reading the log settings from " & ClientLogDb.DescribeTarget() & " failed: " & FirstLine(ex.Message), ex.ToString)
            ' After BackoffAfterFailures failures in a row, the next read waits BackoffInterval
            ' instead of SettingsEvery, for example 30 minutes instead of 5.
            nextWait = If(_failures >= BackoffAfterFailures, BackoffInterval, SettingsEvery)
        Finally
            ' Runs on every path, including the Return for missing tables.
            _nextSettings = Date.Now + nextWait
        End Try
    End Sub

    ''' <summary>True when this is the server's PC and the server has not asked it to send.</summary>
    Private Shared Function ServerPcHeldBack() As Boolean
        ' Holds back the server's PC unless the server explicitly asks it to send from "this PC".
        ' Null settings also hold it back.
        Return _isServerPc AndAlso (_settings Is Nothing OrElse Not _settings.SendLogs OrElse _settings.SendFrom <> "this PC")
    End Function

    Private Shared Function ServerPcNote() As String
        If ServerPcHeldBack() Then
            Return "server's own machine: not sending, its logs are already on the server"
        Else
            Return "server's own machine: sending because this PC is switched on explicitly"
        End If
    End Function

    ''' <summary>Changes full logging in memory only.</summary>
    Private Shared Sub SetFull(onNow As Boolean, why As String)
        FullLogging.Active = onNow
        Log(AppLogLevel.Info,
            "CLIENT_LOG_SETTINGS: full logging " & If(onNow, "ON", "OFF") & " (" & why & "), " &
            "in memory only - the PC's registry is not changed." &
            If(onNow,
               If(_program = BackOfficeProgram,
                  " The back office's debug log lines (DebugServer) are on and its debug folder is sent.",
                  " The client has no extra logging to switch on; its debug log folder is sent as well as the AppLog."),
               ""), AppLogFields.Build("full", If(onNow, "on", "off")))
    End Sub

    ''' <summary>Sends what was added to the files since the last upload, up to the daily cap,
    ''' and writes the status row.</summary>
    Private Shared Sub SendNow()
        ' UploadMinutes of 0 or less is treated as 1 minute.
        Dim nextWait As TimeSpan = TimeSpan.FromMinutes(Math.Max(1, _settings.UploadMinutes))
        Try
            Dim files As List(Of FileToSend) = FilesToSend()
            Dim mine As Progress = LoadProgress()
            ' The shared progress is loaded only when AppLog files are in the list; otherwise it
            ' stays Nothing.
            Dim [shared] As Progress = If(files.Any(Function(x) x.IsAppLog), LoadSharedAppLog(mine), Nothing)
            Dim capBytes As Long = _settings.DailyCapMB * 1048576L
            ' The cap counts every progress file in the folder, so all programs sharing the
            ' progress folder share one daily cap.
            Dim sentToday As Long = SentTodayOnThisPc(mine, [shared])
            Dim sentFiles As Integer = 0
            Dim sentChunks As Integer = 0
            Dim rawBytes As Long = 0
            Dim gzBytes As Long = 0
            Dim capped As Boolean = False

            Using sc = ClientLogDb.Open("SelteTo client log upload")

                For Each f As FileToSend In files
                    If capped Then Exit For

                    ' AppLog progress goes to the shared "AppLog" progress file, but the chunk is
                    ' still inserted under this program's name.
                    Dim p As Progress = If(f.IsAppLog, [shared], mine)
                    Dim writer As String = If(f.IsAppLog, SharedAppLogProgram, _program)
                    Dim st As FileState = Nothing
                    If Not p.Files.TryGetValue(f.Name, st) Then
                        st = New FileState()
                        p.Files(f.Name) = st
                    End If

                    ' The length is taken once before reading. Bytes written to the file after
                    ' this wait for the next pass.
                    Dim seen As Long = New FileInfo(f.FullPath).Length
                    Dim sentAHunk As Boolean = False

                    ' a file that was replaced goes to the server under a numbered name
                    Using fs As New FileStream(f.FullPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                        ' Checked before any reading, because a shorter file or a changed
                        ' beginning means the stored offset no longer fits this file.
                        If WasReplaced(fs, st, seen) Then
                            ' Generation 1 stands for the plain name, so the first replacement is
                            ' sent as "name (2).ext".
                            st.Generation = Math.Max(2, st.Generation + 1)
                            st.SendAs = Numbered(f.Name, st.Generation)
                            st.Offset = 0
                            st.PrintLength = 0
                            st.Print = ""
                            Log(AppLogLevel.Info, "CLIENT_LOG_SENT: " & f.Name & " was replaced on this PC since it was last sent; the new file goes to the server as " & st.SendAs & ".", AppLogFields.Build("file", f.Name, "sent_as", st.SendAs, "replaced", "yes"))
                        End If

                        ' send from the last sent offset up to the length seen
                        Dim pos As Long = st.Offset
                        Dim sendAs As String = If(st.SendAs <> "", st.SendAs, f.Name)
                        While pos < seen
                            Dim chunk As Piece = NextPiece(fs, pos, seen)
                            If chunk Is Nothing Then Exit While

                            ' the daily cap stops the sending
                            If sentToday + chunk.Gz.Length > capBytes Then
                                capped = True
                                Exit While
                            End If

                            ClientLogDb.InsertChunk(sc, _machine, _program, sendAs, pos, chunk.RawLength, chunk.Gz)
                            pos += chunk.RawLength

                            ' The offset moves only after InsertChunk returns, so a failed insert
                            ' leaves that piece to be sent on the next pass.
                            st.Offset = pos
                            If st.PrintLength < PrintBytes AndAlso pos > st.PrintLength Then TakePrint(fs, st)
                            sentToday += chunk.Gz.Length
                            p.SentToday += chunk.Gz.Length
                            If f.IsAppLog Then AddMyAppLogBytes(chunk.Gz.Length)
                            rawBytes += chunk.RawLength
                            gzBytes += chunk.Gz.Length
                            sentChunks += 1
                            sentAHunk = True

                            ' the progress is saved after each piece
                            SaveProgress(p, writer)
                        End While

                        ' Also takes a print when nothing was sent in this pass. This covers an
                        ' entry read with an offset but no print.
                        If st.PrintLength < PrintBytes AndAlso st.Offset > st.PrintLength Then TakePrint(fs, st)
                    End Using
                    If sentAHunk Then sentFiles += 1
                Next

                If sentChunks > 0 Then _lastSentAt = Date.Now

                If capped AndAlso _cappedDay <> Date.Today Then
                    _cappedDay = Date.Today
                    Log(AppLogLevel.Warning,
                        "CLIENT_LOG_CAPPED: this PC reached its daily limit of " & _settings.DailyCapMB & " MB of compressed log data sent to the server; sending stops until midnight. The logs on this PC are complete.", AppLogFields.Build("cap_mb", _settings.DailyCapMB, "sent_today_kb", sentToday \ 1024))
                End If

                Dim why As String = If(capped, "daily cap of " & _settings.DailyCapMB & " MB reached", "")
                ClientLogDb.UpsertStatus(sc, _machine, _program, Version(), WindowsUser(),
                                         False, FullLogging.Active,
                                         Notes(If(_isServerPc, ServerPcNote(), ""), why), _lastSentAt,
                                         mine.SentToday + MyAppLogBytesToday(), Date.Today)
                Recovered()
                _lastError = why
            End Using

            ' Saved again at the end for entries created without a piece and for prints taken
            ' after the loop.
            SaveProgress(mine, _program)
            If [shared] IsNot Nothing Then SaveProgress([shared], SharedAppLogProgram)

            If sentChunks > 0 Then
                ' The first successful send in the process is logged at Info, later ones at Debug.
                Dim lv As AppLogLevel = If(_sentOnce, AppLogLevel.Debug, AppLogLevel.Info)
                _sentOnce = True
                Log(lv, "CLIENT_LOG_SENT: " & sentFiles & " file(s), " & (rawBytes \ 1024) & " KB of log sent to the server as " & (gzBytes \ 1024) & " KB (" & sentChunks & " insert(s)).", AppLogFields.Build("files", sentFiles, "chunks", sentChunks, "raw_bytes", rawBytes, "gz_bytes", gzBytes, "full", If(FullLogging.Active, "on", "off")))
            End If

            ' when capped, the next upload is just after midnight
            If capped Then nextWait = Date.Today.AddDays(1).AddMinutes(1) - Date.Now
        Catch ex As Exception
            Failed("sending logs to " & ClientLogDb.DescribeTarget() & " failed: " & FirstLine(ex.Message), ex.ToString)
            ' Below the threshold the normal upload interval is kept.
            If _failures >= BackoffAfterFailures Then nextWait = BackoffInterval
        Finally
            _nextUpload = Date.Now + nextWait
        End Try
    End Sub

#End Region

#Region "Pieces, compression and the files to send"

    ''' <summary>New numbered name: Numbered("myApp.log", 2) is "myApp (2).log".</summary>
    Public Shared Function Numbered(name As String, generation As Integer) As String
        Return Path.GetFileNameWithoutExtension(name) & " (" & CStr(generation) & ")" & Path.GetExtension(name)
    End Function

    ''' <summary>True when the file is shorter than what was sent, or its beginning no longer
    ''' has the hash taken earlier.</summary>
    Private Shared Function WasReplaced(fs As FileStream, st As FileState, seen As Long) As Boolean
        ' A file shorter than the sent offset cannot be the file that was sent.
        If st.Offset > seen Then Return True
        ' With no print yet there is nothing to compare, so the file counts as the same one.
        If st.PrintLength = 0 Then Return False
        If seen < st.PrintLength Then Return True
        Return PrefixHash(fs, st.PrintLength) <> st.Print
    End Function

    ''' <summary>Takes the hash of the file's beginning, up to what was sent.</summary>
    Private Shared Sub TakePrint(fs As FileStream, st As FileState)
        ' The print covers only bytes already sent, at most 4096. It grows on later passes until
        ' it reaches 4096.
        Dim n As Integer = CInt(Math.Min(CLng(PrintBytes), st.Offset))
        st.Print = PrefixHash(fs, n)
        st.PrintLength = n
    End Sub

    ''' <summary>SHA-256 of the first n bytes of the file.</summary>
    Private Shared Function PrefixHash(fs As FileStream, n As Integer) As String
        ' n is at least 1 here: WasReplaced returns earlier when PrintLength is 0, and TakePrint
        ' runs only when Offset is greater than 0.
        Dim head(n - 1) As Byte
        fs.Position = 0
        Dim got As Integer = 0
        While got < n
            Dim r As Integer = fs.Read(head, got, n - got)
            ' A short read hashes only the bytes got, so the result no longer matches a print of
            ' full length.
            If r <= 0 Then Exit While
            got += r
        End While
        Using sha As SHA256 = SHA256.Create()
            Return BitConverter.ToString(sha.ComputeHash(head, 0, got)).Replace("-", "")
        End Using
    End Function

    ''' <summary>The next piece from offset, cut after the last line break; it is halved until
    ''' its compressed size fits in MaxChunkKB.</summary>
    Private Shared Function NextPiece(fs As FileStream, offset As Long, seen As Long) As Piece
        Dim maxRaw As Integer = MaxChunkKB * 1024
        ' Reads up to eight times the compressed limit, because log text usually compresses well.
        ' With MaxChunkKB 1024 that is up to 8,388,608 raw bytes for a limit of 1,048,576
        ' compressed bytes.
        Dim want As Integer = CInt(Math.Min(seen - offset, maxRaw * 8L))
        Do
            Dim buf(want - 1) As Byte
            fs.Position = offset
            Dim got As Integer = 0
            While got < want
                Dim r As Integer = fs.Read(buf, got, want - got)
                If r <= 0 Then Exit While
                got += r
            End While
            ' Nothing is read when the file shrank after its length was taken; the caller then
            ' stops on this file.
            If got = 0 Then Return Nothing
            Dim length As Integer = got
            ' The piece is cut after its last line break only when more bytes lie before seen. The
            ' piece that reaches seen is sent as it is, even if its last line is incomplete. A
            ' buffer with no line break at all is sent whole.
            If offset + got < seen Then
                Dim nl As Integer = Array.LastIndexOf(Of Byte)(buf, CByte(10), got - 1)
                If nl >= 0 Then length = nl + 1
            End If
            Dim gz As Byte() = Compress(buf, length)
            ' A piece of at most PrintBytes raw bytes is returned even if its compressed size is
            ' over the limit, so the halving always ends.
            If gz.Length <= maxRaw OrElse length <= PrintBytes Then
                Return New Piece With {.RawLength = length, .Gz = gz}
            End If
            ' Halves the raw length, never below 4096. For example, 8 MB becomes 4 MB, then 2 MB,
            ' until the compressed bytes fit.
            want = Math.Max(PrintBytes, length \ 2)
        Loop
    End Function

    Public Shared Function Compress(buf() As Byte, length As Integer) As Byte()
        Using ms As New MemoryStream()
            ' leaveOpen is True so the MemoryStream is still usable after the GZipStream is
            ' disposed; the dispose writes the gzip footer, so ToArray must come after the inner
            ' Using ends.
            Using gz As New GZipStream(ms, CompressionLevel.Optimal, True)
                gz.Write(buf, 0, length)
            End Using
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>The AppLog files (when this program holds the AppLog claim) and, with full
    ''' logging on, the debug folder's files, within the backlog days; folders under
    ''' \Clients\ are left out. AppLog files first, then oldest first.</summary>
    Private Shared Function FilesToSend() As List(Of FileToSend)
        Dim files As New List(Of FileToSend)()
        ' With BacklogDays 2 this is yesterday, so only yesterday's and today's files are sent.
        Dim oldest As Date = Date.Today.AddDays(1 - BacklogDays)

        If HoldsAppLogClaim() Then
            Dim appLogDir As String = If(String.IsNullOrEmpty(AppLogFolderOverride), AppLogger.LogDirectory(), AppLogFolderOverride)
            If Directory.Exists(appLogDir) AndAlso Not IsClientsFolder(appLogDir) Then
                For Each filePath As String In Directory.GetFiles(appLogDir, "AppLog_*.txt")
                    Dim d As Date
                    If AppLogger.TryFileDate(filePath, d) AndAlso d >= oldest AndAlso
                       Not Path.GetFileName(filePath).StartsWith("AppLog_Background_", StringComparison.OrdinalIgnoreCase) Then
                        files.Add(New FileToSend With {.FullPath = filePath, .Name = Path.GetFileName(filePath), .IsAppLog = True})
                    End If
                Next
            End If
        End If

        ' the debug log files are sent only while full logging is on
        If FullLogging.Active AndAlso _debugFolder <> "" AndAlso Directory.Exists(_debugFolder) AndAlso
           Not IsClientsFolder(_debugFolder) Then
            For Each filePath As String In Directory.GetFiles(_debugFolder, "*.txt")
                If File.GetLastWriteTime(filePath) >= oldest Then
                    files.Add(New FileToSend With {.FullPath = filePath, .Name = Path.GetFileName(filePath), .IsAppLog = False})
                End If
            Next
        End If

        ' AppLog files come first, so under the daily cap they use the budget before the debug
        ' files. After that, oldest first.
        Return files.OrderBy(Function(x) If(x.IsAppLog, 0, 1)).ThenBy(Function(x) File.GetLastWriteTime(x.FullPath)).ToList()
    End Function

    ''' <summary>True when the folder is a \Clients\ folder or lies under the Clients folder of
    ''' the registry's log path.</summary>
    Public Shared Function IsClientsFolder(dir As String) As Boolean
        Try
            ' The trailing backslash lets a path ending in "\Clients" match, and keeps StartsWith
            ' from matching a sibling such as "ClientsOld".
            Dim full As String = Path.GetFullPath(dir).TrimEnd("\"c) & "\"
            If full.IndexOf("\Clients\", StringComparison.OrdinalIgnoreCase) >= 0 Then Return True

            Dim logPath As String = NMPApp.AmRegistry.Inst.LogFilePath
            If String.IsNullOrWhiteSpace(logPath) Then Return False
            Dim server As String = Path.GetFullPath(Path.Combine(logPath, "Clients")).TrimEnd("\"c) & "\"
            Return full.StartsWith(server, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>True when this program holds the claim on the AppLog, an exclusively opened
    ''' file in the progress folder.</summary>
    Private Shared Function HoldsAppLogClaim() As Boolean
        ' Once taken, the claim is held until ReleaseAppLogClaim.
        If _claim IsNot Nothing Then Return True
        Try
            ' FileShare.None lets only one process hold the claim. DeleteOnClose removes the file
            ' when the handle closes, including when the process ends.
            _claim = New FileStream(Path.Combine(ProgressFolder(), "AppLog.claim"),
                FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.None, 1, FileOptions.DeleteOnClose)
            Return True
        Catch
            If Not _claimTried Then
                Log(AppLogLevel.Debug, "CLIENT_LOG_SETTINGS: another SelteTo program on this PC sends the AppLog; " & _program & " sends only its own debug logs.", Nothing)
            End If
            _claimTried = True
            Return False
        End Try
    End Function

#End Region

#Region "Progress folder and progress files"

    ''' <summary>The first candidate folder this user can write to; the temp folder is the last.</summary>
    Public Shared Function ProgressFolder() As String
        ' The override is created on every call and never cached.
        If Not String.IsNullOrEmpty(ProgressFolderOverride) Then
            Directory.CreateDirectory(ProgressFolderOverride)
            Return ProgressFolderOverride
        End If
        If _progressFolder IsNot Nothing Then Return _progressFolder

        Dim candidates As String() = If(ProgressCandidatesOverride, New String() {
            Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "PRIROBEX\SelteTo\ClientLogUpload"),
            Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "PRIROBEX\SelteTo\ClientLogUpload"),
            Path.Combine(Path.GetTempPath(), "PRIROBEX\SelteTo\ClientLogUpload")})
        Dim firstError As String = ""
        For i As Integer = 0 To candidates.Length - 1
            Try
                Dim folder As String = candidates(i)
                Directory.CreateDirectory(folder)
                ' The process id in the name keeps two processes testing the same folder from
                ' touching each other's file.
                Dim test As String = Path.Combine(folder, "write-test-" & CStr(Process.GetCurrentProcess().Id) & ".tmp")
                File.WriteAllText(test, "")
                File.Delete(test)
                _progressFolder = folder
                If i > 0 Then FolderFellBack(candidates(0), folder, firstError)
                Return folder
            Catch ex As Exception
                If i = 0 Then firstError = ex.GetType().Name & ": " & ex.Message
            End Try
        Next
        ' When no candidate can be written, the last one is still used and cached. Later saves
        ' then fail quietly in SaveProgress.
        _progressFolder = candidates(candidates.Length - 1)
        Return _progressFolder
    End Function

    Private Shared Sub FolderFellBack(wanted As String, used As String, why As String)
        _progressFolderNote = "progress folder " & wanted & " cannot be written by this user (" & why & "); using " & used & ", so this user's daily cap and AppLog claim are its own"
        Log(AppLogLevel.Warning, "CLIENT_LOG_FAILED: the " & _progressFolderNote & ". Another user on this PC may send the AppLog too.", AppLogFields.Build("stage", "progress-folder", "folder", used))
    End Sub

    Private Shared Function ProgressFile(program As String) As String
        Return Path.Combine(ProgressFolder(), SafeName(program) & ".json")
    End Function

    ''' <summary>The program's own progress file.</summary>
    Private Shared Function LoadProgress() As Progress
        Return Tidy(ReadProgress(ProgressFile(_program)))
    End Function

    ''' <summary>The shared AppLog progress file; the first time, the AppLog entries of the
    ''' program's own progress file are moved into it.</summary>
    Private Shared Function LoadSharedAppLog(mine As Progress) As Progress
        Dim fileName As String = ProgressFile(SharedAppLogProgram)
        ' Moves entries only when neither the file nor its .bak exists. Both files are saved at
        ' once, so the move happens once.
        If Not File.Exists(fileName) AndAlso Not File.Exists(fileName & ".bak") Then
            Dim [shared] As New Progress()
            For Each key As String In mine.Files.Keys.Where(Function(x) x.StartsWith("AppLog_", StringComparison.OrdinalIgnoreCase)).ToList()
                [shared].Files(key) = mine.Files(key)
                mine.Files.Remove(key)
            Next
            SaveProgress([shared], SharedAppLogProgram)
            SaveProgress(mine, _program)
            Return [shared]
        End If
        Return Tidy(ReadProgress(fileName))
    End Function

    ''' <summary>Resets the day's count on a new day and drops files older than the backlog.</summary>
    Private Shared Function Tidy(p As Progress) As Progress
        If p.Day <> Date.Today Then
            p.Day = Date.Today
            p.SentToday = 0
        End If
        For Each key As String In p.Files.Keys.ToList()
            Dim d As Date
            ' Entries whose names carry no date, such as debug files, are kept. With BacklogDays 2
            ' on the 10th, entries dated before the 7th are dropped.
            If AppLogger.TryFileDate(key, d) AndAlso d < Date.Today.AddDays(-BacklogDays - 1) Then
                p.Files.Remove(key)
            End If
        Next
        Return p
    End Function

    ''' <summary>File.ReadAllText with one retry after 50 ms on a sharing violation.</summary>
    Private Shared Function ReadAllTextRetry(fileName As String) As String
        Try
            Return File.ReadAllText(fileName)
        Catch ex As IOException When (Marshal.GetHRForException(ex) And &HFFFF) = &H20
            Thread.Sleep(50)
            Return File.ReadAllText(fileName)
        End Try
    End Function

    Private Shared Function ReadProgress(fileName As String) As Progress
        Dim ok As Boolean
        Dim result As Progress = ReadProgressFrom(fileName, ok)
        If ok Then Return result
        ' A missing or unreadable main file falls back to .bak. If both fail, the empty Progress
        ' is returned.
        Dim backup As Progress = ReadProgressFrom(fileName & ".bak", ok)
        Return If(ok, backup, result)
    End Function

    Private Shared Function ReadProgressFrom(fileName As String, ByRef ok As Boolean) As Progress
        Dim p As New Progress()
        ok = False
        Try
            If Not File.Exists(fileName) Then Return p
            Dim o = TryCast(New Web.Script.Serialization.JavaScriptSerializer().DeserializeObject(
                               ReadAllTextRetry(fileName)), Dictionary(Of String, Object))
            If o Is Nothing Then Return p
            Dim v As Object = Nothing
            If o.TryGetValue("day", v) Then
                Dim d As Date
                If Date.TryParseExact(Convert.ToString(v), "yyyy-MM-dd",
                                      CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then p.Day = d
            End If
            If o.TryGetValue("sentToday", v) Then p.SentToday = Convert.ToInt64(v)
            If o.TryGetValue("files", v) Then
                Dim fs = TryCast(v, Dictionary(Of String, Object))
                If fs IsNot Nothing Then
                    For Each kv In fs
                        Dim st As New FileState()
                        Dim d = TryCast(kv.Value, Dictionary(Of String, Object))
                        If d Is Nothing Then
                            ' A plain number is read as the offset alone, with no print.
                            st.Offset = Convert.ToInt64(kv.Value)
                        Else
                            Dim dv As Object = Nothing
                            If d.TryGetValue("o", dv) Then st.Offset = Convert.ToInt64(dv)
                            If d.TryGetValue("pl", dv) Then st.PrintLength = Convert.ToInt32(dv)
                            If d.TryGetValue("p", dv) Then st.Print = Convert.ToString(dv)
                            If d.TryGetValue("as", dv) Then st.SendAs = Convert.ToString(dv)
                            ' A stored generation below 1 is raised to 1.
                            If d.TryGetValue("g", dv) Then st.Generation = Math.Max(1, Convert.ToInt32(dv))
                        End If
                        p.Files(kv.Key) = st
                    Next
                End If
            End If
            ok = True
            Return p
        Catch
            ' Any read or parse error gives an empty Progress with ok False.
            Return New Progress()
        End Try
    End Function

    Private Shared Sub SaveProgress(p As Progress, program As String)
        Dim tmp As String = ""
        Try
            Dim o As New Dictionary(Of String, Object) From {
                {"program", program},
                {"day", p.Day.ToString("yyyy-MM-dd")},
                {"sentToday", p.SentToday},
                {"files", p.Files.ToDictionary(Function(kv) kv.Key,
                      Function(kv) CObj(New Dictionary(Of String, Object) From {
                          {"o", kv.Value.Offset},
                          {"pl", kv.Value.PrintLength},
                          {"p", kv.Value.Print},
                          {"as", kv.Value.SendAs},
                          {"g", kv.Value.Generation}}))}}
            Dim target As String = ProgressFile(program)
            ' The process id keeps two processes writing the same shared file from using one temp
            ' file.
            tmp = target & "." & CStr(Process.GetCurrentProcess().Id) & ".tmp"
            File.WriteAllText(tmp, New Web.Script.Serialization.JavaScriptSerializer().Serialize(o))

            ' File.Replace keeps the previous file as .bak
            If File.Exists(target) Then
                ' Keeps the previous file as .bak, which ReadProgress falls back to.
                File.Replace(tmp, target, target & ".bak", True)
            Else
                File.Move(tmp, target)
            End If
        Catch
            ' the temp file is deleted when writing or replacing failed
            Try
                If tmp <> "" AndAlso File.Exists(tmp) Then File.Delete(tmp)
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>The compressed bytes all programs on this PC sent today.</summary>
    Private Shared Function SentTodayOnThisPc(mine As Progress, sharedAppLog As Progress) As Long
        Dim total As Long = mine.SentToday + If(sharedAppLog Is Nothing, 0L, sharedAppLog.SentToday)
        Try
            For Each filePath As String In Directory.GetFiles(ProgressFolder(), "*.json")
                ' The own file and the shared file are skipped because the counts held in memory
                ' are passed in. When no shared progress was loaded, the AppLog file is read from
                ' disk, because another program may be sending the AppLog.
                If String.Equals(filePath, ProgressFile(_program), StringComparison.OrdinalIgnoreCase) Then Continue For
                If sharedAppLog IsNot Nothing AndAlso
                   String.Equals(filePath, ProgressFile(SharedAppLogProgram), StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim p As Progress = ReadProgress(filePath)
                ' Only counts from today's files are added; older counts are not reset here.
                If p.Day = Date.Today Then total += p.SentToday
            Next
        Catch
        End Try
        Return total
    End Function

#End Region

#Region "AppLog bytes of this program"

    Private Shared Sub AddMyAppLogBytes(n As Long)
        ' The counter is in memory only and starts at 0 on a new day.
        If _myAppLogDay <> Date.Today Then
            _myAppLogDay = Date.Today
            _myAppLogBytes = 0
        End If
        _myAppLogBytes += n
    End Sub

    Private Shared Function MyAppLogBytesToday() As Long
        Return If(_myAppLogDay = Date.Today, _myAppLogBytes, 0)
    End Function

#End Region

#Region "Logging and failures"

    Private Shared Function Notes(ParamArray parts As String()) As String
        ' The progress-folder note is always added, and empty parts are dropped.
        Return String.Join("; ", parts.Concat(New String() {_progressFolderNote}).Where(Function(x) Not String.IsNullOrEmpty(x)).ToList())
    End Function

    Private Shared Sub Failed(message As String, detail As String)
        _failures += 1
        _lastError = message
        ' Warns only on the first failure of a run; Recovered logs once when the server answers
        ' again.
        If _failures = 1 Then
            Log(AppLogLevel.Warning, "CLIENT_LOG_FAILED: " & message & ". The logs on this PC are unaffected; it tries again in " & CInt(SettingsEvery.TotalMinutes) & " minutes, then every " & CInt(BackoffInterval.TotalMinutes) & " minutes after " & BackoffAfterFailures & " failures.", AppLogFields.Build("failures", _failures), detail)
        End If
    End Sub

    Private Shared Sub Recovered()
        If _failures > 0 Then
            Log(AppLogLevel.Info, "CLIENT_LOG_SETTINGS: the server answered again after " & _failures & " failed attempt(s).", AppLogFields.Build("failures", _failures))
        End If
        If _failures > 0 Then _lastError = ""
        _failures = 0
    End Sub

    Private Shared Sub Log(level As AppLogLevel, message As String, fields As String, Optional detail As String = Nothing)
        Try
            AppLogger.Inst.Log(level, Source, message, New String() {"Software", "Network"}, detail, False, Nothing, Nothing, fields)
        Catch
        End Try
    End Sub

#End Region

#Region "Helpers"

    ''' <summary>True when the database server named in the registry is this PC.</summary>
    Private Shared Function ServerIsThisPc() As Boolean
        Try
            Dim server As String = If(NMPApp.AmRegistry.DataBaseSettings.Inst.ServerName, "").Trim()
            ' "tcp:srv\inst,1433", for example, gives the host "srv".
            If server.StartsWith("tcp:", StringComparison.OrdinalIgnoreCase) Then server = server.Substring(4)
            Dim host As String = server.Split("\"c, ","c)(0).Trim()

            ' An empty host counts as this PC.
            Return host = "" OrElse host = "." OrElse
                   host.Equals("(local)", StringComparison.OrdinalIgnoreCase) OrElse
                   host.Equals("localhost", StringComparison.OrdinalIgnoreCase) OrElse
                   host = "127.0.0.1" OrElse
                   host = "::1" OrElse
                   host.Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

    Private Shared Function SafeName(s As String) As String
        For Each c In Path.GetInvalidFileNameChars()
            s = s.Replace(c, "_"c)
        Next
        Return s
    End Function

    Private Shared Function FirstLine(s As String) As String
        s = If(s, "")
        Dim i As Integer = s.IndexOfAny(New Char() {ChrW(13), ChrW(10)})
        Return If(i < 0, s, s.Substring(0, i))
    End Function

    ''' <summary>The file version of the running program.</summary>
    Private Shared Function Version() As String
        Try
            Return FileVersionInfo.GetVersionInfo(If(Reflection.Assembly.GetEntryAssembly(),
                Reflection.Assembly.GetExecutingAssembly()).Location).FileVersion
        Catch
            Return ""
        End Try
    End Function

    Private Shared Function WindowsUser() As String
        Try
            Return Environment.UserDomainName & "\" & Environment.UserName
        Catch
            Return ""
        End Try
    End Function

#End Region

End Class
End Namespace
