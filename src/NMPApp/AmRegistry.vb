' Exposes the application's settings as typed properties over values under the local machine
' registry; most getters read one named value with a built-in default, and each setter writes its
' value straight back. AmRegistry and its nested DataBaseSettings, ILGASettings and
' SiteConfigSettings inherit their read and write helpers from RegAccessLocalMachine and choose
' their subkey by overriding RegPath. The classes under TicketDBConnections carry their own Read
' and Write over Microsoft.Win32.Registry instead. ILGASettings also holds the threshold
' arithmetic that decides whether a fund holder's figures should raise an alert, and
' SiteConfigSettings builds the header text used in alert emails and file names. The ticket
' classes can copy their values into plain TempData or Condata objects, and the EBET snapshot can
' be written back.
Imports CR
Imports NMPApp.Misc
Imports NMPApp.Report
Imports CR.DateFMT
Imports CR.ExtensionMethods
Imports CR.Connections
Imports TComSettings.Sock

''' <summary>
''' Top-level settings live directly under RegPath, and each nested settings class reads from its
''' own subkey below it. Callers reach this class's values through the shared Inst rather than
''' constructing it.
''' </summary>
Public Class AmRegistry
    Inherits MivaLio.Reg.RegAccessLocalMachine
    Implements IServerSettings

    ''' <summary>
    ''' A single shared instance created with the class; DataBaseSettings has its own Inst, while
    ''' ILGASettings and SiteConfigSettings have none and are constructed where they are used.
    ''' </summary>
    Public Shared ReadOnly Property Inst As New AmRegistry

    Public ReadOnly Property MessageTimeFrequency As String
        Get
            ' Display text built from the stored value; with nothing stored, the default 40 gives
            ' "One per 40 reads".
            Return "One per " & MessagelogTimeFrequency.ToString & " reads"
        End Get
    End Property


    Public ReadOnly Property TimeoutSecondsDisplay As String
        Get
            ' With nothing stored, the default gives "120 seconds".
            Return TimeoutSeconds.ToString & " seconds"
        End Get
    End Property

    ''' <summary>
    ''' Timeout in seconds, default 120; it is a separate stored value from TimeoutMS, so changing
    ''' one does not change the other.
    ''' </summary>
    Public Property TimeoutSeconds As Long
        Get
            Return ReadLong(120, NameOf(TimeoutSeconds))
        End Get
        Set(ByVal value As Long)
            Write(value, NameOf(TimeoutSeconds))
            ' This setter and the MessagelogTimeFrequency setter are the only ones here that call
            ' OnValueChanged; the other setters write without notifying. The write comes first, so
            ' a listener that reads the property back sees the new value.
            OnValueChanged(NameOf(TimeoutSeconds))
        End Set
    End Property

    Public Property MessagelogTimeFrequency As Long
        Get
            Return ReadLong(40, NameOf(MessagelogTimeFrequency))
        End Get
        Set(ByVal value As Long)
            Write(value, NameOf(MessagelogTimeFrequency))
            ' Notifies after the write, in the same order as TimeoutSeconds.
            OnValueChanged(NameOf(MessagelogTimeFrequency))
        End Set
    End Property

    ''' <summary>
    ''' The last member session the service's old-member-session fixer has mended; it goes on after it.
    ''' </summary>
    Public Property LastMemberSessionIdFixed As Long
        Get
            Return ReadLong(0, NameOf(LastMemberSessionIdFixed))
        End Get
        Set(ByVal value As Long)
            Write(value, NameOf(LastMemberSessionIdFixed))
        End Set
    End Property

    Public Property AMLReportStyle As AMLReportStyles
        Get
            ' Falls back to NewMoreModern when no style has been stored.
            Return ReadEnum(Of AMLReportStyles)(AMLReportStyles.NewMoreModern, NameOf(AMLReportStyle))
        End Get
        Set(ByVal value As AMLReportStyles)
            Write(value, NameOf(AMLReportStyle))
        End Set
    End Property

    Public Property UseAmlFundsoutAlerts As Boolean
        Get
            Return ReadBool(True, NameOf(UseAmlFundsoutAlerts))
        End Get
        Set(ByVal value As Boolean)
            Write(value, NameOf(UseAmlFundsoutAlerts))
        End Set
    End Property

    Public Property DemoMode As Boolean
        Get
            Return ReadBool(False, NameOf(DemoMode))
        End Get
        Set(ByVal value As Boolean)
            Write(value, NameOf(DemoMode))
        End Set
    End Property

    Public Property CardMatchingType As CardMatchingTypes
        Get
            ' Falls back to UseElectronicandNonElectronicAllAmounts when nothing has been stored.
            Return ReadEnum(Of CardMatchingTypes)(CardMatchingTypes.UseElectronicandNonElectronicAllAmounts, NameOf(CardMatchingType))
        End Get
        Set(ByVal value As CardMatchingTypes)
            Write(value, NameOf(CardMatchingType))
        End Set
    End Property

    Public Property BuidNewMeterDataTables As Boolean
        Get
            Return ReadBool(True, NameOf(BuidNewMeterDataTables))
        End Get
        Set(ByVal value As Boolean)
            Write(value, NameOf(BuidNewMeterDataTables))
        End Set
    End Property

    Public Property LinkFileRemoteDirectory As String
        Get
            ' The fixed path is used only when no directory has been stored under this name.
            Return ReadString("B:\RowanDebug\LinkSpecs", NameOf(LinkFileRemoteDirectory))
        End Get
        Set(ByVal value As String)
            Write(value, NameOf(LinkFileRemoteDirectory))
        End Set
    End Property

    Public Property EGMFileRemoteDirectory As String
        Get
            ' The fixed path is used only when no directory has been stored under this name.
            Return ReadString("B:\RowanDebug\Configs", NameOf(EGMFileRemoteDirectory))
        End Get
        Set(ByVal value As String)
            Write(value, NameOf(EGMFileRemoteDirectory))
        End Set
    End Property

    Public Property ServiceName As String
        Get
            Return ReadString("SelteTo Service", NameOf(ServiceName))
        End Get
        Set(ByVal value As String)
            Write(value, NameOf(ServiceName))
        End Set
    End Property

    Public Property ApplicationName As String
        Get
            Return ReadString("SelteTo", NameOf(ApplicationName))
        End Get
        Set(ByVal value As String)
            Write(value, NameOf(ApplicationName))
        End Set
    End Property

    Public Property VenuePrefix As String
        Get
            Return ReadString("nsw-", NameOf(VenuePrefix))
        End Get
        Set(ByVal value As String)
            Write(value, NameOf(VenuePrefix))
        End Set
    End Property

    Public Property LogRead As Boolean
        Get
            Return ReadBool(False, NameOf(LogRead))
        End Get
        Set(ByVal value As Boolean)
            Write(value, NameOf(LogRead))
        End Set

    End Property

    Public Property EnablePlayerTrax As Boolean
        Get
            Return ReadBool(True, NameOf(EnablePlayerTrax))
        End Get
        Set(ByVal value As Boolean)
            Write(value, NameOf(EnablePlayerTrax))
        End Set
    End Property

    Public Property MemberDataChecked As Boolean
        Get
            Return ReadBool(False, NameOf(MemberDataChecked))
        End Get
        Set(ByVal value As Boolean)
            Write(value, NameOf(MemberDataChecked))
        End Set
    End Property
    ''' <summary>
    ''' Builds on DocumentPath, so reading it creates the Docs folder but not the Layouts folder
    ''' beneath it.
    ''' </summary>
    Public ReadOnly Property LayoutPath As String
        Get
            Return DocumentPath & "\Layouts"
        End Get
    End Property

    ''' <summary>
    ''' Places the Docs folder under LogFilePath, or under the application's own folder when no log
    ''' path is stored, and makes sure that folder exists before returning it.
    ''' </summary>
    Public ReadOnly Property DocumentPath As String
        Get
            Dim pt As String = LogFilePath
            ' LogFilePath defaults to an empty string, so an unset log path lands here and the
            ' executable's directory is used instead.
            If pt = "" Then pt = My.Application.Info.DirectoryPath
            Dim docsPath = IO.Path.Combine(pt, "Docs")
            ' Directory.CreateDirectory does nothing when the folder already exists, so every read
            ' guarantees the folder is present; it throws if the folder cannot be created, for
            ' example when the path is not writable.
            IO.Directory.CreateDirectory(docsPath)
            Return docsPath
        End Get
    End Property


    Public Property LogFilePath As String
        Get
            Return ReadString("", NameOf(LogFilePath))
        End Get
        Set(ByVal value As String)
            Write(value, NameOf(LogFilePath))
        End Set
    End Property

    ''' <summary>
    ''' Root subkey for every AmRegistry value; the nested settings classes override this with
    ''' subkeys below it.
    ''' </summary>
    Protected Overrides ReadOnly Property RegPath As String
        Get
            Return "SOFTWARE\\ValraNia"
        End Get
    End Property


    Public Property TestDocPath As String
        Get
            Return ReadString("", NameOf(TestDocPath))
        End Get
        Set(ByVal value As String)
            Write(value, NameOf(TestDocPath))
        End Set
    End Property

    ''' <summary>
    ''' ListeningPort, IPAddress, TimeoutMS, Name and ReceiveBuffLen implement IServerSettings, so
    ''' this instance can be passed to code that takes server settings through that interface. The
    ''' default port is 2346.
    ''' </summary>
    Property ListeningPort As Integer Implements IServerSettings.ListeningPort
        Get
            Return ReadInt(2346, NameOf(ListeningPort))
        End Get
        Set(value As Integer)
            Write(value, NameOf(ListeningPort))
        End Set
    End Property


    ''' <summary>
    ''' The port of the client file store's HTTP route for the launchers; 0 (unset) leaves it off.
    ''' </summary>
    Public Property ClientStoreHttpPort As Integer
        Get
            Return ReadInt(0, NameOf(ClientStoreHttpPort))
        End Get
        Set(value As Integer)
            Write(value, NameOf(ClientStoreHttpPort))
        End Set
    End Property

    Public Property IPAddress As String Implements IServerSettings.IPAddress
        Get
            Return ReadString("", NameOf(IPAddress))
        End Get
        Set(value As String)
            Write(value, NameOf(IPAddress))
        End Set
    End Property

    Public Property TimeoutMS As Integer Implements IServerSettings.TimeoutMS
        Get
            ' Timeout in milliseconds for the IServerSettings contract, default 10000; it is
            ' stored apart from TimeoutSeconds.
            Return ReadInt(10000, NameOf(TimeoutMS))
        End Get
        Set(value As Integer)
            Write(value, NameOf(TimeoutMS))
        End Set
    End Property

    Public Property Name As String Implements IServerSettings.Name
        Get
            Return ReadString("NmPollme Connection", NameOf(Name))
        End Get
        Set(value As String)
            Write(value, NameOf(Name))
        End Set
    End Property

    Public Property ReceiveBuffLen As Integer Implements IServerSettings.ReceiveBuffLen
        Get
            ' Receive buffer length with a default of 5000 when nothing is stored.
            Return ReadInt(5000, NameOf(ReceiveBuffLen))
        End Get
        Set(value As Integer)
            Write(value, NameOf(ReceiveBuffLen))
        End Set
    End Property


    Public Property ArchivePeriodDays As Integer
        Get
            ' Number of days, default 30, read from the registry on each access.
            Return ReadInt(30, NameOf(ArchivePeriodDays))
        End Get
        Set(ByVal value As Integer)
            Write(value, NameOf(ArchivePeriodDays))
        End Set
    End Property

    ''' <summary>
    ''' Database connection settings stored in the DataBase subkey, exposed through
    ''' IConnectionDataIndexandSQLSVName so connection code can take them directly.
    ''' </summary>
    Public Class DataBaseSettings
        Inherits MivaLio.Reg.RegAccessLocalMachine
        Implements IConnectionDataIndexandSQLSVName

        ''' <summary>
        ''' Shared instance of the database settings, separate from AmRegistry.Inst.
        ''' </summary>
        Public Shared ReadOnly Property Inst As New DataBaseSettings

        Protected Overrides ReadOnly Property RegPath As String
            Get
                Return "SOFTWARE\\ValraNia\\DataBase"
            End Get
        End Property

        Public Property IsMainAppClient As Boolean
            Get
                Return ReadBool(False, NameOf(IsMainAppClient))
            End Get
            Set(ByVal value As Boolean)
                Write(value, NameOf(IsMainAppClient))
            End Set
        End Property

        Public Property SQLServiceName As String Implements IConnectionDataIndexandSQLSVName.SQLServiceName
            Get
                ' Default service name used when none is stored.
                Return ReadString("MSSQL$NOTIFYME", NameOf(SQLServiceName))
            End Get
            Set(value As String)
                Write(value, NameOf(SQLServiceName))
            End Set
        End Property

        Public Overridable Property Database As String Implements IConnectionDataIndexandSQLSVName.Database
            Get
                Return ReadString("ValraNia", NameOf(Database))
            End Get
            Set(value As String)
                Write(value, NameOf(Database))
            End Set
        End Property

        Public Overridable Property CashTaxRootPath As String
            Get
                Return ReadString("", NameOf(CashTaxRootPath))
            End Get
            Set(value As String)
                Write(value, NameOf(CashTaxRootPath))
            End Set
        End Property


        Public Property DSN As String Implements IConnectionDataIndexandSQLSVName.DSN
            Get
                Return ReadString("", NameOf(DSN))
            End Get
            Set(value As String)
                Write(value, NameOf(DSN))
            End Set
        End Property

        Public Property Password As String Implements IConnectionDataIndexandSQLSVName.Password
            Get
                ' Goes through the base class's ReadEncrypted and WriteEncrypted pair, not the
                ' byte-array scheme the ticket classes use, so a value stored one way cannot be
                ' read back the other way.
                Return ReadEncrypted("", NameOf(Password))
            End Get
            Set(value As String)
                WriteEncrypted(value, NameOf(Password))
            End Set
        End Property

        Public Property ServerName As String Implements IConnectionDataIndexandSQLSVName.ServerName
            Get
                Return ReadString("", NameOf(ServerName))
            End Get
            Set(value As String)
                Write(value, NameOf(ServerName))
            End Set
        End Property

        Public Property User_Id As String Implements IConnectionDataIndexandSQLSVName.User_Id
            Get
                ' The registry value is named "UserId", not the property name; the ticket classes
                ' store their user under "User_Id". A rename here would stop existing values from
                ' being found.
                Return ReadString("", "UserId")
            End Get
            Set(value As String)
                Write(value, "UserId")
            End Set
        End Property

        Public Property UseWindowsAuthentication As Boolean Implements IConnectionDataIndexandSQLSVName.UseWindowsAuthentication
            Get
                ' Defaults to SQL authentication (False) when nothing is stored.
                Return ReadBool(False, NameOf(UseWindowsAuthentication))
            End Get
            Set(value As Boolean)
                Write(value, NameOf(UseWindowsAuthentication))
            End Set
        End Property

        ''' <summary>
        ''' Not stored: the getter returns 0 and the setter discards whatever it is given.
        ''' </summary>
        Public Property Index As Integer Implements IConnectionDataIndexandSQLSVName.Index
            Get
                Return 0
            End Get
            Set(value As Integer)

            End Set
        End Property
    End Class


    ''' <summary>
    ''' Alert thresholds kept in the ILGASettings subkey. Every access goes to the registry, and
    ''' Threshold builds its own instance to read them.
    ''' </summary>
    Public Class ILGASettings
        Inherits MivaLio.Reg.RegAccessLocalMachine

        Protected Overrides ReadOnly Property RegPath As String
            Get
                Return "SOFTWARE\\ValraNia\\ILGASettings"
            End Get
        End Property
        Public Property ViewILGAAlerts As Boolean
            Get
                ' Both alert switches default to off.
                Return ReadBool(False, NameOf(ViewILGAAlerts))
            End Get
            Set(ByVal value As Boolean)
                Write(value, NameOf(ViewILGAAlerts))
            End Set
        End Property
        Public Property RaiseIILGAAlerts As Boolean
            Get
                Return ReadBool(False, NameOf(RaiseIILGAAlerts))
            End Get
            Set(ByVal value As Boolean)
                Write(value, NameOf(RaiseIILGAAlerts))
            End Set
        End Property
        Public Property FundsInThreshold As Single
            Get
                ' A funds-in amount, default 500; GetWinPlayPercent and results.ShouldSend both
                ' compare the funds-in figure against it.
                Return ReadSingle(500, NameOf(FundsInThreshold))
            End Get
            Set(ByVal value As Single)
                ' Stored as text via CStr, which formats with the current culture.
                Write(CStr(value), NameOf(FundsInThreshold))
            End Set
        End Property

        Public Property FundsOutPercentageThreshold As Single
            Get
                ' A fraction, default 0.85; the checks use it directly and also use 1 minus it as
                ' the win-play ceiling (0.15 with the default).
                Return ReadSingle(0.85F, NameOf(FundsOutPercentageThreshold))
            End Get
            Set(ByVal value As Single)
                Write(CStr(value), NameOf(FundsOutPercentageThreshold))
            End Set
        End Property


        ''' <summary>
        ''' Returns the win-play ratio only when funds in exceed FundsInThreshold and the ratio
        ''' stays under 1 - FundsOutPercentageThreshold, and returns 0 otherwise.
        ''' </summary>
        Public Function GetWinPlayPercent(ByVal fundsin As Long, turnover As Long, totalwins As Long) As Double
            ' With defaults: fundsin 1000 passes (1000 > 500), while fundsin 400 returns 0 at
            ' once. Because the threshold is at least 0 with the defaults, fundsin 0 never reaches
            ' the division.
            If fundsin > FundsInThreshold Then
                ' VB's / gives a floating result even for Longs. Example: turnover 50 and
                ' totalwins 40 over fundsin 1000 give 0.09, which is kept in a Single.
                Dim ret As Single = (turnover + totalwins) / fundsin
                ' 0.09 < 0.15 returns 0.09; turnover 200 with totalwins 40 gives 0.24, which fails
                ' the test and falls through to 0.
                If ret < 1 - FundsOutPercentageThreshold Then
                    Return ret
                End If
            End If
            Return 0
        End Function

        ''' <summary>
        ''' Wraps the fund holder and these settings so the percentages and the send decision can be
        ''' read from one object.
        ''' </summary>
        Public Function GetResults(ByVal fh As IFundHolder) As results
            Return New results(fh, Me)
        End Function
        ''' <summary>
        ''' Builds a new ILGASettings so it can be called without an instance. With defaults it
        ''' yields "Funds Out Percentage 0.85 Funds In $500.00".
        ''' </summary>
        Public Shared ReadOnly Property Threshold As String
            Get
                Dim sett As New ILGASettings
                Return "Funds Out Percentage " & sett.FundsOutPercentageThreshold.ToString & " Funds In $" & sett.FundsInThreshold.ToString("0.00")
            End Get
        End Property

        ''' <summary>
        ''' Evaluates one fund holder's decimal totals against an ILGASettings instance. The
        ''' win-play ratio is fixed when the object is built, while the funds-out ratio is
        ''' recomputed from the holder on each read.
        ''' </summary>
        Public Class results
            Private _fh As IFundHolder
            Private _sett As ILGASettings
            Private _winplaypercent As Double
            ''' <summary>
            ''' The settings are kept by reference, so ShouldSend compares against thresholds read
            ''' from the registry at the time it is called, while the win-play ratio is taken only
            ''' once, here.
            ''' </summary>
            Sub New(ByVal fundholder As IFundHolder, ByVal sett As ILGASettings)
                _fh = fundholder
                _sett = sett
                ' When funds in are zero or negative, the ratio is left at the Double default of
                ' 0, avoiding a division by zero.
                If _fh.AllFundsInDec > 0 Then
                    _winplaypercent = GetWinPlayPercent(_fh)
                End If
            End Sub

            Public ReadOnly Property WinPlayPercent As Double
                Get
                    Return _winplaypercent
                End Get
            End Property

            Public ReadOnly Property FundsOutPercent As Double
                Get
                    Return GetFundsOutPercent(_fh)
                End Get
            End Property

            ''' <summary>
            ''' Default property of results, so an instance can be indexed directly with a logger.
            ''' It is True only when funds in exceed the threshold, win-play stays under the
            ''' ceiling, and funds out, as a share of funds in, exceed the funds-out threshold.
            ''' </summary>
            Default Public ReadOnly Property ShouldSend(ByVal logger As CR.Logging.LoggingClass) As Boolean
                Get
                    ' With defaults: funds in 1000 > 500, and win-play 0.09 < 0.15, so the
                    ' funds-out check runs.
                    If _fh.AllFundsInDec > _sett.FundsInThreshold AndAlso _winplaypercent < 1 - _sett.FundsOutPercentageThreshold Then
                        Dim pcnt As Double = GetFundsOutPercent(_fh)

                        ' Funds out 900 over funds in 1000 gives 0.9 > 0.85, so the getter returns
                        ' True; funds out 800 gives 0.8 and the getter returns False.
                        If pcnt <> 0 AndAlso pcnt > _sett.FundsOutPercentageThreshold Then
                            Return True
                        End If
                    End If
                    Return False
                End Get
            End Property

            Private Sub Log(ByVal logger As CR.Logging.LoggingClass, ByVal msg As String)
                If (Not logger Is Nothing) Then
                    logger.LogInDebug(msg)
                    logger.LogInDebug(ToString)
                End If
            End Sub
            ''' <summary>
            ''' Funds out as a fraction of all funds in, or 0 when funds in are not positive, so a
            ''' caller never divides by zero.
            ''' </summary>
            Public Shared Function GetFundsOutPercent(ByVal fh As IFundHolder) As Double
                If fh.AllFundsInDec > 0 Then
                    Return fh.FundOutDec / fh.AllFundsInDec
                End If
                Return 0
            End Function
            ''' <summary>
            ''' Turnover plus total wins as a fraction of all funds in, guarded like
            ''' GetFundsOutPercent. For example, (50 + 40) / 1000 = 0.09.
            ''' </summary>
            Public Shared Function GetWinPlayPercent(ByVal fh As IFundHolder) As Double
                If fh.AllFundsInDec > 0 Then
                    Return (fh.TurnoverDec + fh.TotalWinsDec) / fh.AllFundsInDec
                End If
                Return 0
            End Function
            ''' <summary>
            ''' Used for debug logging; it returns an empty string when no fund holder is held.
            ''' </summary>
            Public Overrides Function ToString() As String
                If Not _fh Is Nothing Then
                    Return " funds out dec" & _fh.FundOutDec & " funds in dec " & _fh.AllFundsInDec & " turnover dec " & _fh.TurnoverDec & " totwins dec " & _fh.TotalWinsDec
                End If
                Return ""
            End Function
        End Class

    End Class

    ''' <summary>
    ''' Venue and timing settings under the MachineConfig subkey, plus helpers that prefix alert
    ''' emails and file names with the site identity.
    ''' </summary>
    Public Class SiteConfigSettings
        Inherits MivaLio.Reg.RegAccessLocalMachine

        Protected Overrides ReadOnly Property RegPath As String
            Get
                Return "SOFTWARE\\ValraNia\\MachineConfig"
            End Get
        End Property

        Public Property TicketFundsInDivisorDollars As Single
            Get
                ' Default 5 dollars when nothing is stored; like the other Single and Integer
                ' setters here, the value is written as text via CStr.
                Return ReadSingle(5, NameOf(TicketFundsInDivisorDollars))
            End Get
            Set(ByVal value As Single)
                Write(CStr(value), NameOf(TicketFundsInDivisorDollars))
            End Set
        End Property
        Public Property SearchMinutesForSimilarFunds As Integer
            Get
                Return ReadInt(10, NameOf(SearchMinutesForSimilarFunds))
            End Get
            Set(ByVal value As Integer)
                Write(CStr(value), NameOf(SearchMinutesForSimilarFunds))
            End Set
        End Property

        Public Property SearchVariancePcntForSimilarFunds As Single
            Get
                ' Default 0.02 when nothing is stored.
                Return ReadSingle(0.02F, NameOf(SearchVariancePcntForSimilarFunds))
            End Get
            Set(ByVal value As Single)
                Write(CStr(value), NameOf(SearchVariancePcntForSimilarFunds))
            End Set
        End Property

        Public Property MinimumBalanceBeforeDormant As Single
            Get
                Return ReadSingle(0.2F, NameOf(MinimumBalanceBeforeDormant))
            End Get
            Set(ByVal value As Single)
                Write(CStr(value), NameOf(MinimumBalanceBeforeDormant))
            End Set
        End Property

        Public Property VenueGroup As String
            Get
                Return ReadString("", NameOf(VenueGroup))
            End Get
            Set(ByVal value As String)
                Write(value, NameOf(VenueGroup))
            End Set
        End Property

        ''' <summary>
        ''' Joins today's date with the stored opening time: with the default 8:00 it gives today at
        ''' 08:00. The setter keeps only the time of day and drops the date it is given.
        ''' </summary>
        Public Property SiteOpeningDT As DateTime
            Get
                Return Today + SiteOpeningTime
            End Get
            Set(ByVal value As DateTime)
                SiteOpeningTime = value.TimeOfDay
            End Set
        End Property


        Public Property SiteOpeningTime As TimeSpan
            Get
                ' Defaults to 8:00 when no time is stored.
                Return ReadShortTime(New TimeSpan(8, 0, 0), NameOf(SiteOpeningTime))
            End Get
            Set(ByVal value As TimeSpan)
                WriteShortTime(value, NameOf(SiteOpeningTime))
            End Set
        End Property

        Public Property UpdateTimeInSeconds As Single
            Get
                Return 200
            End Get
            Set(ByVal value As Single)
                Write(CStr(value), NameOf(UpdateTimeInSeconds))
            End Set
        End Property


        Public Property TotalSecondsBeforeRepeatAlert As Integer
            Get
                ' Default 300 seconds when nothing is stored, the same default as
                ' TotalSecondsBeforeDormant; the two are stored separately.
                Return ReadInt(300, NameOf(TotalSecondsBeforeRepeatAlert))
            End Get
            Set(ByVal value As Integer)
                Write(CStr(value), NameOf(TotalSecondsBeforeRepeatAlert))
            End Set
        End Property

        Public Property TotalSecondsBeforeDormant As Integer
            Get
                Return ReadInt(300, NameOf(TotalSecondsBeforeDormant))
            End Get
            Set(ByVal value As Integer)
                Write(CStr(value), NameOf(TotalSecondsBeforeDormant))
            End Set
        End Property

        Public Property ReportMinutesAfterAlert As Integer
            Get
                ' The after and before windows are stored separately, both defaulting to 15
                ' minutes.
                Return ReadInt(15, NameOf(ReportMinutesAfterAlert))
            End Get
            Set(ByVal value As Integer)
                Write(CStr(value), NameOf(ReportMinutesAfterAlert))
            End Set
        End Property

        Public Property ReportMinutesBeforeAlert As Integer
            Get
                Return ReadInt(15, NameOf(ReportMinutesBeforeAlert))
            End Get
            Set(ByVal value As Integer)
                Write(CStr(value), NameOf(ReportMinutesBeforeAlert))
            End Set
        End Property

        Public Property StatisticsDayCount As Integer
            Get
                ' Default of 5 days when nothing is stored.
                Return ReadInt(5, NameOf(StatisticsDayCount))
            End Get
            Set(ByVal value As Integer)
                Write(CStr(value), NameOf(StatisticsDayCount))
            End Set
        End Property

        Public Property AverageFundsInTurnover As Single
            Get
                Return ReadSingle(0.9F, NameOf(AverageFundsInTurnover))
            End Get
            Set(ByVal value As Single)
                Write(CStr(value), NameOf(AverageFundsInTurnover))
            End Set
        End Property

        Public Property SiteName() As String
            Get
                Return ReadString("", NameOf(SiteName))
            End Get
            Set(ByVal value As String)
                Write(value, NameOf(SiteName))
            End Set
        End Property

        Public Property VenueId() As String
            Get
                Return ReadString("", NameOf(VenueId))
            End Get
            Set(ByVal value As String)
                Write(value, NameOf(VenueId))
            End Set
        End Property

        ''' <summary>
        ''' Four CRLF-terminated lines: site name, venue id, the machine's electronic id, and the
        ''' update time from GetLongDate. For example, site "Club", venue "V1" and id "E7" give
        ''' "Club", "VenueId  V1", "GMID E7" and then the date line.
        ''' </summary>
        Public Function GetEmailFooterStart(ByVal at As AlertdataType, updatetime As DateTime, egmElectronicId As String) As String
            Dim v = SiteName & vbCrLf
            v &= "VenueId  " & VenueId & vbCrLf
            v &= "GMID " & egmElectronicId & vbCrLf
            v &= GetLongDate(updatetime) & vbCrLf

            Return v
        End Function

        ''' <summary>
        ''' One space-separated line: for site "Club", venue "V1" and id "E7" it reads "Club V1 GMID
        ''' E7 " followed by the time from GetFiledateTimeWithSeconds.
        ''' </summary>
        Public Function GetEmailSubjectStart(ByVal at As AlertdataType, updatetime As DateTime, egmElectronicId As String) As String
            Dim v = SiteName & " " & VenueId & " "
            v &= "GMID " & egmElectronicId & " "
            v &= GetFiledateTimeWithSeconds(updatetime)
            Return v
        End Function

        ''' <summary>
        ''' Underscore-joined name stem with no extension: venue "V1" and id "E7" give "V1_E7_"
        ''' followed by the GetFiledateTimeWithSeconds text. An empty VenueId leaves the stem
        ''' starting with "_".
        ''' </summary>
        Public Function GetStartFileName(ByVal at As AlertdataType, updatetime As DateTime, egmElectronicId As String) As String
            Dim v = VenueId & "_"
            v &= egmElectronicId & "_"
            v &= GetFiledateTimeWithSeconds(updatetime)
            Return v
        End Function

    End Class

    ''' <summary>
    ''' Container for the ticket-database connection settings, which use their own registry access
    ''' rather than RegAccessLocalMachine.
    ''' </summary>
    Public Class TicketDBConnections

        ''' <summary>
        ''' Overrides RegistryKey, so both its own values and every connection value inherited from
        ''' TicketSetttingsbase (site name, password, user, server, database) live in the EBET
        ''' subkey.
        ''' </summary>
        Public Class EBetSettings
            Inherits TicketSetttingsbase

            Public Property LastAuditId As Long
                Get
                    ' Read returns Object and the result is converted to Long on return.
                    ' RegistrySetValue stores a Long as a string value, since only Int32 is
                    ' written as a DWORD, and the conversion turns it back.
                    Return Read(0, NameOf(LastAuditId))
                End Get
                Set(value As Long)
                    Write(value, NameOf(LastAuditId))
                End Set
            End Property
            Protected Overrides ReadOnly Property RegistryKey As String
                Get
                    ' Redirects every inherited Read and Write to the EBET subkey.
                    Return "SOFTWARE\\ValraNia\\TicketDBConnections\\EBET"
                End Get
            End Property

            Public Property SaveEbetObjects As Boolean
                Get
                    Return Read(True, NameOf(SaveEbetObjects))
                End Get
                Set(value As Boolean)
                    Write(value, NameOf(SaveEbetObjects))
                End Set
            End Property

            Public Property StoredProcedureEventCodes As String
                Get
                    ' Read and written as a single string; no splitting happens here.
                    Return Read("190,68", NameOf(StoredProcedureEventCodes))
                End Get
                Set(value As String)
                    Write(value, NameOf(StoredProcedureEventCodes))
                End Set
            End Property

            Public Property VenueId As String
                Get
                    Return Read("nsw-123456", NameOf(VenueId))
                End Get
                Set(value As String)
                    Write(value, NameOf(VenueId))
                End Set
            End Property
            ''' <summary>
            ''' Copies the connection values through GetTempData, then adds the EBET fields,
            ''' producing a detached snapshot that no longer touches the registry.
            ''' </summary>
            Public Function GetTempPropdata() As tmd
                Dim ret = GetTempData(Of tmd)()
                ret.LastAuditId = LastAuditId
                ret.VenueId = VenueId
                ret.StoredProcedureEventCodes = StoredProcedureEventCodes
                ret.SaveEbetObjects = SaveEbetObjects
                Return ret
            End Function

            ''' <summary>
            ''' Plain snapshot of EBetSettings; changing its properties has no effect until SaveMe
            ''' is called.
            ''' </summary>
            Public Class tmd
                Inherits TicketSetttingsbase.TempData
                Public Property LastAuditId As Long
                Public Property VenueId As String
                Public Property StoredProcedureEventCodes As String
                Public Property SaveEbetObjects As Boolean
                ''' <summary>
                ''' Save builds a fresh EBetSettings and writes the connection fields. Each
                ''' assignment below then writes one EBET value to the registry at once, so a
                ''' failure partway leaves the earlier values already stored.
                ''' </summary>
                Public Sub SaveMe()
                    Dim ebs = Save(Of EBetSettings)()
                    ebs.SaveEbetObjects = SaveEbetObjects
                    ebs.LastAuditId = LastAuditId
                    ebs.VenueId = VenueId
                    ebs.StoredProcedureEventCodes = StoredProcedureEventCodes
                End Sub
            End Class

        End Class

        ''' <summary>
        ''' Base for ticket connection settings. Each property goes straight to the LocalMachine
        ''' subkey named by RegistryKey through Read and Write, and it implements IConnectionData so
        ''' an instance can be used as connection details.
        ''' </summary>
        Public Class TicketSetttingsbase
            Implements IConnectionData
            Public Property SiteName As String
                Get
                    Return Read("Sint", NameOf(SiteName))
                End Get
                Set(value As String)
                    Write(value, NameOf(SiteName))
                End Set
            End Property
            Protected Overridable ReadOnly Property RegistryKey As String
                Get
                    ' The default subkey is the same literal GobalGamingSettings uses, so a plain
                    ' TicketSetttingsbase and GobalGamingSettings read and write the same values.
                    Return "SOFTWARE\\ValraNia\\TicketDBConnections\\GobalGaming" 'Legacy reasons
                End Get
            End Property
            ''' <summary>
            ''' When KeyName is omitted, CallerMemberName fills in the calling member's name; every
            ''' call here passes NameOf explicitly anyway.
            ''' </summary>
            Protected Overridable Function Read(ByVal defaultval As Object, <System.Runtime.CompilerServices.CallerMemberName> Optional ByVal KeyName As String = Nothing) As Object
                Dim retval As Object = Nothing
                Try
                    ' CreateSubKey opens the key for writing, creating it if needed. If that
                    ' throws, for example when write access is denied, the read is retried
                    ' read-only.
                    retval = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(RegistryKey).GetValue(KeyName)
                Catch ex As Exception
                    Try
                        ' OpenSubKey returns Nothing for a missing key, so GetValue then throws
                        ' and is caught, leaving retval as Nothing.
                        retval = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegistryKey, False).GetValue(KeyName)
                    Catch ex2 As Exception
                        'Do nothing
                    End Try
                End Try
                ' A missing value returns the default. An empty string is returned as is, unlike
                ' in GobalGamingSettings.
                If retval Is Nothing Then Return defaultval
                If retval Is Nothing Then Return defaultval
                Return retval
            End Function

            ''' <summary>
            ''' Has no fallback: any registry failure, such as lacking write access, propagates to
            ''' the caller.
            ''' </summary>
            Protected Overridable Sub Write(ByVal value As Object, <System.Runtime.CompilerServices.CallerMemberName> Optional ByVal KeyName As String = Nothing)
                Microsoft.Win32.Registry.LocalMachine.CreateSubKey(RegistryKey).SetValue(KeyName, value)
            End Sub

            ''' <summary>
            ''' Kept as an encrypted byte array that uses SiteName on both the encrypting and the
            ''' decrypting side, so the stored SiteName must be in place before a password is
            ''' written or read.
            ''' </summary>
            Public Property Password As String Implements IConnectionData.Password
                Get
                    ' A Byte() passed to SetValue is stored as a binary value, and GetValue
                    ' returns it as a Byte() again, which this cast relies on. An unset value
                    ' comes back as Nothing and yields "".
                    Dim pw = CType(Read(Nothing, NameOf(Password)), Byte())

                    If pw IsNot Nothing Then
                        Return MivaLio.Encryption.FancyCrypt.DecryptAsString(pw, SiteName)
                    End If
                    Return ""
                End Get
                Set(ByVal value As String)
                    ' Encrypts with the SiteName currently stored, so writing SiteName afterwards
                    ' changes the value that the getter passes to DecryptAsString.
                    Dim pw = MivaLio.Encryption.FancyCrypt.EncryptStringToBytes(value, SiteName)
                    Write(pw, NameOf(Password))
                End Set
            End Property

            Public Property UseWindowsAuthentication As Boolean Implements IConnectionData.UseWindowsAuthentication
                Get
                    ' Windows authentication is fixed off; assignments are discarded.
                    Return False
                End Get
                Set(ByVal value As Boolean)

                End Set
            End Property

            Public Property User_Id As String Implements IConnectionData.User_Id
                Get
                    ' Stored under "User_Id", unlike DataBaseSettings, which uses "UserId".
                    Return Read("selteto", NameOf(User_Id))
                End Get
                Set(ByVal value As String)
                    Write(value, NameOf(User_Id))
                End Set
            End Property

            Public Property ServerName As String Implements IConnectionData.ServerName
                Get
                    Return Read("10.0.77.119\sqlexpress", NameOf(ServerName))
                End Get
                Set(ByVal value As String)
                    Write(value, NameOf(ServerName))
                End Set
            End Property

            Public Property Database As String Implements IConnectionData.Database
                Get
                    Return Read("CCU6DATA", NameOf(Database))
                End Get
                Set(ByVal value As String)
                    Write(value, NameOf(Database))
                End Set
            End Property

            Public Property DSN As String Implements IConnectionData.DSN
                Get
                    ' DSN is not stored: the getter returns "" and assignments are discarded.
                    Return ""
                End Get
                Set(ByVal value As String)

                End Set
            End Property

            ''' <summary>
            ''' Creates the requested snapshot type and copies the current registry values into it.
            ''' Reading Password here decrypts it, so the snapshot holds plain text.
            ''' </summary>
            Public Overridable Function GetTempData(Of t As {New, AmRegistry.TicketDBConnections.TicketSetttingsbase.TempData})() As t
                Dim ret As t = Activator.CreateInstance(Of t)()
                ret.Password = Password
                ret.User_Id = User_Id
                ret.UseWindowsAuthentication = False
                ret.ServerName = ServerName
                ret.Database = Database
                ret.SiteName = SiteName
                ret.DSN = ""
                Return ret
            End Function
            ''' <summary>
            ''' Detached IConnectionData holder with auto-properties. Save, reachable from
            ''' subclasses such as tmd, writes it back through a fresh settings object of the given
            ''' type.
            ''' </summary>
            Public Class TempData
                Implements IConnectionData

                Public Property SiteName As String

                Public Property Password As String Implements IConnectionData.Password

                ''' <summary>
                ''' Fixed to False; the setter discards its value.
                ''' </summary>
                Public Property UseWindowsAuthentication As Boolean Implements IConnectionData.UseWindowsAuthentication
                    Get
                        Return False
                    End Get
                    Set(ByVal value As Boolean)
                    End Set
                End Property


                Public Property User_Id As String Implements IConnectionData.User_Id

                Public Property ServerName As String Implements IConnectionData.ServerName

                Public Property Database As String Implements IConnectionData.Database

                Public Property DSN As String Implements IConnectionData.DSN

                ''' <summary>
                ''' Each assignment goes through a property setter on the new settings object and so
                ''' writes to the registry immediately.
                ''' </summary>
                Protected Overridable Function Save(Of t As {New, AmRegistry.TicketDBConnections.TicketSetttingsbase})() As t
                    Dim ret As t = Activator.CreateInstance(Of t)()
                    ' SiteName is written before Password because the Password setter encrypts
                    ' using the SiteName it reads back from the registry.
                    ret.SiteName = SiteName
                    ret.Password = Password
                    ret.User_Id = User_Id
                    ret.UseWindowsAuthentication = False
                    ret.ServerName = ServerName
                    ret.Database = Database
                    ret.DSN = ""
                    Return ret
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Standalone version of the base class's connection settings, with its subkey fixed in
        ''' Read and Write rather than taken from an overridable property; it shares the same
        ''' registry values as a plain TicketSetttingsbase.
        ''' </summary>
        Public Class GobalGamingSettings
            Implements IConnectionData

            Public Property SiteName As String
                Get
                    Return Read("Sint", NameOf(SiteName))
                End Get
                Set(value As String)
                    Write(value, NameOf(SiteName))
                End Set
            End Property
            Protected Overridable Function Read(ByVal defaultval As Object, <System.Runtime.CompilerServices.CallerMemberName> Optional ByVal KeyName As String = Nothing) As Object
                Dim retval As Object = Nothing
                Try
                    retval = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\\ValraNia\\TicketDBConnections\\GobalGaming").GetValue(KeyName)
                Catch ex As Exception
                    Try
                        retval = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\ValraNia\\TicketDBConnections\\GobalGaming", False).GetValue(KeyName)
                    Catch ex2 As Exception
                        'Do nothing
                    End Try
                End Try
                If retval Is Nothing Then Return defaultval
                ' Unlike TicketSetttingsbase.Read, an empty string is treated like a missing value
                ' and replaced by the default, so an emptied SiteName reads back as the default.
                If TypeOf retval Is String AndAlso CStr(retval) = "" Then Return defaultval
                Return retval
            End Function

            Protected Overridable Sub Write(ByVal value As Object, <System.Runtime.CompilerServices.CallerMemberName> Optional ByVal KeyName As String = Nothing)
                Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\\ValraNia\\TicketDBConnections\\GobalGaming").SetValue(KeyName, value)
            End Sub

            Public Property Password As String Implements IConnectionData.Password
                Get

                    ' Expects the binary value written by the setter; when it is unset, Read
                    ' returns the Nothing default and the getter gives "".
                    Dim pw() As Byte = CType(Read(Nothing, NameOf(Password)), Byte())

                    If pw IsNot Nothing Then
                        Return MivaLio.Encryption.FancyCrypt.DecryptAsString(pw, SiteName)
                    End If
                    Return ""
                End Get
                Set(ByVal value As String)
                    ' Encrypts using the currently stored SiteName, the same pairing the getter
                    ' uses to decrypt.
                    Dim pw As Byte() = MivaLio.Encryption.FancyCrypt.EncryptStringToBytes(value, SiteName)
                    Write(pw, NameOf(Password))
                End Set
            End Property

            Public Property UseWindowsAuthentication As Boolean Implements IConnectionData.UseWindowsAuthentication
                Get
                    Return False
                End Get
                Set(ByVal value As Boolean)

                End Set
            End Property


            Public Property User_Id As String Implements IConnectionData.User_Id
                Get
                    Return Read("selteto", NameOf(User_Id))
                End Get
                Set(ByVal value As String)
                    Write(value, NameOf(User_Id))
                End Set
            End Property

            Public Property ServerName As String Implements IConnectionData.ServerName
                Get
                    Return Read("10.0.77.119\sqlexpress", NameOf(ServerName))
                End Get
                Set(ByVal value As String)
                    Write(value, NameOf(ServerName))
                End Set
            End Property

            Public Property Database As String Implements IConnectionData.Database
                Get
                    Return Read("CCU6DATA", NameOf(Database))
                End Get
                Set(ByVal value As String)
                    Write(value, NameOf(Database))
                End Set
            End Property

            Public Property DSN As String Implements IConnectionData.DSN
                Get
                    Return ""
                End Get
                Set(ByVal value As String)

                End Set
            End Property

            ''' <summary>
            ''' Copies the connection values into a detached Condata. SiteName is not copied, since
            ''' Condata has no such property, and the password comes out decrypted.
            ''' </summary>
            Public Function getConData() As Condata
                Dim ret As New Condata
                ret.Password = Password
                ret.User_Id = User_Id
                ret.UseWindowsAuthentication = False
                ret.ServerName = ServerName
                ret.Database = Database
                ret.DSN = ""
                Return ret

            End Function
            ''' <summary>
            ''' Plain IConnectionData holder that getConData fills; it has no link back to the
            ''' registry.
            ''' </summary>
            Public Class Condata
                Implements IConnectionData

                Public Property Password As String Implements IConnectionData.Password

                Public Property UseWindowsAuthentication As Boolean Implements IConnectionData.UseWindowsAuthentication
                    Get
                        Return False
                    End Get
                    Set(ByVal value As Boolean)
                    End Set
                End Property

                Public Property User_Id As String Implements IConnectionData.User_Id

                Public Property ServerName As String Implements IConnectionData.ServerName

                Public Property Database As String Implements IConnectionData.Database

                Public Property DSN As String Implements IConnectionData.DSN
            End Class
        End Class

    End Class

End Class
