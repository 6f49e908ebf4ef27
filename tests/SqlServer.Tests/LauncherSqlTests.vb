' The launcher's own SQL (SqlReleaseSource, ClientRecorder) against the SQL Server stand-in and the
' project's schema (src/DAL/Schema). stubs/SqlServer/start.sh, which build.sh runs, gives its port in
' BACKEND_SQL_PORT (login BACKEND_SQL_USER / BACKEND_SQL_PASSWORD, by default sa / StandIn#1, database ValraNia).
Public Class LauncherSqlTests
    ''' <summary>
    ''' Read once for the class; Cs checks it per call, so an unset port fails each test with the
    ''' message below, not with a connection error.
    ''' </summary>
    Private Shared ReadOnly Port As String = Environment.GetEnvironmentVariable("BACKEND_SQL_PORT")
    Private Shared ReadOnly User As String = If(Environment.GetEnvironmentVariable("BACKEND_SQL_USER"), "sa")
    Private Shared ReadOnly Password As String = If(Environment.GetEnvironmentVariable("BACKEND_SQL_PASSWORD"), "StandIn#1")
    ''' <summary>
    ''' Ten hex characters of a new Guid per test instance, so the components, apps and hashes each
    ''' test inserts are names no other test or run uses. Tests find their rows by these names
    ''' rather than cleaning up the tables.
    ''' </summary>
    Private ReadOnly _tag As String = Guid.NewGuid().ToString("N").Substring(0, 10)

    ' The connection string as the launcher builds it from the registry's DataBase key.
    Private Shared Function Cs(Optional database As String = "ValraNia", Optional pw As String = Nothing) As String
        Assert.False(String.IsNullOrEmpty(Port), "BACKEND_SQL_PORT is not set: start stubs/SqlServer first")
        ' pw is Nothing unless a test passes one, so If falls back to the shared Password. A wrong
        ' one lets TryConnect see a refused login.
        Return ServerLocator.BuildConnectionString("127.0.0.1," & Port, database, User, If(pw, Password))
    End Function

    Private Shared Function Exec(sql As String, ParamArray values As Object()) As Object
        Using con As New SqlConnection(Cs())
            con.Open()
            Using cmd As New SqlCommand(sql, con)
                For i = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Keeps the code and message of each Write, so a test can assert that nothing was logged. Its
    ''' LogFile is empty.
    ''' </summary>
    Private Class NoLog
        Implements ILauncherLog
        Public Lines As New List(Of String)
        Public ReadOnly Property LogFile As String Implements ILauncherLog.LogFile
            Get
                Return ""
            End Get
        End Property
        Public Sub Write(level As String, code As String, message As String, Optional detail As String = Nothing, Optional fields As String = Nothing) Implements ILauncherLog.Write
            Lines.Add(code & " " & message)
        End Sub
    End Class

    <Fact>
    Public Sub CurrentRelease_gives_the_newest_current_release_of_the_component()
        Dim c = "comp" & _tag
        Dim ins = "INSERT INTO dbo.FileStoreReleases (Component, Version, State, ListText, ListSha256, CreatedUtc) VALUES (@p0, @p1, @p2, @p3, @p4, GETUTCDATE())"
        ' Two Current releases and a newer Building one. Only 2.0 may come back: it is newer than
        ' 1.0 and the only other candidate is not Current.
        Exec(ins, c, "1.0", "Current", "old", New String("a"c, 64))
        Exec(ins, c, "2.0", "Current", "list", "  " & New String("B"c, 64))
        Exec(ins, c, "3.0", "Building", "next", New String("c"c, 64))
        ' The name is looked up in upper case, so the test expects the component match to ignore
        ' case.
        Dim r = New SqlReleaseSource(Cs()).CurrentRelease(c.ToUpperInvariant())
        Assert.Equal("2.0", r.Version)
        Assert.Equal("list", r.ListText)
        ' The stored hash has two leading spaces and upper-case letters, and it comes back as 64
        ' lower-case b's. CurrentRelease therefore trims and lower-cases it.
        Assert.Equal(New String("b"c, 64), r.ListSha256)
        Assert.Null(New SqlReleaseSource(Cs()).CurrentRelease("none" & _tag))
    End Sub

    <Fact>
    Public Sub WhyNoRelease_tells_loading_from_empty_by_the_age_of_the_building_release()
        Dim c = "comp" & _tag
        Dim src As New SqlReleaseSource(Cs())
        ' With no rows for the component, the reason is Empty.
        Assert.Equal(NoReleaseReason.Empty, src.WhyNoRelease(c).Reason)
        ' A Building release started 45 minutes ago still gives Empty, so an old build does not
        ' count as a release being loaded.
        Exec("INSERT INTO dbo.FileStoreReleases (Component, Version, State, CreatedUtc) VALUES (@p0, '9.1', 'Building', DATEADD(minute, -45, GETUTCDATE()))", c)
        Assert.Equal(NoReleaseReason.Empty, src.WhyNoRelease(c).Reason)
        ' A Building release 5 minutes old turns the reason into Loading. Its version and
        ' CreatedUtc come back, and SinceUtc is checked within a minute either side of five
        ' minutes ago.
        Exec("INSERT INTO dbo.FileStoreReleases (Component, Version, State, CreatedUtc) VALUES (@p0, '9.2', 'Building', DATEADD(minute, -5, GETUTCDATE()))", c)
        Dim info = src.WhyNoRelease(c)
        Assert.Equal(NoReleaseReason.Loading, info.Reason)
        Assert.Equal("9.2", info.Version)
        Assert.InRange(info.SinceUtc, Date.UtcNow.AddMinutes(-6), Date.UtcNow.AddMinutes(-4))
    End Sub

    <Fact>
    Public Sub DownloadBlob_joins_the_chunks_and_fails_at_once_on_a_missing_one()
        ' The tag padded with zeros and cut to the 64-character width of the Sha256 column. It is
        ' unique per test but not a hash of the data.
        Dim h = (_tag & New String("0"c, 64)).Substring(0, 64)
        ' The blob row promises 5 bytes in 2 chunks. The chunks below are {1,2,3} and {4,5}, which
        ' join to 1..5.
        Exec("INSERT INTO dbo.FileStoreBlobs (Sha256, Length, ChunkCount, CompletedUtc) VALUES (@p0, 5, 2, GETUTCDATE())", h)
        Using con As New SqlConnection(Cs())
            con.Open()
            For n = 0 To 1
                Dim cmd As New SqlCommand("INSERT INTO dbo.FileStoreChunks (Sha256, ChunkNo, Data) VALUES (@h, @n, @d)", con)
                cmd.Parameters.Add("@h", SqlDbType.Char, 64).Value = h
                cmd.Parameters.Add("@n", SqlDbType.Int).Value = n
                cmd.Parameters.Add("@d", SqlDbType.VarBinary, -1).Value = If(n = 0, New Byte() {1, 2, 3}, New Byte() {4, 5})
                cmd.ExecuteNonQuery()
            Next
        End Using
        ' The test creates no folder for this path, so DownloadBlob must create it before the file
        ' can be read back.
        Dim target = Path.Combine(Path.GetTempPath(), "blob-" & _tag, "f.bin")
        Try
            Call New SqlReleaseSource(Cs()).DownloadBlob(h, target, Nothing)
            Assert.Equal(New Byte() {1, 2, 3, 4, 5}, File.ReadAllBytes(target))
            ' The blob row still claims two chunks, but only chunk 0 is left.
            Exec("DELETE FROM dbo.FileStoreChunks WHERE Sha256 = @p0 AND ChunkNo = 1", h)
            Dim started = Date.UtcNow
            Assert.Throws(Of InvalidDataException)(Sub() Call New SqlReleaseSource(Cs()).DownloadBlob(h, target, Nothing))
            ' The missing chunk must raise the error at once, under 2 seconds, rather than after
            ' retries.
            Assert.True((Date.UtcNow - started).TotalSeconds < 2)
        Finally
            Try : Directory.Delete(Path.GetDirectoryName(target), True) : Catch : End Try
        End Try
    End Sub

    <Fact>
    Public Sub ClientRecorder_keeps_one_row_per_pc_and_app_and_ServerExeVersion_reads_the_newest()
        Dim app = "t" & _tag
        Dim log As New NoLog
        Dim rec As New ClientRecorder(Cs(), log)
        ' Two records for the same app on this machine: the row count below shows the second one
        ' updates the first.
        rec.Record(app, "1.0")
        rec.Record(app, New String("9"c, 60))
        Assert.Empty(log.Lines)
        Assert.Equal(1, CInt(Exec("SELECT COUNT(*) FROM dbo.SUpdateClients WHERE AppType = @p0 AND ComputerName = @p1", app, Environment.MachineName)))
        ' 60 nines go in and 50 come back, so the stored version is cut to 50 characters. The
        ' empty log shows that this raised no error.
        Assert.Equal(New String("9"c, 50), CStr(Exec("SELECT LastUpdateVersion FROM dbo.SUpdateClients WHERE AppType = @p0", app)))

        ' Any other server rows would compete for newest, so all rows of that app type are cleared
        ' first.
        Exec("DELETE FROM dbo.SUpdateClients WHERE AppType = @p0", SqlReleaseSource.ServerExeAppType)
        Exec("INSERT INTO dbo.SUpdateClients (ComputerName, AppType, LastUpdateVersion, LastUpdateDate) VALUES ('SRV', @p0, '8.0.1', DATEADD(day, -1, GETDATE()))", SqlReleaseSource.ServerExeAppType)
        ' The newer row, SRV2, stores its version with spaces around it. ServerExeVersion picks it
        ' by LastUpdateDate, returns it trimmed, sets problem to "" and sets at to that row's
        ' date. GETDATE is local time, hence the Date.Now comparison.
        Exec("INSERT INTO dbo.SUpdateClients (ComputerName, AppType, LastUpdateVersion, LastUpdateDate) VALUES ('SRV2', @p0, ' 8.0.2 ', GETDATE())", SqlReleaseSource.ServerExeAppType)
        Dim at As Date, problem As String = Nothing
        Assert.Equal("8.0.2", New SqlReleaseSource(Cs()).ServerExeVersion(at, problem))
        Assert.Equal("", problem)
        Assert.Equal(Date.Now.Date, at.Date)
    End Sub

    <Fact>
    Public Sub TryConnect_classifies_a_refused_login_and_a_missing_database()
        ' A working connection gives Nothing.
        Assert.Null(New SqlReleaseSource(Cs()).TryConnect())
        Dim refused = New SqlReleaseSource(Cs(pw:="wrong" & _tag)).TryConnect()
        Assert.Equal(SqlFailReason.LoginRefused, refused.Reason)
        ' 18456 is SQL Server's error number for a failed login.
        Assert.Equal(18456, refused.Number)
        Assert.True(refused.NeedsSettingsChange)
        ' A good login to an unknown database is classed as NoDatabase, not as a refused login.
        Dim noDb = New SqlReleaseSource(Cs(database:="NoSuchDb" & _tag)).TryConnect()
        Assert.Equal(SqlFailReason.NoDatabase, noDb.Reason)
    End Sub

    <Fact>
    Public Sub A_parameterised_insert_returns_its_identity_and_a_rollback_leaves_nothing()
        Using con As New SqlConnection(Cs())
            con.Open()
            Dim ids As New List(Of Integer)
            Using tx = con.BeginTransaction(IsolationLevel.Serializable)
                For Each v In {"1.0", "1.1"}
                    Dim cmd As New SqlCommand("INSERT INTO dbo.FileStoreReleases (Component, Version, State, CreatedUtc) " &
                        "VALUES (@c, @v, 'Building', GETUTCDATE()); SELECT CAST(SCOPE_IDENTITY() AS int);", con, tx)
                    cmd.Parameters.Add("@c", SqlDbType.VarChar, 50).Value = "id" & _tag
                    cmd.Parameters.Add("@v", SqlDbType.VarChar, 50).Value = v
                    ids.Add(CInt(cmd.ExecuteScalar()))
                Next
                ' Within the one transaction, the two inserts get consecutive identities from
                ' SCOPE_IDENTITY in the same batch.
                Assert.Equal(ids(0) + 1, ids(1))
                Dim found As New SqlCommand("SELECT Version FROM dbo.FileStoreReleases WHERE ReleaseId = @id", con, tx)
                found.Parameters.Add("@id", SqlDbType.Int).Value = ids(1)
                Assert.Equal("1.1", CStr(found.ExecuteScalar()))
                tx.Rollback()
            End Using
            ' This runs on the same connection after the rollback, without the transaction, and
            ' finds neither row.
            Dim left As New SqlCommand("SELECT COUNT(*) FROM dbo.FileStoreReleases WHERE Component = @c", con)
            left.Parameters.AddWithValue("@c", "id" & _tag)
            Assert.Equal(0, CInt(left.ExecuteScalar()))
        End Using
    End Sub
End Class
