''' <summary>Where delimited files come from and how they are read.</summary>
Public Interface ISettings
    Property Delimiter As String
    ''' <summary>Index (from 0) of the first line that holds data; the lines before it are headers.</summary>
    Property FirstLineIndex As Integer
    Property ImportDirectory As String
    Property ArchiveDirectory As String
    ''' <summary>File name pattern such as *.csv; all files when empty.</summary>
    Property FilenamePattern As String
    ''' <summary>Archived files older than this many days are deleted; 0 keeps them.</summary>
    Property ArchiveDeletionDays As Integer
    Property MaximumFileAgeDays As Integer
    Property MaxFileAgeMinutes As Integer
End Interface

''' <summary>An object that one line of a delimited file fills.</summary>
Public Interface IDelimitedObject
    Sub SetValuesFromStringArray(sarr() As String, settings As ISettings)
End Interface

''' <summary>
''' Imports the delimited files of one folder: each line becomes one object, the file's objects
''' go to the caller, and a file the caller took is moved to the archive folder.
''' </summary>
Public Class DelimitedFileImporter
    Inherits CR.Logging.LoggingClass

    Private _settings As ISettings

    Public Sub Initialise(settings As ISettings)
        _settings = settings
    End Sub

    ''' <summary>
    ''' Files written longer ago than the larger of MaximumFileAgeDays and MaxFileAgeMinutes are
    ''' too old: they are moved to the archive unread. Returns the number of files imported.
    ''' </summary>
    Public Function ImportFiles(Of T As {IDelimitedObject, New})(dtnow As DateTime, process As Func(Of List(Of T), String, Boolean)) As Integer
        Dim dir As String = _settings.ImportDirectory
        If String.IsNullOrEmpty(dir) OrElse Not IO.Directory.Exists(dir) Then Return 0
        Dim pattern As String = If(String.IsNullOrEmpty(_settings.FilenamePattern), "*", _settings.FilenamePattern)
        Dim maxage As TimeSpan = TimeSpan.FromDays(_settings.MaximumFileAgeDays)
        If TimeSpan.FromMinutes(_settings.MaxFileAgeMinutes) > maxage Then maxage = TimeSpan.FromMinutes(_settings.MaxFileAgeMinutes)
        Dim count As Integer
        For Each fname In IO.Directory.GetFiles(dir, pattern).OrderBy(Function(f) IO.File.GetLastWriteTime(f))
            Try
                If dtnow - IO.File.GetLastWriteTime(fname) > maxage Then
                    LogAlways("Import: " & fname & " is too old, archived unread")
                    MoveToArchive(fname)
                    Continue For
                End If
                Dim lst = ReadFile(Of T)(fname)
                If process(lst, IO.Path.GetFileName(fname)) Then
                    MoveToArchive(fname)
                    count += 1
                End If
            Catch ex As Exception
                LogException("Import " & fname, ex)
            End Try
        Next
        Return count
    End Function

    Private Function ReadFile(Of T As {IDelimitedObject, New})(fname As String) As List(Of T)
        Dim lst As New List(Of T)
        Dim delim As String = If(String.IsNullOrEmpty(_settings.Delimiter), ",", _settings.Delimiter)
        Dim lines = IO.File.ReadAllLines(fname)
        For i = Math.Max(0, _settings.FirstLineIndex) To lines.Length - 1
            If lines(i).Trim = "" Then Continue For
            Dim ob As New T
            ob.SetValuesFromStringArray(Split(lines(i), delim), _settings)
            lst.Add(ob)
        Next
        Return lst
    End Function

    ''' <summary>Splits a line on the delimiter; a field in double quotes may hold the delimiter.</summary>
    Public Shared Function Split(line As String, delim As String) As String()
        Dim parts As New List(Of String)
        Dim sb As New Text.StringBuilder
        Dim inquotes As Boolean
        Dim i As Integer
        Do While i < line.Length
            Dim c = line(i)
            If c = """"c Then
                If inquotes AndAlso i + 1 < line.Length AndAlso line(i + 1) = """"c Then
                    sb.Append(""""c)
                    i += 1
                Else
                    inquotes = Not inquotes
                End If
            ElseIf Not inquotes AndAlso String.CompareOrdinal(line, i, delim, 0, delim.Length) = 0 Then
                parts.Add(sb.ToString)
                sb.Clear()
                i += delim.Length - 1
            Else
                sb.Append(c)
            End If
            i += 1
        Loop
        parts.Add(sb.ToString)
        Return parts.ToArray
    End Function

    Private Sub MoveToArchive(fname As String)
        Dim adir As String = _settings.ArchiveDirectory
        If String.IsNullOrEmpty(adir) Then Return
        IO.Directory.CreateDirectory(adir)
        Dim dest = IO.Path.Combine(adir, IO.Path.GetFileName(fname))
        If IO.File.Exists(dest) Then
            dest = IO.Path.Combine(adir, IO.Path.GetFileNameWithoutExtension(fname) & "_" & Now.ToString("yyyyMMddHHmmss") & IO.Path.GetExtension(fname))
        End If
        IO.File.Move(fname, dest)
    End Sub

    ''' <summary>Deletes the archived files older than ArchiveDeletionDays (none when it is 0 or less).</summary>
    Public Sub DeleteOldArchiveFiles(dtnow As DateTime)
        Dim adir As String = _settings.ArchiveDirectory
        If _settings.ArchiveDeletionDays <= 0 OrElse String.IsNullOrEmpty(adir) OrElse Not IO.Directory.Exists(adir) Then Return
        For Each fname In IO.Directory.GetFiles(adir)
            Try
                If IO.File.GetLastWriteTime(fname).AddDays(_settings.ArchiveDeletionDays) < dtnow Then IO.File.Delete(fname)
            Catch ex As Exception
                LogException("Delete " & fname, ex)
            End Try
        Next
    End Sub
End Class
