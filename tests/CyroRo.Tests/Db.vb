' The service runs once in a process at a time: its settings (registry) and singletons are shared.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The SQL Server stand-in (stubs/SqlServer with src/DAL/Schema), reached through the registry settings the service
' reads (DataBaseSettings; Mono keeps them in MONO_REGISTRY_PATH).
Friend Module Db
    Private ReadOnly Port As String = Environment.GetEnvironmentVariable("BACKEND_SQL_PORT")
    Private _done As Boolean

    Sub UseStandIn()
        If _done Then Return
        Assert.False(String.IsNullOrEmpty(Port), "BACKEND_SQL_PORT is not set: start stubs/SqlServer first")
        Dim reg = NMPApp.AmRegistry.DataBaseSettings.Inst
        reg.ServerName = "127.0.0.1," & Port
        reg.Database = "ValraNia"
        reg.UseWindowsAuthentication = False
        reg.User_Id = If(Environment.GetEnvironmentVariable("BACKEND_SQL_USER"), "sa")
        reg.Password = If(Environment.GetEnvironmentVariable("BACKEND_SQL_PASSWORD"), "StandIn#1")
        _done = True
        ' The venue is open round the clock: the service refuses collector readings from ClosingTime to the opening time.
        ' The service ran until now: a first start on a new database (LastRunTime unset) is an outage, whose first
        ' readings only set each machine's baseline, and whichever test runs first would see no new money.
        Dim opening = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig().SiteOpeningDT
        Scalar("UPDATE SiteConfigSettings SET ClosingTime = @c, LastRunTime = @t",
               New Data.SqlClient.SqlParameter("@c", opening.AddSeconds(-1)), New Data.SqlClient.SqlParameter("@t", Now))
        ' The service reads the mail settings once, when it first starts: they point at the SMTP sink.
        Dim smtp = Environment.GetEnvironmentVariable("BACKEND_SMTP_PORT")
        If Not String.IsNullOrEmpty(smtp) Then
            If CInt(Scalar("SELECT COUNT(*) FROM EmailSettings")) = 0 Then Scalar("INSERT INTO EmailSettings (AddressFrom, Hostname, UserName, Port, IsGmail) VALUES ('service@venue.test', '127.0.0.1', '', 0, 0)")
            Scalar("UPDATE EmailSettings SET Hostname = '127.0.0.1', UserName = '', IsGmail = 0, Port = @p", New Data.SqlClient.SqlParameter("@p", CInt(smtp)))
        End If
    End Sub

    ' An open connection to the stand-in's ValraNia database.
    Function Connect() As Data.SqlClient.SqlConnection
        UseStandIn()
        Dim reg = NMPApp.AmRegistry.DataBaseSettings.Inst
        Dim con As New Data.SqlClient.SqlConnection("Server=" & reg.ServerName & ";Database=ValraNia;User Id=" & reg.User_Id & ";Password=" & reg.Password)
        con.Open()
        Return con
    End Function

    Function Scalar(sql As String, ParamArray ps() As Data.SqlClient.SqlParameter) As Object
        Using con = Connect()
            Using cmd As New Data.SqlClient.SqlCommand(sql, con)
                cmd.Parameters.AddRange(ps)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function
End Module
