' ArchivingService against the SQL Server stand-in (stubs/SqlServer with src/DAL/Schema: ValraNia and ValraNiaArchive).
' The live and archive database settings come from the registry (Mono keeps it in MONO_REGISTRY_PATH).
Imports System.Data.SqlClient

Public Class ArchivingServiceTests
    ''' <summary>
    ''' These repeat Db's connection values, since this test assembly has its own copy.
    ''' </summary>
    Private Shared ReadOnly Port As String = Environment.GetEnvironmentVariable("BACKEND_SQL_PORT")
    Private Shared ReadOnly User As String = If(Environment.GetEnvironmentVariable("BACKEND_SQL_USER"), "sa")
    Private Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("BACKEND_SQL_PASSWORD"), "StandIn#1")

    ''' <summary>
    ''' The shared constructor runs once before the class is first used. Unlike Db.UseStandIn, it
    ''' also switches AllowArchiving on before saving the archive settings.
    ''' </summary>
    Shared Sub New()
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
        arch.AllowArchiving = True
        arch.SaveAll()
    End Sub

    Private Shared Function Scalar(db As String, sql As String, ParamArray ps() As SqlParameter) As Object
        Using con As New SqlConnection("Server=127.0.0.1," & Port & ";Database=" & db & ";User Id=" & User & ";Password=" & Pwd)
            con.Open()
            Using cmd As New SqlCommand(sql, con)
                cmd.Parameters.AddRange(ps)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Every row gets EGM_ID 0 and Cash_In 500, so only UpdateTime tells an old row from a new one.
    ''' </summary>
    Private Shared Function NewRow(updated As Date) As Long
        Return CLng(Scalar("ValraNia", "INSERT INTO WatchGroupDatas (EGM_ID, Cash_In, UpdateTime) VALUES (0, 500, @t); SELECT SCOPE_IDENTITY()",
                           New SqlParameter("@t", updated)))
    End Function

    <Fact>
    Public Sub TheCycleMovesOldWatchGroupRowsIntoTheDatedArchiveTable()
        ' A 30-day-old row is expected to move to the archive, while a row stamped now is expected
        ' to stay in the live table.
        Dim oldId = NewRow(Now.AddDays(-30))
        Dim newId = NewRow(Now)
        Dim svc As New ArchiveLogic.Archiving.ArchivingService
        ' The service is initialised, then connected. StopMe sits in Finally, so the cycle is
        ' stopped even if polling throws.
        svc.InitFunctions()
        svc.ConnectFunctions()
        Try
            Dim waited = 0
            ' Polls every 250 ms for up to 30 s (120 polls) until the old row leaves the live
            ' table. The assertions below then judge the outcome rather than the loop.
            While CInt(Scalar("ValraNia", "SELECT COUNT(*) FROM WatchGroupDatas WHERE WatchGroupData_ID = @id", New SqlParameter("@id", oldId))) > 0 AndAlso waited < 30000
                Threading.Thread.Sleep(250) : waited += 250
            End While
        Finally
            svc.StopMe()
        End Try
        Assert.Equal(0, CInt(Scalar("ValraNia", "SELECT COUNT(*) FROM WatchGroupDatas WHERE WatchGroupData_ID = @id", New SqlParameter("@id", oldId))))
        Assert.Equal(1, CInt(Scalar("ValraNia", "SELECT COUNT(*) FROM WatchGroupDatas WHERE WatchGroupData_ID = @id", New SqlParameter("@id", newId))))
        ' Takes the highest-named table from the archive's table list and expects it to hold the
        ' moved row with its id and Cash_In unchanged.
        Dim table = CStr(Scalar("ValraNiaArchive", "SELECT TOP 1 ArchTableName FROM WGD_ArchTables ORDER BY ArchTableName DESC"))
        Assert.StartsWith("WGD_", table)
        Assert.Equal(500L, CLng(Scalar("ValraNiaArchive", "SELECT Cash_In FROM [" & table & "] WHERE WatchGroupData_ID = @id", New SqlParameter("@id", oldId))))
    End Sub

    ' The service host as the service control manager drives it: OnStart (WinServiceWithSqlInit) and OnStop.
    Private Class Host
        Inherits ArchiveLogic.SelteToArchiveService
        ''' <summary>
        ''' OnStart and OnStop are protected, so this subclass exposes them to the test.
        ''' </summary>
        Sub StartIt()
            OnStart(Nothing)
        End Sub
        Sub StopIt()
            OnStop()
        End Sub
    End Class

    <Fact>
    Public Sub TheHostStartsTheCycleAndStopsIt()
        Dim oldId = NewRow(Now.AddDays(-40))
        Dim host As New Host
        Assert.Equal("SelteTo Archive Service", host.ServiceName)
        host.StartIt()
        Dim waited = 0
        ' Same 30-second poll as above, with the cycle started by the service host instead of
        ' directly.
        While CInt(Scalar("ValraNia", "SELECT COUNT(*) FROM WatchGroupDatas WHERE WatchGroupData_ID = @id", New SqlParameter("@id", oldId))) > 0 AndAlso waited < 30000
            Threading.Thread.Sleep(250) : waited += 250
        End While
        host.StopIt()
        Assert.Equal(0, CInt(Scalar("ValraNia", "SELECT COUNT(*) FROM WatchGroupDatas WHERE WatchGroupData_ID = @id", New SqlParameter("@id", oldId))))
        ' After the stop, a fresh 40-day-old row must still be in the live table 12 seconds later,
        ' which shows the cycle no longer moves rows.
        Threading.Thread.Sleep(1000)
        Dim afterStop = NewRow(Now.AddDays(-40))
        Threading.Thread.Sleep(12000)
        Assert.Equal(1, CInt(Scalar("ValraNia", "SELECT COUNT(*) FROM WatchGroupDatas WHERE WatchGroupData_ID = @id", New SqlParameter("@id", afterStop))))
    End Sub
End Class

