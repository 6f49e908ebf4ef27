Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' A release folder's file list. Each file line holds a SHA-256 of 64
''' hexadecimal characters, a space and an asterisk, then the file's path
''' relative to the folder. A line starting with '#' may carry a
''' 'name: value' header (format, component, version); empty lines are
''' skipped.
''' </summary>
Public Class FileListFormat

    ''' <summary>
    ''' The file's name in an update and in every folder.
    ''' </summary>
    Public Const FileName As String = "SelteTo.files.sha256"

    ''' <summary>
    ''' The layout this launcher reads.
    ''' </summary>
    Public Const SupportedFormat As Integer = 1

    ''' <summary>
    ''' The list's format, if it named one.
    ''' </summary>
    Public Format As Integer

    ''' <summary>
    ''' The component the list names itself, if it names one.
    ''' </summary>
    Public Component As String = ""

    ''' <summary>
    ''' The version the list names itself, if it names one.
    ''' </summary>
    Public Version As String = ""

    ''' <summary>
    ''' The entries in the list.
    ''' </summary>
    Public ReadOnly Entries As New List(Of Entry)

    ''' <summary>
    ''' Parses a file's text; a layout the launcher does not read, or a list
    ''' out of shape, raises UnreadableListException.
    ''' </summary>
    Public Shared Function Parse(text As String) As FileListFormat
        Dim list As New FileListFormat()
        Dim number As Integer
        ' A line's number counts empty lines too, so messages point at the real line; a stray
        ' CR is removed by the Trim below.
        For Each line In If(text, "").Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
            number += 1
            Dim trimmed = line.Trim()
            If trimmed = "" Then
            ElseIf trimmed.StartsWith("#") Then
                Dim colon = trimmed.IndexOf(":"c)
                ' A '#' line with no colon, or nothing between '#' and the colon, is a plain
                ' comment.
                If colon <= 1 Then Continue For
                Dim name = trimmed.Substring(1, colon - 1).Trim().ToLowerInvariant()
                Dim v = trimmed.Substring(colon + 1).Trim()
                If name = "format" Then
                    If Not Integer.TryParse(v, list.Format) Then _
                        Throw New UnreadableListException("line " & number & ": unreadable format '" & v & "'", False)
                    ' The only place IsNewerFormat is True.
                    If list.Format > SupportedFormat Then _
                        Throw New UnreadableListException("the list is format " & CStr(list.Format) & _
                            "; this launcher reads up to format " & SupportedFormat, True)
                ElseIf name = "component" Then
                    list.Component = v
                ElseIf name = "version" Then
                    list.Version = v
                End If
            Else
                ' At least 67 characters: 64 hex digits, " *" and a path of one or more
                ' characters.
                If trimmed.Length < 64 + 3 OrElse trimmed.Substring(64, 2) <> " *" Then _
                    Throw New UnreadableListException("line " & number & " is not a file line", False)
                ' Lowercased to match Hex, which writes lowercase, so the comparisons against
                ' computed digests are exact.
                Dim digest = trimmed.Substring(0, 64).ToLowerInvariant()
                If digest.Any(Function(c) Not Uri.IsHexDigit(c)) Then _
                    Throw New UnreadableListException("line " & number & ": not a SHA-256", False)
                Dim rel = trimmed.Substring(64 + 2)
                ' Rejecting ':' keeps out drive letters and NTFS alternate data streams; '*'
                ' and '?' are wildcards.
                If rel.IndexOfAny(Path.GetInvalidPathChars()) >= 0 OrElse rel.IndexOfAny(New Char() {":"c, "*"c, "?"c}) >= 0 Then _
                    Throw New UnreadableListException("line " & number & ": not a valid file path: " & rel, False)
                ' Path.Combine returns a rooted second path unchanged, and a ".." segment
                ' climbs out. Either would let an entry write outside the folder.
                If Path.IsPathRooted(rel) OrElse rel.Split(New Char() {"\"c, "/"c}).Any(Function(p) p = "..") Then _
                    Throw New UnreadableListException("line " & number & ": path outside the folder: " & rel, False)
                list.Entries.Add(New Entry() With {.Sha256 = digest, .RelPath = rel})
            End If
        Next
        ' A list with no format header is read as format 1.
        If list.Format = 0 Then list.Format = SupportedFormat
        If list.Entries.Count = 0 Then _
            Throw New UnreadableListException("the list names no files", False)
        Return list
    End Function

    ''' <summary>
    ''' The SHA-256 of a text as UTF-8 bytes, without a byte-order mark.
    ''' </summary>
    Public Shared Function TextSha256(text As String) As String
        ' No byte-order mark, the same encoding the list is written with, so the hash of the
        ' text matches the hash of the written file.
        Dim utf8 As New UTF8Encoding(False)
        Using sha As New SHA256CryptoServiceProvider()
            Return Hex(sha.ComputeHash(utf8.GetBytes(If(text, ""))))
        End Using
    End Function

    ''' <summary>
    ''' The SHA-256 of a file's bytes; the file is read even while another
    ''' program has it open.
    ''' </summary>
    Public Shared Function FileSha256(path As String) As String
        Using sha As New SHA256CryptoServiceProvider()
            ' Sharing write and delete lets a file another program holds open still be hashed;
            ' otherwise the open fails and the file counts as unreadable.
            Using stream As New FileStream(path, FileMode.Open, FileAccess.Read, _
                    FileShare.Read Or FileShare.Write Or FileShare.Delete)
                Return Hex(sha.ComputeHash(stream))
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Hexadecimal text of bytes.
    ''' </summary>
    Public Shared Function Hex(bytes() As Byte) As String
        Dim text As New StringBuilder(bytes.Length * 2)
        For Each b In bytes
            ' Two lowercase digits per byte, so 32 bytes of SHA-256 give 64 characters.
            text.Append(b.ToString("x2"))
        Next
        Return text.ToString()
    End Function

    Public Class Entry
        Public Sha256 As String = ""
        Public RelPath As String = ""
    End Class

    ''' <summary>
    ''' The list could not be read: IsNewerFormat when the layout is one only
    ''' a newer launcher reads - the launcher should be updated - and
    ''' otherwise what is in the list could not be used.
    ''' </summary>
    Public Class UnreadableListException
        Inherits Exception
        Public ReadOnly IsNewerFormat As Boolean

        Public Sub New(message As String, newerFormat As Boolean)
            MyBase.New(message)
            IsNewerFormat = newerFormat
        End Sub
    End Class
