' A DAL service against the SQL Server stand-in (stubs/SqlServer, started by build.sh with the schema in src/DAL/Schema).
' The services read the database settings from the registry (HKLM SOFTWARE\ValraNia\DataBase), which Mono keeps in
' MONO_REGISTRY_PATH; the test points them at the stand-in's port from BACKEND_SQL_PORT.
Public Class DalServiceTests
    ''' <summary>
    ''' A shared constructor, so it runs once before the class is first used, and every test then
    ''' reaches the same database.
    ''' </summary>
    Shared Sub New()
        Dim port = Environment.GetEnvironmentVariable("BACKEND_SQL_PORT")
        ' Fails at once with a clear message when the port variable is missing.
        Assert.False(String.IsNullOrEmpty(port), "BACKEND_SQL_PORT is not set: start stubs/SqlServer first")
        Dim reg = NMPApp.AmRegistry.DataBaseSettings.Inst
        reg.ServerName = "127.0.0.1," & port
        reg.Database = "ValraNia"
        reg.UseWindowsAuthentication = False
        ' The user and password fall back to defaults when their environment variables are unset,
        ' because If with two arguments returns the first unless it is Nothing.
        reg.User_Id = If(Environment.GetEnvironmentVariable("BACKEND_SQL_USER"), "sa")
        reg.Password = If(Environment.GetEnvironmentVariable("BACKEND_SQL_PASSWORD"), "StandIn#1")
    End Sub

    <Fact>
    Public Sub EgmIsSavedFoundThroughItsGroupAndSiteUpdatedAndDeleted()
        ' The ten-character tag makes the venue and machine id unique, so the lookups below only
        ' find this test's rows.
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 10)
        Dim site As New DAL.OBJ.Site With {.SiteName = "Site " & tag, .VenueId = tag}
        ' Objects are saved parent first (site, then group, then EGM), because each child refers
        ' to an object already saved.
        Assert.True(DAL.Serv.Sitesv.Inst.SaveObject(site))
        Dim grp As New DAL.OBJ.MachineGroup With {.Name = "Group " & tag, .Site_Parent = site}
        Assert.True(DAL.Serv.MachineGroupSv.Inst.SaveObject(grp))
        Dim egm As New DAL.OBJ.EGM With {.MachineId = "M" & tag, .GameName = "G1", .MachineGroup_Parent = grp, .Site_Parent = site}
        Assert.True(DAL.Serv.EGMSv.Inst.SaveObject(egm))
        ' IsNew turning False shows that the save went through and a primary key now exists.
        Assert.False(egm.IsNew)

        Dim found = DAL.Serv.EGMSv.Inst.GetByVenueidMachineId(Of DAL.OBJ.EGM)(tag, "M" & tag)
        Assert.NotNull(found)
        Assert.Equal(CLng(egm.PrimaryKey), CLng(found.PrimaryKey))
        Assert.Equal("G1", found.GameName)
        ' Checks that the parents were loaded too, following the EGM's group through to its site.
        Assert.Equal(tag, found.MachineGroup_Parent.Site_Parent.VenueId)

        egm.GameName = "G2"
        ' Only GameName is written; reading it back by key shows the change landed.
        Assert.True(DAL.Serv.EGMSv.Inst.SaveObjectOneProperty(egm, DAL.OBJ.EGM.Prop.GameName))
        Assert.Equal("G2", DAL.Serv.EGMSv.Inst.GetOneByPk(egm.PrimaryKey).GameName)

        Assert.True(DAL.Serv.EGMSv.Inst.Delete(egm))
        ' Once the EGM is deleted, a lookup by its key returns Nothing.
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
        ' Only Prop.FundsIn is saved, so reading 50 back instead of 700 shows that this property
        ' writes the Cash_In column.
        Assert.True(DAL.Serv.PMMachineInfoSv.Inst.SaveObjectwithprops(pm, DAL.OBJ.PMMachineInfo.Prop.FundsIn))
        Assert.Equal(50L, DAL.Serv.PMMachineInfoSv.Inst.GetOneByPk(pm.PrimaryKey).Cash_In)
    End Sub

    ''' <summary>
    ''' Each call makes a site whose name, venue and IP are all the tag, plus one group. The EGMs
    ''' are saved without checking the results.
    ''' </summary>
    Private Shared Function NewEgms(tag As String, ParamArray ids() As String) As DAL.OBJ.EGM()
        Dim site As New DAL.OBJ.Site With {.SiteName = tag, .VenueId = tag, .IpAddress = tag}
        DAL.Serv.Sitesv.Inst.SaveObject(site)
        Dim grp As New DAL.OBJ.MachineGroup With {.Name = tag, .Site_Parent = site}
        DAL.Serv.MachineGroupSv.Inst.SaveObject(grp)
        ' updatedTime is 1 Jan 2020 plus the EGM's index in days, so the ids run from oldest to
        ' newest: for example, "A…" gets 1 Jan and "B…" gets 2 Jan.
        Dim egms = ids.Select(Function(id, i) New DAL.OBJ.EGM With {.MachineId = id, .MachineGroup_Parent = grp, .Site_Parent = site, .updatedTime = #1/1/2020#.AddDays(i)}).ToArray
        For Each e In egms
            DAL.Serv.EGMSv.Inst.SaveObject(e)
        Next
        Return egms
    End Function

    <Fact>
    Public Sub MachineAtASiteIpIsFoundByItsOwnMachineId()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 10)
        Dim egms = NewEgms(tag, "A" & tag, "B" & tag)
        ' Both machines share the site IP, so getting B back shows the lookup goes by machine id
        ' rather than by IP alone.
        Assert.Equal(CLng(egms(1).PrimaryKey), CLng(DAL.Serv.EGMSv.Inst.GetEGMFromMIdIP(Of DAL.OBJ.EGM)("B" & tag, tag).PrimaryKey))
    End Sub

    <Fact>
    Public Sub MachinesOrderedDescendingPutTheLatestUpdatedFirst()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 10)
        NewEgms(tag, "A" & tag, "B" & tag)
        ' The list covers machines from every test, so only the relative order of these two is
        ' checked: B (2 Jan) must come before A (1 Jan).
        Dim ids = DAL.Serv.EGMSv.Inst.ZGetByMachineIds(Of DAL.OBJ.EGM)(True).Select(Function(e) e.MachineId).ToList
        Assert.True(ids.IndexOf("B" & tag) < ids.IndexOf("A" & tag))
    End Sub

    <Fact>
    Public Sub LastCardOutIsTheLatestCardOut()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 10)
        ' Two card-outs for the same member and machine, at 10:00 and 11:00; the 11:00 one is the
        ' expected result.
        For Each t In {#1/1/2020 10:00#, #1/1/2020 11:00#}
            DAL.Serv.CardMovementSv.Inst.SaveObject(New DAL.OBJ.CardMovement With {.MemberId = tag, .MachineId = tag, .CardOutTime = t})
        Next
        Assert.Equal(#1/1/2020 11:00#, DAL.Serv.CardMovementSv.Inst.GetLastOutMovement(tag, tag, #1/1/2020#).CardOutTime)
    End Sub

    ''' <summary>A card-out without a member id closes the card-in of its own temp member (AllTempMemberSessionhandler).</summary>
    <Fact>
    Public Sub CardInWithoutMemberIdIsFoundByTempMember()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 10)
        ' Two temp sessions with an empty member id, both in card-in status, starting at 01:00 and
        ' 02:00.
        For Each tm In {1L, 2L}
            DAL.Serv.TempMemberSessionSv.Inst.SaveObject(New DAL.OBJ.TempMemberSession With {.MemberId = "", .MachineId = tag, .TempMember_ID = tm,
                .MovementStatus = NMPApp.Misc.CardInOutStatus.CardIn, .CardTimeStart = #1/1/2020#.AddHours(tm)})
        Next
        ' Asking for temp member 1 must return its own session, not the later one of member 2.
        Assert.Equal(1L, DAL.Serv.TempMemberSessionSv.Inst.GetLastCardinMovement(Of DAL.OBJ.TempMemberSession)("", tag, 1).TempMember_ID)
    End Sub

    <Fact>
    Public Sub FundsInByAmountFindsTheReadingTenMinutesBefore()
        ' The random Site_ID keeps this reading apart from the rows of other tests.
        Dim site = New Random().Next(10000, 99999), t0 = New Date(2024, 3, 1, 10, 0, 0)
        Dim fin As New DAL.OBJ.AACurrentMeterData With {.Site_ID = site, .UpdateTime = t0.AddMinutes(-10), .ElectronicFundsIn = 12250, .MatchedFundsOut_ID = 0}
        ' Only the funds-in reading, 10 minutes before t0, is saved; amc stays in memory and
        ' serves only as the query input.
        fin.SaveMe()
        Dim amc As New DAL.OBJ.AACurrentMeterData With {.Site_ID = site, .UpdateTime = t0, .Debit_Non_Electronic = 1000}
        ' Exactly one reading must match.
        Assert.Single(DAL.OBJ.AACurrentMeterData.DB.GetAmcFundsinByAmount(Of DAL.OBJ.AACurrentMeterData)(amc, "250"))
    End Sub

    <Fact>
    Public Sub TurnoverAboveSingleRangeIsStoredToTheCent()
        ' 123456789 is beyond what a Single holds exactly: with a 24-bit mantissa it would round
        ' to 123456792, so reading back the exact value shows no Single is on the path.
        Dim fit As New DAL.OBJ.FundsInTurnover With {.TotalTurnover = 123456789}
        Assert.True(DAL.Serv.FundsInTurnoverSv.Inst.SaveObject(fit))
        Assert.Equal(123456789L, DAL.Serv.FundsInTurnoverSv.Inst.GetOneByPk(fit.PrimaryKey).TotalTurnover)
    End Sub

    <Fact>
    Public Sub AlertWithoutMachineIsMailedToUsersOfItsSite()
        ' The alert has no machine, only Site_ID 4, and the one user lists site "4", so that user
        ' is the single recipient.
        Dim ad As New DAL.OBJ.AlertData With {.AlertType = NMPApp.AlertdataType.FundsOut, .Site_ID = 4}
        Dim users As New List(Of DAL.OBJ.AnUser) From {New DAL.OBJ.AnUser With {.SitePKs = "4"}}
        Assert.Single(ad.GetEmailusers(users, New CR.Logging.LoggingClass))
    End Sub

    ''' <summary>
    ''' A member session stored with no first update time (as funds-out alerts load it): its time at machine is the
    ''' card-in to card-out span, not the time since 1900.
    ''' </summary>
    <Fact>
    Public Sub SessionWithoutFirstUpdateTimeTakesItsCardTimes()
        Dim t0 = #3/1/2024 10:00:00 AM#
        ' There is no first update time, and LastWGDUpdateTime (35 min) differs from the finish
        ' time, so the expected 40 minutes can only come from the card-in and card-out times.
        Dim ms As New DAL.OBJ.TempMemSessDirect With {.CardTimeStart = t0, .CardTimeFinish = t0.AddMinutes(40), .LastWGDUpdateTime = t0.AddMinutes(35)}
        Assert.True(DAL.Serv.TempMemSessDirectSv.Inst.SaveObject(ms))
        Assert.Equal(TimeSpan.FromMinutes(40), DAL.Serv.TempMemSessDirectSv.Inst.GetOneByPk(ms.PrimaryKey).TimeAtMachine)
    End Sub

    ''' <summary>
    ''' A jackpot takes its member from the session on the machine at the hit (EgmJackpotUpdater.GetjackpotList):
    ''' the one running then, not a later one that is still open.
    ''' </summary>
    <Fact>
    Public Sub FirstSessionIsTheOneRunningAtTheTime()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 10)
        Dim egm = NewEgms(tag, "A" & tag)(0)
        Dim t0 = #3/1/2024 10:00:00 AM#
        ' One session runs from 10:00 to 11:00; the other starts at 12:00 with its finish set to 1
        ' Jan 1900.
        For Each sess In {New DAL.OBJ.TempMemSessDirect With {.EGM_ID = egm.PrimaryKey, .MemberId = "running", .CardTimeStart = t0, .CardTimeFinish = t0.AddHours(1)},
                        New DAL.OBJ.TempMemSessDirect With {.EGM_ID = egm.PrimaryKey, .MemberId = "later", .CardTimeStart = t0.AddHours(2), .CardTimeFinish = #1/1/1900#}}
            Assert.True(DAL.Serv.TempMemSessDirectSv.Inst.SaveObject(sess))
        Next
        ' At 10:30 only the first session is running, so its member is expected.
        Assert.Equal("running", DAL.Serv.TempMemSessDirectSv.Inst.Get1stsession(Of DAL.OBJ.TempMemSessDirect)(t0.AddMinutes(30), egm).MemberId)
    End Sub

    ''' <summary>
    ''' Under a random EGM id, saves one watch-group record per session id, stamped 10:00 plus that
    ''' many hours, and returns the id so the queries only see these records.
    ''' </summary>
    Private Shared Function NewWgdsOfSessions(ParamArray sessions() As Long) As Integer
        Dim egm = New Random().Next(100000, 999999)
        For Each sess In sessions
            Assert.True(DAL.Serv.WGDSv.Inst.SaveObject(New DAL.OBJ.WatchGroupDataDirect With {.EGM_ID = egm, .Session_ID = sess, .UpdateTime = #3/1/2024 10:00:00 AM#.AddHours(sess)}))
        Next
        Return egm
    End Function

    <Fact>
    Public Sub LastBeforeSessionIsTheRecordJustBeforeIt()
        ' Of sessions 1, 2 and 4, the nearest one before 3 is 2.
        Assert.Equal(2L, DAL.Serv.WGDSv.Inst.ZGetLastBeforeSession(3, NewWgdsOfSessions(1, 2, 4)).Session_ID)
    End Sub

    <Fact>
    Public Sub NextAfterSessionIsTheRecordJustAfterIt()
        ' Of sessions 2, 4 and 5, the nearest one after 3 is 4.
        Assert.Equal(4L, DAL.Serv.WGDSv.Inst.ZGetNextAfterSession(3, NewWgdsOfSessions(2, 4, 5)).Session_ID)
    End Sub
End Class
