-- ValraNia database: a table per DAL object (src/DAL/_OBJ): its table name, key and lProp columns.

CREATE TABLE [dbo].[AACurrentMeterData] (
    [MeterData_ID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [EGM_ID] INT NULL,
    [Cash_In] BIGINT NULL,
    [TicketedFundsIn] BIGINT NULL,
    [Turnover] BIGINT NULL,
    [GameAndSAPWon] BIGINT NULL,
    [Session_ID] BIGINT NULL,
    [Cashable] BIGINT NULL,
    [UpdateTime] DATETIME NULL,
    [ResetNo] BIGINT NULL,
    [LongSession_ID] BIGINT NULL,
    [TicketsOut] BIGINT NULL,
    [WatchGroupData_ID] BIGINT NULL,
    [GamesPlayed] BIGINT NULL,
    [Debit_Non_Electronic] BIGINT NULL,
    [Debit_Electronic] BIGINT NULL,
    [HandpayAndVoucher] BIGINT NULL,
    [Credit_Cash] BIGINT NULL,
    [Credit_Electronic] BIGINT NULL,
    [Site_ID] INT NULL,
    [ReadTime] DATETIME NULL,
    [FundsOut] BIGINT NULL,
    [PrevLongSession_ID] BIGINT NULL,
    [PreviousUpdateTime] DATETIME NULL,
    [GGPks] NVARCHAR(MAX) NULL,
    [GGPKsIn] NVARCHAR(255) NULL,
    [MatchedMeterData_ID] BIGINT NULL,
    [WasSplit] BIT NULL,
    [MatchedFundsOut_ID] BIGINT NULL,
    [MemberData_Id] BIGINT NULL,
    [MemberSession_ID] BIGINT NULL,
    [DailyCount] INT NULL,
    [FundsOutHandled] BIT NULL,
    [Tickets_In] BIGINT NULL,
    [MeterOutPKs] NVARCHAR(MAX) NULL,
    [LastUpdatedTime] DATETIME NULL,
    [LastResetTime] DATETIME NULL
)
GO

CREATE TABLE [dbo].[AALastMeterData] (
    [MeterData_ID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [GamesPlayed] BIGINT NULL,
    [Debit_Non_Electronic] BIGINT NULL,
    [Debit_Electronic] BIGINT NULL,
    [HandpayAndVoucher] BIGINT NULL,
    [Credit_Cash] BIGINT NULL,
    [Credit_Electronic] BIGINT NULL,
    [Turnover] BIGINT NULL,
    [GameAndSAPWon] BIGINT NULL,
    [Cashable] BIGINT NULL,
    [UpdateTime] DATETIME NULL,
    [ReadTime] DATETIME NULL,
    [LastResetTime] DATETIME NULL,
    [LastUpdatedTime] DATETIME NULL,
    [EGM_ID] INT NULL,
    [Site_ID] INT NULL,
    [PrevLongSession_ID] BIGINT NULL,
    [HadFundsOut] BIT NULL,
    [LastNetFundsOut] BIGINT NULL
)
GO

CREATE TABLE [dbo].[AAResetMeterData] (
    [MeterData_ID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [GamesPlayed] BIGINT NULL,
    [Debit_Non_Electronic] BIGINT NULL,
    [Debit_Electronic] BIGINT NULL,
    [HandpayAndVoucher] BIGINT NULL,
    [Credit_Cash] BIGINT NULL,
    [Credit_Electronic] BIGINT NULL,
    [Turnover] BIGINT NULL,
    [GameAndSAPWon] BIGINT NULL,
    [Cashable] BIGINT NULL,
    [UpdateTime] DATETIME NULL,
    [ReadTime] DATETIME NULL,
    [LastResetTime] DATETIME NULL,
    [LastUpdatedTime] DATETIME NULL,
    [EGM_ID] INT NULL,
    [Site_ID] INT NULL,
    [PrevLongSession_ID] BIGINT NULL
)
GO

CREATE TABLE [dbo].[AlertCashableReacheds] (
    [AlertCashableReached_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [Cashable] BIGINT NULL,
    [EGM_ID] INT NULL,
    [Session_ID] BIGINT NULL,
    [AMLMiscAlert_ID] INT NULL,
    [UpdateTime] DATETIME NULL
)
GO

CREATE TABLE [dbo].[AlertDatas] (
    [AlertData_ID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [Severity] INT NULL,
    [AlertType] INT NULL,
    [updatedTime] DATETIME NULL,
    [ReadTime] DATETIME NULL,
    [TotalFundsIn] BIGINT NULL,
    [TotalTurnover] BIGINT NULL,
    [TotalRating] FLOAT NULL,
    [LastMsgID] BIGINT NULL,
    [ResetMsgID] BIGINT NULL,
    [FundsInFactor] FLOAT NULL,
    [TurnoverFundsInFactor] FLOAT NULL,
    [AverageBetFactor] FLOAT NULL,
    [CashOutFactor] FLOAT NULL,
    [EGM_ID] INT NULL,
    [ResetNo] BIGINT NULL,
    [TotalFundsOut] BIGINT NULL,
    [TotalWinsMeter] BIGINT NULL,
    [TotalGamesPlayed] BIGINT NULL,
    [TotalGamesandSAPWon] BIGINT NULL,
    [GamesPlayedFactor] FLOAT NULL,
    [FundsInOutProximityFactor] FLOAT NULL,
    [TicketedFundsIn] BIGINT NULL,
    [ElectronicFundsIn] BIGINT NULL,
    [MemberData_ID] BIGINT NULL,
    [Session_ID] BIGINT NULL,
    [IsMultiSession] BIT NULL,
    [LongSession_ID] BIGINT NULL,
    [SessionPKS] NVARCHAR(MAX) NULL,
    [TicketedFundsOut] BIGINT NULL,
    [LastWgd_ID] BIGINT NULL,
    [LastMeterData_ID] BIGINT NULL,
    [LastTicketedFundsOut] BIGINT NULL,
    [CashTransferedBeteweenSessions] BIGINT NULL,
    [AMLMiscAlert_ID] INT NULL
)
GO

CREATE TABLE [dbo].[AMCFileMapInfos] (
    [AMCFileMapInfo_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [ImportDirectory] NVARCHAR(255) NULL,
    [ImportFilePattern] NVARCHAR(255) NULL,
    [DefaultNotifyType] INT NULL,
    [StartLine] INT NULL,
    [CurrentFile] NVARCHAR(255) NULL,
    [CurrentFileIndex] INT NULL,
    [Site_ID] INT NULL,
    [ArchiveDeletionDays] INT NULL
)
GO

CREATE TABLE [dbo].[AMConHeaders] (
    [AMConHeader_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [HeaderKey] NVARCHAR(255) NULL,
    [HeaderValue] NVARCHAR(255) NULL,
    [AMConnection_ID] INT NULL,
    [Site_ID] INT NULL
)
GO

CREATE TABLE [dbo].[AMConnections] (
    [AMConnection_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [RemotePort] INT NULL,
    [LocalPort] INT NULL,
    [RetryConnectwaitSecs] INT NULL,
    [IPAddress] NVARCHAR(255) NULL,
    [TimeoutMS] INT NULL,
    [AMName] NVARCHAR(255) NULL,
    [ReceiveBuffLen] INT NULL,
    [LastPMWatchData_ID] BIGINT NULL,
    [LastAlertData_ID] BIGINT NULL,
    [ConType] INT NULL,
    [SocketType] INT NULL,
    [ListeningPort] INT NULL,
    [Splitter_ID] INT NULL,
    [DateFormat] NVARCHAR(255) NULL,
    [Resource] NVARCHAR(255) NULL,
    [HostName] NVARCHAR(255) NULL,
    [UserId] NVARCHAR(255) NULL,
    [Password] VARBINARY(MAX) NULL,
    [RemoteIPs] NVARCHAR(255) NULL,
    [Filter] NVARCHAR(255) NULL,
    [MessageType] INT NULL,
    [PlayerTraxFilter] NVARCHAR(255) NULL,
    [UseBearerToken] BIT NULL,
    [UseVariableSubResource] BIT NULL,
    [UseNotifyMeConfirmation] BIT NULL,
    [Enabled] BIT NULL,
    [PassthroughIP] NVARCHAR(255) NULL,
    [MinJackpot] BIGINT NULL,
    [DisablePlayerAlerts] BIT NULL,
    [DisableAMLAlerts] BIT NULL,
    [AlertTypes] NVARCHAR(255) NULL,
    [ReservedText1] NVARCHAR(MAX) NULL,
    [AuthorisationName] NVARCHAR(255) NULL,
    [HttpPrefix] NVARCHAR(255) NULL,
    [AMCFileMapInfo_ID] INT NULL,
    [RegularWaitSecs] INT NULL
)
GO

CREATE TABLE [dbo].[AMConSettings] (
    [AMConSetting_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [SettingPKs] NVARCHAR(MAX) NULL,
    [SettingType] SMALLINT NULL,
    [SettingThreshold] FLOAT NULL,
    [AMConnection_ID] INT NULL,
    [LinkTypes] NVARCHAR(255) NULL,
    [MachineTypes] NVARCHAR(255) NULL
)
GO

CREATE TABLE [dbo].[AMLDatas] (
    [AMLData_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [AMLSetting_ID] INT NULL,
    [FundsInWeighting] FLOAT NULL,
    [TurnoverToFundsInWeighting] FLOAT NULL,
    [AverageBetWeighting] FLOAT NULL,
    [CashOutWeighting] FLOAT NULL,
    [MachineType] INT NULL,
    [FundsInThreshold] BIGINT NULL,
    [RedThreshhold] FLOAT NULL,
    [OrangeThreshold] FLOAT NULL,
    [GreenThreshold] FLOAT NULL,
    [WinsToCashOutPercentThreshold] FLOAT NULL,
    [AverageBetThreshold] FLOAT NULL,
    [TurnoverToFundsInThreshold] FLOAT NULL,
    [GamesPlayedThreshold] INT NULL,
    [GamesPlayedReverseWeighting] FLOAT NULL,
    [FundsInLimitingConstant] FLOAT NULL,
    [FundsOutLimitingConstant] FLOAT NULL,
    [FundsInOutProximityThreshold] FLOAT NULL,
    [FundsInOutProximityWeighting] FLOAT NULL,
    [MachineGroup_ID] INT NULL,
    [AnUser_ID] INT NULL,
    [UpdateTime] DATETIME NULL
)
GO

CREATE TABLE [dbo].[AMLMiscAlerts] (
    [AMLMiscAlert_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [FundsThreshold] FLOAT NULL,
    [AlertName] NVARCHAR(255) NULL,
    [NotificationID] INT NULL,
    [AlertType] INT NULL,
    [ColourValue] INT NULL,
    [Enabled] BIT NULL,
    [MachineType] INT NULL,
    [CountThreshold] INT NULL,
    [ReservedBool] BIT NULL,
    [ReservedSingle] FLOAT NULL
)
GO

CREATE TABLE [dbo].[AMLSettings] (
    [AMLSettings_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [FundsInWeighting] FLOAT NULL,
    [TurnoverToFundsInWeighting] FLOAT NULL,
    [AverageBetWeighting] FLOAT NULL,
    [CashOutWeighting] FLOAT NULL,
    [MachineType] INT NULL,
    [FundsInThreshold] BIGINT NULL,
    [RedThreshhold] FLOAT NULL,
    [OrangeThreshold] FLOAT NULL,
    [GreenThreshold] FLOAT NULL,
    [WinsToCashOutPercentThreshold] FLOAT NULL,
    [TurnoverToFundsInThreshold] FLOAT NULL,
    [AverageBetThreshold] FLOAT NULL,
    [GamesPlayedReverseWeighting] FLOAT NULL,
    [GamesPlayedThreshold] INT NULL,
    [FundsInLimitingConstant] FLOAT NULL,
    [FundsOutLimitingConstant] FLOAT NULL,
    [FundsInOutProximityThreshold] FLOAT NULL,
    [FundsInOutProximityWeighting] FLOAT NULL,
    [MachineGroup_ID] INT NULL
)
GO

CREATE TABLE [dbo].[AnUsers] (
    [AnUser_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [UserID] NVARCHAR(255) NULL,
    [FirstName] NVARCHAR(255) NULL,
    [LastName] NVARCHAR(255) NULL,
    [EmailAddress] NVARCHAR(MAX) NULL,
    [AccessLevel] INT NULL,
    [MobileNumber] NVARCHAR(255) NULL,
    [ShouldRecieveSMS] BIT NULL,
    [ShouldRecieveEmail] BIT NULL,
    [Password] VARBINARY(MAX) NULL,
    [MinAlertSeverity] INT NULL,
    [AlertTypes] NVARCHAR(255) NULL,
    [ReceiveConnectionDataAlerts] INT NULL,
    [ReceivePlayerTraxAlerts] BIT NULL,
    [PlayerTraxFilter] NVARCHAR(255) NULL,
    [SitePKs] NVARCHAR(MAX) NULL
)
GO

CREATE TABLE [dbo].[ApprovalSpecs] (
    [ApprovalSpec_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [MachineType] INT NULL,
    [SpecId] NVARCHAR(255) NULL
)
GO

CREATE TABLE [dbo].[CardMovements] (
    [CardMovement_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [CardInTime] DATETIME NULL,
    [MemberId] NVARCHAR(255) NULL,
    [MemberName] NVARCHAR(255) NULL,
    [CardOutTime] DATETIME NULL,
    [MachineId] NVARCHAR(255) NULL,
    [MovementStatus] INT NULL,
    [Site_ID] INT NULL,
    [Zone_ID_In] INT NULL
)
GO

CREATE TABLE [dbo].[EbetCardDatas] (
    [EbetCardData_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [EventTime] DATETIME NULL,
    [MVTAmount] FLOAT NULL,
    [Badge] INT NULL,
    [MembName] NVARCHAR(255) NULL,
    [MchnLocn] INT NULL,
    [VenueId] NVARCHAR(255) NULL,
    [CardDataType] INT NULL,
    [EventCode] FLOAT NULL,
    [SubType] FLOAT NULL,
    [EGM_ID] INT NULL,
    [MeterData_ID] BIGINT NULL,
    [ReadTime] DATETIME NULL
)
GO

CREATE TABLE [dbo].[EbetConfigs] (
    [EbetConfig_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [EbetEventCode_ID] INT NULL,
    [BarCodeField] INT NULL,
    [AmountField] INT NULL,
    [SelteToEventType] SMALLINT NULL
)
GO

CREATE TABLE [dbo].[EbetEventCodes] (
    [EbetEventCode_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [SubType] FLOAT NULL,
    [ShortDesc] NVARCHAR(255) NULL,
    [LongDesc] NVARCHAR(255) NULL,
    [EventCode] FLOAT NULL
)
GO

CREATE TABLE [dbo].[EGMJackpotLevels] (
    [EGMJackpotLevel_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [JackpotLevel] INT NULL,
    [currentValueGauge] BIGINT NULL,
    [hitsCounter] BIGINT NULL,
    [EGM_ID] INT NULL,
    [WinsMeter] BIGINT NULL,
    [LevelName] NVARCHAR(255) NULL,
    [MaxJackpot] FLOAT NULL,
    [JackpotWarnPercent] FLOAT NULL,
    [LinkType] INT NULL,
    [LastUpdateTime] DATETIME NULL
)
GO

CREATE TABLE [dbo].[EGMLinks] (
    [EgmLink_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [Link_ID] INT NULL,
    [EGM_ID] INT NULL,
    [Level] INT NULL
)
GO

CREATE TABLE [dbo].[EGMs] (
    [EGM_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [egmElectronicId] NVARCHAR(255) NULL,
    [interfaceId] NVARCHAR(255) NULL,
    [MachineID] NVARCHAR(255) NULL,
    [MachineType] INT NULL,
    [MachineGroup_ID] INT NULL,
    [IsActive] BIT NULL,
    [GameName] NVARCHAR(255) NULL,
    [SerialNo] NVARCHAR(255) NULL,
    [Site_ID] INT NULL,
    [updatedTime] DATETIME NULL,
    [CreationTime] DATETIME NULL,
    [LastImportFileTime] DATETIME NULL,
    [GameType] NVARCHAR(255) NULL,
    [LinkName] NVARCHAR(255) NULL,
    [HasData] BIT NULL,
    [Tag_Location] NVARCHAR(255) NULL,
    [Tag_Number] INT NULL
)
GO

CREATE TABLE [dbo].[EmailSettings] (
    [EmailSetting_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [AddressFrom] NVARCHAR(MAX) NULL,
    [Hostname] NVARCHAR(255) NULL,
    [UserName] NVARCHAR(255) NULL,
    [Password] VARBINARY(MAX) NULL,
    [Port] INT NULL,
    [IsGmail] BIT NULL
)
GO

CREATE TABLE [dbo].[EReports] (
    [EReport_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [ERepType] INT NULL,
    [FrequencyType] INT NULL,
    [FrequencyNum] SMALLINT NULL,
    [UserIds] NVARCHAR(255) NULL,
    [StartDateTime] DATETIME NULL,
    [Filter1PKs] NVARCHAR(MAX) NULL,
    [Filter2PKs] NVARCHAR(MAX) NULL,
    [ActiveFilter] NVARCHAR(255) NULL,
    [ReservedBool] BIT NULL,
    [Enabled] BIT NULL,
    [LastEndDateSent] DATETIME NULL,
    [ReportActivationType] INT NULL,
    [ERName] NVARCHAR(255) NULL
)
GO

CREATE TABLE [dbo].[ERIColumns] (
    [ERColumn_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [Caption] NVARCHAR(255) NULL,
    [FieldName] NVARCHAR(255) NULL,
    [RelativeWidth] FLOAT NULL,
    [EReport_ID] INT NULL,
    [SFormat] NVARCHAR(255) NULL,
    [FormatType] INT NULL,
    [GroupIndex] INT NULL,
    [VisibleIndex] INT NULL,
    [SortOrder] INT NULL,
    [SumType] SMALLINT NULL
)
GO

CREATE TABLE [dbo].[FundsInTurnovers] (
    [FundsInTurnover_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [TotalFundsIn] BIGINT NULL,
    [TotalTurnover] BIGINT NULL,
    [FundsInDate] DATETIME NULL,
    [MachineType] INT NULL,
    [TotalGamesPlayed] BIGINT NULL,
    [FundsInCount] BIGINT NULL,
    [TotalCashOut] BIGINT NULL,
    [TotalWins] BIGINT NULL,
    [TicketedFundsIn] BIGINT NULL,
    [ElectronicFundsIn] BIGINT NULL,
    [MachineGroup_ID] INT NULL,
    [Site_ID] INT NULL,
    [TotalJackpots] BIGINT NULL,
    [TotalJackpotHits] BIGINT NULL
)
GO

CREATE TABLE [dbo].[ILGASettings] (
    [ILGASetting_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [ViewILGAAlerts] BIT NULL,
    [RaiseIILGAAlerts] BIT NULL,
    [FundsInThreshold] FLOAT NULL,
    [FundsOutPercentageThreshold] FLOAT NULL
)
GO

CREATE TABLE [dbo].[ImportCols] (
    [ImportCol_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [ImportSpec_ID] INT NULL,
    [ColIndex] INT NULL,
    [ColType] SMALLINT NULL,
    [ConvertToInteger] BIT NULL
)
GO

CREATE TABLE [dbo].[ImportSpecs] (
    [ImportSpec_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [ColDelimiter] INT NULL,
    [RowDelimiter] INT NULL,
    [FileExtension] NVARCHAR(255) NULL,
    [ImportDirectory] NVARCHAR(255) NULL,
    [LastLine] INT NULL,
    [FileStartLine] INT NULL,
    [ActiveDescription] NVARCHAR(MAX) NULL,
    [ColumnNameIndex] INT NULL,
    [ImportType] INT NULL,
    [RemoteDirectory] NVARCHAR(255) NULL,
    [RemoteFileName] NVARCHAR(255) NULL,
    [LastModificationDate] DATETIME NULL,
    [SpecName] NVARCHAR(255) NULL
)
GO

CREATE TABLE [dbo].[JCLinkMachines] (
    [JCLinkMachine_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [EGM_ID] INT NULL,
    [EGMJackpotLevel_ID] INT NULL,
    [LinkFound] BIT NULL
)
GO

CREATE TABLE [dbo].[LastMeterVals] (
    [LastMeterVal_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [NonElectronic] BIGINT NULL,
    [Electronic] BIGINT NULL,
    [HandpayAndVoucher] BIGINT NULL,
    [Credit_Cash] BIGINT NULL,
    [Credit_Electronic] BIGINT NULL,
    [Turnover] BIGINT NULL,
    [GameAndSAPWon] BIGINT NULL,
    [Cashable] BIGINT NULL,
    [EGM_ID] INT NULL,
    [UpdateTime] DATETIME NULL,
    [WasResetVal] BIT NULL,
    [LastTimeReceived] DATETIME NULL,
    [CashBalance] BIGINT NULL,
    [GamesPlayedCount] BIGINT NULL
)
GO

CREATE TABLE [dbo].[Links] (
    [Link_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [LinkName] NVARCHAR(255) NULL,
    [EGM_ID] INT NULL,
    [LinkSerial] NVARCHAR(255) NULL,
    [LinkType] NVARCHAR(255) NULL,
    [JackpotLevel] INT NULL,
    [MaxJackpot] FLOAT NULL
)
GO

CREATE TABLE [dbo].[MachineGroups] (
    [MachineGroup_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [MachineType] INT NULL,
    [IsDefault] BIT NULL,
    [Site_ID] INT NULL,
    [GroupName] NVARCHAR(255) NULL
)
GO

CREATE TABLE [dbo].[MapItems] (
    [MapItem_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [Delimiter] INT NULL,
    [DelimitedFixed] INT NULL,
    [Expectedlength] SMALLINT NULL,
    [GeneralPartName] NVARCHAR(255) NULL,
    [MapParent_ID] INT NULL,
    [MessageLen] SMALLINT NULL,
    [MessageStart] SMALLINT NULL,
    [TrimStartChar] INT NULL,
    [TrimEndChar] INT NULL,
    [PartName] SMALLINT NULL,
    [Orientation] INT NULL,
    [CanEdit] INT NULL,
    [ItemIndex] SMALLINT NULL,
    [AMConnection_ID] INT NULL,
    [DBColumnName] NVARCHAR(255) NULL,
    [FillStartChars] NVARCHAR(255) NULL,
    [FillEndChars] NVARCHAR(255) NULL,
    [SeperationString] NVARCHAR(MAX) NULL,
    [MultiMessage] BIT NULL
)
GO

CREATE TABLE [dbo].[MemberDatas] (
    [MemberData_ID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [ReadTime] DATETIME NULL,
    [EGM_ID] INT NULL,
    [MemberName] NVARCHAR(255) NULL,
    [CardString] NVARCHAR(MAX) NULL,
    [MemberId] NVARCHAR(255) NULL,
    [ResetNo] BIGINT NULL,
    [NotifyType] INT NULL,
    [TimeCreated] DATETIME NULL,
    [Session_ID] BIGINT NULL,
    [MemberSession_ID] BIGINT NULL
)
GO

CREATE TABLE [dbo].[Members] (
    [TempMember_ID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [MemberId] NVARCHAR(255) NULL,
    [Member_Name] NVARCHAR(255) NULL,
    [TimeAdded] DATETIME NULL,
    [Site_ID] INT NULL
)
GO

CREATE TABLE [dbo].[MemberSessions] (
    [MemberSession_ID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [TempMember_ID] BIGINT NULL,
    [MemberId] NVARCHAR(255) NULL,
    [CardTimeStart] DATETIME NULL,
    [CardTimeFinish] DATETIME NULL,
    [Cash_In] BIGINT NULL,
    [ElectronicFundsIn] BIGINT NULL,
    [TicketedFundsIn] BIGINT NULL,
    [Funds_Out] BIGINT NULL,
    [Turnover] BIGINT NULL,
    [GameAndSAPWon] BIGINT NULL,
    [WinsMeter] BIGINT NULL,
    [Games_Played] BIGINT NULL,
    [EGM_ID] INT NULL,
    [CardOutTime] DATETIME NULL,
    [LastWatchGroupData_ID] BIGINT NULL,
    [FirstWatchGroupData_ID] BIGINT NULL,
    [LastWGDUpdateTime] DATETIME NULL,
    [MemberName] NVARCHAR(255) NULL,
    [LastCashable] BIGINT NULL
)
GO

CREATE TABLE [dbo].[MemSessionDatas] (
    [MemSessionData_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [MemberSession_ID] BIGINT NULL,
    [Cash_In] BIGINT NULL,
    [ElectronicFundsIn] BIGINT NULL,
    [TicketedFundsIn] BIGINT NULL,
    [Funds_Out] BIGINT NULL,
    [Turnover] BIGINT NULL,
    [GameAndSAPWon] BIGINT NULL,
    [WinsMeter] BIGINT NULL,
    [Games_Played] BIGINT NULL,
    [WatchGroupData_ID] BIGINT NULL,
    [UpdateTime] DATETIME NULL
)
GO

CREATE TABLE [dbo].[MsgCountAMLs] (
    [MsgCountAML_ID] INT IDENTITY(1,1) PRIMARY KEY
)
GO

CREATE TABLE [dbo].[MultiTickets] (
    [MultiTicket_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [PreviousWGD_ID] BIGINT NULL,
    [MatchedFundInWGD_ID] BIGINT NULL,
    [LongSession_ID] BIGINT NULL,
    [InSession_ID] BIGINT NULL,
    [OutSession_ID] BIGINT NULL
)
GO

CREATE TABLE [dbo].[NeogateSettings] (
    [NeogateSetting_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [AMConnection_ID] INT NULL,
    [ConnectionName] NVARCHAR(255) NULL,
    [IPAddress] NVARCHAR(255) NULL,
    [RemotePort] INT NULL,
    [UserId] NVARCHAR(255) NULL,
    [Password] VARBINARY(MAX) NULL,
    [SMSPortNo] INT NULL,
    [SMSCentreNo] BIGINT NULL,
    [ReceiveBuffLen] INT NULL,
    [TimeoutMS] INT NULL,
    [ReConnectSeconds] INT NULL,
    [RegularConnectSeconds] INT NULL,
    [AlwaysLogRead] BIT NULL,
    [Enabled] BIT NULL
)
GO

CREATE TABLE [dbo].[Notifications] (
    [Notification_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [InputField] NVARCHAR(255) NULL,
    [NotifyType] INT NULL,
    [AMConnection_ID] INT NULL
)
GO

CREATE TABLE [dbo].[OutputMessages] (
    [OutputMessage_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [DateOutput] DATETIME NULL,
    [NotificationID] INT NULL,
    [AlertName] NVARCHAR(255) NULL,
    [OutputString] NVARCHAR(MAX) NULL,
    [OutPutResult] BIGINT NULL,
    [OutputResultInfo] NVARCHAR(255) NULL,
    [AMConnection_ID] INT NULL,
    [UniqueId] BIGINT NULL,
    [SourceName] NVARCHAR(255) NULL,
    [ExMessage] NVARCHAR(MAX) NULL
)
GO

CREATE TABLE [dbo].[PMConnection_Datas] (
    [PMConnection_Data_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [LastClientConnection] DATETIME NULL,
    [LastMaxGamingConnection] DATETIME NULL,
    [LastmaxGamingClientData] DATETIME NULL,
    [LastDataReceivedatServer] DATETIME NULL,
    [LastHeartBeatReceived] DATETIME NULL,
    [LastExceptionMaxGaming] DATETIME NULL,
    [Site_ID] INT NULL
)
GO

CREATE TABLE [dbo].[PMFieldDatas] (
    [PMFieldData_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [Field] NVARCHAR(255) NULL,
    [UniquePath] NVARCHAR(MAX) NULL
)
GO

CREATE TABLE [dbo].[PMMachineInfos] (
    [PMMachineInfo_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [EGM_ID] INT NULL,
    [FundsOut] BIGINT NULL,
    [GamesPlayed] BIGINT NULL,
    [Status] INT NULL,
    [Turnover] BIGINT NULL,
    [Denominations] NVARCHAR(255) NULL,
    [DValueGauge] BIGINT NULL,
    [CValueGauge] BIGINT NULL,
    [MeterMessageCount] BIGINT NULL,
    [LastTurnovers] NVARCHAR(255) NULL,
    [GameAndSAPWon] BIGINT NULL,
    [ResetNo] BIGINT NULL,
    [ResetCount] BIGINT NULL,
    [Rating] FLOAT NULL,
    [SpecificationId] NVARCHAR(255) NULL,
    [ApprovalDescription] NVARCHAR(MAX) NULL,
    [LastMessageID] BIGINT NULL,
    [FundsInFactor] FLOAT NULL,
    [TurnoverFundsInFactor] FLOAT NULL,
    [AveBetFactor] FLOAT NULL,
    [CashOutFactor] FLOAT NULL,
    [GamesPlayedFactor] FLOAT NULL,
    [TicketedFundsIn] BIGINT NULL,
    [ElectronicFundsIn] BIGINT NULL,
    [MemberData_ID] INT NULL,
    [Cashable] BIGINT NULL,
    [TempMemData_ID] INT NULL,
    [Session_ID] BIGINT NULL,
    [ResetStatus] INT NULL,
    [FundsIn] BIGINT NULL,
    [WinMeter] BIGINT NULL
)
GO

CREATE TABLE [dbo].[PMWatchDatas] (
    [PMWatchData_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [LongValue] BIGINT NULL,
    [Increment] BIGINT NULL,
    [IncSinceCashIn] BIGINT NULL,
    [WatchGroup] INT NULL,
    [WatchType] INT NULL,
    [updatedTime] DATETIME NULL,
    [ReadTime] DATETIME NULL,
    [Message_ID] BIGINT NULL,
    [MessageGroup_ID] BIGINT NULL,
    [EGM_ID] INT NULL,
    [ResetNo] BIGINT NULL,
    [ResetMsgID] BIGINT NULL,
    [JackpotLevel] SMALLINT NULL,
    [Site_ID] INT NULL
)
GO

CREATE TABLE [dbo].[Sessions] (
    [Session_ID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [PrevSession_ID] BIGINT NULL,
    [NextSession_ID] BIGINT NULL,
    [AlertData_ID] BIGINT NULL,
    [LastPrevUpdate] DATETIME NULL,
    [FirstNextUpdate] DATETIME NULL,
    [LastUpdate] DATETIME NULL,
    [FirstUpdate] DATETIME NULL,
    [EGM_ID] INT NULL,
    [LinkedElectronic] BIGINT NULL,
    [LinkedTicket] BIGINT NULL,
    [ResetNo] BIGINT NULL
)
GO

CREATE TABLE [dbo].[SiteConfigSettings] (
    [SiteConfigSetting_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [TicketFundsInDivisorDollars] FLOAT NULL,
    [SearchMinutesForSimilarFunds] INT NULL,
    [SearchVariancePcntForSimilarFunds] FLOAT NULL,
    [MinimumBalanceBeforeDormant] FLOAT NULL,
    [SiteOpeningDT] DATETIME NULL,
    [UpdateTimeInSeconds] INT NULL,
    [TotalSecondsBeforeRepeatAlert] INT NULL,
    [TotalSecondsBeforeDormant] INT NULL,
    [ReportMinutesAfterAlert] INT NULL,
    [ReportMinutesBeforeAlert] INT NULL,
    [StatisticsDayCount] INT NULL,
    [SiteName] NVARCHAR(255) NULL,
    [VenueId] NVARCHAR(255) NULL,
    [UseMemberDataCreationTime] BIT NULL,
    [TimeoutSecsAfterReachingMinBalance] INT NULL,
    [CherrycheckAuthorisationCode] VARBINARY(MAX) NULL,
    [AutoSearchMinutesForJoinedSessions] INT NULL,
    [DataFailTimeOutMinutes] INT NULL,
    [ConnectionFailTimeoutMinutes] INT NULL,
    [MinimumBeforeDormant] FLOAT NULL,
    [SiteVals] VARBINARY(MAX) NULL,
    [SiteTimeForValueReset] DATETIME NULL,
    [LastTurnoverSent] DATETIME NULL,
    [MatchRecentCardouts] BIT NULL,
    [MaxMatchSeconds] INT NULL,
    [LastCardClear] DATETIME NULL,
    [ZeroBalanceTimeOutSeconds] INT NULL,
    [LastRunTime] DATETIME NULL,
    [MultiOrSingleSessionAlertsAreOnlyMulti] BIT NULL,
    [MaxMinutesBetweenTickets] INT NULL,
    [MaxCountMemSess] INT NULL,
    [ExcludeTicketoutForAML] BIT NULL,
    [CardNotOutAcceptDelayMins] SMALLINT NULL,
    [CardNotOutDenyDataMins] SMALLINT NULL,
    [ClosingTime] DATETIME NULL,
    [VenueGroup] NVARCHAR(255) NULL
)
GO

CREATE TABLE [dbo].[Sites] (
    [Site_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [SiteName] NVARCHAR(255) NULL,
    [IpAddress] NVARCHAR(255) NULL,
    [VenueId] NVARCHAR(255) NULL,
    [CherryCheckVenueId] NVARCHAR(255) NULL,
    [NonElectronicFundsInAreCash] BIT NULL,
    [JackpotWarnPercent] FLOAT NULL,
    [GamingImportType] INT NULL,
    [TicketingImport] INT NULL
)
GO

CREATE TABLE [dbo].[SiteStats] (
    [SiteStat_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [TotalCycleSeconds] BIGINT NULL,
    [CycleCount] BIGINT NULL,
    [AverageCycleSeconds] FLOAT NULL,
    [GamingDiffSeconds] BIGINT NULL,
    [GamngDiffCount] BIGINT NULL,
    [AverageGamingDiff] FLOAT NULL,
    [Site_ID] INT NULL,
    [FirstCycleCountComplete] BIT NULL
)
GO

CREATE TABLE [dbo].[Splitters] (
    [Splitter_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [StartChars] NVARCHAR(255) NULL,
    [EndChars] NVARCHAR(255) NULL,
    [MinLength] INT NULL,
    [SplitterType] INT NULL,
    [SplitName] NVARCHAR(255) NULL
)
GO

CREATE TABLE [dbo].[TempAlertDataSent] (
    [AlertDataSent_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [Session_ID] BIGINT NULL,
    [LongSession_ID] BIGINT NULL,
    [Severity] INT NULL,
    [AlertData_ID] BIGINT NULL,
    [Disallowed] BIT NULL,
    [UpdateTime] DATETIME NULL
)
GO

CREATE TABLE [dbo].[TempGlobalGamings] (
    [GlobalGaming_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [Readtime] DATETIME NULL,
    [RecordedDateTime] DATETIME NULL,
    [TicketCommand] NVARCHAR(255) NULL,
    [TicketOutDateTime] DATETIME NULL,
    [TicketOutBarcode] NVARCHAR(255) NULL,
    [TicketOutMachineNo] NVARCHAR(255) NULL,
    [TicketOutGMID] NVARCHAR(255) NULL,
    [TicketOutAmount] BIGINT NULL,
    [TicketinMachineNo] NVARCHAR(255) NULL,
    [TicketInGMID] NVARCHAR(255) NULL,
    [TicketInDateTime] DATETIME NULL,
    [TicketInMeter] BIGINT NULL,
    [CrtId] INT NULL,
    [CrtPaidAmount] BIGINT NULL,
    [ScannedDateTime] DATETIME NULL,
    [Cmd] INT NULL,
    [VenueId] NVARCHAR(255) NULL,
    [MeterData_IDIn] BIGINT NULL,
    [MeterData_IDOut] BIGINT NULL,
    [BothFound] BIT NULL,
    [TicketInDelaySeconds] FLOAT NULL,
    [TicketOutDelaySeconds] FLOAT NULL,
    [MemberId] NVARCHAR(255) NULL,
    [MemberName] NVARCHAR(255) NULL
)
GO

CREATE TABLE [dbo].[TempJackpots] (
    [Jackpot_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [Jackpot] BIGINT NULL,
    [HitIncrement] BIGINT NULL,
    [UpdateTime] DATETIME NULL,
    [EGMJackpotLevel_ID] INT NULL,
    [ReadTime] DATETIME NULL,
    [EGM_ID] INT NULL
)
GO

CREATE TABLE [dbo].[TempMembers] (
    [TempMember_ID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [MemberId] NVARCHAR(255) NULL,
    [Member_Name] NVARCHAR(255) NULL,
    [TimeAdded] DATETIME NULL,
    [Site_ID] INT NULL,
    [BCC] INT NULL,
    [CardInOut] SMALLINT NULL,
    [TimeLastUpdate] DATETIME NULL
)
GO

CREATE TABLE [dbo].[TempMemberSessions] (
    [MemberSession_ID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [TempMember_ID] BIGINT NULL,
    [MemberId] NVARCHAR(255) NULL,
    [CardTimeStart] DATETIME NULL,
    [CardTimeFinish] DATETIME NULL,
    [Cash_In] BIGINT NULL,
    [ElectronicFundsIn] BIGINT NULL,
    [TicketedFundsIn] BIGINT NULL,
    [Funds_Out] BIGINT NULL,
    [Turnover] BIGINT NULL,
    [GameAndSAPWon] BIGINT NULL,
    [WinsMeter] BIGINT NULL,
    [Games_Played] BIGINT NULL,
    [EGM_ID] INT NULL,
    [CardOutTime] DATETIME NULL,
    [LastWatchGroupData_ID] BIGINT NULL,
    [TempMemberOut_ID] BIGINT NULL,
    [LastWGDUpdateTime] DATETIME NULL,
    [Session_ID] BIGINT NULL,
    [MachineId] NVARCHAR(255) NULL,
    [MemberName] NVARCHAR(255) NULL,
    [MovementStatus] INT NULL,
    [MemberData_ID_In] BIGINT NULL,
    [HasLaterCardIn] DATETIME NULL,
    [FirstWatchGroupData_ID] BIGINT NULL,
    [LastCashOut] BIGINT NULL,
    [TicketsOut] BIGINT NULL,
    [MemberData_ID_Out] BIGINT NULL,
    [FirstMeterData_ID] BIGINT NULL,
    [LastMeterData_ID] BIGINT NULL,
    [MeterDataPKS] NVARCHAR(MAX) NULL,
    [TimedOutLowCashable] BIT NULL,
    [LastCashable] BIGINT NULL,
    [LastMemberFundsOut] BIGINT NULL,
    [OverrideFundsInCheck] BIT NULL,
    [FirstUpdateTime] DATETIME NULL
)
GO

CREATE TABLE [dbo].[TempMemDatas] (
    [TempMemData_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [EGM_ID] INT NULL,
    [TempMember_ID] INT NULL,
    [NotifyType] INT NULL,
    [Session_ID] BIGINT NULL,
    [TimeCreated] DATETIME NULL,
    [ReadTime] DATETIME NULL,
    [MemberData_ID] BIGINT NULL,
    [MemberSession_ID] BIGINT NULL,
    [MeterData_ID] BIGINT NULL,
    [MemberId] NVARCHAR(255) NULL,
    [MemberName] NVARCHAR(255) NULL,
    [SyncComplete] BIT NULL
)
GO

CREATE TABLE [dbo].[TempMemSessionDatas] (
    [MemSessionData_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [TempMemberSession_ID] INT NULL,
    [Cash_In] BIGINT NULL,
    [ElectronicFundsIn] BIGINT NULL,
    [TicketedFundsIn] BIGINT NULL,
    [Funds_Out] BIGINT NULL,
    [Turnover] BIGINT NULL,
    [GameAndSAPWon] BIGINT NULL,
    [WinsMeter] BIGINT NULL,
    [Games_Played] BIGINT NULL,
    [WatchGroupData_ID] BIGINT NULL,
    [UpdateTime] DATETIME NULL
)
GO

CREATE TABLE [dbo].[TempSess] (
    [TempSess_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [PrevSession_ID] BIGINT NULL,
    [NextSession_ID] BIGINT NULL,
    [AlertData_ID] BIGINT NULL,
    [FirstUpdate] DATETIME NULL,
    [LastUpdate] DATETIME NULL,
    [FirstNextUpdate] DATETIME NULL,
    [LastPrevUpdate] DATETIME NULL,
    [EGM_ID] INT NULL,
    [Session_ID] BIGINT NULL,
    [MemberData_ID] BIGINT NULL,
    [LinkedTicket] BIGINT NULL,
    [LinkedElectronic] BIGINT NULL,
    [ResetNo] BIGINT NULL,
    [TempMemberData_ID] BIGINT NULL,
    [DormancyTime] DATETIME NULL,
    [PreviousSessions] NVARCHAR(255) NULL,
    [LastReadTime] DATETIME NULL,
    [LongSession_ID] BIGINT NULL,
    [MemberSession_ID] BIGINT NULL
)
GO

CREATE TABLE [dbo].[TempTableDatas] (
    [TempTableData_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [TimeLastDelete] DATETIME NULL,
    [LastMemberReadTime] DATETIME NULL,
    [LastSession_ID] BIGINT NULL,
    [LastWGDUpdateTime] DATETIME NULL,
    [LastWGDCreationUpdateTime] DATETIME NULL
)
GO

CREATE TABLE [dbo].[TempWGDatas] (
    [TempWGData_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [EGM_ID] INT NULL,
    [Cash_In] BIGINT NULL,
    [ElectronicFundsIn] BIGINT NULL,
    [TicketedFundsIn] BIGINT NULL,
    [Turnover] BIGINT NULL,
    [GameAndSAPWon] BIGINT NULL,
    [Session_ID] BIGINT NULL,
    [Cashable] BIGINT NULL,
    [ResetNo] BIGINT NULL,
    [UpdateTime] DATETIME NULL,
    [WatchGroupData_ID] BIGINT NULL,
    [LongSession_ID] BIGINT NULL,
    [TicketsOut] BIGINT NULL,
    [Funds_Out] BIGINT NULL,
    [WinsMeter] BIGINT NULL,
    [Message_ID] BIGINT NULL,
    [Games_Played] BIGINT NULL,
    [MemberData_ID] BIGINT NULL,
    [MemberSession_ID] BIGINT NULL,
    [IsTestData] BIT NULL,
    [PreviousWGD_ID] BIGINT NULL,
    [MatchedFundInWGD_ID] BIGINT NULL,
    [MeterData_ID] BIGINT NULL
)
GO

CREATE TABLE [dbo].[TestWGDatas] (
    [TestWGData_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [Cash_In] BIGINT NULL,
    [ElectronicFundsIn] BIGINT NULL,
    [TicketedFundsIn] BIGINT NULL,
    [Funds_Out] BIGINT NULL,
    [Turnover] BIGINT NULL,
    [GameAndSAPWon] BIGINT NULL,
    [WinsMeter] BIGINT NULL,
    [Cashable] BIGINT NULL,
    [UpdateTime] DATETIME NULL,
    [Games_Played] BIGINT NULL,
    [IsMultiMachine] BIT NULL,
    [LongSession_ID] BIGINT NULL,
    [PSAlert_ID] INT NULL,
    [AlertType] INT NULL
)
GO

CREATE TABLE [dbo].[UnmatchedMeterTickets] (
    [MeterData_ID] BIGINT PRIMARY KEY,
    [ReadTime] DATETIME NULL,
    [UpdateTime] DATETIME NULL,
    [MachineID] NVARCHAR(255) NULL,
    [Debit_Non_Electronic] BIGINT NULL,
    [TicketedFundsIn] BIGINT NULL,
    [egmElectronicId] NVARCHAR(255) NULL,
    [EGM_ID] INT NULL,
    [WatchGroupData_ID] BIGINT NULL
)
GO

CREATE TABLE [dbo].[UnMatchedTickets] (
    [GlobalGaming_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [Readtime] DATETIME NULL,
    [RecordedDateTime] DATETIME NULL,
    [TicketOutDateTime] DATETIME NULL,
    [TicketOutBarcode] NVARCHAR(255) NULL,
    [TicketOutMachineNo] NVARCHAR(255) NULL,
    [TicketOutGMID] NVARCHAR(255) NULL,
    [TicketOutAmount] BIGINT NULL,
    [TicketinMachineNo] NVARCHAR(255) NULL,
    [TicketInGMID] NVARCHAR(255) NULL,
    [TicketInDateTime] DATETIME NULL,
    [TicketInMeter] BIGINT NULL,
    [CrtId] INT NULL,
    [CrtPaidAmount] BIGINT NULL,
    [ScannedDateTime] DATETIME NULL,
    [Cmd] SMALLINT NULL,
    [VenueId] NVARCHAR(255) NULL,
    [MeterData_IDIn] BIGINT NULL,
    [MeterData_IDOut] BIGINT NULL,
    [BothFound] BIT NULL
)
GO

CREATE TABLE [dbo].[VenueSettings] (
    [VenueSettings_ID] INT IDENTITY(1,1) PRIMARY KEY,
    [LastRecordedTime] DATETIME NULL,
    [MaxTicketDelaySecs] FLOAT NULL,
    [MinTicketReadSecs] FLOAT NULL,
    [MaxTicketUpdateSecs] FLOAT NULL,
    [MinTicketUpdateSecs] FLOAT NULL,
    [StopTicketImport] BIT NULL
)
GO

CREATE TABLE [dbo].[WatchGroupDatas] (
    [WatchGroupData_ID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [EGM_ID] INT NULL,
    [Cash_In] BIGINT NULL,
    [ElectronicFundsIn] BIGINT NULL,
    [TicketedFundsIn] BIGINT NULL,
    [Turnover] BIGINT NULL,
    [GameAndSAPWon] BIGINT NULL,
    [WinsMeter] BIGINT NULL,
    [Cashable] BIGINT NULL,
    [UpdateTime] DATETIME NULL,
    [Message_ID] BIGINT NULL,
    [ResetNo] BIGINT NULL,
    [Session_ID] BIGINT NULL,
    [MemberSession_ID] BIGINT NULL,
    [PreviousWGD_ID] BIGINT NULL,
    [LongSession_ID] BIGINT NULL,
    [TicketsOut] BIGINT NULL,
    [MemberData_ID] BIGINT NULL,
    [MatchedFundInWGD_ID] BIGINT NULL,
    [MeterData_ID] BIGINT NULL,
    [Funds_Out] BIGINT NULL,
    [Games_Played] BIGINT NULL
)
GO
