' SQLLib against the SQL Server stand-in (stubs/SqlServer): .ci/run gives its port in BACKEND_SQL_PORT
' (login BACKEND_SQL_USER / BACKEND_SQL_PASSWORD, by default sa / StandIn#1, database ValraNia).
Public Class StandInTests
    ''' <summary>
    ''' Connection data for the local server with database ValraNia and a SQL login taken from the
    ''' environment or the defaults. ServerName is left for LiveSv to fill in.
    ''' </summary>
    Friend Class Condata
        Implements CR.Connections.IConnectionData
        Public Property ServerName As String Implements CR.Connections.IConnectionData.ServerName
        Public Property Database As String = "ValraNia" Implements CR.Connections.IConnectionData.Database
        Public Property User_Id As String = If(Environment.GetEnvironmentVariable("BACKEND_SQL_USER"), "sa") Implements CR.Connections.IConnectionData.User_Id
        Public Property Password As String = If(Environment.GetEnvironmentVariable("BACKEND_SQL_PASSWORD"), "StandIn#1") Implements CR.Connections.IConnectionData.Password
        Public Property UseWindowsAuthentication As Boolean Implements CR.Connections.IConnectionData.UseWindowsAuthentication
        Public Property DSN As String = "" Implements CR.Connections.IConnectionData.DSN
    End Class

    ''' <summary>
    ''' A service for any table object that works against the live server. The port is read on every
    ''' GetCondata call, so a missing server fails the test with a clear message.
    ''' </summary>
    Friend Class LiveSv(Of T As {New, SqlObject})
        Inherits SQLLib.Serv.SQLService(Of T)
        Public Overrides Function GetCondata() As CR.Connections.IConnectionData
            Dim port = Environment.GetEnvironmentVariable("BACKEND_SQL_PORT")
            Assert.False(String.IsNullOrEmpty(port), "BACKEND_SQL_PORT is not set: start stubs/SqlServer first")
            ' SqlClient takes a TCP port in the host,port form.
            Return New Condata With {.ServerName = "127.0.0.1," & port}
        End Function
    End Class

    ''' <summary>
    ''' xUnit creates a new instance for each test, so this tag tells one test's rows apart by
    ''' VenueId.
    ''' </summary>
    Private ReadOnly _tag As String = Guid.NewGuid().ToString("N").Substring(0, 10)

    ''' <summary>
    ''' Creates the three tables if they are missing. Their key columns and the Site_ID and
    ''' MachineGroup_ID links match the model's key names.
    ''' </summary>
    Public Sub New()
        Dim sv As New LiveSv(Of TSite)
        sv.Executesql("IF OBJECT_ID('dbo.TSites') IS NULL CREATE TABLE TSites (Site_ID int IDENTITY(1,1) NOT NULL PRIMARY KEY, SiteName nvarchar(100) NULL, VenueId nvarchar(50) NULL)")
        sv.Executesql("IF OBJECT_ID('dbo.TGroups') IS NULL CREATE TABLE TGroups (MachineGroup_ID int IDENTITY(1,1) NOT NULL PRIMARY KEY, GroupName nvarchar(100) NULL, Site_ID int NULL)")
        sv.Executesql("IF OBJECT_ID('dbo.TMachines') IS NULL CREATE TABLE TMachines (EGM_ID int IDENTITY(1,1) NOT NULL PRIMARY KEY, MachineID nvarchar(50) NULL, Kind int NULL, updatedTime datetime NULL, MachineGroup_ID int NULL)")
    End Sub

    <Fact>
    Public Sub SavesReadsWithJoinAndFilterUpdatesAndDeletes()
        Dim sites As New LiveSv(Of TSite), groups As New LiveSv(Of TGroup), machines As New LiveSv(Of TMachine)
        Dim site As New TSite With {.SiteName = "S", .VenueId = _tag}
        ' The site is saved first so that it has a key for the group's save to write into Site_ID.
        ' The group is likewise saved before the machine.
        Assert.True(sites.SaveObject(site))
        Dim grp As New TGroup With {.GroupName = "G", .Site_Parent = site}
        Assert.True(groups.SaveObject(grp))
        Dim m As New TMachine With {.MachineID = "M1", .Kind = TKind.Two, .updatedTime = #5/6/2024 7:08:09 AM#, .MachineGroup_Parent = grp}
        Assert.True(machines.SaveObject(m))
        Assert.False(m.IsNew)

        Dim j = machines.GetNewJoin(Of TMachine)()
        ' Filtering on the tag through two inner joins finds only this test's machine, even when
        ' the tables hold rows from other runs.
        j.InnerJoin(TMachine.Prop.MachineGroup_Parent).InnerJoin(TGroup.Prop.Site_Parent).Where(TSite.Prop.VenueId, _tag)
        j.Where(TMachine.Prop.Kind, TKind.Two)
        Dim found = machines.GetListFromQuery(j.GetMe)
        Assert.Single(found)
        Assert.Equal(CLng(m.PrimaryKey), CLng(found(0).PrimaryKey))
        Assert.Equal(#5/6/2024 7:08:09 AM#, found(0).updatedTime)
        Assert.Equal("G", found(0).MachineGroup_Parent.GroupName)
        Assert.Equal(_tag, found(0).MachineGroup_Parent.Site_Parent.VenueId)

        m.MachineID = "M2"
        m.Kind = TKind.One
        ' Only MachineID is written. The change of Kind to One stays unsaved, so the row read back
        ' still shows Two.
        Assert.True(machines.SaveObjectOneProperty(m, TMachine.Prop.MachineID))
        Dim back = machines.GetOneByPk(m.PrimaryKey)
        Assert.Equal("M2", back.MachineID)
        Assert.Equal(TKind.Two, back.Kind)

        Dim upd = machines.GetNewJoin()
        upd.InnerJoin(TMachine.Prop.MachineGroup_Parent).InnerJoin(TGroup.Prop.Site_Parent).Where(TSite.Prop.VenueId, _tag)
        upd.AddUpdate(TMachine.Prop.Kind, TKind.One)
        ' The update reaches rows through the joins, and the tag limits it to the one machine, so
        ' one row is affected.
        Assert.Equal(1, machines.PerformActionQuery(upd.GetMe, SqlObject.JoinInfo.queryTypes.Update))
        Assert.Equal(TKind.One, machines.GetOneByPk(m.PrimaryKey).Kind)

        Assert.True(machines.Delete(m))
        ' Once the row is deleted, reading by its key gives Nothing.
        Assert.Null(machines.GetOneByPk(m.PrimaryKey))
    End Sub

    ''' <summary>
    ''' A plain class rather than a table object; SpCreator reads and writes its properties by name.
    ''' </summary>
    Public Class SpArgs
        Public Property A As Integer = 21
        Public Property Name As String = "x"
        Public Property PrimaryKey As Object
    End Class

    <Fact>
    Public Sub StoredProcedureTakesPropertiesAndWritesOutputsBack()
        Dim sv As New LiveSv(Of TSite)
        sv.Executesql("IF OBJECT_ID('dbo.sp_SqlLibTest') IS NOT NULL DROP PROCEDURE sp_SqlLibTest")
        ' The procedure doubles @A into the output @PrimaryKey, so A's default of 21 should come
        ' back as 42.
        sv.Executesql("CREATE PROCEDURE sp_SqlLibTest @A int, @Name nvarchar(50), @PrimaryKey bigint OUTPUT AS SET @PrimaryKey = @A * 2")
        Dim o As New SpArgs
        ' The first array names the inputs and the second the outputs. NoSuchProperty has no
        ' matching property, and the call is still expected to complete.
        Call New SQLLib.Utilities.SpCreator(o, "sp_SqlLibTest", sv).BuildandExecute({"A", "Name", "NoSuchProperty"}, {"PrimaryKey"})
        Assert.Equal(42L, CLng(o.PrimaryKey))
    End Sub
End Class
