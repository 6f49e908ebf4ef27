' Reads the Application Log back into memory and handles a crash. AppLogReader walks a date range
' one day at a time, reading each day's log file (and, if asked, the background file) and turning
' tab-separated lines into entries. CrashRecord.Write first saves a crash report to the first
' folder that can be written, then writes an Error entry to the Application Log that names that
' report, then appends the log outcome to the report, so each record says where the other went.
' WhereText turns the paths and failure texts into the message shown to the user. The constant
' classes hold fixed reason wording, FullLogging holds one shared switch, and SafeShutdown runs
' shutdown steps so that a failing step is logged and the rest still run.
Namespace AppLogging

    ''' <summary>In-memory read of the on-disk Application Log (see AppLogger.LogToDisk for the
    ''' write side and the tab-separated line format). Lists entries by date range.</summary>
    Public Class AppLogReader

        ''' <summary>All log entries dated fromDate through toDate (by LoggedAt), oldest first.
        ''' A missing log folder or file is simply an empty result.</summary>
        Public Shared Function GetEntries(fromDate As Date, toDate As Date, Optional includeBackground As Boolean = False) As List(Of AppLogEntry)
            ' Collects entries from every file read, in the order they are read; the caller gets
            ' an empty list, never Nothing.
            Dim Result As New List(Of AppLogEntry) From {}
            ' With no log folder the result is empty and no file lookups are made.
            If Not IO.Directory.Exists(AppLogger.LogDirectory) Then Return Result
            ' Starts at midnight of fromDate so that its day's file is still visited. For example,
            ' fromDate at 10:30 on day 3 and toDate on day 5 reads the files for days 3, 4 and 5,
            ' and ReadFile then trims by time.
            Dim _day As Date = fromDate.Date
            While _day <= toDate.Date
                ' For each day the main file is read before the background file, so entries stay
                ' in file order and are grouped by day; the two files are not merged by time.
                ReadFile(AppLogger.LogFilePath(_day, False), fromDate, toDate, Result)
                If includeBackground Then ReadFile(AppLogger.LogFilePath(_day, True), fromDate, toDate, Result)
                _day = _day.AddDays(1)
            End While
            Return Result
        End Function

        ''' <summary>
        ''' Appends to the list shared by the whole GetEntries call; lines that don't parse or fall
        ''' outside the range are skipped without taking an index.
        ''' </summary>
        Private Shared Sub ReadFile(path As String, fromDate As Date, toDate As Date, result As List(Of AppLogEntry))
            If Not IO.File.Exists(path) Then Return
            For Each _s As String In SafeReadLines(path)
                Dim _entry As AppLogEntry = ParseLine(_s)
                If _entry Is Nothing Then Continue For
                ' The filter uses the full date and time, and both bounds are inclusive.
                If _entry.LoggedAt < fromDate OrElse _entry.LoggedAt > toDate Then Continue For
                ' FileIndex is the entry's position in the combined result, counting from 0 across
                ' every file read in this call, not its line number in its own file.
                _entry.FileIndex = result.Count
                result.Add(_entry)
            Next
        End Sub

        Private Shared Function SafeReadLines(path As String) As IEnumerable(Of String)
            Try
                ' FileShare.ReadWrite allows the file to be opened while another handle has it
                ' open for writing.
                Using _f As IO.FileStream = New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                    Using _r As IO.StreamReader = New IO.StreamReader(_f, System.Text.Encoding.UTF8)
                        ' All lines are collected into a list before the streams close, because
                        ' the caller enumerates the result after these Using blocks have ended.
                        Dim Result As New List(Of String)
                        Dim _s As String = _r.ReadLine
                        While _s IsNot Nothing
                            Result.Add(_s)
                            _s = _r.ReadLine
                        End While
                        Return Result
                    End Using
                End Using
            Catch
                ' Any open or read error returns no lines at all, even after a partial read, so
                ' one unreadable day file is skipped and the rest of the range is still read.
                Return Enumerable.Empty(Of String)
            End Try
        End Function

        Private Shared Function ParseLine(line As String) As AppLogEntry
            If String.IsNullOrWhiteSpace(line) Then Return Nothing
            Dim _p() As String = line.Split(Global.Microsoft.VisualBasic.ChrW(&H9))
            ' Lines with five to eight fields still parse: a missing Detail becomes Nothing, and a
            ' missing Actor, Ref or Fields becomes an empty string.
            If _p.Length < 5 Then Return Nothing   ' timestamp, level, source, tags, message, detail, actor, ref, fields
            Try
                ' A timestamp that Date.Parse cannot read throws and is caught below, dropping the
                ' line. In Detail, the two-character sequence \n is turned back into a line break.
                Dim _e As New AppLogEntry With {
                    .LoggedAt = Date.Parse(_p(0), Globalization.CultureInfo.InvariantCulture),
                    .Source = _p(2),
                    .Message = _p(4),
                    .Detail = If(_p.Length > 5 AndAlso _p(5) <> "", _p(5).Replace("\n", vbCrLf), Nothing),
                    .Actor = If(_p.Length > 6, _p(6), ""),
                    .Ref = If(_p.Length > 7, _p(7), ""),
                    .Fields = If(_p.Length > 8, _p(8), "")
                }
                Dim _lvl As AppLogLevel
                ' The level name is matched ignoring case, so "warning" gives Warning. Text that
                ' matches no level still keeps the line, filed as Info.
                If [Enum].TryParse(_p(1), True, _lvl) Then _e.Level = _lvl Else _e.Level = AppLogLevel.Info
                Dim _tg As String = _p(3)
                ' An empty tags field gives an empty list, so a parsed entry never has Tags as
                ' Nothing. Otherwise tags are split on the pipe character.
                _e.Tags = If(String.IsNullOrEmpty(_tg), New List(Of String), _tg.Split("|"c).ToList)
                Return _e
            Catch
                Return Nothing
            End Try
        End Function

    End Class

    ''' <summary>Records an unhandled exception: a crash report file in the first folder
    ''' that can be written, and an entry in the Application Log. Tells where the details
    ''' went so the message shown to the user can say so.</summary>
    Public NotInheritable Class CrashRecord

        ''' <summary>
        ''' Number of newest crash reports that Prune leaves in a folder.
        ''' </summary>
        Public Const KeepReports As Integer = 30

        ''' <summary>
        ''' Each result property stays an empty string until it is set. A path in AppLogFile or
        ''' CrashFile marks success, and the matching Failure text is filled only when that step
        ''' fails.
        ''' </summary>
        Public Property AppLogFile As String
        Public Property AppLogFailure As String
        Public Property CrashFile As String
        Public Property CrashFileFailure As String
        ''' <summary>
        ''' Set only by FileListText, when the program folder does not match its file list; nothing
        ''' in this class reads it back.
        ''' </summary>
        Public Property FolderProblem As String

        ''' <summary>
        ''' Instances come only from Write. All strings start empty because the rest of the class
        ''' tests them against "".
        ''' </summary>
        Private Sub New()
            AppLogFile = ""
            AppLogFailure = ""
            CrashFile = ""
            CrashFileFailure = ""
            FolderProblem = ""
        End Sub

        ''' <summary>
        ''' The order of steps matters. The crash file comes first so the log detail can name its
        ''' path; the log comes second; then the report records the log outcome. Each step has its
        ''' own Try, and its error is kept as text rather than thrown.
        ''' </summary>
        Public Shared Function Write(program As String, ex As Exception, tags As String(), Optional context As String = Nothing) As CrashRecord
            Dim _record As New CrashRecord
            Try
                _record.WriteCrashFile(program, ex, context)
            Catch _ex As Exception
                _record.CrashFileFailure = _ex.GetType.Name & ": " & _ex.Message
            End Try
            Try
                ' The detail is the full exception text, then the report path, then the context,
                ' each on a new line.
                Dim _detail As String = If(ex Is Nothing, "", ex.ToString)
                If _record.CrashFile <> "" Then _detail = _detail & vbLf & "Crash report: " & _record.CrashFile
                If Not String.IsNullOrEmpty(context) Then _detail = _detail & vbLf & context
                Dim _file As String = ""
                Dim _failure As String = ""
                ' Success comes from the return value; the written path or the failure text is
                ' read from _file and _failure after the call.
                If AppLogger.Inst.LogToDisk(AppLogLevel.Error, program, "Unhandled exception - the application is closing: " & If(ex Is Nothing, "(no exception)", AppLogger.ExceptionChain(ex)), tags, _detail, _file, _failure) Then
                    ' A success that reports no path still counts as written, under a generic
                    ' label, so WhereText reports it as success.
                    _record.AppLogFile = If(_file = "", "the Application Log", _file)
                Else
                    _record.AppLogFailure = _failure
                End If
            Catch _ex As Exception
                ' An exception from the logger is recorded the same way as a False return.
                _record.AppLogFailure = _ex.GetType.Name & ": " & _ex.Message
            End Try
            ' Only when a report exists: the report records whether the log entry was written. An
            ' error here is ignored because both results are already settled.
            If _record.CrashFile <> "" Then
                Try
                    IO.File.AppendAllText(_record.CrashFile, vbCrLf & "Application Log: " & If(_record.AppLogFile <> "", "written to " & _record.AppLogFile, "NOT written - " & _record.AppLogFailure) & vbCrLf)
                Catch
                End Try
            End If
            Return _record
        End Function

        ''' <summary>
        ''' Picks one of four texts by which of the two paths is set. For example, if the log was
        ''' written but the report failed, only the log sentence is returned and CrashFileFailure is
        ''' not shown.
        ''' </summary>
        Public Function WhereText() As String
            If AppLogFile <> "" AndAlso CrashFile <> "" Then
                Return "The details have been written to the Application Log (" & AppLogFile & ") and to a crash report:" & vbCrLf & CrashFile
            ElseIf AppLogFile <> "" Then
                Return "The details have been written to the Application Log (" & AppLogFile & ")."
            ElseIf CrashFile <> "" Then
                Return "The details could NOT be written to the Application Log (" & AppLogFailure & ")." & vbCrLf & "They have been saved to a crash report instead:" & vbCrLf & CrashFile
            Else
                Return "The details could NOT be saved anywhere: the Application Log failed (" & AppLogFailure & ") and so did the crash report (" & CrashFileFailure & ")." & vbCrLf & "Please take a photo of this message for PRIROBEX support."
            End If
        End Function

        ''' <summary>
        ''' Returns the outer message plus the innermost cause, skipping any layers in between. For
        ''' example, "Load failed" wrapping another wrapper around an IOException "Access denied"
        ''' gives "Load failed", a new line, then "Cause: IOException: Access denied".
        ''' </summary>
        Public Shared Function ErrorText(ex As Exception) As String
            If ex Is Nothing Then Return "(no exception)"
            Dim _inner As Exception = ex
            While _inner.InnerException IsNot Nothing
                _inner = _inner.InnerException
            End While
            If _inner Is ex Then Return ex.Message
            Return ex.Message & vbCrLf & "Cause: " & _inner.GetType.Name & ": " & _inner.Message
        End Function

        Private Sub WriteCrashFile(program As String, ex As Exception, context As String)
            ' One timestamp serves both the Time line and the file name, so the two agree.
            Dim _now As Date = Now
            Dim _sb As New Text.StringBuilder
            _sb.AppendLine("SelteTo crash report")
            ' Each lookup goes through Safe, so one failing lookup becomes a short placeholder
            ' instead of losing the whole report.
            _sb.AppendLine("Program:      " & program & " " & Safe(Function() ExeVersion()) & " (" & Safe(Function() ExePath()) & ")")
            _sb.AppendLine("Time:         " & _now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
            _sb.AppendLine("Machine:      " & Safe(Function() Environment.MachineName) & "    Windows user: " & Safe(Function() Environment.UserDomainName & "\" & Environment.UserName))
            _sb.AppendLine("Windows:      " & Safe(Function() Environment.OSVersion.VersionString) & If(Environment.Is64BitOperatingSystem, ", 64-bit", ", 32-bit") & ", process " & If(Environment.Is64BitProcess, "64-bit", "32-bit") & ", CLR " & Safe(Function() Environment.Version.ToString))
            If Not String.IsNullOrEmpty(context) Then _sb.AppendLine("Context:      " & context)
            _sb.AppendLine()
            _sb.AppendLine("Error: " & If(ex Is Nothing, "(no exception)", AppLogger.ExceptionChain(ex)))
            _sb.AppendLine()
            _sb.AppendLine("Full exception:")
            _sb.AppendLine(If(ex Is Nothing, "(none)", Safe(Function() ex.ToString)))
            _sb.AppendLine()
            _sb.AppendLine("File list check (SelteTo.files.sha256, written by the release build):")
            ' Besides returning the text, FileListText may set FolderProblem.
            _sb.AppendLine(Safe(Function() FileListText()))
            _sb.AppendLine()
            _sb.AppendLine("Program folder - every exe and dll, with its file version, size and last-modified time.")
            _sb.AppendLine("A folder holding files from two different releases (a mixed or half-copied upgrade) shows here:")
            _sb.Append(Safe(Function() FolderListing()))
            _sb.AppendLine()
            _sb.AppendLine("Assemblies loaded when it crashed (name, version, file):")
            _sb.Append(Safe(Function() LoadedAssemblies()))
            ' The _crash_ part of the name is what Prune's search pattern matches.
            Dim _name As String = SafeFileName(program) & "_crash_" & _now.ToString("yyyy-MM-dd_HH-mm-ss") & ".txt"
            Dim _firstError As String = ""
            ' Folders are tried in order. The first successful write sets CrashFile, prunes only
            ' that folder, and stops the loop.
            For Each _dir As String In CandidateDirectories()
                Try
                    IO.Directory.CreateDirectory(_dir)
                    Dim _path As String = IO.Path.Combine(_dir, _name)
                    IO.File.WriteAllText(_path, _sb.ToString)
                    CrashFile = _path
                    Prune(_dir)
                    Return
                Catch _ex As Exception
                    ' Only the first error is kept, which comes from the first folder in the list.
                    If _firstError = "" Then _firstError = _ex.GetType.Name & ": " & _ex.Message
                End Try
            Next
            ' If there were no candidate folders at all, no error was caught, so a generic text is
            ' used.
            CrashFileFailure = If(_firstError = "", "no folder could be written", _firstError)
        End Sub

        ''' <summary>
        ''' The local application data folder comes first and the temp folder second. Each lookup is
        ''' guarded, so a failure leaves that folder out, and the list can be empty.
        ''' </summary>
        Public Shared Function CandidateDirectories() As List(Of String)
            Dim Result As New List(Of String)
            Try
                Dim _local As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
                If Not String.IsNullOrEmpty(_local) Then Result.Add(IO.Path.Combine(_local, "PRIROBEX", "SelteTo", "CrashReports"))
            Catch
            End Try
            Try
                Result.Add(IO.Path.Combine(IO.Path.GetTempPath(), "PRIROBEX", "SelteTo", "CrashReports"))
            Catch
            End Try
            Return Result
        End Function

        ''' <summary>Keeps the newest KeepReports crash reports in the folder.</summary>
        Private Shared Sub Prune(dir As String)
            Try
                ' Files are sorted newest first by last write time, so indexes from KeepReports
                ' upward are the extras. For example, 33 files means indexes 30, 31 and 32 are
                ' deleted; with 30 or fewer, the loop does not run.
                Dim _files As List(Of IO.FileInfo) = New IO.DirectoryInfo(dir).GetFiles("*_crash_*.txt").OrderByDescending(Function(f) f.LastWriteTime).ToList
                For _i As Integer = KeepReports To _files.Count - 1
                    Try
                        ' Each delete has its own catch, so one locked file does not stop the rest
                        ' from being deleted.
                        _files(_i).Delete()
                    Catch
                    End Try
                Next
            Catch
            End Try
        End Sub

        Private Function FileListText() As String
            ' Checks the running program's own folder against its release file list.
            Dim _check As WeldeTra.Versions.FileList.Result = WeldeTra.Versions.FileList.Check(AppDomain.CurrentDomain.BaseDirectory)
            Select Case _check.State
                Case WeldeTra.Versions.FileList.States.Ok
                    Return "  OK: all " & CStr(_check.Listed) & " files match the list for " & _check.ListedVersion & "."
                Case WeldeTra.Versions.FileList.States.NoList
                    Return "  No list in this folder (a release from before November 2026, or a hand-made folder)."
                Case WeldeTra.Versions.FileList.States.Mismatch
                    ' On a mismatch, FolderProblem gets a short explanation for the user, and the
                    ' report gets the summary and the longer detail.
                    FolderProblem = "This program's folder does not match the file list for " & _check.ListedVersion & " (" & _check.Detail(5) & "). Files from two releases side by side cause this kind of crash: copy the whole folder again from the server or the release."
                    Return "  DOES NOT MATCH the list for " & _check.ListedVersion & ": " & _check.Summary() & "." & vbCrLf & "  " & _check.Detail(100)
                Case Else
                    Return "  The check failed: " & _check.ErrorText
            End Select
        End Function

        Private Shared Function FolderListing() As String
            Dim _sb As New Text.StringBuilder
            Dim _dir As String = AppDomain.CurrentDomain.BaseDirectory
            _sb.AppendLine("  " & _dir)
            ' DLLs and EXEs are listed together, sorted by file name ignoring case, so files from
            ' different releases appear side by side.
            Dim _files As IOrderedEnumerable(Of String) = IO.Directory.GetFiles(_dir, "*.dll").Concat(IO.Directory.GetFiles(_dir, "*.exe")).OrderBy(Function(f) IO.Path.GetFileName(f), StringComparer.OrdinalIgnoreCase)
            For Each _file As String In _files
                Dim _version As String = ""
                Try
                    ' If the version cannot be read it stays blank and is shown as "-".
                    _version = FileVersionInfo.GetVersionInfo(_file).FileVersion
                Catch
                End Try
                Dim _info As New IO.FileInfo(_file)
                ' Fixed-width columns: name padded to 48, version to 18, and size right-aligned in
                ' 12 with thousands separators.
                _sb.AppendLine(String.Format("  {0,-48} {1,-18} {2,12:N0}  {3:yyyy-MM-dd HH:mm}", _info.Name, If(String.IsNullOrEmpty(_version), "-", _version), _info.Length, _info.LastWriteTime))
            Next
            Return _sb.ToString
        End Function

        Private Shared Function LoadedAssemblies() As String
            Dim _sb As New Text.StringBuilder
            For Each _asm As Reflection.Assembly In AppDomain.CurrentDomain.GetAssemblies().OrderBy(Function(x) x.FullName, StringComparer.OrdinalIgnoreCase)
                Dim _location As String = ""
                Try
                    ' A dynamic assembly has no file. If Location throws, the location is left
                    ' blank.
                    _location = If(_asm.IsDynamic, "(dynamic)", _asm.Location)
                Catch
                End Try
                Dim _an As Reflection.AssemblyName = _asm.GetName
                _sb.AppendLine(String.Format("  {0,-48} {1,-16} {2}", _an.Name, _an.Version, _location))
            Next
            Return _sb.ToString
        End Function

        Private Shared Function ExeVersion() As String
            Dim _asm As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly
            If _asm Is Nothing Then Return "(version unknown)"
            ' The file version is preferred; the assembly version is used when the file version is
            ' empty.
            Dim _version As String = FileVersionInfo.GetVersionInfo(_asm.Location).FileVersion
            Return If(String.IsNullOrEmpty(_version), _asm.GetName.Version.ToString, _version)
        End Function

        Private Shared Function ExePath() As String
            Dim _asm As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly
            ' Without an entry assembly, the program folder stands in for the exe path.
            If _asm IsNot Nothing Then Return _asm.Location
            Return AppDomain.CurrentDomain.BaseDirectory
        End Function

        Private Shared Function SafeFileName(s As String) As String
            ' A blank program name gives a fixed default file name prefix.
            If String.IsNullOrWhiteSpace(s) Then Return "SelteTo"
            For Each _c As Char In IO.Path.GetInvalidFileNameChars
                ' Each character not allowed in a file name becomes an underscore, for example
                ' "a/b" becomes "a_b"; surrounding spaces are then trimmed.
                s = s.Replace(_c, "_"c)
            Next
            Return s.Trim
        End Function

        ''' <summary>
        ''' On failure only the exception type name goes into the report, not its message.
        ''' </summary>
        Private Shared Function Safe(f As Func(Of String)) As String
            Try
                Return f.Invoke()
            Catch _ex As Exception
                Return "(could not read: " & _ex.GetType.Name & ")"
            End Try
        End Function

    End Class

    Public NotInheritable Class FullLogging

        ''' <summary>
        ''' Process-wide flag, False until set; the class does nothing else but hold it.
        ''' </summary>
        Private Shared _active As Boolean

        Private Sub New()
        End Sub

        Public Shared Property Active As Boolean
            Get
                Return _active
            End Get
            Set(value As Boolean)
                _active = value
            End Set
        End Property

    End Class

    ''' <summary>Reason text for every message that is thrown away. One constant per reason
    ''' so the wording is never retyped.</summary>
    Public NotInheritable Class InvalidMessageReasons

        ' The raw-stream handling.
        Public Const StartMissingBufferDiscarded As String = "start character missing - received data discarded"
        ''' <summary>
        ''' Each constant is the full reason text for a discarded message, so changing a value
        ''' changes the wording wherever that constant is used.
        ''' </summary>
        Public Const FrameWithoutStartChar As String = "frame does not begin with the start character - discarded"
        Public Const FrameWithoutEndChar As String = "frame has no end character - discarded"
        Public Const StartStringNotInFrame As String = "start string not found in frame - discarded"
        Public Const NoEndCharStillBuffering As String = "no end character yet - still buffering"
        Public Const RepeatSuppressed As String = "identical frame within 25 s - suppressed as a repeat"

        ' The decode step.
        Public Const NoMappingLoaded As String = "no message mappings are loaded"
        Public Const NoMappingForConnection As String = "no message mapping for this connection"
        Public Const WrongFieldCount As String = "wrong number of fields"
        Public Const WrongLength As String = "wrong length"
        Public Const MachineBlank As String = "machine number blank"
        Public Const MachineNotNumeric As String = "machine number not numeric"
        Public Const MachineNotFound As String = "machine or zone not found"
        Public Const EventNotFound As String = "event identifier not found"
        Public Const DecodeError As String = "decode error"

        ' Skipped without being treated as a message.
        Public Const MachineIdMinusOne As String = "machine id is -1 - message skipped"

        ''' <summary>
        ''' No instances are made; the class only holds constants.
        ''' </summary>
        Private Sub New()
        End Sub

    End Class

    ''' <summary>What happens when a decoded message comes in: the outcome, and the reason
    ''' when a message does NOT become a call.</summary>
    Public NotInheritable Class CallOutcomeReasons

        ' Outcome values.
        Public Const CallCreated As String = "CALL CREATED"
        ''' <summary>
        ''' The outcome values are upper case, kept apart from the reason texts below.
        ''' </summary>
        Public Const NoCall As String = "NO CALL"
        Public Const Removal As String = "REMOVAL"

        ' NO CALL reasons (what went wrong).
        Public Const IsComplete As String = "a Complete message - it closes calls, it never creates one"
        Public Const NotDispatch As String = "event is neither Dispatch nor Complete"
        Public Const NoZone As String = "no zone found for the machine"
        Public Const NoEvent As String = "no Notify Event matched"
        Public Const ForwardOnly As String = "the Notify Event is set NOT to create a call (its Forward Only box is ticked)"
        Public Const EventSetNotToRaise As String = "the Notify Event is set NOT to create a call (CheckFirstCall)"
        Public Const NoVenue As String = "the zone has no venue"
        Public Const OutsideOpenHours As String = "received outside the venue's open hours"
        Public Const AlreadyOpen As String = "the same event is already open at this machine"
        Public Const NotSaved As String = "the call could not be saved to the database"

        ''' <summary>
        ''' No instances are made; the class only holds constants.
        ''' </summary>
        Private Sub New()
        End Sub

    End Class

    ''' <summary>Runs one step of a shutdown procedure so that an exception in it cannot
    ''' abort the steps that follow. Every failure is still recorded.</summary>
    Public Module SafeShutdown

        ''' <summary>Runs the step, logging any failure with the step name, then returns so
        ''' the next step still runs.</summary>
        Public Sub RunStep(source As String, stepName As String, action As Action)
            ' A Nothing action does nothing and logs nothing.
            If action Is Nothing Then Return
            Try
                action.Invoke()
            Catch _ex As Exception
                Try
                    ' Logged as a Warning with the Shutdown tag, the step name in the message and
                    ' the full exception text as the detail.
                    AppLogger.Inst.Log(AppLogLevel.Warning, source, "Shutdown step '" & stepName & "' failed: " & _ex.Message, {"Shutdown"}, _ex.ToString, False, Nothing, Nothing, Nothing)
                Catch
                    ' Never let the error handling itself stop shutdown.
                End Try
            End Try
        End Sub

    End Module

End Namespace
