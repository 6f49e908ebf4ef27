' Keeps a per-component, per-file history of replacement times in state.json and answers how often
' a file was replaced in the last 24 hours, so callers can stop at MaxReplacementsPerDay. Queries
' go through ReadNow, which opens the file for shared reading. NoteReplaced opens it with no
' sharing, merges the new times, prunes anything older than KeepFor and rewrites it in place, so
' concurrent writers take turns on the file itself. Both paths retry sharing and lock violations
' every 100 ms until LockWait runs out, and they report failures through ReadProblem and
' SaveProblem instead of throwing.
Imports System.IO
Imports System.Text
Imports System.Web.Script.Serialization

Public Class LauncherState
    Private ReadOnly _file As String

    ''' <summary>
    ''' Kept longer than the one-day counting window, so pruning never removes a time that Count
    ''' would still see.
    ''' </summary>
    Public Shared ReadOnly KeepFor As TimeSpan = TimeSpan.FromDays(2)
    ''' <summary>
    ''' Shared and writable, so changing it alters the retry deadline for every instance.
    ''' </summary>
    Public Shared LockWait As TimeSpan = TimeSpan.FromSeconds(5)

    Public Const Schema As Integer = 2
    Public Const MaxReplacementsPerDay As Integer = 3

    Private Class History

        ''' <summary>
        ''' Maps component to relative file path to UTC replacement times; both levels ignore case.
        ''' </summary>
        Public ReadOnly Components As New Dictionary(Of String, Dictionary(Of String, List(Of Date)))(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' Creates missing levels on demand, so Parse and NoteReplaced can append directly. A
        ''' lookup alone can therefore leave empty entries, which Prune drops before saving.
        ''' </summary>
        Public Function Times(component As String, relPath As String) As List(Of Date)
            Dim byFile As Dictionary(Of String, List(Of Date)) = Nothing
            If Not Components.TryGetValue(component, byFile) Then
                byFile = New Dictionary(Of String, List(Of Date))(StringComparer.OrdinalIgnoreCase)
                Components(component) = byFile
            End If
            Dim list As List(Of Date) = Nothing
            If Not byFile.TryGetValue(relPath, list) Then
                list = New List(Of Date)()
                byFile(relPath) = list
            End If
            Return list
        End Function

        ''' <summary>
        ''' Read-only counterpart of Times that creates nothing. The bound is inclusive: with since
        ''' = now - 24h and times at now - 25h, now - 3h and now - 1h, the result is 2.
        ''' </summary>
        Public Function Count(component As String, relPath As String, since As Date) As Integer
            Dim byFile As Dictionary(Of String, List(Of Date)) = Nothing
            Dim list As List(Of Date) = Nothing
            If Not Components.TryGetValue(component, byFile) OrElse Not byFile.TryGetValue(relPath, list) Then Return 0
            Return list.Where(Function(d As Date) d >= since).Count()
        End Function

    End Class

    Public SaveProblem As String = ""

    Public ReadProblem As String = ""

    Public Sub New(dataFolder As String)
        _file = Path.Combine(dataFolder, "state.json")
    End Sub

    ''' <summary>
    ''' Returns each given path that was already replaced MaxReplacementsPerDay (3) or more times in
    ''' the last day, listed once ignoring case. An unreadable state counts as no history.
    ''' </summary>
    Public Function CappedFiles(component As String, relPaths As IEnumerable(Of String)) As List(Of String)
        Dim hist = ReadNow()
        Dim since As Date = Date.UtcNow.AddDays(-1)
        Return relPaths.Where(Function(p As String) hist.Count(component, p, since) >= MaxReplacementsPerDay).Distinct(StringComparer.OrdinalIgnoreCase).ToList()
    End Function

    Public Function ReplacementsInLastDay(component As String, relPath As String) As Integer
        Return ReadNow().Count(component, relPath, Date.UtcNow.AddDays(-1))
    End Function

    ''' <summary>
    ''' Returns True when the new history reached disk; otherwise it returns False with SaveProblem
    ''' set. A path listed twice in one call is recorded only once.
    ''' </summary>
    Public Function NoteReplaced(component As String, relPaths As IEnumerable(Of String)) As Boolean
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(_file))
            Using fs = OpenExclusive()
                ' If the existing text cannot be parsed or uses another schema, Parse returns an
                ' empty history, and the rewrite below replaces the old contents with just the new
                ' times.
                Dim hist As History = Parse(ReadAll(fs))
                Dim now As Date = Date.UtcNow
                For Each p In relPaths.Distinct(StringComparer.OrdinalIgnoreCase)
                    hist.Times(component, p).Add(now)
                Next
                Prune(hist, now - KeepFor)
                Dim bytes As Byte() = New UTF8Encoding(False).GetBytes(Serialize(hist))
                ' ReadAll left the position at the end. Rewinding and truncating before writing
                ' means a shorter history leaves no old bytes behind, and Flush(True) pushes the
                ' data to disk before the handle is released.
                fs.Position = 0
                fs.SetLength(0)
                fs.Write(bytes, 0, bytes.Length)
                fs.Flush(True)
            End Using
            SaveProblem = ""
            Return True
        Catch exception As Exception
            SaveProblem = exception.GetType().Name & ": " & exception.Message
            Return False
        End Try
    End Function

    Private Function ReadNow() As History
        ReadProblem = ""
        Try
            If Not File.Exists(_file) Then Return New History()
            Dim text As String = Nothing
            ' Sharing or lock violations are retried every 100 ms until the deadline. After that
            ' the When filter fails, so the exception reaches the outer Catch and an empty history
            ' is returned with ReadProblem set.
            Dim deadline As Date = Date.UtcNow + LockWait
            While True
                Try
                    Using fs = New FileStream(_file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        text = ReadAll(fs)
                    End Using
                    Exit While
                Catch ex As IOException When IsSharingViolation(ex) AndAlso Date.UtcNow < deadline
                    System.Threading.Thread.Sleep(100)
                End Try
            End While
            Return Parse(text)
        Catch exception As Exception
            ReadProblem = exception.GetType().Name & ": " & exception.Message
            Return New History()
        End Try
    End Function

    Private Function OpenExclusive() As FileStream
        Dim deadline As Date = Date.UtcNow + LockWait
        While True
            Try
                ' FileShare.None blocks readers and other writers for the whole read-modify-write
                ' in NoteReplaced. OpenOrCreate makes the first call create an empty file, which
                ' Parse treats as no history. Once LockWait passes, the violation propagates to
                ' NoteReplaced's Catch.
                Return New FileStream(_file, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.None)
            Catch ex As IOException When IsSharingViolation(ex) AndAlso Date.UtcNow < deadline
                System.Threading.Thread.Sleep(100)
            End Try
        End While
        Return Nothing
    End Function

    Private Shared Function IsSharingViolation(ex As IOException) As Boolean
        ' The low 16 bits of the HRESULT carry the Win32 error code; 32 and 33 are the
        ' sharing-violation and lock-violation codes.
        Dim code As Integer = System.Runtime.InteropServices.Marshal.GetHRForException(ex) And &HFFFF
        Return (code = 32 OrElse code = 33)
    End Function

    Private Shared Function ReadAll(fs As FileStream) As String
        ' leaveOpen True keeps the FileStream usable after the reader is disposed, which
        ' NoteReplaced needs in order to write back through the same handle.
        Using reader As New StreamReader(fs, Encoding.UTF8, True, 4096, True)
            Return reader.ReadToEnd()
        End Using
    End Function

    Private Function Parse(text As String) As History
        Dim hist As New History()
        Try
            If String.IsNullOrWhiteSpace(text) Then Return hist
            Dim root = TryCast(New JavaScriptSerializer().DeserializeObject(text), Dictionary(Of String, Object))
            If root Is Nothing Then
                ReadProblem = "state.json is not a JSON object"
                Return hist
            End If
            Dim schemaValue As Object = Nothing
            root.TryGetValue("schema", schemaValue)
            ' The schema must deserialize as an Integer equal to Schema (2); otherwise the content
            ' is ignored without setting ReadProblem.
            If Not (TypeOf schemaValue Is Integer) OrElse CInt(schemaValue) <> Schema Then Return hist
            Dim replaced As Object = Nothing
            root.TryGetValue("replaced", replaced)
            Dim components = TryCast(replaced, Dictionary(Of String, Object))
            If components Is Nothing Then Return hist
            For Each byComponent In components
                Dim files = TryCast(byComponent.Value, Dictionary(Of String, Object))
                If files Is Nothing Then Continue For
                For Each byFile In files
                    Dim dates = TryCast(byFile.Value, Object())
                    If dates Is Nothing Then Continue For
                    Dim list As List(Of Date) = hist.Times(byComponent.Key, byFile.Key)
                    For Each o In dates
                        Dim d As Date
                        ' Times are read as UTC. Entries that do not parse as dates are skipped
                        ' one by one instead of failing the whole file.
                        If Date.TryParse(Convert.ToString(o), System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AssumeUniversal Or Globalization.DateTimeStyles.AdjustToUniversal, d) Then list.Add(d)
                    Next
                Next
            Next
        Catch exception As Exception
            ReadProblem = exception.GetType().Name & ": " & exception.Message
            Return New History()
        End Try
        Return hist
    End Function

    Private Shared Sub Prune(h As History, before As Date)
        ' Keys are copied with ToList so that entries can be removed while iterating.
        For Each component In h.Components.Keys.ToList()
            Dim byFile = h.Components(component)
            For Each relPath In byFile.Keys.ToList()
                byFile(relPath).RemoveAll(Function(d As Date) d < before)
                If byFile(relPath).Count = 0 Then byFile.Remove(relPath)
            Next
            If byFile.Count = 0 Then h.Components.Remove(component)
        Next
    End Sub

    Private Shared Function Serialize(h As History) As String
        Dim components As New Dictionary(Of String, Object)()
        For Each byComponent In h.Components
            Dim files As New Dictionary(Of String, Object)()
            For Each byFile In byComponent.Value
                ' Times are sorted ascending and written in UTC in the round-trip "o" form, which
                ' Parse reads back with AssumeUniversal.
                files(byFile.Key) = byFile.Value.OrderBy(Function(d) d).Select(Function(d As Date) d.ToUniversalTime().ToString("o")).ToArray()
            Next
            components(byComponent.Key) = files
        Next
        Return New JavaScriptSerializer().Serialize(New Dictionary(Of String, Object)() From {
            {"schema", Schema},
            {"replaced", components}
        })
    End Function

End Class