End Class

''' <summary>
''' Compares a release folder with its file list.
''' </summary>
Public Class FolderInspector

    Public Class Result
        Public ReadOnly Needed As New List(Of FileListFormat.Entry)
        Public Missing As Integer
        Public Differ As Integer
        Public Unreadable As Integer
        Public Elapsed As TimeSpan

        Public Function Summary() As String
            Dim parts As New List(Of String)
            If Differ > 0 Then parts.Add(Differ & " differ")
            If Missing > 0 Then parts.Add(Missing & " missing")
            If Unreadable > 0 Then parts.Add(Unreadable & " unreadable")
            If parts.Count = 0 Then Return "all match"
            Return String.Join(", ", parts)
        End Function

        Public Function Names(max As Integer) As String
            ' For five needed files and max 3: "a, b, c and 2 more".
            Dim shown = Needed.Select(Function(e) e.RelPath).Take(max).ToList()
            Return String.Join(", ", shown) & If(Needed.Count > max, _
                " and " & (Needed.Count - max) & " more", "")
        End Function
    End Class

    ''' <summary>
    ''' Compares every file of a list with the file in the folder: a file
    ''' the launcher cannot read counts as needed, never as a match.
    ''' </summary>
    Public Function Compare(folder As String, list As FileListFormat) As Result
        Dim result As New Result()
        Dim watch = Stopwatch.StartNew()
        For Each entry In list.Entries
            Dim filePath = Path.Combine(folder, entry.RelPath)
            If Not File.Exists(filePath) Then
                result.Missing += 1
                result.Needed.Add(entry)
            Else
                Try
                    If FileListFormat.FileSha256(filePath) <> entry.Sha256 Then
                        result.Differ += 1
                        result.Needed.Add(entry)
                    End If
                Catch ex As Exception When TypeOf ex Is IOException OrElse _
                        TypeOf ex Is UnauthorizedAccessException
                    result.Unreadable += 1
                    result.Needed.Add(entry)
                End Try
            End If
        Next
        result.Elapsed = watch.Elapsed
        Return result
    End Function
End Class

''' <summary>
''' Puts a release folder in order: downloads each needed file once into
''' the staging folder and checks its SHA-256, takes the folder's lock,
''' moves the old files aside, copies the new ones in and writes the list
''' last. If a file cannot be replaced, the files already replaced are put
''' back.
''' </summary>
Public Class FolderRepairer

    Public Class Result
        Public Ok As Boolean
        Public Replaced As Integer
        Public Bytes As Long
        Public Problem As String = ""
        Public Detail As String = ""
        Public StagingUnwritable As Boolean
    End Class

    ''' <summary>
    ''' The lock that keeps two programs away from one folder at the same
    ''' time.
    ''' </summary>
    Public Const LockFileName As String = "SelteTo.update.lock"

    ''' <summary>
    ''' How long a program waits for the lock before it gives up.
    ''' </summary>
    Public Shared LockWait As TimeSpan = TimeSpan.FromSeconds(60)

    Private ReadOnly _source As IReleaseSource
    Private ReadOnly _stagingRoot As String
    Private ReadOnly _ui As ILauncherUi

    Public Sub New(source As IReleaseSource, stagingRoot As String, ui As ILauncherUi)
        _source = source
        _stagingRoot = stagingRoot
        _ui = ui
    End Sub

    ''' <summary>
    ''' Puts the folder in order; the staging folder is left empty unless
    ''' old files that could not be put back remain in it.
    ''' </summary>
    Public Function Repair(folder As String, release As ReleaseInfo, _
            needed As List(Of FileListFormat.Entry), displayName As String) As Result
        Dim result As New Result()
        ' Characters not allowed in a file name become '_', so "a:b" gives "a_b".
        Dim work = Path.Combine(_stagingRoot, SafeName(release.Component))
        Dim kept As Boolean
        Try
            ' Old files an earlier run could not put back are moved out of the staging folder
            ' first; if that fails they stay, and the Finally block leaves the folder alone.
            Dim earlierOld = Path.Combine(work, "old")
            If Directory.Exists(earlierOld) Then
                kept = True
                Directory.Move(earlierOld, Path.Combine(_stagingRoot, "kept-" & _
                    DateTime.Now.ToString("yyyyMMdd-HHmmss")))
                kept = False
            End If
            ' Removes .part and .ready files left by an earlier run.
            EmptyFolder(work)
            Try
                Directory.CreateDirectory(work)
            Catch ex As Exception
                ' Marks a problem with the launcher's own staging folder rather than with the
                ' release folder.
                result.StagingUnwritable = True
                result.Problem = "the launcher's staging folder " & work & _
                    " cannot be created (" & ex.GetType().Name & ": " & ex.Message & ")"
                result.Detail = ex.ToString()
                Return result
            End Try
            ' the launcher downloads every file once and copies it to every
            ' place that wants it
            Dim digests = needed.Select(Function(e) e.Sha256).Distinct().ToList()
            Dim fetched As Integer
            For Each digest In digests
                fetched += 1
                Dim part = Path.Combine(work, digest & ".part")
                _ui.Status("Updating " & displayName & " to " & _
                    Versions.ShortVersion(release.Version) & ": downloading file " & _
                    fetched & " of " & digests.Count & "...")
                _source.DownloadBlob(digest, part, Sub(done, total) _ui.Progress(done, total))
                ' A mismatch is thrown to the outer Catch before the lock is taken.
                If FileListFormat.FileSha256(part) <> digest Then _
                    Throw New InvalidDataException("a downloaded file does not match its SHA-256 (" & digest & ")")
                ' Only a file whose SHA-256 matched gets the .ready name, so every file copied
                ' into the folder has been checked.
                File.Move(part, Path.Combine(work, digest & ".ready"))
                ' Each digest's size is counted once, however many entries use it.
                result.Bytes += New FileInfo(Path.Combine(work, digest & ".ready")).Length
            Next
            _ui.Status("Updating " & displayName & ": replacing " & needed.Count & " file(s)...")
            ' The lock is taken only after every download has been checked, so the folder is
            ' untouched while downloading and a bad download leaves it as it was.
            Using lock = TakeLock(folder)
                If lock Is Nothing Then
                    result.Problem = "another program is updating this folder (" & _
                        LockFileName & " is held)"
                    Return result
                End If
                Dim oldDir = Path.Combine(work, "old")
                Dim done As New List(Of Tuple(Of String, String))
                Try
                    For Each entry In needed
                        Dim final = Path.Combine(folder, entry.RelPath)
                        ' The entry may sit in a subfolder that does not exist yet.
                        Directory.CreateDirectory(Path.GetDirectoryName(final))
                        Dim saved = ""
                        If File.Exists(final) Then
                            saved = Path.Combine(oldDir, entry.RelPath)
                            Directory.CreateDirectory(Path.GetDirectoryName(saved))
                            ' Clears read-only so the saved old file can later be deleted from
                            ' the staging folder.
                            File.SetAttributes(final, FileAttributes.Normal)
                            File.Move(final, saved)
                        End If
                        ' Recorded before the copy, so if the copy fails the old file moved
                        ' aside is still put back; an entry whose move failed is never
                        ' recorded, because its file never left the folder.
                        done.Add(Tuple.Create(final, saved))
                        ' Copied rather than moved, because several entries may share one
                        ' digest and so one .ready file.
                        File.Copy(Path.Combine(work, entry.Sha256 & ".ready"), final, False)
                    Next
                    ' The list is written last, so a failure before this point leaves the
                    ' previous list in the folder.
                    Dim fresh = Path.Combine(work, FileListFormat.FileName)
                    File.WriteAllText(fresh, release.ListText, New UTF8Encoding(False))
                    Dim inFolder = Path.Combine(folder, FileListFormat.FileName)
                    ' A read-only list file would make the overwriting copy fail.
                    If File.Exists(inFolder) Then File.SetAttributes(inFolder, FileAttributes.Normal)
                    File.Copy(fresh, inFolder, True)
                Catch ex As Exception
                    ' Counts files that could not be put back; any count above zero makes the
                    ' message say the folder may be mixed.
                    Dim unwound = 0
                    ' Undone newest first. An empty saved path means no file was there before,
                    ' so the new file is only deleted.
                    For Each done2 In Enumerable.Reverse(done)
                        Try
                            If File.Exists(done2.Item1) Then File.Delete(done2.Item1)
                            If done2.Item2 <> "" Then File.Move(done2.Item2, done2.Item1)
                        Catch
                            unwound += 1
                        End Try
                    Next
                    Dim keptAt As String = ""
                    If unwound > 0 Then
                        Try
                            keptAt = Path.Combine(_stagingRoot, "kept-" & _
                                DateTime.Now.ToString("yyyyMMdd-HHmmss"))
                            ' Moves the old files out of the staging folder, because the
                            ' Finally block below empties it and they may be the only copies
                            ' left.
                            Directory.Move(oldDir, keptAt)
                        Catch
                            keptAt = oldDir
                            ' The old files stay in the staging folder, so the Finally block
                            ' must not empty it.
                            kept = True
                        End Try
                    End If
                    result.Problem = "a file could not be replaced (" & ex.GetType().Name & _
                        ": " & ex.Message & ")" & If(unwound = 0, _
                        "; every file already replaced was put back", _
                        "; " & unwound & " file(s) could NOT be put back - the folder " & _
                        "may be mixed; the old files are in " & keptAt)
                    result.Detail = ex.ToString()
                    Return result
                End Try
                ' Counts entries, not downloads; two entries with one digest count twice.
                result.Replaced = needed.Count
                result.Ok = True
                Return result
            End Using
        Catch ex As Exception
            ' Keeps a problem already set, in place of the exception text.
            If result.Problem = "" Then result.Problem = ex.GetType().Name & ": " & ex.Message
            result.Detail = ex.ToString()
            Return result
        Finally
            ' Leftover downloads and old files are removed on every exit path, except when old
            ' files that could not be put back had to stay here.
            If Not kept Then EmptyFolder(work)
        End Try
    End Function

    ''' <summary>
    ''' Writes only the folder's list file, under the same lock. Returns
    ''' False when the lock is held or the write failed.
    ''' </summary>
    Public Function WriteListOnly(folder As String, release As ReleaseInfo) As Boolean
        ' Every failure, including the lock being held, gives False.
        Try
            Using lock = TakeLock(folder)
                If lock Is Nothing Then Return False
                Dim listPath = Path.Combine(folder, FileListFormat.FileName)
                ' A read-only list file would make the write fail.
                If File.Exists(listPath) Then File.SetAttributes(listPath, FileAttributes.Normal)
                File.WriteAllText(listPath, release.ListText, New UTF8Encoding(False))
                Return True
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Holds the lock for a folder, waiting for it to be let go up to
    ''' LockWait.
    ''' </summary>
    Public Shared Function TakeLock(folder As String) As FileStream
        ' UTC, so a local clock change such as daylight saving does not stretch or cut the
        ' wait.
        Dim giveUp = DateTime.UtcNow + LockWait
        While True
            Try
                ' FileShare.None makes any second opener fail with an IOException until this
                ' stream is closed. DeleteOnClose removes the lock file when the stream is
                ' disposed, including on each Return inside the Using below.
                Return New FileStream(Path.Combine(folder, LockFileName), _
                    FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.None, 1, _
                    FileOptions.DeleteOnClose)
            Catch ex As IOException
                ' Nothing tells the caller the lock is held. With LockWait at 60 seconds, the
                ' open is tried about 61 times.
                If DateTime.UtcNow >= giveUp Then Return Nothing
                Threading.Thread.Sleep(1000)
            End Try
        End While
    End Function

    Private Shared Sub EmptyFolder(dir As String)
        Try
            If Directory.Exists(dir) Then
                For Each f In Directory.GetFiles(dir, "*", SearchOption.AllDirectories)
                    ' Best effort; a read-only file would otherwise make the recursive delete
                    ' fail.
                    Try : File.SetAttributes(f, FileAttributes.Normal) : Catch : End Try
                Next
                Directory.Delete(dir, True)
            End If
        Catch
        End Try
    End Sub

    Private Shared Function SafeName(s As String) As String
        Return String.Concat(s.Select(Function(c) If(Path.GetInvalidFileNameChars().Contains(c), "_"c, c)))
    End Function
End Class
