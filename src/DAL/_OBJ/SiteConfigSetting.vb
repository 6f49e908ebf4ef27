' Holds one site's configuration settings as a persisted record, with defaults for each setting
' and helpers that turn those settings into time windows, timeouts and alert decisions. The record
' is saved through the shared settings service, either whole, one property at a time, or as a list
' of properties. The nested property-name list supplies the strings that the partial saves take.
' Several helpers work from the site's opening time and the reset time derived from it. An
' authorisation code is kept only as encrypted bytes and is read or written through a string
' property that encrypts or decrypts on each access.
Imports MivaLio.Encryption
Imports System.ComponentModel.DataAnnotations
Imports NMPApp.PlaySafe

Namespace OBJ
  Public Class SiteConfigSetting
    Inherits SQLLib.SqlObject
    Implements MivaLio.Encryption.ISiteNameHolder

    ''' <summary>
    ''' Created on first read of Prop and then shared by all instances.
    ''' </summary>
    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
      Get
        If _Prop Is Nothing Then _Prop = New lProp
        Return _Prop
      End Get
    End Property

#Region "Site Configuration Local Properties"
    Public Sub New()
      MyBase.New
    End Sub
    ''' <summary>
    ''' Only the time of day is used, in ShouldAllowTime. The default is 04:00.
    ''' </summary>
    Property ClosingTime As Date = New DateTime(1900, 1, 1).AddHours(4)
    Property CardNotOutAcceptDelayMins As Int16 = 5
    Property CardNotOutDenyDataMins As Int16 = 60
    Property ExcludeTicketoutForAML As Boolean = True
    Property MaxCountMemSess As Integer = 200
    Property MaxMinutesBetweenTickets As Integer = 60
    Property MultiOrSingleSessionAlertsAreOnlyMulti As Boolean = True
    ''' <summary>
    ''' The 1900-01-01 dates act as the "not yet set" value, as the SiteTimeForValueReset getter
    ''' shows for the reset time.
    ''' </summary>
    Property LastRunTime As Date = New DateTime(1900, 1, 1)
    Property ZeroBalanceTimeOutSeconds As Integer = 0
    Property LastCardClear As Date = New DateTime(1900, 1, 1)
    Property MaxMatchSeconds As Integer = 120
    Property MatchRecentCardouts As Boolean = True
    Property LastTurnoverSent As Date = New DateTime(1900, 1, 1)
    ''' <summary>
    ''' While this holds 1900-01-01, the SiteTimeForValueReset getter replaces it with one hour
    ''' before the opening time.
    ''' </summary>
    Protected _SiteTimeForValueReset As Date = New DateTime(1900, 1, 1)
    Property SiteVals As Byte()
    Property DataFailTimeOutMinutes As Integer = 20
    Property ConnectionFailTimeoutMinutes As Integer = 10
    Property AutoSearchMinutesForJoinedSessions As Integer = 30
    Property CherrycheckAuthorisationCode As Byte()
    Property TimeoutSecsAfterReachingMinBalance As Integer = 360
    Property UseMemberDataCreationTime As Boolean 'Depreciated 10-1-2015
    Property ReportMinutesBeforeAlert As Integer = 15

    'Added to Config from Registry
    'IBT base table values
    Protected _TicketFundsInDivisorDollars As Single
    ''' <summary>
    ''' Default search window is 10 minutes.
    ''' </summary>
    Protected _SearchMinutesForSimilarFunds As Integer = 10
    Protected _SearchVariancePcntForSimilarFunds As Single
    ''' <summary>
    ''' Read back as LowerDormancyThreshold and scaled by 100 in Gettimeoutseconds, so 0.49 gives
    ''' 49.
    ''' </summary>
    Protected _MinimumBalanceBeforeDormant As Single = 0.49
    Protected _VenueGroup As String
    Protected _SiteOpeningDT As Date = CR.DateFMT.DATENOTSET
    Protected _UpdateTimeInSeconds As Integer
    Protected _TotalSecondsBeforeRepeatAlert As Integer
    Protected _TotalSecondsBeforeDormant As Integer = 600
    Protected _ReportMinutesAfterAlert As Integer
    Protected _StatisticsDayCount As Integer
    Protected _SiteName As String
    Protected _VenueId As String
    Private Shared _SiteEncrypter As MivaLio.Encryption.SiteEncrypter
    ''' <summary>
    ''' Read back as UpperDormancyThreshold. The default of 10 gives 1000 after the same scaling.
    ''' </summary>
    Private _MinimumBeforeDormant As Single = 10
