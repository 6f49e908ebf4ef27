-- ValraNiaArchive database (NMPApp.ArchiveSettings.Database): WGD_ArchTables lists the dated archive tables WGD_yyyy_MM_dd
-- (SQLLib ArchiverBase.ArchTable; DAL WGD_ArchTable through AMArchDBFGen), which sp_ArchiveWgData makes and fills from WatchGroupDatas.

CREATE TABLE [dbo].[WGD_ArchTables] (
    [WGD_ArchTable_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [ArchTableName] NVARCHAR(128) NULL,
    [EndDate] DATETIME NULL,
    [RecordCount] BIGINT NULL,
    [LastId] BIGINT NULL
)
GO
