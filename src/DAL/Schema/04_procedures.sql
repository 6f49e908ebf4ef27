-- ValraNia database: the stored procedures the service calls (written from their callers in src/CyroRo and src/ArchiveLogic).

-- TSess.SaveMe (ServiceFuncs.TWGDLogic): a new session row, and its working copy in TempSess.
CREATE PROCEDURE [dbo].[sp_Insert_Session]
    @FirstUpdate DATETIME = NULL,
    @LastUpdate DATETIME = NULL,
    @LastPrevUpdate DATETIME = NULL,
    @EGM_ID INT = NULL,
    @ResetNo BIGINT = NULL,
    @MemberData_ID BIGINT = NULL,
    @MemberSession_ID BIGINT = NULL,
    @Session_ID BIGINT OUTPUT,
    @PrimaryKey INT OUTPUT,
    @LongSession_ID BIGINT OUTPUT
AS
BEGIN
    INSERT INTO [dbo].[Sessions] (FirstUpdate, LastUpdate, LastPrevUpdate, EGM_ID, ResetNo)
    VALUES (@FirstUpdate, @LastUpdate, @LastPrevUpdate, @EGM_ID, @ResetNo)
    SET @Session_ID = SCOPE_IDENTITY()
    SET @LongSession_ID = @Session_ID
    INSERT INTO [dbo].[TempSess] (FirstUpdate, LastUpdate, LastPrevUpdate, EGM_ID, ResetNo, Session_ID, LongSession_ID, MemberData_ID, MemberSession_ID)
    VALUES (@FirstUpdate, @LastUpdate, @LastPrevUpdate, @EGM_ID, @ResetNo, @Session_ID, @LongSession_ID, @MemberData_ID, @MemberSession_ID)
    SET @PrimaryKey = SCOPE_IDENTITY()
END
GO

-- TWGD.SaveMe (ServiceFuncs.TWGDLogic): a new meter reading in WatchGroupDatas, and its working copy in TempWGDatas.
CREATE PROCEDURE [dbo].[sp_Insert_WatchGroupData]
    @EGM_ID INT = NULL,
    @Cash_In BIGINT = NULL,
    @ElectronicFundsIn BIGINT = NULL,
    @TicketedFundsIn BIGINT = NULL,
    @Funds_Out BIGINT = NULL,
    @Turnover BIGINT = NULL,
    @GameAndSAPWon BIGINT = NULL,
    @WinsMeter BIGINT = NULL,
    @Cashable BIGINT = NULL,
    @UpdateTime DATETIME = NULL,
    @Session_ID BIGINT = NULL,
    @Message_ID BIGINT = NULL,
    @Games_Played BIGINT = NULL,
    @ResetNo BIGINT = NULL,
    @IsTestData BIT = NULL,
    @LongSession_ID BIGINT = NULL,
    @TicketsOut BIGINT = NULL,
    @PreviousWGD_ID BIGINT = NULL,
    @MeterData_ID BIGINT = NULL,
    @MemberSession_ID BIGINT = NULL,
    @MemberData_ID BIGINT = NULL,
    @WatchGroupData_ID BIGINT OUTPUT,
    @PrimaryKey INT OUTPUT
AS
BEGIN
    INSERT INTO [dbo].[WatchGroupDatas] (EGM_ID, Cash_In, ElectronicFundsIn, TicketedFundsIn, Funds_Out, Turnover, GameAndSAPWon, WinsMeter, Cashable, UpdateTime,
        Session_ID, Message_ID, Games_Played, ResetNo, LongSession_ID, TicketsOut, PreviousWGD_ID, MeterData_ID, MemberSession_ID, MemberData_ID)
    VALUES (@EGM_ID, @Cash_In, @ElectronicFundsIn, @TicketedFundsIn, @Funds_Out, @Turnover, @GameAndSAPWon, @WinsMeter, @Cashable, @UpdateTime,
        @Session_ID, @Message_ID, @Games_Played, @ResetNo, @LongSession_ID, @TicketsOut, @PreviousWGD_ID, @MeterData_ID, @MemberSession_ID, @MemberData_ID)
    SET @WatchGroupData_ID = SCOPE_IDENTITY()
    INSERT INTO [dbo].[TempWGDatas] (EGM_ID, Cash_In, ElectronicFundsIn, TicketedFundsIn, Funds_Out, Turnover, GameAndSAPWon, WinsMeter, Cashable, UpdateTime,
        Session_ID, Message_ID, Games_Played, ResetNo, IsTestData, LongSession_ID, TicketsOut, PreviousWGD_ID, MeterData_ID, MemberSession_ID, MemberData_ID, WatchGroupData_ID)
    VALUES (@EGM_ID, @Cash_In, @ElectronicFundsIn, @TicketedFundsIn, @Funds_Out, @Turnover, @GameAndSAPWon, @WinsMeter, @Cashable, @UpdateTime,
        @Session_ID, @Message_ID, @Games_Played, @ResetNo, @IsTestData, @LongSession_ID, @TicketsOut, @PreviousWGD_ID, @MeterData_ID, @MemberSession_ID, @MemberData_ID, @WatchGroupData_ID)
    SET @PrimaryKey = SCOPE_IDENTITY()