#End Region


#Region "Overrides"

    ''' <summary>
    ''' Table and key-column names given to the base SQL object.
    ''' </summary>
    Public Overrides ReadOnly Property GetTableName() As String
      Get
        Return "SiteConfigSettings"
      End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
      Get
        Return "SiteConfigSetting_ID"
      End Get
    End Property
#End Region
    ''' <summary>
    ''' Exposes only the time-of-day part of the opening date.
    ''' </summary>
    Public Property OpeningTimeofDay As System.TimeSpan
      Get
        Return _SiteOpeningDT.TimeOfDay
      End Get

      Set(value As TimeSpan)
        ' The setter keeps the stored date part and replaces only the time. For example, an
        ' opening of 06:00 set to 07:30 keeps the same date and becomes 07:30.
        _SiteOpeningDT = _SiteOpeningDT.Date + value
      End Set
    End Property
    Public Shared ReadOnly Property Srv As DAL.Serv.SiteConfigSettingSv
      Get
        Return DAL.Serv.SiteConfigSettingSv.Inst
      End Get
    End Property
    ''' <summary>
    ''' Saves every property through the shared service.
    ''' </summary>
    Public Sub SaveMe()
      Srv.SaveObject(Me)
    End Sub

    Public Sub SaveObjectProps(lst As IEnumerable(Of String))
      Srv.SaveObjectprops(Me, lst, "")
    End Sub

    Public Sub SaveObjectOneprop(prop As String)
      Srv.SaveObjectOneProperty(Me, prop)
    End Sub
    ''' <summary>
    ''' True once at least five minutes have passed since the last send. For example, a last send at
    ''' 10:00 gives false at 10:04:59 and true at 10:05.
    ''' </summary>
    Public Function ShouldSendTurnoverSummary(dtnow As Date) As Boolean
      Return dtnow >= LastTurnoverSent.AddSeconds(5 * 60)
    End Function
    ''' <summary>
    ''' Updates the timestamp and persists only that column, so other unsaved changes on this object
    ''' are not written.
    ''' </summary>
    Public Sub SavelastTurnovertime(ltsent As Date)
      LastTurnoverSent = ltsent
      DAL.Serv.SiteConfigSettingSv.Inst.SaveObjectOneProperty(Me, DAL.OBJ.SiteConfigSetting.Prop.LastTurnoverSent)
    End Sub


#Region "prop saving"
    Public Sub SaveOneProperty(sprop As String)
      Srv.SaveObjectOneProperty(Me, sprop)
    End Sub

    ''' <summary>
    ''' Saves every property except UpdateTimeInSeconds, so that column keeps its stored value.
    ''' </summary>
    Public Sub SaveUpdateTime()
      Srv.SaveObjectExcludingOneProperty(Me, DAL.OBJ.SiteConfigSetting.Prop.UpdateTimeInSeconds)
    End Sub

