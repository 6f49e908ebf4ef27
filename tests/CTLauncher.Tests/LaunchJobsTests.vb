Imports System.Security.Cryptography

' The launcher's jobs, run through Program.Main and the classes it joins. No test shows a
' window: --check and --save-sql-login runs never open a message box.
Public Class LaunchJobsTests
    Implements IDisposable

    ''' <summary>
    ''' Per-test data folder passed as --data-folder, so the settings.json and logs folder of each
    ''' run stay apart from other tests.
    ''' </summary>
    Private ReadOnly _data As String = Path.Combine(Path.GetTempPath(), "ctl-tests-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Per-test registry subkey name under RegistryPlace.TestRoot, passed as --test-registry; it is
    ''' the first 12 hex characters of a new Guid.
    ''' </summary>
    Private ReadOnly _regName As String = "t" & Guid.NewGuid().ToString("N").Substring(0, 12)

    Public Sub New()
        Directory.CreateDirectory(_data)
    End Sub

    ''' <summary>
    ''' Cleanup ignores errors so a locked log file or an absent key cannot fail the test; passing
    ''' False to DeleteSubKeyTree also lets it pass over a missing key.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Try : Directory.Delete(_data, True) : Catch : End Try
        Try : Registry.CurrentUser.DeleteSubKeyTree(RegistryPlace.TestRoot & "\" & _regName, False) : Catch : End Try
    End Sub

    ' The test registry key the run is pointed at with --test-registry.
    Private Function TestKey(serverName As String) As RegistryKey
        ' CreateSubKey opens the key or creates it; the caller disposes the returned key, and most
        ' tests do so at once because only the stored values matter.
        Dim key = Registry.CurrentUser.CreateSubKey(RegistryPlace.TestRoot & "\" & _regName)
        key.SetValue("ServerName", serverName)
        key.SetValue("Database", "ValraNia")
        Return key
    End Function

    ''' <summary>
    ''' Joins every launcher-*.log file in the data folder's logs folder, so the assertions do not
    ''' depend on which log file a line went to.
    ''' </summary>
    Private Function LogText() As String
        Return String.Concat(Directory.GetFiles(Path.Combine(_data, "logs"), "launcher-*.log").Select(Function(f) File.ReadAllText(f)))
    End Function

    <Fact>
    Public Sub Check_with_no_reachable_server_exits_3_and_logs_the_wait()
        ' Port 1 on the loopback address is expected to refuse connections, so the check run
        ' cannot reach SQL and ends with SqlUnreachable.
        TestKey("127.0.0.1,1").Dispose()
        Dim folder = Path.Combine(_data, "SelteTo")
        Directory.CreateDirectory(folder)
        ' An empty file with the exe's name lets the run get past finding the program folder and
        ' on to the SQL check.
        File.WriteAllText(Path.Combine(folder, "SelteTo.exe"), "")
        ' The folder path goes through the JSON serializer so its backslashes are escaped inside
        ' the settings text.
        File.WriteAllText(Path.Combine(_data, "settings.json"),
            "{""apps"":{""backoffice"":{""folder"":" & New Web.Script.Serialization.JavaScriptSerializer().Serialize(folder) & "}}}")

        Dim code = Program.Main({"--app", "backoffice", "--check", "--test-registry", _regName, "--data-folder", _data})

        ' The log text goes into the failure message, so a wrong exit code shows what the launcher
        ' did.
        Assert.True(code = ExitCodes.SqlUnreachable, "exit code " & code & "; log:" & vbLf & LogText())
        Assert.Contains("LAUNCHER_SQL_WAIT: cannot reach the SelteTo database on 127.0.0.1,1", LogText())
    End Sub

    <Fact>
    Public Sub Bad_usage_exits_2_and_logs_it()
        Dim code = Program.Main({"--check", "--app", "client", "--data-folder", _data})

        Assert.Equal(ExitCodes.BadUsage, code)
        Assert.Contains("LAUNCHER_BAD_USAGE: --app must be backoffice", LogText())
    End Sub

    <Fact>
    Public Sub Save_sql_login_from_a_file_writes_the_registry_and_deletes_the_file()
        TestKey("SRV1").Dispose()
        Dim carrier = Path.Combine(_data, "login.tmp")
        ' The password is scrambled with BasicEncryter, then the base64 of its UTF-8 bytes forms
        ' the carrier file's second line; the first line is the user name.
        Dim scrambled = New CR.Encryption.BasicEncryter().Encrypt("p@ss word")
        File.WriteAllText(carrier, "backoffice_user" & vbCrLf &
            Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(scrambled)) & vbCrLf, Text.Encoding.UTF8)

        ' Exit code 0 means the login was written, and the carrier file must be gone afterwards.
        Dim code = Program.Main({"--save-sql-login", carrier, "--test-registry", _regName, "--data-folder", _data})

        Assert.Equal(0, code)
        Assert.False(File.Exists(carrier))
        Assert.Contains("LAUNCHER_SQL_LOGIN_WRITTEN", LogText())
        Dim problem = ""
        ' Locate reads the login back from the test key; an empty problem and PasswordProblem,
        ' with p@ss word in the connection string, show that the stored password reads back with
        ' its space intact.
        Dim server = New ServerLocator(Nothing, RegistryPlace.ForTest(_regName)).Locate(problem)
        Assert.Equal("", problem)
        Assert.Equal("backoffice_user", server.UserId)
        Assert.Contains(";User ID=backoffice_user;Password=p@ss word;", server.ConnectionString)
        Assert.Equal("", server.PasswordProblem)
    End Sub

    <Fact>
    Public Sub Locate_logs_in_as_User_Id_when_UserId_is_missing()
        ' The key gets only the User_Id value and no UserId, to show that Locate falls back to it.
        Using key = TestKey("SRV1")
            key.SetValue("User_Id", "old_user")
        End Using
        Dim server = New ServerLocator(Nothing, RegistryPlace.ForTest(_regName)).Locate("")
        Assert.Contains(";User ID=old_user;", server.ConnectionString)
    End Sub

    <Fact>
    Public Sub Save_sql_login_with_no_settings_key_changes_nothing()
        ' No TestKey call here, so the settings key does not exist when the run starts.
        Dim carrier = Path.Combine(_data, "login.tmp")
        File.WriteAllText(carrier, "u" & vbCrLf & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(New CR.Encryption.BasicEncryter().Encrypt("x"))) & vbCrLf)

        Dim code = Program.Main({"--save-sql-login", carrier, "--test-registry", _regName, "--data-folder", _data})

        Assert.Equal(1, code)
        Assert.Contains("LAUNCHER_SQL_LOGIN_NOT_SAVED", LogText())
        ' The run must not create the key either: OpenSubKey returning Nothing shows it is still
        ' absent.
        Assert.Null(Registry.CurrentUser.OpenSubKey(RegistryPlace.TestRoot & "\" & _regName))
    End Sub

    ' A release served from memory, as the server's file store would.
    Private Class MemorySource
        Implements IReleaseSource
        ''' <summary>
        ''' Blob contents keyed by their SHA-256 hex; DownloadBlob writes the bytes stored under the
        ''' requested hash, whatever they are.
        ''' </summary>
        Public ReadOnly Blobs As New Dictionary(Of String, Byte())

        Public ReadOnly Property Name As String Implements IReleaseSource.Name
            Get
                Return "test"
            End Get
        End Property

        Public Function CurrentRelease(component As String) As ReleaseInfo Implements IReleaseSource.CurrentRelease
            Return Nothing
        End Function

        Public Sub DownloadBlob(sha256 As String, target As String, progress As Action(Of Long, Long)) Implements IReleaseSource.DownloadBlob
            File.WriteAllBytes(target, Blobs(sha256))
        End Sub

        Public Function CanConnect(ByRef problem As String) As Boolean Implements IReleaseSource.CanConnect
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Hashes with FileListFormat.Hex so the blob keys match the hashes written into the list text.
    ''' </summary>
    Private Shared Function Sha(b As Byte()) As String
        Using s = SHA256.Create()
            Return FileListFormat.Hex(s.ComputeHash(b))
        End Using
    End Function

    ''' <summary>
    ''' Builds a file list text with two header lines, then one line per file of hash, a space, an
    ''' asterisk and the relative path; the list's own SHA-256 goes into ListSha256.
    ''' </summary>
    Private Function Release(files As Dictionary(Of String, Byte())) As ReleaseInfo
        Dim text = "# format: 1" & vbLf & "# version: 8.0.1" & vbLf &
            String.Concat(files.Select(Function(kv) Sha(kv.Value) & " *" & kv.Key & vbLf))
        Return New ReleaseInfo With {.Component = "SelteTo Server", .Version = "8.0.1", .ListText = text,
                                     .ListSha256 = FileListFormat.TextSha256(text)}
    End Function

    <Fact>
    Public Sub Folder_repair_replaces_what_differs_and_writes_the_list()
        Dim folder = Path.Combine(_data, "SelteTo")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "SelteTo.exe"), "old")
        File.WriteAllText(Path.Combine(folder, "same.dll"), "same")
        Dim files As New Dictionary(Of String, Byte()) From {
            {"SelteTo.exe", Text.Encoding.ASCII.GetBytes("new exe")},
            {"same.dll", Text.Encoding.ASCII.GetBytes("same")},
            {"lib/extra.dll", Text.Encoding.ASCII.GetBytes("extra")}}
        Dim source As New MemorySource()
        For Each b In files.Values
            source.Blobs(Sha(b)) = b
        Next
        Dim rel = Release(files)
        Dim list = FileListFormat.Parse(rel.ListText)

        ' Comparing the folder with the list gives the files that need fetching, and only those
        ' are passed to Repair.
        Dim before = New FolderInspector().Compare(folder, list)
        Dim result = New FolderRepairer(source, Path.Combine(_data, "staging"), New SilentUi()).Repair(folder, rel, before.Needed, "SelteTo")

        ' The exe differs, lib/extra.dll is missing and same.dll matches, hence one of each in the
        ' summary and a replace count of 2.
        Assert.Equal("1 differ, 1 missing", before.Summary())
        Assert.True(result.Ok, result.Problem)
        Assert.Equal(2, result.Replaced)
        ' A second Compare after the repair finds nothing left to fetch, and the list text is
        ' expected in the folder under FileListFormat.FileName.
        Assert.Equal(0, New FolderInspector().Compare(folder, list).Needed.Count)
        Assert.Equal(rel.ListText, File.ReadAllText(Path.Combine(folder, FileListFormat.FileName)))
    End Sub

    <Fact>
    Public Sub Folder_repair_with_a_bad_download_leaves_the_folder_as_it_was()
        Dim folder = Path.Combine(_data, "SelteTo")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "SelteTo.exe"), "old")
        Dim files As New Dictionary(Of String, Byte()) From {{"SelteTo.exe", Text.Encoding.ASCII.GetBytes("new exe")}}
        Dim source As New MemorySource()
        ' The blob stored under the exe's hash holds other bytes, so the downloaded file cannot
        ' match the hash in the list.
        source.Blobs(Sha(files("SelteTo.exe"))) = Text.Encoding.ASCII.GetBytes("corrupted")
        Dim rel = Release(files)
        Dim needed = New FolderInspector().Compare(folder, FileListFormat.Parse(rel.ListText)).Needed

        Dim result = New FolderRepairer(source, Path.Combine(_data, "staging"), New SilentUi()).Repair(folder, rel, needed, "SelteTo")

        Assert.False(result.Ok)
        Assert.Contains("does not match its SHA-256", result.Problem)
        ' The old exe and the absent list file show that the repair stopped before changing
        ' anything in the folder.
        Assert.Equal("old", File.ReadAllText(Path.Combine(folder, "SelteTo.exe")))
        Assert.False(File.Exists(Path.Combine(folder, FileListFormat.FileName)))
    End Sub

End Class
