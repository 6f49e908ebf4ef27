Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.IO
Imports NMPApp
Imports SQLLib.Serv
Imports WeldeTra.AppLogging
Imports WeldeTra.Health
Imports WeldeTra.Reg

Namespace Versions
    ''' <summary>Records the Server computer's SelteTo versions into the <c>SUpdateClients</c> table.</summary>
    ''' <remarks><para>The service records its own running version and, when the Server's back-office
    ''' <c>SelteTo.exe</c> is present on that same computer, that release's version too. Rows are keyed by
    ''' <c>ComputerName</c> + application type (<c>SelteTo Service</c>, <c>SelteTo Server (server copy)</c>),
    ''' so a repeated record updates its own row through the UPSERT below.</para>
    ''' <para>Everything is best-effort: the version record must never stop the service from starting.</para></remarks>
    Public NotInheritable Class ServerVersionRecord
        ''' <summary>The <c>SUpdateClients.AppType</c> of the running service's row.</summary>
        Public Const ServiceAppType As String = "SelteTo Service"
        ''' <summary>The <c>SUpdateClients.AppType</c> of the Server back-office-copy row (<c>SelteTo.exe</c> in the
        ''' Server PC's own install).</summary>
        Public Const ServerBackOfficeAppType As String = "SelteTo Server (server copy)"
        Public Const BackOfficeExeName As String = "SelteTo.exe"
        ''' <summary>Connect and command timeout for the version-record connection (seconds) - kept short so a missing
        ''' database never delays the service.</summary>
        Public Const TimeoutSeconds As Integer = 5
        Private Const Source As String = "Versions"

        Private Sub New()
        End Sub


        ''' <summary>Opens a short-timeout connection to the SelteTo database, tagged with <paramref name="appName"/>
        ''' as the connection's <c>Application Name</c>.</summary>
        Private Shared Function Open(appName As String) As SqlConnection
            Dim h As New SQLConnectStringHolder()
            h.Init(AmRegistry.DataBaseSettings.Inst)
            ' SqlClient keeps the last value of a repeated keyword, so these appended settings
            ' override any Connect Timeout or Application Name already in the stored connection
            ' string.
            Dim con As New SqlConnection(h.ConnectionString & ";Connect Timeout=" & CStr(TimeoutSeconds) & ";Application Name=" & appName)
            con.Open()
            Return con
        End Function
        ''' <summary>UPSERT into SUpdateClients: update the existing (computer, application type) row,
        ''' or insert a fresh one on the first record.</summary>
        Public Shared Sub Record(con As SqlConnection, appType As String, version As String)
            ' @@ROWCOUNT is read right after the UPDATE in the same batch, so the INSERT runs only
            ' when no row matched this computer and application type.
            Using q As New SqlCommand("UPDATE SUpdateClients SET LastUpdateDate = GETDATE(), LastUpdateVersion = @v WHERE ComputerName = @c AND AppType = @t; " & "IF @@ROWCOUNT = 0 INSERT INTO SUpdateClients (LastUpdateDate, LastUpdateVersion, ComputerName, AppType) VALUES (GETDATE(), @v, @c, @t);", con)
                q.CommandTimeout = TimeoutSeconds
                ' A Nothing version is saved as an empty string rather than NULL.
                Dim v = If(version, "")
                ' Keeps the value within the 50-character parameter size; for example, a
                ' 60-character version string is saved as its first 50 characters.
                q.Parameters.Add("@v", SqlDbType.VarChar, 50).Value = If(v.Length > 50, v.Substring(0, 50), v)
                ' The machine name is part of the row key, so each record from the same computer
                ' updates that computer's row.
                q.Parameters.Add("@c", SqlDbType.VarChar, 300).Value = Environment.MachineName
                q.Parameters.Add("@t", SqlDbType.VarChar, 50).Value = appType
                q.ExecuteNonQuery()
            End Using
        End Sub
        ''' <summary>
        ''' Records this service's and this Server PC's own back-office <c>SelteTo.exe</c>'s version on the
        ''' ThreadPool, so a slow or unreachable database never delays the service's starting.
        ''' </summary>
        Public Shared Sub RecordAtServiceStartAsync()
            Try
                ' Only a failure to queue is caught here. The work item catches its own
                ' exceptions, because an exception left unhandled on a ThreadPool thread ends the
                ' process.
                System.Threading.ThreadPool.QueueUserWorkItem(Sub(state) RecordAtServiceStart())
            Catch ex As Exception
                LogNotRecorded(ex)
            End Try
        End Sub
        Private Shared Sub RecordAtServiceStart()
            Try
                ' GetEntryAssembly can return Nothing, and then the service version is recorded as
                ' an empty string.
                Dim serviceVersion = FileVersionOf(System.Reflection.Assembly.GetEntryAssembly()?.Location)
                ' The server's back-office SelteTo.exe, looked up under the server's install directory.
                Dim backOfficeExePath = "", backOfficeVersion = ""
                ' A failed lookup only skips the back-office row. The service version is still
                ' recorded, and the log shows "(unknown path)" when no path was built.
                Try
                    backOfficeExePath = System.IO.Path.GetFullPath(System.IO.Path.Combine(AIShitRegSettings.Inst.AppDirectory("Server"), BackOfficeExeName))
                    If File.Exists(backOfficeExePath) Then backOfficeVersion = FileVersionOf(backOfficeExePath)
                Catch
                End Try
                ' Both rows share one short-timeout connection.
                Using con = Open("SelteTo version record")
                    Record(con, ServiceAppType, serviceVersion)
                    ' When SelteTo.exe is missing, any existing server-copy row keeps its last
                    ' version and date.
                    If backOfficeVersion <> "" Then Record(con, ServerBackOfficeAppType, backOfficeVersion)
                End Using
                ' One line recording which versions got saved.
                AppLogger.Inst.Log(AppLogLevel.Info, Source, "SERVER_VERSION_RECORDED: service " & serviceVersion & ", " & If(backOfficeVersion <> "", "back office on this server " & backOfficeVersion & " (" & backOfficeExePath & ")", "no SelteTo.exe found on this server at " & If(backOfficeExePath = "", "(unknown path)", backOfficeExePath) & ", so back-office PCs without a file store release cannot compare their version with it") & ".", {"Service", "Startup", "Software"}, Nothing, False, Nothing, Nothing, AppLogFields.Build("service_version", serviceVersion, "backoffice_version", If(backOfficeVersion = "", Nothing, backOfficeVersion)))
            Catch ex As Exception
                LogNotRecorded(ex)
            End Try
        End Sub
        ''' <summary>Logs that the version record could not be saved to the database, with the underlying cause.</summary>
        Private Shared Sub LogNotRecorded(ex As Exception)
            ' Logging failures are swallowed so that nothing escapes onto the ThreadPool thread.
            Try
                AppLogger.Inst.Log(AppLogLevel.Warning, Source, "SERVER_VERSION_NOT_RECORDED: the server's versions could not be saved to SUpdateClients (" & ErrorText(ex) & "). The service runs normally; back-office PCs without a file store release cannot compare their SelteTo.exe with the server's.", {"Service", "Startup", "Software"}, ex.ToString(), False, Nothing, Nothing, Nothing)
            Catch
            End Try
        End Sub
        ''' <summary>For a SQL exception the SQL error number plus its scrubbed message; otherwise the text of
        ''' the exception chain.</summary>
        Public Shared Function ErrorText(ex As Exception) As String
            ' SQL messages pass through StateFiles.Scrub before logging. Other exceptions log
            ' their full chain.
            If TypeOf ex Is SqlException Then Return "SQL error " & CType(ex, SqlException).Number & ": " & StateFiles.Scrub(ex.Message)
            Return AppLogger.ExceptionChain(ex)
        End Function
        ''' <summary>The version stamped in <paramref name="path"/>'s resources, e.g. <c>9.27.11.0</c>.</summary>
        ''' <remarks><see cref="FileVersionInfo.FileVersion"/> is preferred; when no file version string is
        ''' stamped, the four file version part-numbers are joined instead.</remarks>
        Public Shared Function FileVersionOf(path As String) As String
            ' Nothing or an empty path gives an empty version, which callers treat as not found.
            If String.IsNullOrEmpty(path) Then Return ""
            Dim vi = FileVersionInfo.GetVersionInfo(path)
            If Not String.IsNullOrEmpty(vi.FileVersion) Then Return vi.FileVersion
            Return vi.FileMajorPart & "." & vi.FileMinorPart & "." & vi.FileBuildPart & "." & vi.FilePrivatePart
        End Function
    End Class
End Namespace