END
GO

-- TMemberInfo.SaveMe (ServiceFuncs.TMemberInfo): a card event in MemberDatas, the member in TempMembers (found by MemberId or added),
-- and the working copy in TempMemDatas.
CREATE PROCEDURE [dbo].[sp_Insert_MemberData2]
    @MemberId NVARCHAR(255) = NULL,
    @ReadTime DATETIME = NULL,
    @EGM_ID INT = NULL,
    @NotifyType INT = NULL,
    @TimeCreated DATETIME = NULL,
    @MemberName NVARCHAR(255) = NULL,
    @ResetNo BIGINT = NULL,
    @BCC INT = NULL,
    @Session_ID BIGINT = NULL,
    @MemberData_ID BIGINT OUTPUT,
    @PrimaryKey INT OUTPUT,
    @TempMember_ID INT OUTPUT
AS
BEGIN
    INSERT INTO [dbo].[MemberDatas] (ReadTime, EGM_ID, MemberName, MemberId, ResetNo, NotifyType, TimeCreated, Session_ID)
    VALUES (@ReadTime, @EGM_ID, @MemberName, @MemberId, @ResetNo, @NotifyType, @TimeCreated, @Session_ID)
    SET @MemberData_ID = SCOPE_IDENTITY()
    SET @TempMember_ID = NULL
    SELECT @TempMember_ID = TempMember_ID FROM [dbo].[TempMembers] WHERE MemberId = @MemberId
    IF @TempMember_ID IS NULL
    BEGIN
        INSERT INTO [dbo].[TempMembers] (MemberId, Member_Name, BCC, Site_ID, TimeAdded, TimeLastUpdate)
        SELECT @MemberId, @MemberName, @BCC, e.Site_ID, GETDATE(), @ReadTime FROM [dbo].[EGMs] e WHERE e.EGM_ID = @EGM_ID
        IF @@ROWCOUNT = 0
            INSERT INTO [dbo].[TempMembers] (MemberId, Member_Name, BCC, TimeAdded, TimeLastUpdate) VALUES (@MemberId, @MemberName, @BCC, GETDATE(), @ReadTime)
        SET @TempMember_ID = SCOPE_IDENTITY()
    END
    ELSE
        UPDATE [dbo].[TempMembers] SET Member_Name = @MemberName, BCC = @BCC, TimeLastUpdate = @ReadTime WHERE TempMember_ID = @TempMember_ID
    INSERT INTO [dbo].[TempMemDatas] (EGM_ID, TempMember_ID, NotifyType, Session_ID, TimeCreated, ReadTime, MemberData_ID, MemberId, MemberName)
    VALUES (@EGM_ID, @TempMember_ID, @NotifyType, @Session_ID, @TimeCreated, @ReadTime, @MemberData_ID, @MemberId, @MemberName)
    SET @PrimaryKey = SCOPE_IDENTITY()
END
GO

-- DeletOldandUnmatchedSaver (ServiceFuncs.GGCheckerBase), called on every pass with the current time: ticket records older than
-- @KeepHours leave TempGlobalGamings; those never matched to both meter rows are kept in UnMatchedTickets first.
CREATE PROCEDURE [dbo].[sp_SaveOldUnmatchedTickets]
    @DeleteTime DATETIME,
    @KeepHours INT = 24
