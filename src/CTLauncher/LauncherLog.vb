' Records launcher events as tab-separated lines, keeping each one in the in-memory Lines list and
' appending it to a per-day file. Write formats the line and then, under a lock, tries the folders
' from Candidates in order until one accepts the append. The folder that worked is remembered in
' _working, so later writes and LogFile go there first. Every failure, whether in formatting or in
' file access, is swallowed, so logging never throws to callers.
Imports System.IO
Imports System.Text

Public Class LauncherLog
    Implements ILauncherLog

    Public Const Source As String = "SelteTo Launcher"

    Private ReadOnly _folder As String
    Private ReadOnly _gate As New Object()
    Private ReadOnly _actor As String
    ''' <summary>
    ''' Null until a Write succeeds; after that it holds the last folder that accepted an append,
    ''' which is then tried first.
    ''' </summary>
    Private _working As String
    Public ReadOnly Lines As New List(Of String)()

    Public Sub New(logFolder As String)
        _folder = logFolder
        _actor = SafeText(Function() Environment.UserName) & " @ " & SafeText(Function() Environment.MachineName)
    End Sub

    Public ReadOnly Property LogFile As String Implements ILauncherLog.LogFile
        Get
            Return Path.Combine(If(_working, _folder), "launcher-" & Now.ToString("yyyyMMdd") & ".log")
        End Get
    End Property

    ''' <summary>
    ''' The order is the folder that last worked, then the configured folder, then a folder under
    ''' local application data, then one under the temp path. Distinct drops repeats ignoring case,
    ''' so when _working equals _folder it is tried only once.
    ''' </summary>
    Private Function Candidates() As IEnumerable(Of String)
        Dim seen As New List(Of String)()
        If _working IsNot Nothing Then seen.Add(_working)
        seen.Add(_folder)
        Try
            seen.Add(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "PRIROBEX", "SelteToLauncher", "logs"))
        Catch
        End Try
        Try
            seen.Add(Path.Combine(Path.GetTempPath(), "PRIROBEX", "SelteToLauncher", "logs"))
        Catch
        End Try
        Return seen.Distinct(StringComparer.OrdinalIgnoreCase)
    End Function

    Public Sub Write(level As String, code As String, message As String, Optional detail As String = Nothing, Optional fields As String = Nothing) Implements ILauncherLog.Write
        Try
            Dim summary As String = If(String.IsNullOrEmpty(code), message, code & ": " & message)
            ' The line has nine tab-separated columns: local timestamp, level, Source, a fixed
            ' category, summary, detail, user @ machine, a fixed placeholder and the fields text.
            ' OneLine keeps tabs and line breaks out of summary and detail, but fields is written
            ' as given.
            Dim line As String = String.Join(ChrW(9),
            Now.ToString("yyyy-MM-dd HH:mm:ss.fff"), level,
            Source, "Launcher|Software", OneLine(summary), OneLine(detail), _actor,
            "N/A", If(fields, ""))
            SyncLock _gate
                Lines.Add(line)
                For Each d In Candidates()
                    Try
                        Directory.CreateDirectory(d)
                        ' The share flags let other readers and writers keep the file open while
                        ' it is appended to. UTF8Encoding(False) means no byte-order mark is
                        ' written, even when the file is new.
                        Using fs = New FileStream(Path.Combine(d, "launcher-" & Now.ToString("yyyyMMdd") & ".log"), FileMode.Append, FileAccess.Write, FileShare.ReadWrite Or FileShare.Delete)
                            Using w = New StreamWriter(fs, New UTF8Encoding(False))
                                w.WriteLine(line)
                            End Using
                        End Using
                        _working = d
                        Exit For
                    Catch
                    End Try
                Next
            End SyncLock
        Catch
        End Try
    End Sub

    Public Shared Function Fields(ParamArray keysAndValues() As Object) As String
        Dim sb As New StringBuilder()
        ' Walks key/value pairs; a trailing key without a value is ignored, and a null or empty
        ' value drops its pair. Whitespace becomes "_" and "=" becomes "-", so Fields("exe", "a
        ' b.exe", "n", Nothing, "k", "x=y") gives "exe=a_b.exe k=x-y"; keys are appended
        ' unchanged.
        For i As Integer = 0 To keysAndValues.Length - 2 Step 2
            Dim v As Object = keysAndValues(i + 1)
            If v Is Nothing Then Continue For
            Dim s As String = Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture)
            If s = "" Then Continue For
            s = New String(s.Select(Function(c As Char) If(Char.IsWhiteSpace(c), "_"c, If(c = "="c, "-"c, c))).ToArray())
            If sb.Length > 0 Then sb.Append(" "c)
            sb.Append(keysAndValues(i)).Append("="c).Append(s)
        Next
        Return sb.ToString()
    End Function

    Private Shared Function OneLine(s As String) As String
        If String.IsNullOrEmpty(s) Then Return ""
        ' CRLF is replaced before lone CR and LF, so a Windows line break becomes one literal \n
        ' instead of two.
        Return s.Replace(ChrW(9), " "c).Replace(ChrW(13) & ChrW(10), "\n").Replace(ChrW(13), "\n").Replace(ChrW(10), "\n")
    End Function

    Private Shared Function SafeText(f As Func(Of String)) As String
        Try
            Return f()
        Catch
            Return "?"
        End Try
    End Function

End Class
