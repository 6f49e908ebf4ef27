''' <summary>
''' Checks that one machine's watch-group rows come back from both the live ValraNia database and
''' the ValraNiaArchive database, and that the member-data finder leaves a machine history's rows
''' unchanged. ArchiveOneRow inserts a Cash_In 300 row dated 20 days back and runs sp_ArchiveWgData
''' with a dated table name. If WGD_ArchTables has no record of that table, it adds one. Each read
''' test then adds a live 700 row from an hour ago, calls the reader's Init, and reads a 25-day
''' window that must hold both values. Random machine ids keep each test's rows apart from other
''' runs.
''' </summary>
Public Class WatchGroupDataTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ' The archive table, as sp_ArchiveWgData leaves it: the machine's row of Cash_In 300 at archived, and the table's
    ' record in WGD_ArchTables.
    Private Shared Sub ArchiveOneRow(egmId As Integer, archived As Date, table As String)
        ' The row is inserted into the live table first, so the procedure has a row to archive.
        Exec("ValraNia", "INSERT INTO WatchGroupDatas (EGM_ID, Cash_In, UpdateTime) VALUES (@e, 300, @t)", P("@e", egmId), P("@t", archived))
        ' Runs the procedure with @tb as the table name. Its output parameters are declared but
        ' never read.
        Exec("ValraNia", "DECLARE @rc BIGINT = 100000, @m VARCHAR(2000), @c BIGINT, @f DATETIME, @n BIGINT " &
             "EXEC sp_ArchiveWgData @rc OUTPUT, @tb, 1000, 10000000, @m OUTPUT, @c OUTPUT, @f OUTPUT, @n OUTPUT", P("@tb", table))
        ' Adds the table record only when none exists, keeping one record per table name.
        If CInt(Exec("ValraNiaArchive", "SELECT COUNT(*) FROM WGD_ArchTables WHERE ArchTableName = @tb", P("@tb", table))) = 0 Then
            Exec("ValraNiaArchive", "INSERT INTO WGD_ArchTables (ArchTableName, EndDate, RecordCount, LastId) VALUES (@tb, @d, 1, 0)", P("@tb", table), P("@d", Now.AddDays(-8)))
        End If
    End Sub

    <Fact>
    Public Sub AllWatchGroupDataReadsAMachinesRowsFromTheLiveAndTheArchiveDatabase()
        Dim egmId = New Random().Next(100000, 900000)
        Dim archived = Now.AddDays(-20).Date.AddHours(10)
        ' The table is named WGD_ followed by the archived date as year_month_day.
        Dim table = "WGD_" & Format(archived, "yyyy_MM_dd")
        ArchiveOneRow(egmId, archived, table)
        Exec("ValraNia", "INSERT INTO WatchGroupDatas (EGM_ID, Cash_In, UpdateTime) VALUES (@e, 700, @t)", P("@e", egmId), P("@t", Now.AddHours(-1)))

        Dim egm As New DAL.OBJ.EGM With {.PrimaryKey = egmId}
        LorbeZo.TempMainArchived.AllWatchGroupData.Inst.Init()
        ' The window starts 25 days back, which covers both the archived row (20 days) and the
        ' live row (1 hour).
        Dim lst = LorbeZo.TempMainArchived.AllWatchGroupData.Inst.GetBetweenDates(egm, Now.AddDays(-25), Now)

        ' The values are sorted before comparing, because the test does not fix the order of live
        ' and archived rows.
        Assert.Equal({300L, 700L}, lst.Select(Function(w) w.Cash_In).OrderBy(Function(c) c).ToArray())
    End Sub

    <Fact>
    Public Sub OneMachinesDataReadsItsArchivedRowsWhenTheCurrentTableHasRows()
        Dim egmId = New Random().Next(100000, 900000)
        Dim archived = Now.AddDays(-20).Date.AddHours(11)
        Dim table = "WGD_" & Format(archived, "yyyy_MM_dd")
        ArchiveOneRow(egmId, archived, table)
        ' Today's reading: its row in WatchGroupDatas and in the current table.
        Dim at = Now.AddHours(-1)
        ' SCOPE_IDENTITY gives the new row's key, which the current-meter row stores in
        ' WatchGroupData_ID.
        Dim wgdId = Exec("ValraNia", "INSERT INTO WatchGroupDatas (EGM_ID, Cash_In, UpdateTime) VALUES (@e, 700, @t); SELECT SCOPE_IDENTITY()", P("@e", egmId), P("@t", at))
        Exec("ValraNia", "INSERT INTO AACurrentMeterData (EGM_ID, Debit_Non_Electronic, UpdateTime, WatchGroupData_ID) VALUES (@e, 700, @t, @w)", P("@e", egmId), P("@t", at), P("@w", wgdId))

        ' As the one machine short data screen reads it.
        LorbeZo.WgdAllGetter.Inst.Init()
        ' Reads with the two report-object types, over the same 25-day window.
        Dim lst = LorbeZo.WgdAllGetter.Inst.GetForEgmAtDates(Of LorbeZo.ReportObjects.WGD, LorbeZo.ReportObjects.WGDAmdN)(egmId, Now.AddDays(-25), Now)

        Assert.Equal({300L, 700L}, lst.Select(Function(w) w.Cash_In).OrderBy(Function(c) c).ToArray())
    End Sub

    <Fact>
    Public Sub TheMemberDataFinderLeavesTheMachineHistorysRowsAsTheyAre()
        Dim egmId = New Random().Next(100000, 900000)
        Dim at = Now.AddHours(-1)
        ' Rows without a session id, in resets 4, 5 (the history shown) and 6.
        For Each row In {({4L, -30}), ({5L, -20}), ({5L, -15}), ({6L, -5})}
            Exec("ValraNia", "INSERT INTO WatchGroupDatas (EGM_ID, Cash_In, UpdateTime, ResetNo) VALUES (@e, 100, @t, @r)",
                 P("@e", egmId), P("@t", at.AddMinutes(CInt(row(1)))), P("@r", row(0)))
        Next
        ' Asking for resets 5 to 5 gives just the two reset-5 rows.
        Dim lst = DAL.Serv.WGDSv.Inst.WatchdataBetweenResets(Of LorbeZo.ReportObjects.WGD)(5, 5, egmId)

        ' As the machine history screen finds the member cards for its rows (FrmHistoryBuilder).
        Dim finder As New LorbeZo.ReportObjects.WGD.MemberDataFinderOneEGM(lst)
        finder.Init()

        ' After the finder's Init, the list still holds the same two reset-5 rows.
        Assert.Equal({5L, 5L}, lst.Select(Function(w) w.ResetNo).ToArray())
    End Sub
End Class
