-- ValraNia database: the tables that the hand-written SQL names (client file store, client logging, client versions).

CREATE TABLE [dbo].[FileStoreReleases] (
    [ReleaseId] INT IDENTITY(1,1) PRIMARY KEY,
    [Component] VARCHAR(50) NULL,
    [Version] VARCHAR(50) NULL,
    [State] VARCHAR(10) NULL,
    [ListText] NVARCHAR(MAX) NULL,
    [ListSha256] CHAR(64) NULL,
    [CreatedUtc] DATETIME NULL,
    [PublishedUtc] DATETIME NULL,
    [PublishedBy] VARCHAR(300) NULL
)
GO

CREATE TABLE [dbo].[FileStoreReleaseFiles] (
    [ReleaseId] INT NOT NULL,
    [RelPath] NVARCHAR(260) NOT NULL,
    [Sha256] CHAR(64) NULL,
    [Length] BIGINT NULL,
    PRIMARY KEY ([ReleaseId], [RelPath])
)
GO

CREATE TABLE [dbo].[FileStoreBlobs] (
    [Sha256] CHAR(64) NOT NULL PRIMARY KEY,
    [Length] BIGINT NULL,
    [ChunkCount] INT NULL,
    [CompletedUtc] DATETIME NULL
)
GO

CREATE TABLE [dbo].[FileStoreChunks] (
    [Sha256] CHAR(64) NOT NULL,
    [ChunkNo] INT NOT NULL,
    [Data] VARBINARY(MAX) NULL,
    PRIMARY KEY ([Sha256], [ChunkNo])
)
GO

CREATE TABLE [dbo].[ClientLogSettings] (
    [MachineName] NVARCHAR(128) NOT NULL PRIMARY KEY,
    [SendLogs] BIT NULL,
    [FullLogging] BIT NULL,
    [FullLoggingUntil] DATETIME NULL,
    [UploadMinutes] INT NULL,
    [DailyCapMB] INT NULL,
    [ChangedBy] NVARCHAR(128) NULL,
    [ChangedAt] DATETIME NULL
)
GO

CREATE TABLE [dbo].[ClientLogStatus] (
    [MachineName] NVARCHAR(128) NOT NULL,
    [Program] NVARCHAR(64) NOT NULL,
    [Version] NVARCHAR(50) NULL,
    [WindowsUser] NVARCHAR(128) NULL,
    [SettingsReadAt] DATETIME NULL,
    [LastSentAt] DATETIME NULL,
    [LastWrittenAt] DATETIME NULL,
    [SentTodayBytes] BIGINT NULL,
    [SentDay] DATE NULL,
    [FullLoggingOn] BIT NULL,
    [LastError] NVARCHAR(400) NULL,
    PRIMARY KEY ([MachineName], [Program])
)
GO

CREATE TABLE [dbo].[ClientLogChunks] (
    [ClientLogChunk_ID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [MachineName] NVARCHAR(128) NULL,
    [Program] NVARCHAR(64) NULL,
    [FileName] NVARCHAR(260) NULL,
    [FileOffset] BIGINT NULL,
    [RawLength] INT NULL,
    [Data] VARBINARY(MAX) NULL
)
GO

CREATE TABLE [dbo].[SUpdateClients] (
    [SUpdateClient_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [ComputerName] VARCHAR(300) NULL,
    [AppType] VARCHAR(50) NULL,
    [LastUpdateVersion] VARCHAR(50) NULL,
    [LastUpdateDate] DATETIME NULL
)
GO
