' The SQL Server stand-in (stubs/SqlServer with src/DAL/Schema: ValraNia and ValraNiaArchive), reached through the
' registry settings the parts read (DataBaseSettings, ArchiveSettings; Mono keeps them in MONO_REGISTRY_PATH).
Imports System.Data.SqlClient

' The report makers share one machine dictionary (Egmdict.Inst) and watch-group cache: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Db
    Private ReadOnly Port As String = Environment.GetEnvironmentVariable("BACKEND_SQL_PORT")
    Private ReadOnly User As String = If(Environment.GetEnvironmentVariable("BACKEND_SQL_USER"), "sa")
    Private ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("BACKEND_SQL_PASSWORD"), "StandIn#1")
    Private _done As Boolean

    Sub UseStandIn()
        If _done Then Return
        Assert.False(String.IsNullOrEmpty(Port), "BACKEND_SQL_PORT is not set: start stubs/SqlServer first")
        Dim reg = NMPApp.AmRegistry.DataBaseSettings.Inst
        reg.ServerName = "127.0.0.1," & Port
        reg.Database = "ValraNia"
        reg.UseWindowsAuthentication = False
        reg.User_Id = User
        reg.Password = Pwd
        Dim arch = NMPApp.ArchiveSettings.Inst
        arch.ServerName = "127.0.0.1," & Port
        arch.Database = "ValraNiaArchive"
        arch.UseWindowsAuthentication = False
        arch.User_Id = User
        arch.Password = Pwd
        arch.SaveAll()
        _done = True
    End Sub

    Function Exec(db As String, sql As String, ParamArray ps() As SqlParameter) As Object
        Using con As New SqlConnection("Server=127.0.0.1," & Port & ";Database=" & db & ";User Id=" & User & ";Password=" & Pwd)
            con.Open()
            Using cmd As New SqlCommand(sql, con)
                cmd.Parameters.AddRange(ps)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Function P(name As String, value As Object) As SqlParameter
        Return New SqlParameter(name, value)
    End Function
End Module
