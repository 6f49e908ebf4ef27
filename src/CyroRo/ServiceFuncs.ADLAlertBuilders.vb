' Builds machine alerts from meter rows (AMC) by checking each row against alert rules loaded from
' AMLMiscAlert by alert type; a hit is saved through SaveAalert, its report is cloned and emailed
' to the hit's users, and the hit is queued on SI._OutputHandler2. The high-cashable builder works
' in two phases: GetAMCDict stores an AlertCashableReached record for each session over a rule's
' threshold, and FindLimitsRunDownHighCashable later turns a record into an alert once matching
' meter data exists. Builders persist LastAMCPk after each pass so the next query starts from
' there. EbetCardLogic classifies card events, picks the event nearest in time, matches amounts
' and converts events to TMD rows.
Imports CR.ThreadClasses
Imports MivaLio
Imports SQLLib.Serv.Init
Imports SQLLib.LkUp
Imports CR.Errors
Imports YeaStarConnection.Const
Imports SQLLib
Imports UpgraderApp.Registration
Imports SULogic.FileClient
Imports UpgraderApp.Upgrd.AutoUpgrade.Config
Imports SintDelImport
Imports YeaStarConnection.Data
Imports DAL.OBJ
Imports System.Net.Http
Imports CyroRo.Emails
Imports NMPApp.Config
Imports TComSettings
Imports YeaStarConnection
Imports NMPApp
Imports TComm
Imports CR.Reg
Imports CR
Imports System.Data.SqlClient
Imports CR.Logging
Imports NMPDAL
Imports CyroRo.SBServer
Imports NMPDAL.Serv
Imports MsgDecoding
Imports DAL.Serv
Imports NMPApp.Const
Imports Newtonsoft.Json
Imports DevReports
Imports PSApp
Imports SBServer.SBProtocol.ProtocolHandlers.Filedata
Imports ArchiveLogic
Imports MsgDecoding.PSMessages.Tableload
Imports MsgDecoding.Interfaces.OES
Imports MsgDecoding.Interfaces
Imports System.ServiceProcess
Imports SULogic
Imports SBServer.SBProtocol
Imports NMPApp.Ebet
Imports LorbeZo
Imports MsgDecoding.PSMessages
Imports MsgDecoding.EventMessages
Imports MsgDecoding.JackpotMessages
Imports MsgDecoding.GgpkMessages
Imports SBServer.SBProtocol.ServerFunctions.Functions.ServerSendMessage
Imports NMPDAL.ProgressNotifiers
Imports DAL
Imports DAL.Finder
Imports DAL.Errs
Imports NMPApp.PlaySafe