#End Region

    ''' <summary>
    ''' The plain text is never stored. Each get or set builds a new encrypter from this instance,
    ''' and the encrypted bytes are persisted only when the object is saved.
    ''' </summary>
    Public Property CherrycheckAuthorisationString() As String
      Get
        Return New MivaLio.Encryption.SiteEncrypter(Me).DecryptBytestoString(CherrycheckAuthorisationCode)
      End Get
      Set(value As String)
        Dim SE As New MivaLio.Encryption.SiteEncrypter(Me)
        CherrycheckAuthorisationCode = SE.EncryptAsBytes(value)
      End Set
    End Property

    ''' <summary>
    ''' Built once, from the configuration the service returns at first use, and reused for all
    ''' later calls. Later edits to the settings do not rebuild it.
    ''' </summary>
    Public Shared ReadOnly Property SiteEncrypter As MivaLio.Encryption.SiteEncrypter
      Get
        If _SiteEncrypter Is Nothing Then
          Dim S = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig
          _SiteEncrypter = New MivaLio.Encryption.SiteEncrypter(S)
        End If
        Return _SiteEncrypter
      End Get
    End Property


    ''' <summary>
    ''' Multiplies directly with no division by 100. For example, 0.05 on 2000 gives 100, while a
    ''' setting of 5 would give 10000.
    ''' </summary>
    Public Function GetVariance(FundAmount As Long) As Double
      Return FundAmount * SearchVariancePcntForSimilarFunds
    End Function

    ''' <summary>
    ''' Upper bound of the middle timeout zone in Gettimeoutseconds.
    ''' </summary>
    Public ReadOnly Property UpperDormancyThreshold As Single
      Get
        Return _MinimumBeforeDormant
      End Get
    End Property

    ''' <summary>
    ''' Lower bound of that zone. Balances below it get the short timeout.
    ''' </summary>
    Public ReadOnly Property LowerDormancyThreshold As Single
      Get
        Return _MinimumBalanceBeforeDormant
      End Get
    End Property

    'MOVED TO SITECONFIG 10-4-2015
#Region "Player Alert"
#Region "Stored Values - Maximum"

    <Display(Name:="Minimum Balance Before Dormant ")>
    Public Property MinimumBeforeDormant As Single
      Get
        Return _MinimumBeforeDormant
      End Get
      Set(value As Single)
        _MinimumBeforeDormant = value
      End Set
    End Property

#End Region
#End Region
#Region "Prop"

    ''' <summary>
    ''' Each string equals the name of the property it stands for, so passing one to the save
    ''' methods selects that property.
    ''' </summary>
    Public Class lProp
      Inherits SQLLib.PropListBase
      Public TicketFundsInDivisorDollars As String = "TicketFundsInDivisorDollars"
      Public SearchMinutesForSimilarFunds As String = "SearchMinutesForSimilarFunds"
      Public SearchVariancePcntForSimilarFunds As String = "SearchVariancePcntForSimilarFunds"
      Public MinimumBalanceBeforeDormant As String = "MinimumBalanceBeforeDormant"
      Public VenueGroup As String = "VenueGroup"
      Public SiteOpeningDT As String = "SiteOpeningDT"
      Public UpdateTimeInSeconds As String = "UpdateTimeInSeconds"
      Public TotalSecondsBeforeRepeatAlert As String = "TotalSecondsBeforeRepeatAlert"
      Public TotalSecondsBeforeDormant As String = "TotalSecondsBeforeDormant"
      Public ReportMinutesAfterAlert As String = "ReportMinutesAfterAlert"
      Public ReportMinutesBeforeAlert As String = "ReportMinutesBeforeAlert"
      Public StatisticsDayCount As String = "StatisticsDayCount"
      Public SiteName As String = "SiteName"
      Public VenueId As String = "VenueId"
      Public UseMemberDataCreationTime As String = "UseMemberDataCreationTime"
      Public TimeoutSecsAfterReachingMinBalance As String = "TimeoutSecsAfterReachingMinBalance"
      Public CherrycheckAuthorisationCode As String = "CherrycheckAuthorisationCode"
      Public AutoSearchMinutesForJoinedSessions As String = "AutoSearchMinutesForJoinedSessions"
      Public DataFailTimeOutMinutes As String = "DataFailTimeOutMinutes"
      Public ConnectionFailTimeoutMinutes As String = "ConnectionFailTimeoutMinutes"
      Public MinimumBeforeDormant As String = "MinimumBeforeDormant"
      Public SiteVals As String = "SiteVals"
      Public SiteTimeForValueReset As String = "SiteTimeForValueReset"
      Public LastTurnoverSent As String = "LastTurnoverSent"
      Public MatchRecentCardouts As String = "MatchRecentCardouts"
      Public MaxMatchSeconds As String = "MaxMatchSeconds"
      Public LastCardClear As String = "LastCardClear"
      Public ZeroBalanceTimeOutSeconds As String = "ZeroBalanceTimeOutSeconds"
      Public LastRunTime As String = "LastRunTime"
      Public MultiOrSingleSessionAlertsAreOnlyMulti As String = "MultiOrSingleSessionAlertsAreOnlyMulti"
      Public MaxMinutesBetweenTickets As String = "MaxMinutesBetweenTickets"
      Public MaxCountMemSess As String = "MaxCountMemSess"
      Public ExcludeTicketoutForAML As String = "ExcludeTicketoutForAML"
      Public CardNotOutAcceptDelayMins As String = "CardNotOutAcceptDelayMins"
      Public CardNotOutDenyDataMins As String = "CardNotOutDenyDataMins"
      Public ClosingTime As String = "ClosingTime"
    End Class

