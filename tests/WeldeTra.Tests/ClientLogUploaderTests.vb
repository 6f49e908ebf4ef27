Imports System.Data.SqlClient
Imports System.IO.Compression
Imports WeldeTra.ClientLogging

''' <summary>
''' A PC's logs carried into the central database, against the SQL Server stand-in (port in
''' BACKEND_SQL_PORT). ClientLogDb's test hook only runs in a scratch database named NMTest_*,
''' here NMTest_ClientLog, loaded from the project's schema.
''' </summary>
<Collection("AppLog")>
Public Class ClientLogUploaderTests
    Implements IDisposable

    ''' <summary>
    ''' Holds the uploader's own log, its progress folder and the PC log folder that it reads from.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "ClientLogTests_" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' A unique machine name per test, so queries by MachineName find only the rows this run wrote.
    ''' </summary>
    Private ReadOnly _machine As String = "TESTPC-" & Guid.NewGuid.ToString("N").Substring(0, 8)
    Private ReadOnly _oldLogPath As String = NMPApp.AmRegistry.Inst.LogFilePath

    Public Sub New()
        ' The uploader's own log lines go to this program's log, apart from the PC's logs it sends.
        NMPApp.AmRegistry.Inst.LogFilePath = _dir
        Dim port = Environment.GetEnvironmentVariable("BACKEND_SQL_PORT")
        ' Fails at once with a clear message when the port variable is missing.
        Assert.False(String.IsNullOrEmpty(port), "BACKEND_SQL_PORT is not set: the SQL Server stand-in is not running")
        ' The user and password fall back to defaults when their variables are unset. The database
        ' is the NMTest_ClientLog scratch database.
        ClientLogDb.TestConnectionString = "Server=127.0.0.1," & port & ";Database=NMTest_ClientLog;User Id=" &
            If(Environment.GetEnvironmentVariable("BACKEND_SQL_USER"), "sa") & ";Password=" &
            If(Environment.GetEnvironmentVariable("BACKEND_SQL_PASSWORD"), "StandIn#1")
        ClientLogUploader.MachineName = _machine
        ' Turned off so the upload runs even on the machine that hosts the database.
        ClientLogUploader.SkipWhenThisPcIsTheServer = False
        ClientLogUploader.ProgressFolderOverride = Path.Combine(_dir, "progress")
        ClientLogUploader.AppLogFolderOverride = Path.Combine(_dir, "PC AppLog")
        ' Created up front because the test writes the PC's log file here before the uploader
        ' runs.
        Directory.CreateDirectory(ClientLogUploader.AppLogFolderOverride)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The uploader's claim is released first, so the folder can then be deleted.
        ClientLogUploader.ReleaseAppLogClaim()
        ClientLogDb.TestConnectionString = Nothing
        NMPApp.AmRegistry.Inst.LogFilePath = _oldLogPath
        Try
            Directory.Delete(_dir, True)
        Catch
        End Try
    End Sub

    <Fact>
    Public Sub RunOnceSendsTheNewPartOfTheAppLogAndRecordsThePcStatus()
        ' Named the same way the Application Log names its day file, so the uploader picks it up.
        Dim log As String = Path.Combine(ClientLogUploader.AppLogFolderOverride, "AppLog_" & Date.Today.ToString("yyyy-MM-dd") & ".txt")
        ' "first line" plus CRLF is 12 characters and "second line" plus CRLF is 13. That makes
        ' 25, the offset expected for the next chunk.
        File.WriteAllText(log, "first line" & vbCrLf & "second line" & vbCrLf)
        Using con = ClientLogDb.Open("tests")
            ' The row is saved for this test's machine name, so it matches the uploader's
            ' MachineName.
            ClientLogDb.SaveRow(con, _machine, True, False, Nothing, "tests")
        End Using

        ClientLogUploader.Configure(ClientLogUploader.ClientProgram, "")
        ' ForceDue comes before each RunOnce so the run does its work now instead of waiting for
        ' its schedule.
        ClientLogUploader.ForceDue()
        ClientLogUploader.RunOnce()
        ' Only what was added since is sent the next time.
        File.AppendAllText(log, "third line" & vbCrLf)
        ClientLogUploader.ForceDue()
        ClientLogUploader.RunOnce()

        Assert.Equal("", ClientLogUploader.LastError)
        Using con = ClientLogDb.Open("tests")
            Dim chunks As New List(Of Tuple(Of String, Long, String))
            ' Ordering by offset lets the chunks be compared with the expected list in sequence.
            Using cmd As New SqlCommand("SELECT FileName, FileOffset, RawLength, Data FROM dbo.ClientLogChunks WHERE MachineName = @m ORDER BY FileOffset", con)
                cmd.Parameters.AddWithValue("@m", _machine)
                Using dr = cmd.ExecuteReader()
                    While dr.Read()
                        Dim text = Gunzip(CType(dr("Data"), Byte()))
                        ' Data is gzip. Its decompressed text must match RawLength, and for this
                        ' ASCII text characters equal bytes.
                        Assert.Equal(CInt(dr("RawLength")), text.Length)
                        chunks.Add(Tuple.Create(CStr(dr("FileName")), CLng(dr("FileOffset")), text))
                    End While
                End Using
            End Using
            Assert.Equal({Tuple.Create(Path.GetFileName(log), 0L, "first line" & vbCrLf & "second line" & vbCrLf),
                          Tuple.Create(Path.GetFileName(log), 25L, "third line" & vbCrLf)}, chunks)

            ' The status row is keyed by machine and program. Both timestamps must be set and
            ' SentTodayBytes must be positive after the runs.
            Using cmd As New SqlCommand("SELECT SettingsReadAt, LastSentAt, SentTodayBytes FROM dbo.ClientLogStatus WHERE MachineName = @m AND Program = @p", con)
                cmd.Parameters.AddWithValue("@m", _machine)
                cmd.Parameters.AddWithValue("@p", ClientLogUploader.ClientProgram)
                Using dr = cmd.ExecuteReader()
                    Assert.True(dr.Read())
                    Assert.False(dr.IsDBNull(0))
                    Assert.False(dr.IsDBNull(1))
                    Assert.True(CLng(dr(2)) > 0)
                End Using
            End Using
        End Using
    End Sub

    Private Shared Function Gunzip(data As Byte()) As String
        ' StreamReader decodes the decompressed bytes with its default UTF-8.
        Using gz As New GZipStream(New MemoryStream(data), CompressionMode.Decompress), r As New StreamReader(gz)
            Return r.ReadToEnd()
        End Using
    End Function

End Class
