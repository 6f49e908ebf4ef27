''' <summary>
''' The Application Log of the SelteTo programs: where it writes (the LogFilePath setting),
''' what a line holds, how long files are kept, and the crash report the launcher looks for.
''' Runs in one collection: the logger and the settings are shared by the process.
''' </summary>
<Collection("AppLog")>
Public Class AppLogTests
    Implements IDisposable

    ''' <summary>
    ''' A new temp folder for each test instance, so every test starts with no log files of its own;
    ''' Dispose deletes it with everything under it. The log path setting, the crash-report data
    ''' folder and the logger all point here.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "WeldeTraTests_" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' The log path setting is shared by the whole process, so the constructor saves it here and
    ''' Dispose puts it back.
    ''' </summary>
    Private ReadOnly _oldLogPath As String
    ''' <summary>
    ''' Read when the field is initialised, before the constructor overwrites the variable. If it
    ''' was unset, restoring Nothing removes the variable again.
    ''' </summary>
    Private ReadOnly _oldData As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")

    Public Sub New()
        _oldLogPath = NMPApp.AmRegistry.Inst.LogFilePath
        NMPApp.AmRegistry.Inst.LogFilePath = _dir
        ' Local application data (where crash reports go) points into the test folder too.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(_dir, "localdata"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        NMPApp.AmRegistry.Inst.LogFilePath = _oldLogPath
        ' The cap test lowers this setting to 1 MB. It is put back here because the setting
        ' outlives the test.
        WeldeTra.Reg.AIShitRegSettings.Inst.AppLogMaxFileMB = 512
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", _oldData)
        Try
            ' Close comes before the delete so the logger lets go of the day's file. Failures in
            ' either step are swallowed so cleanup does not fail the test.
            AppLogger.Inst.Close()
            Directory.Delete(_dir, True)
        Catch
        End Try
    End Sub

    <Fact>
    Public Sub LogWritesTheDaysFileInTheSetFolderAndTheReaderReadsItBack()
        ' The message contains a tab and the detail a CRLF. The asserts below expect exactly 9
        ' tab-separated fields on the written line. The reader gives the tab back as a space, and
        ' the detail's line break survives the round trip.
        AppLogger.Inst.Log(AppLogLevel.Warning, "Tests", "first line" & vbTab & "with a tab", {"Test", "Config"}, "detail" & vbCrLf & "second row")
        ' Flush before reading the file, so the line is on disk.
        AppLogger.Inst.Flush()

        ' False chooses the plain day file. The purge test also uses the True form of the same
        ' date.
        Dim file As String = AppLogger.LogFilePath(Date.Today, False)
        ' Path layout: the set folder, then AppLog, then AppLog_ followed by the date in
        ' yyyy-MM-dd form and .txt.
        Assert.Equal(Path.Combine(_dir, "AppLog", "AppLog_" & Date.Today.ToString("yyyy-MM-dd") & ".txt"), file)
        Dim line = IO.File.ReadAllLines(file).Single(Function(l) l.Contains("first line"))
        Assert.Equal(9, line.Split(ControlChars.Tab).Length)

        ' Single on Source "Tests" holds only because the folder is fresh for this test.
        Dim e = AppLogReader.GetEntries(Date.Today, Date.Now.AddMinutes(1)).Single(Function(x) x.Source = "Tests")
        Assert.Equal(AppLogLevel.Warning, e.Level)
        Assert.Equal("first line with a tab", e.Message)
        Assert.Equal({"Test", "Config"}, e.Tags)
        Assert.Equal("detail" & vbCrLf & "second row", e.Detail)
    End Sub

    <Fact>
    Public Sub OnceTheDaysFileReachesItsCapDebugAndVerboseLinesStopAndTheRestStillWrite()
        WeldeTra.Reg.AIShitRegSettings.Inst.AppLogMaxFileMB = 1
        Dim file As String = AppLogger.LogFilePath(Date.Today, False)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        ' Writes 1024*1024 characters plus CRLF, which is 1,048,578 bytes. The day's file is
        ' therefore already just past the 1 MB cap before any line is logged.
        IO.File.WriteAllText(file, New String("x"c, 1024 * 1024) & vbCrLf)

        AppLogger.Inst.Log(AppLogLevel.Debug, "Tests", "debug line")
        AppLogger.Inst.Log(AppLogLevel.Verbose, "Tests", "verbose line")
        ' An Info line tagged ConnTrace is dropped at the cap just like Debug and Verbose. The
        ' untagged Info line is still written, together with a notice naming the limit.
        AppLogger.Inst.Log(AppLogLevel.Info, "Tests", "noise line", {"ConnTrace"})
        AppLogger.Inst.Log(AppLogLevel.Info, "Tests", "info line")
        AppLogger.Inst.Flush()

        Dim text As String = IO.File.ReadAllText(file)
        Assert.DoesNotContain("debug line", text)
        Assert.DoesNotContain("verbose line", text)
        Assert.DoesNotContain("noise line", text)
        Assert.Contains("info line", text)
        Assert.Contains("reached its 1 MB limit", text)
    End Sub

    <Fact>
    Public Sub PurgeDeletesFilesOlderThanTheRetentionDaysAndKeepsTheRest()
        WeldeTra.Reg.AIShitRegSettings.Inst.AppLogRetentionDays = 30
        Dim dir As String = AppLogger.LogDirectory()
        ' Created by hand because nothing has been logged yet in this fresh folder.
        Directory.CreateDirectory(dir)
        ' With 30 retention days, a file 31 days old is deleted and one exactly 30 days old is
        ' kept. Together they pin the boundary.
        Dim old = AppLogger.LogFilePath(Date.Today.AddDays(-31), False)
        Dim oldBackground = AppLogger.LogFilePath(Date.Today.AddDays(-31), True)
        Dim kept = AppLogger.LogFilePath(Date.Today.AddDays(-30), False)
        ' A file not named like a log file stays, even though it is in the log folder.
        Dim other = Path.Combine(dir, "notes.txt")
        For Each f In {old, oldBackground, kept, other}
            IO.File.WriteAllText(f, "x")
        Next

        AppLogger.Inst.Purge()

        Assert.False(IO.File.Exists(old))
        Assert.False(IO.File.Exists(oldBackground))
        Assert.True(IO.File.Exists(kept))
        Assert.True(IO.File.Exists(other))
    End Sub

    <Fact>
    Public Sub CrashRecordWritesTheReportTheLauncherFindsAndLogsTheCrash()
        ' A snapshot of the existing reports, so Except below leaves only the one this crash adds.
        Dim before = CTLauncher.ProgramRunner.CrashReports("SelteTo_crash_")

        ' The exception is an outer one wrapping an inner one. The report is expected to chain
        ' their types and messages with "->" and to quote the context string.
        Dim r = CrashRecord.Write("SelteTo", New InvalidOperationException("outer", New IOException("disk gone")), {"Startup"}, "opening frmMain")

        Dim found = CTLauncher.ProgramRunner.CrashReports("SelteTo_crash_").Except(before).ToList
        Assert.Equal(r.CrashFile, Assert.Single(found))
        Dim text = IO.File.ReadAllText(r.CrashFile)
        Assert.Contains("InvalidOperationException: outer -> IOException: disk gone", text)
        Assert.Contains("Context:      opening frmMain", text)
        Assert.Contains("Application Log: written to " & AppLogger.LogFilePath(Date.Today, False), text)
        Assert.Contains(r.CrashFile, r.WhereText)
        ' The crash is also written as an Error entry whose Detail names the report file.
        Assert.Contains(AppLogReader.GetEntries(Date.Today, Date.Now.AddMinutes(1)), Function(x) x.Level = AppLogLevel.Error AndAlso x.Source = "SelteTo" AndAlso x.Detail.Contains(r.CrashFile))
    End Sub

End Class
