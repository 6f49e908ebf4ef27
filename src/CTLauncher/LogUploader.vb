Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.Compression
Imports System.Threading

''' <summary>
''' Carries this PC's launcher logs (logs\launcher-*.log in the data folder) up to the server in
''' the background while the started program loads: what each file gained since the last upload
''' goes gzip-compressed into dbo.ClientLogChunks, where the other SelteTo programs send their
''' logs, and this PC's launcher row in dbo.ClientLogStatus says when. How far each file was sent
''' is kept in log-upload.txt in the data folder. When the server is this PC the logs are there
''' already and nothing is sent. Never throws: what is not sent goes on the next start.
''' </summary>
Public Class LogUploader

    ' The launcher's Program in the client log tables, the same name as its SUpdateClients row.
    Public Const ProgramName As String = ClientRecorder.LauncherAppType
    ' Files older than this many days are not sent.
    Public Const BacklogDays As Integer = 2

    Private ReadOnly _cs As String
    Private ReadOnly _dataFolder As String
    Private ReadOnly _isThisPc As Boolean
    Private ReadOnly _log As ILauncherLog
    Private _thread As Thread

    Public Sub New(connectionString As String, dataFolder As String, isThisPc As Boolean, log As ILauncherLog)
        _cs = connectionString
        _dataFolder = dataFolder
        _isThisPc = isThisPc
        _log = log
    End Sub

    ''' <summary>Whether the SQL server named in the registry runs on this PC.</summary>
    Public Shared Function IsThisPc(serverName As String) As Boolean
        Return ServerLocator.IsThisMachine(If(serverName, ""))
    End Function

    ''' <summary>Starts the upload once; later calls do nothing.</summary>
    Public Sub StartInBackground()
        If _isThisPc OrElse _thread IsNot Nothing Then Return
        _thread = New Thread(AddressOf UploadNow) With {
            .IsBackground = True,
            .Name = "Launcher log upload",
            .Priority = ThreadPriority.BelowNormal}
        _thread.Start()
    End Sub

    ''' <summary>Waits at most the given time for the upload to end.</summary>
    Public Sub WaitBriefly(wait As TimeSpan)
        If _thread IsNot Nothing Then _thread.Join(wait)
    End Sub

    ''' <summary>Sends what the log files gained since the last upload.</summary>
    Public Sub UploadNow()
        Dim progressFile As String = Path.Combine(_dataFolder, "log-upload.txt")
        Dim sent As New Dictionary(Of String, Long)(StringComparer.OrdinalIgnoreCase)
        Dim files As Integer = 0, rawBytes As Long = 0, gzBytes As Long = 0
        Try
            If File.Exists(progressFile) Then
                For Each line In File.ReadAllLines(progressFile)
                    Dim parts = line.Split(ChrW(9))
                    Dim offset As Long
                    If parts.Length = 2 AndAlso Long.TryParse(parts(1), offset) Then sent(parts(0)) = offset
                Next
            End If
            Dim logFolder As String = Path.Combine(_dataFolder, "logs")
            Dim names As New List(Of String)()
            If Directory.Exists(logFolder) Then
                names = Directory.GetFiles(logFolder, "launcher-*.log").
                    Where(Function(f) File.GetLastWriteTime(f) >= Date.Today.AddDays(-BacklogDays)).
                    OrderBy(Function(f) f, StringComparer.OrdinalIgnoreCase).ToList()
            End If
            ' Files past the backlog are no longer sent, so their progress is dropped.
            For Each gone In sent.Keys.Except(names.Select(Function(f) Path.GetFileName(f)), StringComparer.OrdinalIgnoreCase).ToList()
                sent.Remove(gone)
            Next
            Using connection = New SqlConnection(_cs)
                connection.Open()
                For Each f In names
                    Dim name As String = Path.GetFileName(f)
                    Dim offset As Long = 0
                    sent.TryGetValue(name, offset)
                    Dim data As Byte()
                    Using fs As New FileStream(f, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                        ' A file shorter than what was sent is a new file under the old name.
                        If fs.Length < offset Then offset = 0
                        ReDim data(CInt(fs.Length - offset) - 1)
                        fs.Position = offset
                        Dim got As Integer = 0
                        While got < data.Length
                            Dim r As Integer = fs.Read(data, got, data.Length - got)
                            If r <= 0 Then Exit While
                            got += r
                        End While
                        ReDim Preserve data(got - 1)
                    End Using
                    If data.Length = 0 Then Continue For
                    Dim gz As Byte() = Compress(data)
                    Using cmd = New SqlCommand("INSERT INTO dbo.ClientLogChunks (MachineName, Program, FileName, FileOffset, RawLength, Data) " &
                                               "VALUES (@m, @p, @f, @o, @r, @d)", connection)
                        cmd.CommandTimeout = 60
                        cmd.Parameters.Add("@m", SqlDbType.NVarChar, 128).Value = Environment.MachineName
                        cmd.Parameters.Add("@p", SqlDbType.NVarChar, 64).Value = ProgramName
                        cmd.Parameters.Add("@f", SqlDbType.NVarChar, 260).Value = name
                        cmd.Parameters.Add("@o", SqlDbType.BigInt).Value = offset
                        cmd.Parameters.Add("@r", SqlDbType.Int).Value = data.Length
                        cmd.Parameters.Add("@d", SqlDbType.VarBinary, -1).Value = gz
                        cmd.ExecuteNonQuery()
                    End Using
                    ' The offset moves only after the insert, so a failed insert is sent again.
                    sent(name) = offset + data.Length
                    File.WriteAllLines(progressFile, sent.Select(Function(kv) kv.Key & ChrW(9) & kv.Value))
                    files += 1
                    rawBytes += data.Length
                    gzBytes += gz.Length
                Next
                If files = 0 Then Return
                Using cmd = New SqlCommand(
                    "UPDATE dbo.ClientLogStatus SET Version = @v, WindowsUser = @u, LastSentAt = GETDATE(), " &
                    "SentTodayBytes = CASE WHEN SentDay = @day THEN SentTodayBytes + @b ELSE @b END, SentDay = @day " &
                    "WHERE MachineName = @m AND Program = @p; " &
                    "IF @@ROWCOUNT = 0 INSERT INTO dbo.ClientLogStatus (MachineName, Program, Version, WindowsUser, LastSentAt, SentTodayBytes, SentDay) " &
                    "VALUES (@m, @p, @v, @u, GETDATE(), @b, @day);", connection)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.Add("@m", SqlDbType.NVarChar, 128).Value = Environment.MachineName
                    cmd.Parameters.Add("@p", SqlDbType.NVarChar, 64).Value = ProgramName
                    cmd.Parameters.Add("@v", SqlDbType.NVarChar, 50).Value =
                        Versions.FileVersionOf(Reflection.Assembly.GetExecutingAssembly().Location)
                    cmd.Parameters.Add("@u", SqlDbType.NVarChar, 128).Value = Environment.UserDomainName & "\" & Environment.UserName
                    cmd.Parameters.Add("@b", SqlDbType.BigInt).Value = gzBytes
                    cmd.Parameters.Add("@day", SqlDbType.Date).Value = Date.Today
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            _log.Write("Info", "LAUNCHER_LOGS_SENT",
                files & " launcher log file(s), " & rawBytes & " bytes, sent to the server as " & gzBytes & " compressed bytes.",
                Nothing, LauncherLog.Fields("files", files, "raw_bytes", rawBytes, "gz_bytes", gzBytes))
        Catch ex As Exception
            ' Logged as Info and swallowed: the logs stay on this PC and go on the next start.
            _log.Write("Info", "LAUNCHER_LOGS_NOT_SENT",
                "the launcher's logs could not be sent to the server (" & SqlReleaseSource.FirstLine(ex.Message) &
                "); they stay on this PC and go on the next start.", ex.ToString(), Nothing)
        End Try
    End Sub

    Private Shared Function Compress(data As Byte()) As Byte()
        Using ms As New MemoryStream()
            Using gz As New GZipStream(ms, CompressionLevel.Optimal, True)
                gz.Write(data, 0, data.Length)
            End Using
            Return ms.ToArray()
        End Using
    End Function

End Class
