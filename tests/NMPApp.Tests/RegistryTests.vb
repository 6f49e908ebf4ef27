''' <summary>
''' Settings round-trip through the registry; under Mono that is the file registry in
''' MONO_REGISTRY_PATH, set here to a folder of this test run's own.
''' </summary>
Public Class RegistryTests
    ''' <summary>
    ''' The shared constructor runs once, before the first test of this class, and keeps a path
    ''' already set outside the run. The folder carries the process id, so two runs at once do not
    ''' share one registry.
    ''' </summary>
    Shared Sub New()
        If Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH") Is Nothing Then
            Dim dir = Path.Combine(Path.GetTempPath(), "nmpapp-tests-registry-" & Process.GetCurrentProcess().Id)
            Directory.CreateDirectory(dir)
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", dir)
        End If
    End Sub

    <Fact>
    Public Sub ArchiveSettings_SaveAll_ReadAll_RoundTrip_PasswordStoredEncrypted()
        Dim saved As New ArchiveSettings With {.ServerName = "127.0.0.1,14330", .User_Id = "arch", .Password = "s3cret", .MaxNumberofRecords = 2500, .AllowArchiving = True}
        saved.SaveAll()

        Dim read As New ArchiveSettings
        read.ReadAll()
        Assert.Equal("127.0.0.1,14330", read.ServerName)
        Assert.Equal("arch", read.User_Id)
        Assert.Equal("s3cret", read.Password)
        Assert.Equal(2500L, read.MaxNumberofRecords)
        Assert.True(read.AllowArchiving)
        Assert.True(read.HasSettings())

        ' Read back through the registry directly: the stored value is a byte array, not the
        ' string ReadAll returned.
        Dim raw = Registry.LocalMachine.OpenSubKey("SOFTWARE\\ValraNia\\Archive").GetValue("Password")
        Assert.IsType(Of Byte())(raw)
    End Sub

    <Fact>
    Public Sub AmRegistry_ListeningPort_DefaultsThenRoundTrips()
        ' False makes DeleteValue quiet when the value is missing, so the default 2346 is read
        ' either way.
        Registry.LocalMachine.CreateSubKey("SOFTWARE\\ValraNia").DeleteValue("ListeningPort", False)
        Assert.Equal(2346, New AmRegistry().ListeningPort)

        ' Setting the property writes it, so a new instance reads 2347.
        Dim reg As New AmRegistry With {.ListeningPort = 2347}
        Assert.Equal(2347, New AmRegistry().ListeningPort)
    End Sub
End Class
