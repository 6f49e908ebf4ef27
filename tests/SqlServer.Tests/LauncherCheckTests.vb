' The launcher's --check pointed at the SQL Server stand-in through the DataBase key, with the password
' as the back office and the service store it (NMPApp.AmRegistry.DataBaseSettings writes it as the bytes
' of MivaLio's NonSiteencrypter): it gets past the SQL check and tells the empty client file store.
Public Class LauncherCheckTests
    Implements IDisposable

    Private ReadOnly _data As String = Path.Combine(Path.GetTempPath(), "sqlcheck-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _regName As String = "s" & Guid.NewGuid().ToString("N").Substring(0, 12)

    Public Sub Dispose() Implements IDisposable.Dispose
        Try : Directory.Delete(_data, True) : Catch : End Try
        Try : Registry.CurrentUser.DeleteSubKeyTree(RegistryPlace.TestRoot & "\" & _regName, False) : Catch : End Try
    End Sub

    <Fact>
    Public Sub Check_reaches_the_server_with_the_password_as_the_back_office_saves_it()
        Dim port = Environment.GetEnvironmentVariable("BACKEND_SQL_PORT")
        Assert.False(String.IsNullOrEmpty(port), "BACKEND_SQL_PORT is not set: start stubs/SqlServer first")
        Using key = Registry.CurrentUser.CreateSubKey(RegistryPlace.TestRoot & "\" & _regName)
            key.SetValue("ServerName", "127.0.0.1," & port)
            key.SetValue("Database", "ValraNia")
            key.SetValue("UserId", If(Environment.GetEnvironmentVariable("BACKEND_SQL_USER"), "sa"))
            key.SetValue("Password", New MivaLio.Encryption.NonSiteencrypter().EncryptAsBytes(If(Environment.GetEnvironmentVariable("BACKEND_SQL_PASSWORD"), "StandIn#1")))
        End Using
        Dim folder = Path.Combine(_data, "SelteTo")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "SelteTo.exe"), "")
        File.WriteAllText(Path.Combine(_data, "settings.json"), "{""apps"":{""backoffice"":{""folder"":""" & folder.Replace("\", "\\") & """}}}")

        Dim code = Program.Main({"--app", "backoffice", "--check", "--test-registry", _regName, "--data-folder", _data})

        Dim log = String.Concat(Directory.GetFiles(Path.Combine(_data, "logs"), "launcher-*.log").Select(Function(f) File.ReadAllText(f)))
        Assert.True(code = ExitCodes.NoRelease, "exit code " & code & "; log:" & vbLf & log)
        Assert.Contains("LAUNCHER_NO_RELEASE: the server's client file store holds no release of SelteTo Server", log)
    End Sub
End Class
