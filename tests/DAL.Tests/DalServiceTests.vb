' A DAL service against the SQL Server stand-in (stubs/SqlServer, started by build.sh with the schema in src/DAL/Schema).
' The services read the database settings from the registry (HKLM SOFTWARE\ValraNia\DataBase), which Mono keeps in
' MONO_REGISTRY_PATH; the test points them at the stand-in's port from BACKEND_SQL_PORT.
Public Class DalServiceTests
    Shared Sub New()
        Dim port = Environment.GetEnvironmentVariable("BACKEND_SQL_PORT")
        Assert.False(String.IsNullOrEmpty(port), "BACKEND_SQL_PORT is not set: start stubs/SqlServer first")
        Dim reg = NMPApp.AmRegistry.DataBaseSettings.Inst
        reg.ServerName = "127.0.0.1," & port
        reg.Database = "ValraNia"
        reg.UseWindowsAuthentication = False
        reg.User_Id = If(Environment.GetEnvironmentVariable("BACKEND_SQL_USER"), "sa")
        reg.Password = If(Environment.GetEnvironmentVariable("BACKEND_SQL_PASSWORD"), "StandIn#1")
    End Sub

    <Fact>
    Public Sub EgmIsSavedFoundThroughItsGroupAndSiteUpdatedAndDeleted()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 10)
        Dim site As New DAL.OBJ.Site With {.SiteName = "Site " & tag, .VenueId = tag}
        Assert.True(DAL.Serv.Sitesv.Inst.SaveObject(site))
        Dim grp As New DAL.OBJ.MachineGroup With {.Name = "Group " & tag, .Site_Parent = site}
        Assert.True(DAL.Serv.MachineGroupSv.Inst.SaveObject(grp))
        Dim egm As New DAL.OBJ.EGM With {.MachineId = "M" & tag, .GameName = "G1", .MachineGroup_Parent = grp, .Site_Parent = site}
        Assert.True(DAL.Serv.EGMSv.Inst.SaveObject(egm))
        Assert.False(egm.IsNew)

        Dim found = DAL.Serv.EGMSv.Inst.GetByVenueidMachineId(Of DAL.OBJ.EGM)(tag, "M" & tag)
        Assert.NotNull(found)
        Assert.Equal(CLng(egm.PrimaryKey), CLng(found.PrimaryKey))
        Assert.Equal("G1", found.GameName)
        Assert.Equal(tag, found.MachineGroup_Parent.Site_Parent.VenueId)

        egm.GameName = "G2"
        Assert.True(DAL.Serv.EGMSv.Inst.SaveObjectOneProperty(egm, DAL.OBJ.EGM.Prop.GameName))
        Assert.Equal("G2", DAL.Serv.EGMSv.Inst.GetOneByPk(egm.PrimaryKey).GameName)

        Assert.True(DAL.Serv.EGMSv.Inst.Delete(egm))
        Assert.Null(DAL.Serv.EGMSv.Inst.GetOneByPk(egm.PrimaryKey))
    End Sub

    ''' <summary>
    ''' Columns whose property has another name (FundsIn of Cash_In, WinMeter of WinsMeter) are saved
    ''' and read, as PMSLogic.Reset saves Prop.FundsIn.
    ''' </summary>
    <Fact>
    Public Sub MetersStoredUnderAnotherColumnNameAreSavedAndRead()
        Dim pm As New DAL.OBJ.PMMachineInfo With {.Cash_In = 700, .WinsMeter = 300}
        Assert.True(DAL.Serv.PMMachineInfoSv.Inst.SaveObject(pm))
        Dim back = DAL.Serv.PMMachineInfoSv.Inst.GetOneByPk(pm.PrimaryKey)
        Assert.Equal(700L, back.Cash_In)
        Assert.Equal(300L, back.WinsMeter)
        pm.Cash_In = 50
        Assert.True(DAL.Serv.PMMachineInfoSv.Inst.SaveObjectwithprops(pm, DAL.OBJ.PMMachineInfo.Prop.FundsIn))
        Assert.Equal(50L, DAL.Serv.PMMachineInfoSv.Inst.GetOneByPk(pm.PrimaryKey).Cash_In)
    End Sub
End Class
