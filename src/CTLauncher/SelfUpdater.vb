Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' The launcher updates itself from the "current launcher release" on the server. If
''' that release is newer than the running launcher, its exe is downloaded beside the
''' running one as SelteToLauncher.new.exe and checked against its SHA-256. The running
''' exe is then renamed to SelteToLauncher.old.exe, because Windows lets a running
''' program's file be renamed but not deleted. The new exe takes its name, and the
''' launcher starts itself again with a private marker before the original arguments.
''' SelteToLauncher.old.exe is deleted by <see cref="CleanUpOld" /> at a later start.
''' <para />
''' A failed self-update is not fatal. It is logged as a Warning, and the launcher
''' carries on as it was. Having no current launcher release on the server, or only one
''' that is not newer, means there is nothing to do.
''' </summary>
Public Class SelfUpdater

    ''' <summary>The release component of the launcher on the server.</summary>
    Public Const Component As String = "SelteTo Client Launcher"

    ''' <summary>The lock file for a self-update. The updating launcher holds it open
    ''' exclusively (FileShare.None) for the whole check, download, replace and
    ''' restart. Another launcher that finds it taken skips its own self-update. The
    ''' file is opened with DeleteOnClose, so it does not outlive its handle.</summary>
    Public Const LockFileName As String = "SelteToLauncher.update.lock"

    ''' <summary>The marker with which a self-updated launcher starts itself
    ''' again.</summary>
    Public Const AfterSelfUpdateArg As String = "--after-self-update"

    Private ReadOnly _source As IReleaseSource
    Private ReadOnly _log As ILauncherLog
    Private ReadOnly _exePath As String

    Public Sub New(source As IReleaseSource, log As ILauncherLog, Optional exePath As String = Nothing)
        _source = source
        _log = log
        ' With no path given, the entry assembly's own file is the one replaced. A test can
        ' pass another path so that the running exe is never touched.
        _exePath = If(exePath, Assembly.GetEntryAssembly.Location)
    End Sub

    ''' <summary>The file version of this running launcher's exe.</summary>
    Public ReadOnly Property OwnVersion As String
        Get
            Return Versions.FileVersionOf(_exePath)
        End Get
    End Property

    ''' <summary>Deletes SelteToLauncher.old.exe, which is left over from an earlier
    ''' self-update. A locked file gets up to ten tries, half a second apart. If all of
    ''' them fail, the file stays where it is.</summary>
    Public Sub CleanUpOld()
        Const Tries As Integer = 10
        Const TryGapMs As Integer = 500
        Dim oldExe As String = OldPath()
        For i As Integer = 1 To Tries
            Try
                ' A missing file ends the loop at once. Each failed try sleeps 500 ms, so the
                ' whole loop waits at most about 5 seconds, and errors are never raised.
                If Not File.Exists(oldExe) Then Exit For
                ' A read-only attribute would make File.Delete fail on every try.
                File.SetAttributes(oldExe, FileAttributes.Normal)
                File.Delete(oldExe)
                Exit For
            Catch
                Thread.Sleep(TryGapMs)
            End Try
        Next
    End Sub

    ''' <summary>The version of the server's current launcher release when it is a
    ''' newer release than this launcher. Otherwise "", which is also the result when
    ''' the release cannot be read.</summary>
    Public Function NewerOnServer() As String
        Try
            Dim current As ReleaseInfo = _source.CurrentRelease(Component)
            If current Is Nothing Then Return ""
            Dim isRelease As Boolean
            Dim c As Integer = Versions.CompareBuild(current.Version, OwnVersion, isRelease)
            ' An exception from the source or the comparison also gives "". So "" cannot tell
            ' "nothing newer" from "could not check".
            If c > 0 AndAlso isRelease Then Return current.Version Else Return ""
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>Checks for a newer launcher. If there is one, it downloads it,
    ''' replaces the running exe with it, and starts the new copy.</summary>
    Public Function Run(args As String()) As Outcome
        Dim current As ReleaseInfo
        Try
            current = _source.CurrentRelease(Component)
        Catch ex As Exception
            _log.Write("Warning", "LAUNCHER_SELF_UPDATE_FAILED", "could not read the server's launcher release (" &
                       SqlReleaseSource.FirstLine(ex.Message) & "); carrying on with this one.", ex.ToString, Nothing)
            Return Outcome.Failed
        End Try
        ' There is nothing to do when the server has no current launcher release, or
        ' when its release is not newer than this launcher.
        If current Is Nothing Then Return Outcome.NotNeeded
        Dim isRelease As Boolean
        Dim cmp As Integer = Versions.CompareBuild(current.Version, OwnVersion, isRelease)
        ' This is the same rule as NewerOnServer. It needs both a higher version and a release
        ' build; an equal, older or non-release version means NotNeeded.
        If Not isRelease OrElse cmp <= 0 Then Return Outcome.NotNeeded

        Dim dir As String = Path.GetDirectoryName(_exePath)
        Dim newPath As String = Path.Combine(dir, "SelteToLauncher.new.exe")
        Dim updateLock As FileStream = Nothing
        Try
            ' Only one launcher updates itself at a time. The lock file is opened
            ' exclusively, and a launcher that cannot open it carries on as it is.
            Try
                ' DeleteOnClose removes the lock file when the Finally disposes updateLock, on
                ' every Return and Throw below. Only an IOException means the lock is held
                ' elsewhere. Other errors, such as access denied, reach the outer Catch and
                ' are logged as a failure.
                updateLock = New FileStream(Path.Combine(dir, LockFileName),
                                            FileMode.OpenOrCreate, FileAccess.ReadWrite,
                                            FileShare.None, 1, FileOptions.DeleteOnClose)
            Catch ex As IOException
                _log.Write("Info", "LAUNCHER_SELF_UPDATE_SKIPPED",
                           "another launcher is updating itself right now; this one carries on as " &
                           OwnVersion & ".", Nothing, Nothing)
                Return Outcome.Skipped
            End Try
            ' The entry is matched first by the running exe's file name, ignoring case. If no
            ' entry has that name, the first .exe in the list is used.
            Dim list As FileListFormat = FileListFormat.Parse(current.ListText)
            Dim selfRel As String = Path.GetFileName(_exePath)
            Dim entry As FileListFormat.Entry = list.Entries.FirstOrDefault(Function(e) _
                String.Equals(e.RelPath, selfRel, StringComparison.OrdinalIgnoreCase))
            If entry Is Nothing Then _
                entry = list.Entries.FirstOrDefault(Function(e) e.RelPath.EndsWith(".exe",
                                                                                   StringComparison.OrdinalIgnoreCase))
            If entry Is Nothing Then Throw New InvalidDataException("the launcher release lists no .exe")
            _source.DownloadBlob(entry.Sha256, newPath, Nothing)
            ' This compares the hash text as given, so the list and FileSha256 must use the
            ' same case and format.
            If FileListFormat.FileSha256(newPath) <> entry.Sha256 Then _
                Throw New InvalidDataException("the downloaded launcher does not match its SHA-256")
            ' The downloaded exe itself must be a newer release than this launcher.
            Dim newVersion As String = Versions.FileVersionOf(newPath)
            Dim newIsRelease As Boolean
            ' The file's own version is checked as well, because the version in the release
            ' record and the file version of the exe can disagree. A non-release build is
            ' rejected even when it compares higher.
            If Versions.CompareBuild(newVersion, OwnVersion, newIsRelease) <= 0 OrElse Not newIsRelease Then
                File.Delete(newPath)
                _log.Write("Warning", "LAUNCHER_SELF_UPDATE_MISMATCH",
                           "the server's launcher release says " & current.Version &
                           ", but the exe in it is " & If(newVersion = "", "unversioned", newVersion) &
                           ", which is not newer than this one (" & OwnVersion & "); keeping this one.",
                           Nothing,
                           LauncherLog.Fields("release_version", current.Version,
                                              "exe_version", newVersion, "own_version", OwnVersion))
                Return Outcome.Failed
            End If

            ' The replace: the running exe is renamed aside, and the downloaded exe
            ' takes its name. If that fails, the old name is restored.
            Dim oldExe As String = OldPath()
            ' File.Move fails when the target exists, so a leftover .old.exe must go first. A
            ' read-only attribute would make File.Delete fail.
            If File.Exists(oldExe) Then
                File.SetAttributes(oldExe, FileAttributes.Normal)
                File.Delete(oldExe)
            End If
            ' Windows allows a running exe to be renamed but not deleted, so this Move works
            ' while the launcher runs.
            File.Move(_exePath, oldExe)
            Try
                File.Move(newPath, _exePath)
            Catch
                ' The original name is restored so _exePath is never left empty. The rethrow
                ' sends control to the outer Catch, which deletes the .new.exe and logs a
                ' Warning.
                File.Move(oldExe, _exePath)
                Throw
            End Try

            ' OwnVersionOf(oldExe) reads the copy that was renamed aside. OwnVersion now reads
            ' the new exe at _exePath, so it would log the new version as the old one.
            _log.Write("Info", "LAUNCHER_SELF_UPDATED",
                       "the launcher updated itself from " & OwnVersionOf(oldExe) & " to " & current.Version &
                       "; starting the new copy.", Nothing,
                       LauncherLog.Fields("from", OwnVersionOf(oldExe), "to", current.Version))
            ' The new copy starts with the marker in front of the original arguments,
            ' in the same working directory.
            Process.Start(New ProcessStartInfo(_exePath,
                                               Program.QuoteArgs({AfterSelfUpdateArg}.Concat(
                                                   args.Where(Function(a) a <> AfterSelfUpdateArg)))
                                               ) With {
                .UseShellExecute = False,
                .WorkingDirectory = Environment.CurrentDirectory
            })
            ' The new copy is already running when this returns.
            Return Outcome.Restarted
        Catch ex As Exception
            ' Remove a downloaded copy that was not put in place.
            Try
                ' A failure to delete is swallowed so that the original exception is the one
                ' logged.
                If File.Exists(newPath) Then File.Delete(newPath)
            Catch
            End Try
            _log.Write("Warning", "LAUNCHER_SELF_UPDATE_FAILED",
                       "the launcher could not update itself to " & current.Version & " (" &
                       ex.GetType().Name & ": " & ex.Message & "); carrying on as " & OwnVersion & ".", ex.ToString, Nothing)
            Return Outcome.Failed
        Finally
            updateLock?.Dispose()
        End Try
    End Function

    ''' <summary>The path of the launcher copy that a self-update renamed
    ''' aside.</summary>
    Private Function OldPath() As String
        Return Path.Combine(Path.GetDirectoryName(_exePath), "SelteToLauncher.old.exe")
    End Function

    ''' <summary>The file version of a launcher exe.</summary>
    Private Shared Function OwnVersionOf(p As String) As String
        Return Versions.FileVersionOf(p)
    End Function

    Public Enum Outcome
        NotNeeded
        Restarted
        Failed
        ' Another launcher is updating itself right now; this one carries on as usual.
        Skipped
    End Enum

End Class
