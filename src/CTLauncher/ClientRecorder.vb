Imports System.Data.SqlClient

''' <summary>Keeps SUpdateClients up to date for this PC.</summary>
Public Class ClientRecorder
    ''' <summary>This launcher's own row in <c>SUpdateClients</c> - one row per PC it is run on.</summary>
    Public Const LauncherAppType As String = "SelteTo Client Launcher"

    Private ReadOnly _cs As String
    Private ReadOnly _log As ILauncherLog

    Public Sub New(ByVal connectionString As String, ByVal log As ILauncherLog)
        _cs = connectionString
        _log = log
    End Sub

    ''' <summary>The <c>SUpdateClients.AppType</c> of an application's plain <c>repair.exe</c> download.</summary>
    Public Shared Function RepairAppType(ByVal component As String) As String
        ' For example "Foo" gives "Foo repair"; the suffix keeps this row apart from the exe and
        ' launcher rows of the same PC.
        Return component & " repair"
    End Function

    ''' <summary>The <c>SUpdateClients.AppType</c> of a launched application exe.</summary>
    Public Shared Function StartedAppType(ByVal component As String) As String
        Return component & " exe"
    End Function

    ''' <summary>Updates this PC's <c>SUpdateClients</c> row for one <paramref name="appType"/>, on a cap of
    ''' 50 characters, creating the row when it is absent. Never throws - the row is optional.</summary>
    Public Sub Record(ByVal appType As String, ByVal value As String)
        Try
            Using connection = New SqlConnection(_cs)
                connection.Open()
                ' One row per ComputerName and AppType: the insert runs only when the update
                ' matched no row.
                Using cmd = New SqlCommand(
                    "UPDATE SUpdateClients SET LastUpdateDate = GETDATE(), LastUpdateVersion = @v " &
                    "WHERE ComputerName = @c AND AppType = @t; " &
                    "IF @@ROWCOUNT = 0 " &
                    "INSERT INTO SUpdateClients (LastUpdateDate, LastUpdateVersion, ComputerName, AppType) " &
                    "VALUES (GETDATE(), @v, @c, @t);", connection)
                    ' Limits the statement only; opening the connection uses the connection
                    ' string's own timeout.
                    cmd.CommandTimeout = 15
                    ' A null value is stored as an empty string, and a longer value keeps its
                    ' first 50 characters, so 60 characters become 50.
                    Dim capped = If(value, "")
                    cmd.Parameters.Add("@v", SqlDbType.VarChar, 50).Value = If(capped.Length > 50, capped.Substring(0, 50), capped)
                    ' The PC is identified only by its machine name.
                    cmd.Parameters.Add("@c", SqlDbType.VarChar, 300).Value = Environment.MachineName
                    cmd.Parameters.Add("@t", SqlDbType.VarChar, 50).Value = appType
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            ' Logged as Info and swallowed, so a failed save never reaches the caller.
            _log.Write("Info", "LAUNCHER_NOT_RECORDED",
                "the '" & appType & "' row for this PC could not be saved to SUpdateClients (" &
                SqlReleaseSource.FirstLine(ex.Message) & ").", ex.ToString(), Nothing)
        End Try
    End Sub
End Class