#End Region


#Region "Funcs"
    Public Overridable Property SiteTimeForValueReset As Date
      Get
        ' Reading the property fills the unset value from the opening time, so even a getter call
        ' can change the field.
        If _SiteTimeForValueReset = New DateTime(1900, 1, 1) Then _SiteTimeForValueReset = SiteOpeningDT.AddHours(-1)
        Return _SiteTimeForValueReset
      End Get
      Set(value As Date)
        _SiteTimeForValueReset = value
      End Set
    End Property
#End Region

#Region "accessors"
    ''' <summary>
    ''' The plain accessors from here on only store and return their backing fields.
    ''' </summary>
    Public Overridable Property TicketFundsInDivisorDollars As Single
      Get
        Return Me._TicketFundsInDivisorDollars
      End Get
      Set(value As Single)
        Me._TicketFundsInDivisorDollars = value
      End Set
    End Property
    Public Overridable Property SearchMinutesForSimilarFunds As Integer
      Get
        Return Me._SearchMinutesForSimilarFunds
      End Get
      Set(value As Integer)
        Me._SearchMinutesForSimilarFunds = value
      End Set
    End Property
    Public Overridable Property SearchVariancePcntForSimilarFunds As Single
      Get
        Return Me._SearchVariancePcntForSimilarFunds
      End Get
      Set(value As Single)
        Me._SearchVariancePcntForSimilarFunds = value
      End Set
    End Property
    <Display(Name:="Maximum Balance Before Dormant ")>
    Public Overridable Property MinimumBalanceBeforeDormant As Single
      Get
        Return Me._MinimumBalanceBeforeDormant
      End Get
      Set(value As Single)
        Me._MinimumBalanceBeforeDormant = value
      End Set
    End Property

    Public Property VenueGroup As String
      Get
        Return _VenueGroup
      End Get
      Set(value As String)
        _VenueGroup = value
      End Set
    End Property
    ''' <summary>
    ''' Property used by the site-name interface, which the encrypter receives when it is given this
    ''' object.
    ''' </summary>
    Private Property ISiteNameHolder_SiteName As String Implements ISiteNameHolder.SiteName
      Get
        Return _VenueGroup
      End Get
      Set(value As String)
        _VenueGroup = value
      End Set
    End Property
    Public Overridable Property SiteOpeningDT As Date
      Get
        Return Me._SiteOpeningDT
      End Get
      Set(value As Date)
        Me._SiteOpeningDT = value
        ' Reading SiteTimeForValueReset here runs its getter, which already derives the reset time
        ' from the value just stored whenever the reset field is unset.
        If value <> New DateTime(1900, 1, 1) AndAlso SiteTimeForValueReset = New DateTime(1900, 1, 1) Then
          SiteTimeForValueReset = value.AddHours(-1)
        End If
      End Set
    End Property
    Public Overridable Property UpdateTimeInSeconds As Integer
      Get
        Return Me._UpdateTimeInSeconds
      End Get
      Set(value As Integer)
        Me._UpdateTimeInSeconds = value
      End Set
    End Property
    Public Overridable Property TotalSecondsBeforeRepeatAlert As Integer
      Get
        Return Me._TotalSecondsBeforeRepeatAlert
      End Get
      Set(value As Integer)
        Me._TotalSecondsBeforeRepeatAlert = value
      End Set
    End Property
    Public Overridable Property TotalSecondsBeforeDormant As Integer
      Get
        Return Me._TotalSecondsBeforeDormant
      End Get
      Set(value As Integer)
        Me._TotalSecondsBeforeDormant = value
      End Set
    End Property
    Public Overridable Property ReportMinutesAfterAlert As Integer
      Get
        Return Me._ReportMinutesAfterAlert
      End Get
      Set(value As Integer)
        Me._ReportMinutesAfterAlert = value
      End Set
    End Property
    Public Overridable Property StatisticsDayCount As Integer
      Get
        Return Me._StatisticsDayCount
      End Get
      Set(value As Integer)
        Me._StatisticsDayCount = value
      End Set
    End Property
    Public Overridable Property SiteName As String
      Get
        Return Me._SiteName
      End Get
      Set(value As String)
        Me._SiteName = value
      End Set
    End Property
    Public Overridable Property VenueId As String
      Get
        Return Me._VenueId
      End Get
      Set(value As String)
        Me._VenueId = value
      End Set
    End Property
#End Region

    ''' <summary>
    ''' Copies only these registry settings. Fields not listed keep their current values.
    ''' SiteOpeningDT goes through its setter, which may also fill the reset time.
    ''' </summary>
    Public Sub CopyFrom(scf As NMPApp.AmRegistry.SiteConfigSettings)
      Me.TicketFundsInDivisorDollars = scf.TicketFundsInDivisorDollars
      Me.SearchMinutesForSimilarFunds = scf.SearchMinutesForSimilarFunds
      Me.SearchVariancePcntForSimilarFunds = scf.SearchVariancePcntForSimilarFunds
      Me.MinimumBalanceBeforeDormant = scf.MinimumBalanceBeforeDormant
      Me.VenueGroup = scf.VenueGroup
      Me.SiteOpeningDT = scf.SiteOpeningDT
      Me.UpdateTimeInSeconds = scf.UpdateTimeInSeconds
      Me.TotalSecondsBeforeRepeatAlert = scf.TotalSecondsBeforeRepeatAlert
      Me.TotalSecondsBeforeDormant = scf.TotalSecondsBeforeDormant
      Me.ReportMinutesAfterAlert = scf.ReportMinutesAfterAlert
      Me.ReportMinutesBeforeAlert = scf.ReportMinutesBeforeAlert
      Me.StatisticsDayCount = scf.StatisticsDayCount
      Me.SiteName = scf.SiteName
      Me.VenueId = scf.VenueId
    End Sub

#Region "DailyValues"
    ''' <summary>Get's the last time of new daily values saved - the last timed transaction may be before this time</summary>
    Public Overridable Function LastTimeForValueReset(dtnow As Date) As Date
      ' Returns the most recent reset time at or before dtnow. With a reset at 05:00, a dtnow of
      ' 03:00 on day D gives 05:00 on D-1, and 07:00 on D gives 05:00 on D.
      If dtnow.TimeOfDay >= SiteTimeForValueReset.TimeOfDay Then
        Return dtnow.Date + SiteTimeForValueReset.TimeOfDay
      Else
        Return dtnow.Date.AddDays(-1) + SiteTimeForValueReset.TimeOfDay
      End If
    End Function
    ''' <summary>
    ''' Ignores whether that time has passed yet, so it can be later than dtnow.
    ''' </summary>
    Public Function TodaysTimeForValueReset(dtnow As Date) As Date
      Return dtnow.Date + SiteTimeForValueReset.TimeOfDay
    End Function
#End Region

    Public Function AllowAlertifMultisessionorNot(at As AlertTypes, isMultiSessiondata As Boolean) As Boolean
      ' When only multi-session alerts are wanted, multi-session alert types pass only for
      ' multi-session data, and all other types pass only for single-session data.
      If MultiOrSingleSessionAlertsAreOnlyMulti Then
        Select Case at
          Case AlertTypes.MultiHittingMax, AlertTypes.HittingLmitQuickly, AlertTypes.MultisessionWinning  'Always Multisession
            Return isMultiSessiondata
          Case Else
            Return Not isMultiSessiondata
        End Select
      End If
      ' Otherwise the multi-session types always pass, and other types still pass only for
      ' single-session data.
      Select Case at
        Case AlertTypes.MultiHittingMax, AlertTypes.HittingLmitQuickly, AlertTypes.MultisessionWinning  'Always Allow Multisession
          Return True
        Case Else
          Return Not isMultiSessiondata
      End Select
    End Function

    ''' <summary>
    ''' Inverse view of the same flag. Setting it to true clears
    ''' MultiOrSingleSessionAlertsAreOnlyMulti.
    ''' </summary>
    Public Property NoSingleSessionAlertRequired As Boolean
      Get
        Return Not MultiOrSingleSessionAlertsAreOnlyMulti
      End Get
      Set(value As Boolean)
        MultiOrSingleSessionAlertsAreOnlyMulti = Not value
      End Set
    End Property
    Public Function Gettimeoutseconds(cashable As Int64) As Integer
      ' Thresholds are multiplied by 100 before comparison. With defaults of 0.49 and 10, a
      ' balance of 0 gives 50, 30 gives the larger of 50 and 360 (so 360), 500 gives
      ' TotalSecondsBeforeDormant (600), and 2000 or more gives 60000.
      If cashable = 0 Then Return 50
      If cashable < LowerDormancyThreshold * 100.0F Then  'if iin low reward zone, presumably close to finishing.  we'd better catch him by this time.
        Return Math.Max(50, TimeoutSecsAfterReachingMinBalance)      '50 seconds would be a minimum timeout
      ElseIf cashable < UpperDormancyThreshold * 100.0F Then   'med-zone, use mediumDormancy, this gives a chance for him to play up his funds
        Return TotalSecondsBeforeDormant
      Else
        Return 60000
      End If
    End Function

    ''' <summary>Accepts dates w/o a time value, always returns the opening time of Sdate</summary>
    ''' <returns>the opening time that the present day's business is based on</returns>
    ''' <remarks>if value is yesterday and the time now is prior to the present opening time, then the branch businessdaydate is yesterday,
    ''' but expanded to include the time opening time of the whole day</remarks>
    Public Function GetOpeningTime(sdate As Date) As Date
      ' With opening at 06:00, a date at 02:00 on day D gives 06:00 on D-1, and 09:00 gives 06:00
      ' on D. A date with no time counts as midnight, so it maps to the previous day unless
      ' opening is at midnight.
      Dim tsTime As System.TimeSpan = OpeningTimeofDay
      If sdate.TimeOfDay < tsTime Then
        Return sdate.Date.AddDays(-1) + tsTime
      Else
        Return sdate.Date + tsTime
      End If
    End Function
    ''' <remarks>supposing closing time = 2pm and opening time is 6,00, then only the times between 6am and 2 pm are relevant</remarks>
    Public Function ShouldAllowTime(UpdateTime As Date) As Boolean
      ' Anything older than five days before the local clock's Now is rejected whatever its time
      ' of day.
      If UpdateTime >= Now.AddDays(-5) Then  'this inoculates the code against ridiculous values stored in DB with no date
        Dim tso = Me._SiteOpeningDT.TimeOfDay
        Dim tsc = Me.ClosingTime.TimeOfDay
        ' Opening later than closing means the window wraps past midnight. With opening at 10:00
        ' and the default close at 04:00, times from 10:00 on and before 04:00 pass.
        If tso > tsc Then  'opening after closing - is diff day
          If UpdateTime.TimeOfDay >= tso Then Return True
          If UpdateTime.TimeOfDay < tsc Then Return True
        Else  'opening before closing
          ' Start is inclusive and end is exclusive. If opening equals closing, no time passes.
          If UpdateTime.TimeOfDay >= tso AndAlso UpdateTime.TimeOfDay < tsc Then Return True
        End If
      End If
      Return False
    End Function
  End Class
End Namespace
