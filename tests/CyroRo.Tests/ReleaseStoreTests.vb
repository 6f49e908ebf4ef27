Imports System.IO

' The service's client file store as its host starts it, and a back-office PC's launcher (CTLauncher) checking and
' repairing a copy of the server's back office from it, over SQL and over the store's HTTP route.
Public Class ReleaseStoreTests
    Implements IDisposable

    Private ReadOnly _root As String = Path.Combine(Path.GetTempPath(), "store-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _pc As String = Path.Combine(_root, "pc", "BackOffice")
    Private ReadOnly _logged As New Concurrent.ConcurrentQueue(Of String)
    Private ReadOnly _sink As Action(Of WeldeTra.AppLogging.AppLogLevel, String, String) = CyroRo.Versions.ClientFileStore.LogSink

    Public Sub New()
        Db.UseStandIn()
        CyroRo.Versions.ClientFileStore.LogSink = Sub(level, message, fields)
                                                     _logged.Enqueue(message)
                                                     _sink?.Invoke(level, message, fields)
                                                 End Sub
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CyroRo.Versions.ClientFileStore.LogSink = _sink
        ' Later runs on this database (the launcher's own tests) expect no release.
        Db.Scalar("DELETE FROM FileStoreReleaseFiles WHERE ReleaseId IN (SELECT ReleaseId FROM FileStoreReleases WHERE Component = 'SelteTo Server'); " &
                  "DELETE FROM FileStoreReleases WHERE Component = 'SelteTo Server'; " &
                  "DELETE FROM FileStoreBlobs WHERE Sha256 NOT IN (SELECT Sha256 FROM FileStoreReleaseFiles); " &
                  "DELETE FROM FileStoreChunks WHERE Sha256 NOT IN (SELECT Sha256 FROM FileStoreBlobs)")
        Try : Directory.Delete(_root, True) : Catch : End Try
    End Sub

    ' The service host as the service control manager drives it: OnStart and OnStop.
    Private Class Host
        Inherits CyroRo.SelteToService
        Sub StartIt()
            OnStart(Nothing)
        End Sub
        Sub StopIt()
            OnStop()
        End Sub
    End Class

    ' The server's install (SelteToRootPath/Server with its file list), the service started by its host with the HTTP
    ' route on httpPort (0: off) until the store holds the release, and a copy of the folder on the PC.
    Private Function StartService(httpPort As Integer) As Host
        Dim server = Path.Combine(_root, "Server")
        Directory.CreateDirectory(server)
        File.WriteAllText(Path.Combine(server, "SelteTo.exe"), "back office 8.0.1")
        File.WriteAllText(Path.Combine(server, "AESThenHMAC.dll"), "helper")
        File.WriteAllText(Path.Combine(server, "SelteTo.files.sha256"), "# format: 1" & vbLf & "# component: SelteTo Server" & vbLf & "# version: 8.0.1" & vbLf &
            String.Concat({"SelteTo.exe", "AESThenHMAC.dll"}.Select(Function(f) CTLauncher.FileListFormat.FileSha256(Path.Combine(server, f)) & " *" & f & vbLf)))
        Directory.CreateDirectory(_pc)
        For Each f In Directory.GetFiles(server)
            File.Copy(f, Path.Combine(_pc, Path.GetFileName(f)))
        Next
        WeldeTra.Reg.AIShitRegSettings.Inst.SelteToRootPath = _root
        Dim reg As New NMPApp.AmRegistry
        reg.IPAddress = "127.0.0.1"
        reg.ListeningPort = SiteCollectorTests.FreePort()
        reg.LogFilePath = Path.Combine(Path.GetTempPath(), "CyroRo.Tests.logs")
        reg.ClientStoreHttpPort = httpPort
        ' Mono writes the settings to disk later; the launcher, a process of its own on a PC, reads them from there.
        Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\ValraNia\\DataBase").Flush()
        Dim host As New Host
        host.StartIt()
        Dim waited = 0
        While CInt(Db.Scalar("SELECT COUNT(*) FROM FileStoreReleases WHERE Component = 'SelteTo Server' AND State = 'Current' AND Version = '8.0.1'")) = 0 AndAlso waited < 60000
            Threading.Thread.Sleep(500) : waited += 500
        End While
        If waited >= 60000 Then host.StopIt()
        Assert.True(waited < 60000, "no Current release stored: " & String.Join(" | ", _logged))
        Return host
    End Function

    ' The launcher's --check run, its settings.json naming the PC's folder (and the HTTP route when given).
    Private Function Check(Optional httpBase As String = "") As Integer
        Dim data = Path.Combine(_root, "launcher")
        Directory.CreateDirectory(data)
        File.WriteAllText(Path.Combine(data, "settings.json"), "{""apps"":{""backoffice"":{""folder"":""" & _pc.Replace("\", "\\") & """}}" &
                          If(httpBase = "", "", ",""http"":{""enabled"":true,""baseUrl"":""" & httpBase & """}") & "}")
        Return CTLauncher.Program.Main({"--app", "backoffice", "--check", "--data-folder", data})
    End Function

    Private Function LauncherLog() As String
        Return String.Concat(Directory.GetFiles(Path.Combine(_root, "launcher", "logs"), "launcher-*.log").Select(Function(f) File.ReadAllText(f)))
    End Function

    ' The launcher's repair of the PC's folder: compared with the source's release, what differs fetched from it.
    Private Sub Repair(source As CTLauncher.IReleaseSource)
        Dim rel = source.CurrentRelease("SelteTo Server")
        Dim needed = New CTLauncher.FolderInspector().Compare(_pc, CTLauncher.FileListFormat.Parse(rel.ListText)).Needed
        Dim result = New CTLauncher.FolderRepairer(source, Path.Combine(_root, "staging"), New CTLauncher.SilentUi()).Repair(_pc, rel, needed, "SelteTo")
        Assert.True(result.Ok, result.Problem)
        Assert.Equal(1, result.Replaced)
        Assert.Equal("helper", File.ReadAllText(Path.Combine(_pc, "AESThenHMAC.dll")))
    End Sub

    ''' <summary>
    ''' The started service stores the server's back office as the Current "SelteTo Server" release and records its
    ''' version; the launcher's check of the PC's copy passes, finds a damaged file, and its repair over SQL mends it.
    ''' </summary>
    <Fact>
    Public Sub TheServiceStoresTheReleaseTheLauncherChecksAndRepairsFrom()
        Dim host = StartService(0)
        Try
            Assert.True(Check() = 0, LauncherLog())
            File.WriteAllText(Path.Combine(_pc, "AESThenHMAC.dll"), "damaged")
            Assert.Equal(4, Check())
            Dim problem = ""
            Repair(New CTLauncher.SqlReleaseSource(New CTLauncher.ServerLocator().Locate(problem).ConnectionString))
            Assert.Equal(0, Check())
        Finally
            host.StopIt()
        End Try
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM SUpdateClients WHERE AppType = 'SelteTo Service' AND ComputerName = @c",
                                        New Data.SqlClient.SqlParameter("@c", Environment.MachineName))))
    End Sub

    ''' <summary>
    ''' With the registry's ClientStoreHttpPort set, the launcher with http enabled reaches the service's route, reads
    ''' the same release from it and repairs the damaged file from its blobs and chunks; the route logs no error.
    ''' </summary>
    <Fact>
    Public Sub TheLauncherOverHttpReadsTheReleaseFromTheServiceRoute()
        Dim port = SiteCollectorTests.FreePort()
        Dim host = StartService(port)
        Dim base = "http://127.0.0.1:" & port & CyroRo.ClientStore.ClientFileStoreListener.PathPrefix
        Try
            ' A client that closes its connection with the reply, unlike the launcher's pooled one.
            Dim once = CType(Net.WebRequest.Create(base & "release?component=SelteTo%20Server"), Net.HttpWebRequest)
            once.KeepAlive = False
            once.GetResponse().Close()
            File.WriteAllText(Path.Combine(_pc, "AESThenHMAC.dll"), "damaged")
            Assert.Equal(4, Check(base))
            Dim problem = ""
            Dim http As New CTLauncher.HttpReleaseSource(base)
            Assert.Equal(New CTLauncher.SqlReleaseSource(New CTLauncher.ServerLocator().Locate(problem).ConnectionString).CurrentRelease("SelteTo Server").ListSha256,
                         http.CurrentRelease("SelteTo Server").ListSha256)
            Repair(http)
            Assert.Equal(0, Check(base))
        Finally
            host.StopIt()
        End Try
        Assert.DoesNotContain("LAUNCHER_HTTP_UNAVAILABLE", LauncherLog())
        Assert.DoesNotContain(_logged, Function(m) m.StartsWith("CLIENT_STORE_HTTP_ERROR"))
    End Sub
End Class