Partial Public Class ServiceFuncs
    Inherits SafeThread
    Implements IWinServFunctions
    Implements IGrandParent
    Implements IRegGrandparent

    Partial Public Class PMMachineInfoHandler
        Inherits LoggingClass

        Partial Public Class EGMHolder
            Partial Public Class ADLHolder



                Public Class RunDownHighCashableAlertBuilder
                    Inherits LargeWinAlertBuilderALM
                    ''' <summary>
                    ''' Persisted store for this builder's progress: the constructor reads
                    ''' LastRundownHighCashableAMCPK from it and SaveLastPK writes it back, so a new
                    ''' builder resumes from the stored key.
                    ''' </summary>
                    Dim _regMisc As New MiscStoredData()

                    Public Sub New()
                        ' Set before the stored key is read and before any SaveLastPK call that
                        ' assigns to the store.
                        _regMisc.ShouldWrite = True
                        ' Field initializers run before the constructor body, so _regMisc already
                        ' exists here.
                        LastAMCPk = _regMisc.LastRundownHighCashableAMCPK
                    End Sub

                    ''' <summary>
                    ''' Each call fetches meter rows after LastAMCPk, records sessions over
                    ''' threshold, then saves the advanced key. Rules are loaded once, on the first
                    ''' call.
                    ''' </summary>
                    Public Overrides Function GetAMCDict(EgmDict As EgmDictionary) As Dictionary(Of Object, AMC)
                        If _dict Is Nothing Then
                            Init()
                        End If
                        ' Limits the query to the ID range the partial list getter reports.
                        Dim minmax = EgmDict.PartialListGetter.MaxMinvalues
                        Dim dict = AACurrentMeterData.DB.GetWithCashable(Of AMC)(LastAMCPk, MinLongThreshold, minmax.MinId, minmax.MaxID)
                        ' Must run before SaveLastPK, because SaveOverlimits is what moves
                        ' LastAMCPk forward.
                        SaveOverlimits(dict)
                        SaveLastPK()
                        Return dict
                    End Function

                    ''' <summary>
                    ''' For each meter row, each enabled rule with FundsLongThreshold below the
                    ''' row's Cashable adds a reached record, unless its session already has one.
                    ''' Example: threshold 50000 and Cashable 60000 stores a record; Cashable 50000
                    ''' does not, because the comparison is strict. An empty dict leaves LastAMCPk
                    ''' unchanged.
                    ''' </summary>
                    Public Sub SaveOverlimits(dict As Dictionary(Of Object, AMC))
                        If dict.Count > 0 Then
                            For Each AMc In dict.Values
                                For Each fosllmcfc In _dict.Values
                                    ' Precedence makes this (threshold And Enabled) AndAlso
                                    ' lookup, so the database is queried only when both earlier
                                    ' tests pass.
                                    If fosllmcfc.FundsLongThreshold < AMc.Cashable And fosllmcfc.Enabled AndAlso
                                        Not AlertCashableReached.DB.HasFromSessionID(AMc.Session_ID) Then
                                        Dim alrc As New AlertCashableReached() With {.EGM_ID = amc.EGM_ID, .Session_ID = amc.Session_ID,
                                                                                    .AMLMiscAlert_ID = fosllmcfc.PrimaryKey,
                                                                                    .Cashable = AMc.Cashable, .UpdateTime = AMc.UpdateTime}
                                        alrc.SaveMe()
                                    End If
                                Next
                                ' Set once per row after all rules are checked, so it ends as the
                                ' key of the last row enumerated.
                                Me.LastAMCPk = AMc.PrimaryKey
                            Next

                        End If
                    End Sub
                    ''' <summary>
                    ''' Returns one saved holder per enabled rule whose IsAlert matches, or an empty
                    ''' list. Rules are loaded lazily on first use.
                    ''' </summary>
                    Public Overrides Function Checkall(amc As AMC, EGM As EGM) As List(Of FundsOutSessionHolder3)
                        Dim ls As New List(Of FundsOutSessionHolder3)
                        If _dict Is Nothing Then
                            Init()
                        End If
                        For Each fosl In _dict.Values
                            ' The non-short-circuit And still calls IsAlert on disabled rules, but
                            ' IsAlert returns False for them anyway.
                            If fosl.IsAlert(amc, EGM) And fosl.Enabled Then
                                Dim fosh = SaveAalert(fosl, amc, EGM)

                                ls.Add(fosh)
                            End If
                        Next
                        Return ls
                    End Function
                    Public Overrides Property LastAMCPk As Long
                        Get
                            Return _LastAMCPk
                        End Get
                        Set(value As Long)
                            _LastAMCPk = value
                        End Set
                    End Property
                    Dim _LastAMCPk As Long


                    Public Overrides Sub SaveLastPK()
                        ' Copies the in-memory key to the store; GetAMCDict calls this once per
                        ' pass.
                        _regMisc.LastRundownHighCashableAMCPK = Me.LastAMCPk
                    End Sub
                    Friend Overrides ReadOnly Property CreateName As String
                        Get
                            ' Name passed to AddDatafound by CreateAlerts to label the data found.
                            Return "CreateHighCashableAlerts"
                        End Get
                    End Property


                    ''' <summary>
                    ''' Selects which AMLMiscAlert rows Init loads as rules.
                    ''' </summary>
                    Protected Overrides ReadOnly Property MiscAlertType As NMPApp.AmlMiscAlertType
                        Get
                            Return NMPApp.AmlMiscAlertType.HighCashable
                        End Get
                    End Property

                    Public Overrides ReadOnly Property MySeverity As AlertdataSeverity
                        Get
                            Return AlertdataSeverity.PriceAnomaly
                        End Get
                    End Property
                    Protected Overrides Function GetNewReportMaker(ad As AlertData, fosh As FundsOutSessionHolder3) As IReportmaker
                        Return New LorbeZo.Reportmakers.AMLReportMaker(ad, fosh)
                    End Function
                    ''' <summary>
                    ''' Reloads the rules from the database. Calling it again replaces earlier rules
                    ''' instead of adding to them. If two rows share a key, the first stays.
                    ''' </summary>
                    Public Overrides Sub Init()
                        If _dict Is Nothing Then
                            _dict = New Dictionary(Of Object, IIsAlert)
                        End If
                        _dict.Clear()
                        Dim _dict2 = AMLMiscAlert.DB.GetallfByType(Of RunDownHighCashableAlertLogic)(MiscAlertType)
                        For Each fosl In _dict2.Values
                            If Not _dict.ContainsKey(fosl.PrimaryKey) Then
                                _dict.Add(fosl.PrimaryKey, fosl)
                            End If
                        Next
                    End Sub

                    ''' <summary>
                    ''' Second phase of the high-cashable flow. The method does not call Init, so
                    ''' _dict must already be filled by GetAMCDict, Checkall or Init. Records whose
                    ''' rule is no longer loaded are skipped in the first pass.
                    ''' </summary>
                    Public Sub FindLimitsRunDownHighCashable(EgmDict As EgmDictionary)
                        ' The same ACRLogic objects are enumerated in both passes, so a flag set
                        ' in the first pass is visible in the orphan pass.
                        Dim almcrs = DirectCast(AlertCashableReached.DB.GetDictAll(Of ACRLogic)(), Dictionary(Of Object, ACRLogic)).Values
                        Dim dictAMC As Dictionary(Of Object, AMC) = Nothing
                        For Each alcr In almcrs
                            If _dict.ContainsKey(alcr.AMLMiscAlert_ID) Then
                                Dim fosllm = _dict(alcr.AMLMiscAlert_ID)
                                ' Looks for meter rows in the record's session from its
                                ' UpdateTime, filtered against the rule's FundsLongThreshold.
                                dictAMC = AACurrentMeterData.DB.GetInSessionCashableUnderOverzero(Of AMC)(alcr.UpdateTime,
                                    alcr.Session_ID, fosllm.FundsLongThreshold)
                                ' With no matching row, the record stays for a later call. Only
                                ' the first matching row is used.
                                If dictAMC.Count > 0 Then
                                    Dim amc = dictAMC.Values(0)
                                    Dim eh = EgmDict.GetHolder(amc.EGM_ID)
                                    ' If the machine has no holder, the record is kept and not
                                    ' flagged, so the orphan pass may still remove it.
                                    If eh IsNot Nothing Then
                                        Dim fosh = SaveAalert(CType(fosllm, AMLMiscAlert), amc, eh._egm)
                                        ' The asynchronous email works on a clone of the report
                                        ' maker, not on the holder's own instance.
                                        Dim rpt = fosh.rptMaker.CloneMe
                                        Dim mycontacts As List(Of AnUser) = fosh.GetEmailUsers()
                                        If mycontacts.Count > 0 Then
                                            Dim ss As String
                                            rpt.BuildEmailSendAsync(mycontacts, AnEmailCreator2.Inst, ss)
                                        End If
                                        SI._OutputHandler2.AddOutPut(New ServiceFuncs.OutputConnectionHandler2.AMLMiscAlertData(fosh))
                                        ' The record is deleted from the database but still marked
                                        ' here, so the orphan pass leaves it alone.
                                        AlertCashableReached.DB.Delete(alcr)
                                        alcr.BFoundandDeleted = True
                                    End If
                                End If
                            End If
                        Next
                        'Find orphaned
                        For Each alm In almcrs
                            ' A record not resolved above is deleted without an alert once a
                            ' session greater than its own exists for the same EGM; otherwise it
                            ' waits for a later call.
                            If Not alm.BFoundandDeleted Then
                                Dim s = TempSesDirectSv.Inst.HasSessionGreater(alm.Session_ID, alm.EGM_ID)
                                If s Then
                                    AlertCashableReached.DB.Delete(alm)
                                End If
                            End If
                        Next
                    End Sub
                    Protected Class RunDownHighCashableAlertLogic
                        Inherits FundsoutAlertBuilderALM.AMLFundsoutAlertLogic
                        ''' <summary>
                        ''' True when the rule is enabled, the machine type matches, and Cashable is
                        ''' at least FundsThreshold times 100. Example: FundsThreshold 500 gives
                        ''' 50000, and a Cashable of exactly 50000 triggers. Machine alert types
                        ''' other than the three listed return False.
                        ''' </summary>
                        Public Overrides Function IsAlert(amc As AMC, EGM As EGM) As Boolean
                            If Me.Enabled Then
                                Select Case MachineType
                                    Case MachineAlertTypes.SGM
                                        If EGM.MachineType = NMPApp.MachineTypes.SGM AndAlso
                                            FundsThreshold * 100 <= amc.Cashable Then
                                            Return True
                                        End If
                                    Case MachineAlertTypes.Both
                                        If (EGM.MachineType = NMPApp.MachineTypes.SGM Or EGM.MachineType = NMPApp.MachineTypes.SSM) AndAlso
                                            FundsThreshold * 100 <= amc.Cashable Then
                                            Return True
                                        End If
                                    Case MachineAlertTypes.SSM
                                        If EGM.MachineType = NMPApp.MachineTypes.SSM AndAlso
                                            FundsThreshold * 100 <= amc.Cashable Then
                                            Return True
                                        End If
                                End Select
                            End If
                            Return False
                        End Function
                    End Class
                    Public Class ACRLogic
                        Inherits DAL.OBJ.AlertCashableReached
                        ''' <summary>
                        ''' In-memory flag only, not saved to the database; used to link the two
                        ''' passes of FindLimitsRunDownHighCashable.
                        ''' </summary>
                        Public BFoundandDeleted As Boolean
                    End Class

                End Class


                Public Class EbetCardLogic
                    Inherits DAL.OBJ.EbetCardData

                    ''' <summary>
                    ''' True only for employee log-out and clock-out events.
                    ''' </summary>
                    Public ReadOnly Property WasanOutMovement As Boolean
                        Get
                            If CardDataType = SelteToEventTypes.employeeLogOut Then
                                Return True
                            ElseIf CardDataType = SelteToEventTypes.employeeClockOut Then
                                Return True
                            Else
                                Return False
                            End If
                        End Get
                    End Property
                    ''' <summary>
                    ''' True only for employee clock-in and log-in events.
                    ''' </summary>
                    Public ReadOnly Property WasanInMovement As Boolean
                        Get
                            If CardDataType = SelteToEventTypes.employeeClockIN Then
                                Return True
                            ElseIf CardDataType = SelteToEventTypes.employeeLogIN Then
                                Return True
                            Else
                                Return False
                            End If
                        End Get
                    End Property
                    Private Property ICard_EventTime As DateTime
                        Get
                            Return EventTime
                        End Get
                        Set(value As DateTime)
                            EventTime = value
                        End Set
                    End Property

                    Public ReadOnly Property MachindeId As String
                        Get
                            Return MchnLocn
                        End Get
                    End Property
                    ''' <summary>
                    ''' Returns the entry whose EventTime is nearest to dt, or Nothing for an empty
                    ''' dict. Ties go to the later entry: with dt 12:00:00, entries at 11:59:50 and
                    ''' 12:00:10 (10 seconds each way) return the one at 12:00:10.
                    ''' </summary>
                    Public Shared Function GetClosest(dt As DateTime, dict As Dictionary(Of Object, EbetCardLogic)) As EbetCardLogic
                        If dict.Values.Count = 0 Then
                            Return Nothing
                        End If
                        Dim ecl = dict.Values(0)
                        For idx = 1 To dict.Values.Count - 1
                            If idx < dict.Values.Count Then
                                ecl = ecl.IsClosest(dt, dict.Values(idx))
                            End If
                        Next
                        Return ecl
                    End Function
                    ''' <summary>
                    ''' Keeps Me only when it is strictly closer than ecl; equal distances return
                    ''' ecl. Differences are taken as absolute seconds, so events before and after
                    ''' dt count alike.
                    ''' </summary>
                    Friend Function IsClosest(dt As DateTime, ecl As EbetCardLogic) As EbetCardLogic
                        If Math.Abs((Me.EventTime - dt).TotalSeconds) < Math.Abs((ecl.ICard_EventTime - dt).TotalSeconds) Then
                            Return Me
                        Else
                            Return ecl
                        End If
                    End Function
                    ''' <summary>
                    ''' Matches this card movement to a meter row's electronic credit. The meter
                    ''' value must be at least the card amount, and then both decimal strings are
                    ''' checked with ComparelastPart using 3.
                    ''' </summary>
                    Friend Function CompareFundsout(aml As AMC) As Boolean
                        Dim aml_credit_Electronic As Long
                        ' CLng throws if MVTAmount cannot be converted, so a bad amount raises an
                        ' error instead of returning False.
                        Dim CardAmount As Long? = CLng(MVTAmount)
                        aml_credit_Electronic = aml.Credit_Electronic
                        If CardAmount.HasValue AndAlso aml_credit_Electronic >= CardAmount.Value Then
                            If StringExtensions.ComparelastPart(
                                aml_credit_Electronic.ToString, CardAmount.Value.ToString, 3) Then
                                Return True
                            End If
                        End If
                        Return False
                    End Function
                    ''' <summary>
                    ''' Same test as CompareFundsout, but against the meter row's ElectronicFundsIn.
                    ''' </summary>
                    Friend Function CompareFundsIn(aml As AMC) As Boolean
                        Dim aml_dEbit_Electronic As Long
                        Dim CardAmount As Long? = CLng(MVTAmount)
                        aml_dEbit_Electronic = aml.ElectronicFundsIn
                        If CardAmount.HasValue AndAlso aml_dEbit_Electronic >= CardAmount.Value Then
                            If StringExtensions.ComparelastPart(
                                aml_dEbit_Electronic.ToString, CardAmount.Value.ToString, 3) Then
                                Return True
                            End If
                        End If
                        Return False
                    End Function


                    ''' <summary>
                    ''' Always returns a TMD, with NotifyType left as NotSet for event types other
                    ''' than the four employee in and out kinds. ReadTime is the local time of the
                    ''' call, and text fields are copied without trimming.
                    ''' </summary>
                    Public Function GetMd() As Overriders.Temp.TMD
                        Dim memData As New Overriders.Temp.TMD With {.EGM_ID = Me.EGM_ID, .MachineId = MchnLocn.ToString, .TimeCreated = Me.EventTime}
                        memData.ReadTime = Now
                        Dim nt As NotifyTypes = NotifyTypes.NotSet
                        If CardDataType = SelteToEventTypes.employeeClockIN Then
                            nt = NotifyTypes.MechLogIn
                        ElseIf CardDataType = SelteToEventTypes.employeeClockOut Then
                            nt = NotifyTypes.MechLogOut
                        ElseIf CardDataType = SelteToEventTypes.employeeLogOut Then
                            nt = NotifyTypes.MechLogOut
                        ElseIf CardDataType = SelteToEventTypes.employeeLogIN Then
                            nt = NotifyTypes.MechLogIn
                        End If
                        memData.NotifyType = nt
                        memData.MemberName = MembName
                        memData.MemberId = Me.Badge.ToString
                        Return memData
                    End Function
                    ''' <summary>
                    ''' Returns Nothing unless the event is one of the four employee in and out
                    ''' kinds. Unlike the other overload, ReadTime equals EventTime, and every text
                    ''' field is limited to 50 through Cut.
                    ''' </summary>
                    Public Function GetMd(egm As EGM) As Overriders.Temp.TMD
                        Dim nt As NotifyTypes = NotifyTypes.NotSet
                        If CardDataType = SelteToEventTypes.employeeClockIN Then
                            nt = NotifyTypes.MechLogIn
                        ElseIf CardDataType = SelteToEventTypes.employeeClockOut Then
                            nt = NotifyTypes.MechLogOut
                        ElseIf CardDataType = SelteToEventTypes.employeeLogOut Then
                            nt = NotifyTypes.MechLogOut
                        ElseIf CardDataType = SelteToEventTypes.employeeLogIN Then
                            nt = NotifyTypes.MechLogIn
                        End If
                        If nt = NotifyTypes.NotSet Then
                            Return Nothing
                        Else
                            Dim memData As New Overriders.Temp.TMD
                            memData.NotifyType = nt
                            ' An EGM_ID of 0 means the card row has no machine, so the key and
                            ' MachineID come from the passed EGM instead of MchnLocn.
                            If Me.EGM_ID = 0 Then
                                memData.EGM_ID = egm.PrimaryKey
                                memData.MachineId = egm.MachineID
                            Else
                                memData.EGM_ID = Me.EGM_ID
                                memData.MachineId = StringExtensions.Cut(MchnLocn.ToString, 50)
                            End If
                            memData.TimeCreated = Me.EventTime
                            memData.ReadTime = Me.EventTime
                            ' Non-letters are removed before the length is cut, so the limit
                            ' applies to the cleaned name.
                            memData.MemberName = StringExtensions.Cut(StringExtensions.RemoveNonLetters(Me.MembName), 50)
                            memData.MemberId = StringExtensions.Cut(Me.Badge.ToString, 50)
                            Return memData
                        End If
                    End Function
                    Public Overrides Function ToString() As String
                        ' Example: a log-out at 14:05:09 gives the type name, the member name,
                        ' then "14:05:09 MchLoc" and the location.
                        Return Me.CardDataType.ToString & " " & MembName & " " & Me.EventTime.ToString("HH:mm:ss") & " MchLoc " & MchnLocn
                    End Function
                    ''' <summary>
                    ''' Links this card event to a meter row and writes only the MeterData_ID
                    ''' column, leaving the other fields as stored.
                    ''' </summary>
                    Sub SaveMeterCardId(amc As AMC)
                        Me.MeterData_ID = amc.PrimaryKey
                        MyBase.SaveoneProperty(DAL.OBJ.EbetCardData.Prop.MeterData_ID)
                    End Sub


                End Class
                Public Class ALMMiscAlertBuilders

                End Class
                Partial Public Class FundsoutAlertBuilderALM
                    Inherits MiscAlertBuilderALMBase
                    ''' <summary>
                    ''' When no rule is enabled, no alerts are built, but the rows are still passed
                    ''' to SaveHandled and the key is saved. LastAMCPk advances for every row, even
                    ''' one whose machine has no holder, so such rows are not fetched again.
                    ''' </summary>
                    Friend Overrides Sub CreateAlerts(EgmDict As EgmDictionary, dict As Dictionary(Of Object, AMC))
                        If Me.HasEnabledAlerts Then
                            EgmDict.PartialListGetter.AddDatafound(dict, Me.CreateName)
                            Dim eh As EGMHolder
                            For Each amc In dict.Values
                                eh = EgmDict.GetHolder(amc.EGM_ID)
                                LastAMCPk = amc.PrimaryKey
                                If eh IsNot Nothing Then
                                    Dim lsfosh = Me.Checkall(amc, eh._egm)
                                    For Each fosh In lsfosh
                                        ' Null holders in the list are skipped, so no email or
                                        ' output is produced for them.
                                        If fosh IsNot Nothing Then
                                            Dim rpt = fosh.rptMaker.CloneMe()
                                            Dim mycontacts As List(Of AnUser) = fosh.GetEmailUsers()
                                            If mycontacts.Count > 0 Then
                                                Dim ss As String
                                                rpt.BuildEmailSendAsync(mycontacts, AnEmailCreator2.Inst, ss)
                                            End If
                                            SI._OutputHandler2.AddOutPut(New ServiceFuncs.OutputConnectionHandler2.AMLMiscAlertData(fosh))
                                        End If
                                    Next
                                End If
                            Next
                        End If
                        ' Runs after the alert loop, whether or not any rules are enabled, so
                        ' handled rows and the saved key cover the whole batch.
                        If dict.Count > 0 Then
                            For Each amc In dict.Values
                                SaveHandled(amc)
                            Next
                            SaveLastPK()
                        End If
                    End Sub
                End Class


                Partial Public Class TicketStackingAlertBuilder
                    Inherits FundsoutAlertBuilderALM

                    ''' <summary>
                    ''' Same reload as the other builders, but rules are loaded as TSAlertLogic, so
                    ''' IsAlert uses the ticket tests.
                    ''' </summary>
                    Public Overrides Sub Init()
                        If _dict Is Nothing Then
                            _dict = New Dictionary(Of Object, IIsAlert)
                        End If
                        _dict.Clear()
                        Dim _dict2 = AMLMiscAlert.DB.GetallfByType(Of TSAlertLogic)(MiscAlertType)
                        For Each fosl In _dict2.Values
                            If Not _dict.ContainsKey(fosl.PrimaryKey) Then
                                _dict.Add(fosl.PrimaryKey, fosl)
                            End If
                        Next
                    End Sub

                    Protected Overrides Function GetNewReportMaker(ad As AlertData, fosh As FundsOutSessionHolder3) As IReportmaker
                        Return New LorbeZo.Reportmakers.AMLReportMaker(ad, fosh)
                    End Function
                    ''' <summary>
                    ''' Left empty, so the per-row SaveHandled step in CreateAlerts does nothing for
                    ''' this builder; only SaveLastPK records progress.
                    ''' </summary>
                    Protected Overrides Sub SaveHandled(amc As AMC)
                    End Sub

                    Protected Class TSAlertLogic
                        Inherits FundsoutAlertBuilderALM.AMLFundsoutAlertLogic
                        ''' <summary>
                        ''' True when the machine type matches, TicketedFundsIn is at least
                        ''' FundsThreshold times 100, and the count of non-empty GGPKsIn entries
                        ''' reaches CountThreshold. Entries are joined on commas and split again
                        ''' with empties removed, so values "7", "" and "9" give "7,,9" and count as
                        ''' 2. An entry that itself contains a comma counts as several.
                        ''' </summary>
                        Public Overrides Function IsAlert(amc As AmC, EGM As EGM) As Boolean
                            If Me.Enabled Then
                                Select Case Me.MachineType
                                    Case MachineAlertTypes.SGM
                                        If EGM.MachineType = NMPApp.MachineTypes.SGM AndAlso
                                       FundsThreshold * 100 <= amc.TicketedFundsIn AndAlso
                                       String.Join(",", amc.GGPKsIn).Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries).Length >= CountThreshold Then
                                            Return True
                                        End If
                                    Case MachineAlertTypes.Both
                                        If (EGM.MachineType = NMPApp.MachineTypes.SGM Or EGM.MachineType = NMPApp.MachineTypes.SSM) AndAlso
                                       FundsThreshold * 100 <= amc.TicketedFundsIn AndAlso
                                       String.Join(",", amc.GGPKsIn).Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries).Length >= CountThreshold Then
                                            Return True
                                        End If
                                    Case MachineAlertTypes.SSM
                                        If EGM.MachineType = NMPApp.MachineTypes.SSM AndAlso
                                       FundsThreshold * 100 <= amc.TicketedFundsIn AndAlso
                                       String.Join(",", amc.GGPKsIn).Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries).Length >= CountThreshold Then
                                            Return True
                                        End If
                                End Select
                            End If
                            Return False
                        End Function
                    End Class
                End Class


            End Class




        End Class

    End Class


End Class