AS
BEGIN
    DECLARE @before DATETIME
    SET @before = DATEADD(hour, -@KeepHours, @DeleteTime)
    SET IDENTITY_INSERT [dbo].[UnMatchedTickets] ON
    INSERT INTO [dbo].[UnMatchedTickets] (GlobalGaming_ID, Readtime, RecordedDateTime, TicketOutDateTime, TicketOutBarcode, TicketOutMachineNo, TicketOutGMID, TicketOutAmount, TicketinMachineNo, TicketInGMID, TicketInDateTime, TicketInMeter, CrtId, CrtPaidAmount, ScannedDateTime, Cmd, VenueId, MeterData_IDIn, MeterData_IDOut, BothFound)
    SELECT g.GlobalGaming_ID, g.Readtime, g.RecordedDateTime, g.TicketOutDateTime, g.TicketOutBarcode, g.TicketOutMachineNo, g.TicketOutGMID, g.TicketOutAmount, g.TicketinMachineNo, g.TicketInGMID, g.TicketInDateTime, g.TicketInMeter, g.CrtId, g.CrtPaidAmount, g.ScannedDateTime, g.Cmd, g.VenueId, g.MeterData_IDIn, g.MeterData_IDOut, g.BothFound
    FROM [dbo].[TempGlobalGamings] g
    WHERE g.RecordedDateTime < @before AND ISNULL(g.BothFound, 0) = 0
      AND NOT EXISTS (SELECT 1 FROM [dbo].[UnMatchedTickets] u WHERE u.GlobalGaming_ID = g.GlobalGaming_ID)
    SET IDENTITY_INSERT [dbo].[UnMatchedTickets] OFF
    DELETE FROM [dbo].[TempGlobalGamings] WHERE RecordedDateTime < @before
END
GO

-- TempDataUpdate.RuntempdeleteandClear (ServiceFuncs.MemberDataInitialiser/ServiceFuncs.AllTempMemberSessionhandler), once a day at the site's reset time: clears the day's
-- working tables up to @DeleteTime and gives back where the permanent tables stand.
CREATE PROCEDURE [dbo].[sp_DeleteTempData]
    @TempTableDatasPK INT,
    @Rundelete BIT,
    @DeleteTime DATETIME,
    @LastWGDUpdateTime DATETIME OUTPUT,
    @LastSession_ID BIGINT OUTPUT,
    @LastMemberReadTime DATETIME OUTPUT
AS
BEGIN
    IF @Rundelete = 1
    BEGIN
        DELETE FROM [dbo].[TempWGDatas] WHERE UpdateTime < @DeleteTime
        DELETE FROM [dbo].[TempSess] WHERE LastUpdate < @DeleteTime
        DELETE FROM [dbo].[TempMemDatas] WHERE ReadTime < @DeleteTime
        DELETE FROM [dbo].[TempMemSessionDatas] WHERE UpdateTime < @DeleteTime
        DELETE FROM [dbo].[TempAlertDataSent] WHERE UpdateTime < @DeleteTime
        DELETE FROM [dbo].[TempJackpots] WHERE ReadTime < @DeleteTime
    END
    SELECT @LastWGDUpdateTime = MAX(UpdateTime) FROM [dbo].[WatchGroupDatas]
    SELECT @LastSession_ID = MAX(Session_ID) FROM [dbo].[Sessions]
    SELECT @LastMemberReadTime = MAX(ReadTime) FROM [dbo].[MemberDatas]
    UPDATE [dbo].[TempTableDatas] SET LastWGDUpdateTime = @LastWGDUpdateTime, LastSession_ID = @LastSession_ID, LastMemberReadTime = @LastMemberReadTime
    WHERE TempTableData_ID = @TempTableDatasPK
END
GO

-- WGDArchiver.ExecuteArchiveSp (src/ArchiveLogic): moves up to @recordcount of the oldest WatchGroupDatas rows older than
-- @KeepDays into the archive table @Tablename of ValraNiaArchive (made on first use), deleting them here @Maxdeletecount
-- at a time. Result: the first and last rows moved (no row when none moved). Out: rows moved, rows in the archive table,
-- the time of the oldest row still to archive, rows left here.
CREATE PROCEDURE [dbo].[sp_ArchiveWgData]
    @recordcount BIGINT OUTPUT,
    @Tablename NVARCHAR(128),
    @Maxdeletecount BIGINT,
    @MaxArchRecordCount BIGINT,
    @Message VARCHAR(2000) OUTPUT,
    @ArchTablecount BIGINT OUTPUT,
    @FirstUpdateTime DATETIME OUTPUT,
    @tabletrowcount BIGINT OUTPUT,
    @KeepDays INT = 7
