-- ValraNia database: a table per PSDAL object (src/PSDAL/_OBJ): its table name, key and lProp columns.

CREATE TABLE [dbo].[PSAlertDatas] (
    [PSAlertData_ID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [PSAlert_ID] INT NULL,
    [UpdateTime] DATETIME NULL,
    [Site_ID] INT NULL,
    [MemberId] NVARCHAR(255) NULL,
    [MemberName] NVARCHAR(255) NULL,
    [StartTimeAtMachine] DATETIME NULL,
    [EndTimeAtMachine] DATETIME NULL,
    [Funds_In] BIGINT NULL,
    [Loss_Percentage] FLOAT NULL,
    [GamesPlayed] BIGINT NULL,
    [EGM_ID] INT NULL,
    [Turnover] BIGINT NULL,
    [GameAndSAPWon] BIGINT NULL,
    [WinsMeter] BIGINT NULL,
    [Funds_Out] BIGINT NULL,
    [TempMemberSessPKS] NVARCHAR(MAX) NULL,
    [TotalTimatMachineSeconds] BIGINT NULL,
    [LastWatchGroupData_ID] BIGINT NULL,
    [SessionPKs] NVARCHAR(MAX) NULL,
    [LastMeterData_ID] BIGINT NULL,
    [LongSession_ID] BIGINT NULL,
    [FirstUpdateTime] DATETIME NULL
)
GO

CREATE TABLE [dbo].[PSAlerts] (
    [PSAlert_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [AlertType] INT NULL,
    [MaxThreshold] FLOAT NULL,
    [AlertName] NVARCHAR(255) NULL,
    [Notification_ID] INT NULL,
    [MaxThreshold2] FLOAT NULL,
    [MachineType] INT NULL,
    [MaxIntThreshold] BIGINT NULL,
    [CardedUncarded] INT NULL,
    [ReservedInt1] INT NULL,
    [MaxLongThreshold] BIGINT NULL,
    [ColourValue] BIGINT NULL,
    [Active] BIT NULL
)
GO

CREATE TABLE [dbo].[PSMemberAlertsSents] (
    [PSMemberAlertsSent_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [TempMember_ID] BIGINT NULL,
    [MemberId] NVARCHAR(255) NULL,
    [Severity] FLOAT NULL,
    [PSAlert_ID] INT NULL
)
GO

CREATE TABLE [dbo].[PSNMAlertsSents] (
    [PSNMAlertsSent_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [Session_ID] BIGINT NULL,
    [PSAlertData_ID] BIGINT NULL,
    [PSAlert_ID] INT NULL
)
GO
