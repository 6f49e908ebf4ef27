Imports System.Data.SqlClient

Public Class ConnectionAlertTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ''' <summary>
    ''' A site known by its collector's IP sends nothing within the connection fail timeout (set to 0 minutes): the worker
    ''' loop's connection-data pass e-mails "Connection fail", naming the site, to the user who takes connection alerts by
    ''' e-mail, and no resumed/reconnected alert, as the site never recovered.
    ''' </summary>
    <Fact>
    Public Sub SilentSiteRaisesAConnectionAlertMail()
        Dim venue = "V" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Db.Scalar("INSERT INTO Sites (SiteName, VenueId, IpAddress, CherryCheckVenueId, NonElectronicFundsInAreCash, JackpotWarnPercent, GamingImportType, TicketingImport) " &
                  "VALUES (@n, @v, @ip, '', 0, 0.95, 0, 7)",
                  New SqlParameter("@n", "Site " & venue), New SqlParameter("@v", venue), New SqlParameter("@ip", "collector-" & venue))
        Dim addr = "con" & Guid.NewGuid().ToString("N").Substring(0, 8) & "@venue.test"
        Db.Scalar("INSERT INTO AnUsers (UserID, FirstName, LastName, EmailAddress, AccessLevel, ShouldRecieveEmail, ReceiveConnectionDataAlerts) VALUES (@u, 'Con', 'Al', @u, 0, 1, @r)",
                  New SqlParameter("@u", addr), New SqlParameter("@r", CInt(NMPApp.ConnectionAlertType.Email)))
        Dim old = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig().ConnectionFailTimeoutMinutes ' the service's settings row, made as it makes it
        Db.Scalar("UPDATE SiteConfigSettings SET ConnectionFailTimeoutMinutes = 0")
        Dim box = IO.Path.Combine(Environment.GetEnvironmentVariable("BACKEND_SMTP_DIR"), "box", "new")
        Dim ours = Function() If(IO.Directory.Exists(box), IO.Directory.GetFiles(box).Select(Function(f) IO.File.ReadAllText(f)).Where(Function(t) t.Contains(addr) AndAlso t.Contains("Site " & venue & " ")).ToArray(), {})
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Dim mails As String() = {}
        Try
            Dim waited = 0
            While mails.Length = 0 AndAlso waited < 60000
                Threading.Thread.Sleep(500) : waited += 500
                mails = ours()
            End While
            Threading.Thread.Sleep(6000) ' one more worker pass: nothing else may come
            mails = ours()
        Finally
            ws.StopMe()
            Db.Scalar("UPDATE SiteConfigSettings SET ConnectionFailTimeoutMinutes = @o", New SqlParameter("@o", old))
        End Try
        Assert.Equal(1, mails.Length)
        Assert.Contains("Site " & venue & " Connection fail", mails(0))
    End Sub
End Class