AS
BEGIN
    DECLARE @before DATETIME, @lastpk BIGINT, @sql NVARCHAR(MAX), @cols NVARCHAR(MAX)
    SET @before = DATEADD(day, -@KeepDays, GETDATE())
    SET @lastpk = NULL
    SELECT @lastpk = MAX(WatchGroupData_ID) FROM (SELECT TOP (@recordcount) WatchGroupData_ID FROM [dbo].[WatchGroupDatas]
        WHERE UpdateTime < @before ORDER BY WatchGroupData_ID) w
    SET @cols = N'WatchGroupData_ID, EGM_ID, Cash_In, ElectronicFundsIn, TicketedFundsIn, Turnover, GameAndSAPWon, WinsMeter, Cashable, UpdateTime, Message_ID, ResetNo, Session_ID, MemberSession_ID, PreviousWGD_ID, LongSession_ID, TicketsOut, MemberData_ID, MatchedFundInWGD_ID, MeterData_ID, Funds_Out, Games_Played'
    SET @sql = N'IF OBJECT_ID(''ValraNiaArchive.dbo.' + @Tablename + N''') IS NULL CREATE TABLE ValraNiaArchive.dbo.[' + @Tablename + N'] ('
        + N'WatchGroupData_ID BIGINT NOT NULL PRIMARY KEY, EGM_ID INT NULL, Cash_In BIGINT NULL, ElectronicFundsIn BIGINT NULL, TicketedFundsIn BIGINT NULL, '
        + N'Turnover BIGINT NULL, GameAndSAPWon BIGINT NULL, WinsMeter BIGINT NULL, Cashable BIGINT NULL, UpdateTime DATETIME NULL, Message_ID BIGINT NULL, '
        + N'ResetNo BIGINT NULL, Session_ID BIGINT NULL, MemberSession_ID BIGINT NULL, PreviousWGD_ID BIGINT NULL, LongSession_ID BIGINT NULL, '
        + N'TicketsOut BIGINT NULL, MemberData_ID BIGINT NULL, MatchedFundInWGD_ID BIGINT NULL, MeterData_ID BIGINT NULL, Funds_Out BIGINT NULL, Games_Played BIGINT NULL)'
    EXEC sp_executesql @sql
    SET @recordcount = 0
    IF @lastpk IS NOT NULL
    BEGIN
        SET @sql = N'INSERT INTO ValraNiaArchive.dbo.[' + @Tablename + N'] (' + @cols + N') SELECT ' + @cols
            + N' FROM dbo.WatchGroupDatas WHERE WatchGroupData_ID <= @l AND UpdateTime < @b'
        EXEC sp_executesql @sql, N'@l BIGINT, @b DATETIME', @l = @lastpk, @b = @before
        SELECT @recordcount = COUNT(*) FROM [dbo].[WatchGroupDatas] WHERE WatchGroupData_ID <= @lastpk AND UpdateTime < @before
        SELECT MIN(WatchGroupData_ID) AS firstArchpk, MIN(UpdateTime) AS firstArchUpdateTime, MAX(WatchGroupData_ID) AS lastArchpk,
            MAX(UpdateTime) AS lastArchUpdateTime
        FROM [dbo].[WatchGroupDatas] WHERE WatchGroupData_ID <= @lastpk AND UpdateTime < @before
        WHILE 1 = 1
        BEGIN
            DELETE TOP (@Maxdeletecount) FROM [dbo].[WatchGroupDatas] WHERE WatchGroupData_ID <= @lastpk AND UpdateTime < @before
            IF @@ROWCOUNT = 0 BREAK
        END
    END
    ELSE
        SELECT WatchGroupData_ID AS firstArchpk, UpdateTime AS firstArchUpdateTime, WatchGroupData_ID AS lastArchpk, UpdateTime AS lastArchUpdateTime
        FROM [dbo].[WatchGroupDatas] WHERE 1 = 0
    SET @ArchTablecount = NULL
    SELECT @ArchTablecount = MAX(RecordCount) FROM ValraNiaArchive.dbo.WGD_ArchTables WHERE ArchTableName = @Tablename
    SET @ArchTablecount = ISNULL(@ArchTablecount, 0) + @recordcount
    SELECT @FirstUpdateTime = MIN(UpdateTime) FROM [dbo].[WatchGroupDatas] WHERE UpdateTime < @before
    SELECT @tabletrowcount = COUNT(*) FROM [dbo].[WatchGroupDatas]
    SET @Message = CASE WHEN @recordcount > 0 THEN 'Archived ' + CAST(@recordcount AS VARCHAR(20)) + ' WatchGroupDatas rows into ' + @Tablename ELSE '' END
END
GO
