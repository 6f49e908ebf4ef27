' Turns gaming-machine meter rows that show money paid out into funds-out alerts, emails and
' output records. FundsoutAlertBuilderALM loads the configured funds-out rules into a dictionary
' keyed by primary key. It fetches meter rows with funds out and tests each row against each
' enabled rule. It skips matches that the shared sent-alert keeper already holds for the same
' severity, sessions and update time. FundOutAlertBuilderPlayerAlert runs the player-alert path
' afterwards: it asks PSAlertBuilder for a match, saves alert data, emails subscribers, queues
' output and marks the row handled. FundsOutSessionHolder3 summarises a session's meter rows for
' reports and JSON, preferring temp member session data when it exists.
Imports SQLLib
Imports SQLLib.ObjectBased
Imports SQLLib.Serv.Init
Imports NMPApp
Imports PSApp
Imports PSLogic
Imports DAL
Imports DAL.OBJ

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions
    Implements SULogic.FileClient.IGrandParent
    Implements UpgraderApp.Registration.IRegGrandparent


    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass

        Partial Public Class EGMHolder


            Partial Public Class ADLHolder


                Partial Public Class FundsoutAlertBuilderALM
                    Inherits ServiceFuncs.PMMachineInfoHandler.EGMHolder.ADLHolder.MiscAlertBuilderALMBase
                    ''' <summary>
                    ''' The player-alert step runs only while PSAlertBuilder reports funds-out
                    ''' alerts as enabled. When they are off, this method leaves the fetched rows
                    ''' untouched.
                    ''' </summary>
                    Public Overrides Sub AfterAlertsCreated(EgmDict As PMMachineInfoHandler.EgmDictionary, dict As Dictionary(Of Object, AMC))
                        If PSAlertBuilder.inst.HasFundsoutAlertsEnabled Then
                            FundOutAlertBuilderPlayerAlert.CreatePlayerFundsoutAlerts(EgmDict, dict)
                        End If
                    End Sub
                    ''' <summary>
                    ''' Sets the flag and persists just that one column, not the whole row, so other
                    ''' values on the meter row are not written back here.
                    ''' </summary>
                    Protected Overrides Sub SaveHandled(amc As AMC)
                        amc.FundsOutHandled = True
                        amc.SaveoneProperty(AACurrentMeterData.Prop.FundsOutHandled)
                    End Sub
                    Public Overrides Function GetAMCDict(EgmDict As PMMachineInfoHandler.EgmDictionary) As Dictionary(Of Object, ADLHolder.AMC)

                        ' Passes LastAMCPk together with the partial list getter's current MinId
                        ' and MaxId to select the meter rows that carry funds out. The rows come
                        ' back keyed by object.
                        Dim mm = EgmDict.PartialListGetter.MaxMinvalues
                        Return AACurrentMeterData.DB.GetWithfundsout(Of AMC)(LastAMCPk, mm.MinId, mm.MaxId)
                    End Function

                    ''' <summary>
                    ''' Deliberately empty, so this builder stores no last key here.
                    ''' LargeWinAlertBuilderALM loads its starting key in its constructor instead.
                    ''' </summary>
                    Public Overrides Sub SaveLastPK()
                    End Sub
                    Friend Overrides ReadOnly Property HasEnabledAlerts As Boolean
                        Get
                            ' True as soon as any configured rule is enabled. Otherwise it falls
                            ' back to the player funds-out setting, so the builder counts as
                            ' active when only the player path is on. Reads _dict directly, so
                            ' Init must already have run.
                            For Each i In _dict.Values
                                If i.Enabled Then
                                    Return True
                                End If
                            Next
                            Return PSAlertBuilder.inst.HasFundsoutAlertsEnabled
                        End Get
                    End Property

                    Protected Overrides ReadOnly Property MiscAlertType As AmlMiscAlertType
                        Get
                            Return AmlMiscAlertType.Fundsout
                        End Get
                    End Property

                    Public Overrides ReadOnly Property MySeverity As AlertdataSeverity
                        Get
                            Return AlertdataSeverity.EGM_FundsOut_Alerts
                        End Get
                    End Property

                    Public Overrides Sub Init()
                        If _dict Is Nothing Then
                            _dict = New Dictionary(Of Object, IIsAlert)
                        End If
                        ' Clearing after the lazy creation makes a repeated Init a full reload.
                        ' When rules share a primary key, the first one returned is kept and later
                        ' ones are dropped.
                        _dict.Clear()
                        Dim getit = AMLMiscAlert.DB.GetallfByType(Of AMLFundsoutAlertLogic)(MiscAlertType)
                        For Each i In getit.Values
                            If Not _dict.ContainsKey(i.PrimaryKey) Then _dict.Add(i.PrimaryKey, i)
                        Next
                    End Sub
                    Public Overrides Function Checkall(amc As AMC, EGM As OBJ.EGM) As List(Of FundsOutSessionHolder3)
                        ' Rules load lazily on the first check if Init has not been called.
                        If _dict Is Nothing Then Init()
                        Dim ret As New List(Of FundsOutSessionHolder3)
                        For Each i In _dict.Values
                            ' Uses And rather than AndAlso, so IsAlert is evaluated even for
                            ' disabled rules. IsAlert itself returns False for those, so the
                            ' result is the same. Every matching rule can yield its own alert in
                            ' one call.
                            If i.IsAlert(amc, EGM) And i.Enabled Then
                                ' Duplicate suppression is keyed on this builder's severity plus
                                ' the row's long and short session ids and its update time.
                                If Not SI._AllAlertBuilder.AMLAlertSentKeeper.AlertAlreadySent(MySeverity, amc.LongSession_ID, amc.Session_ID, amc.UpdateTime) Then
                                    Dim fo = SaveAalert(i, amc, EGM)
                                    ret.Add(fo)
                                    ' The saved alert goes into the same keeper that
                                    ' AlertAlreadySent queries, so the check above can see it for
                                    ' later rows.
                                    SI._AllAlertBuilder.AMLAlertSentKeeper.AddAlert(fo.Ad)
                                End If
                            End If
                        Next
                        Return ret
                    End Function
                    Protected Overrides Function GetNewReportMaker(ad As AlertData, fosh As FundsOutSessionHolder3) As DevReports.IReportmaker
                        Return New LorbeZo.Reportmakers.FundsoutReportMakerALM(ad, fosh)
                    End Function
                    ''' <summary>
                    ''' A funds-out rule row read from AMLMiscAlert. It holds an enabled flag, a
                    ''' threshold in whole units and a machine-type filter.
                    ''' </summary>
                    Protected Class AMLFundsoutAlertLogic
                        Inherits OBJ.AMLMiscAlert
                        Implements IIsAlert
                        Public Sub New()

                        End Sub
                        Public ReadOnly Property FundsLongThreshold As Long Implements IIsAlert.FundsLongThreshold
                            Get
                                ' Converts the threshold to the hundredths scale that IsAlert
                                ' compares with FundsOut: 12.5 gives 1250. CLng rounds any
                                ' remaining fraction to the nearest whole value.
                                Return CLng(FundsThreshold * 100)
                            End Get
                        End Property
                        ''' <summary>
                        ''' A private explicit implementation that maps IIsAlert.Enabled onto the
                        ''' inherited Enabled, so the rule is reachable through the interface the
                        ''' builder's dictionary stores.
                        ''' </summary>
                        Private Property IIsAlert_Enabled As Boolean Implements IIsAlert.Enabled
                            Get
                                Return MyBase.Enabled
                            End Get
                            Set(value As Boolean)
                                MyBase.Enabled = value
                            End Set
                        End Property
                        Private Property IIsAlert_PrimaryKey As Object Implements IIsAlert.PrimaryKey
                            Get
                                Return PrimaryKey
                            End Get
                            Set(value As Object)
                                PrimaryKey = value
                            End Set
                        End Property
                        ''' <summary>
                        ''' The threshold test is inclusive. A threshold of 500 becomes 50000, so
                        ''' FundsOut 50000 alerts and 49999 does not. EBT rules match only EBT
                        ''' machines, TVG rules only AGM machines, and All rules match either. Any
                        ''' other rule type or machine type returns False.
                        ''' </summary>
                        Public Overridable Function IsAlert(amc As AMC, EGM As OBJ.EGM) As Boolean Implements IIsAlert.IsAlert
                            If Enabled Then
                                Select Case MachineType
                                    Case PlaySafe.MachineAlertTypes.EBT
                                        If EGM.MachineType = MachineTypes.EBT AndAlso (FundsThreshold * 100 <= amc.FundsOut) Then
                                            Return True
                                        End If
                                    Case PlaySafe.MachineAlertTypes.All
                                        ' Or evaluates both type comparisons; with plain equality
                                        ' tests that has no side effect.
                                        If (EGM.MachineType = MachineTypes.EBT Or EGM.MachineType = MachineTypes.AGM) AndAlso FundsThreshold * 100 <= amc.FundsOut Then
                                            Return True
                                        End If
                                    Case PlaySafe.MachineAlertTypes.TVG
                                        If EGM.MachineType = MachineTypes.AGM AndAlso (FundsThreshold * 100 <= amc.FundsOut) Then
                                            Return True
                                        End If
                                End Select
                            End If
                            Return False
                        End Function

                        ''' <summary>
                        ''' Threshold, name and alert type joined by single spaces, mainly for
                        ''' display and debugging.
                        ''' </summary>
                        Public Overrides Function ToString() As String
                            Return FundsThreshold.ToString & " " & Name & " " & AlertType.ToString
                        End Function
                    End Class

                    ''' <summary>
                    ''' The common shape that lets _dict hold funds-out rules and that Checkall
                    ''' relies on: a match test, an enabled flag, a hundredths threshold and a key.
                    ''' </summary>
                    Public Interface IIsAlert
                        Function IsAlert(amc As AMC, EGM As OBJ.EGM) As Boolean
                        Property Enabled As Boolean
                        ReadOnly Property FundsLongThreshold() As Long
                        Property PrimaryKey As Object
                    End Interface

                End Class

                Public Class FundOutAlertBuilderPlayerAlert
                    ''' <summary>
                    ''' Shared across all calls and set before the holder check, so it ends on the
                    ''' key of the last row visited, even when that row had no holder.
                    ''' </summary>
                    Private Shared _lastFundsoutpk As Long

                    Friend Shared Sub CreatePlayerFundsoutAlerts(EgmDict As PMMachineInfoHandler.EgmDictionary, dict As Dictionary(Of Object, ADLHolder.AMC))
                        ' Reports the fetched rows to the partial list getter under the label
                        ' CreateFundsoutAlerts before any are processed.
                        EgmDict.PartialListGetter.AddDatafound(dict, "CreateFundsoutAlerts")
                        For Each i In dict.Values
                            ' Rows whose EGM has no holder are skipped entirely and are not marked
                            ' handled, so they remain unhandled.
                            Dim holder = EgmDict.GetHolder(i.EGM_ID)
                            _lastFundsoutpk = CLng(i.PrimaryKey)
                            If holder IsNot Nothing Then
                                Dim psa = PSAlertBuilder.inst.CheckFundsOutAlert(i, holder.egm)
                                If psa IsNot Nothing Then
                                    Dim fh = holder.ADL.FOutAlertBuilderPlayer.SavePSAlertData(psa.Alert, i, holder.egm)
                                    ' The email is built from a clone of the report maker that
                                    ' SavePSAlertData created and built, and the send is
                                    ' asynchronous.
                                    Dim rptmaker = fh.rptMaker.CloneMe
                                    Dim users = fh.GetEmailUsers()
                                    Dim msg As String
                                    rptmaker.BuildEmailSendAsync(users, Emails.AnEmailCreator2.Inst, msg)
                                    ' The same saved holder also goes to the output handler as
                                    ' player alert data.
                                    SI._OutputHandler2.AddOutPut(New OutputConnectionHandler2.AinfoPlayerData(fh))
                                End If
                                ' Once a holder exists, the row is marked handled whether or not a
                                ' player alert matched, so unmatched rows are not flagged as
                                ' pending by this path.
                                i.FundsOutHandled = True
                                i.SaveoneProperty(AACurrentMeterData.Prop.FundsOutHandled)
                            End If
                        Next
                    End Sub

                    ''' <summary>
                    ''' Copies machine and member fields only from sources that are not Nothing. A
                    ''' missing egm or md leaves those PSAlertData fields as they were.
                    ''' </summary>
                    Public Sub SetMdEgmData(psad As PSDAL.OBJ.PSAlertData, egm As NMPApp.PlaySafe.IEGM, md As NMPApp.IMemberData)
                        With psad
                            If egm IsNot Nothing Then
                                .EGM_ID = egm.EGM_ID
                                .Site_ID = egm.Site_ID
                            End If
                            If md IsNot Nothing Then
                                .MemberId = md.MemberId
                                .MemberName = md.MemberName
                                .StartTimeAtMachine = md.CardTime
                            End If
                        End With
                    End Sub

                    ''' <summary>
                    ''' Summarises the session around the triggering row, copies the figures into a
                    ''' new PSAlertData and saves it. It then attaches that record and a report
                    ''' maker that has already had Init and BuildReport run. Callers get back a
                    ''' holder with psad and rptMaker both set.
                    ''' </summary>
                    Public Function SavePSAlertData(alert As PSApp.IPlayerAlert, amc As AMC, egm As OBJ.EGM) As FundsOutSessionHolder
                        Dim cliver = New FundsOutSessionHolder(amc, egm)
                        ' The CType requires the alert to be a PSDAL.OBJ.PSAlert; any other
                        ' IPlayerAlert implementation throws InvalidCastException here.
                        Dim psad = New PSDAL.OBJ.PSAlertData With {.EGM_ID = egm.EGM_ID, .Site_ID = egm.Site_ID, .PSAlert_Parent = CType(alert, PSDAL.OBJ.PSAlert)}
                        psad.UpdateTime = amc.UpdateTime
                        psad.StartTimeAtMachine = cliver.FirstUpdateTime
                        psad.EndTimeAtMachine = amc.UpdateTime
                        psad.MemberName = cliver.MemberName
                        psad.MemberId = cliver.MemberId
                        psad.Loss_Percentage = cliver.LossPercentage
                        psad.Turnover = cliver.Turnover
                        psad.Funds_In = cliver.Fundsin
                        psad.GameAndSAPWon = cliver.GameAndSAPWon
                        ' Funds out comes from the triggering meter row itself, not from the
                        ' session summary.
                        psad.Funds_Out = amc.FundsOut
                        ' The wins meter and watch-group link are always written as zero on this
                        ' path.
                        psad.WinsMeter = 0
                        psad.GamesPlayed = cliver.GamesPlayed
                        psad.LastWatchGroupData_ID = 0
                        ' Only the triggering row's session id is recorded, as text.
                        psad.SessionPKs = amc.Session_ID.ToString
                        ' The span runs from the session's first update to this row's update. A
                        ' gap of 15 minutes 30 seconds gives 930. CLng rounds any fractional
                        ' second.
                        psad.TotalTimatMachineSeconds = CLng((amc.UpdateTime - cliver.FirstUpdateTime).TotalSeconds)
                        psad.TempMemberSessPKS = cliver.TempMemberSessPKS
                        psad.LongSession_ID = amc.LongSession_ID
                        psad.FirstUpdateTime = cliver.FirstUpdateTime
                        psad.LastMeterData_ID = CLng(amc.PrimaryKey)
                        ' The record is saved before the report maker is created from it.
                        psad.SaveMe()
                        cliver.psad = psad
                        cliver.rptMaker = New LorbeZo.Reportmakers.FundsoutReportmaker(psad, egm)
                        cliver.rptMaker.Init()
                        cliver.rptMaker.BuildReport()
                        Return cliver
                    End Function
                End Class
                ''' <summary>
                ''' Session summary for a funds-out rule alert. It serves both as the report source
                ''' and as the output record, backed by the base class's row list Lst and optional
                ''' temp member session _tms.
                ''' </summary>
                Public Class FundsOutSessionHolder3
                    Inherits LorbeZo.Reportmakers.ALMReportMakerBase.SessionHolderbase
                    Implements ServiceFuncs.OutputConnectionHandler2.IAlertInfoAML
                    Private _jobj As Object
                    Public ReadOnly Property EGM As OBJ.EGM Implements ServiceFuncs.OutputConnectionHandler2.IAlertInfoAML.EGM
                        Get
                            Return _egm
                        End Get
                    End Property

                    Public Sub New(amcFundsout As AMC, egm As OBJ.EGM)
                        ' Passes Nothing as the middle base argument; only the meter row and
                        ' machine are supplied.
                        MyBase.New(amcFundsout, Nothing, egm)
                    End Sub
                    Protected Overrides ReadOnly Property UseTempDataOnly As Boolean
                        Get
                            ' Always True, so the base class is told to work from temp data only.
                            Return True
                        End Get
                    End Property
                    ''' <summary>
                    ''' A flat shape for JSON output, with money fields in whole units rather than
                    ''' the hundredths the holder keeps.
                    ''' </summary>
                    Public Class JObject
                        Property GameAndSAPWon As Double  'final manipulation
                        Property GamesPlayed As Long
                        Property FundsOut As Double  'these next 5 need manipulation
                        Property ElectronicFundsIn As Double
                        Property TicketedFundsOut As Double
                        Property TicketedFundsIn As Double
                        Property Cash_In As Double
                        Property NotificationID As Integer
                        Property AlertName As String
                        Property VenueId As String
                        Property GMID As String
                        Property MachineId As String
                        Property NetLoss As Double
                        Property LossPercentage As Single
                        Property MemberId As String
                        Property MemberName As String
                    End Class

                    Public Function GetJsonObject() As JObject
                        ' Money fields are divided by 100 with floating division, so 12345 becomes
                        ' 123.45. Counts, percentages, ids and names are copied unchanged.
                        Return New JObject With {
                            .FundsOut = MyBase.FundsOut / 100,
                            .ElectronicFundsIn = MyBase.ElectronicFundsIn / 100,
                            .TicketedFundsOut = MyBase.TicketedFundsOut / 100,
                            .TicketedFundsIn = MyBase.TicketedFundsIn / 100,
                            .Cash_In = MyBase.Cash_In / 100,
                            .GameAndSAPWon = Me.GameAndSAPWon / 100,
                            .NotificationID = Me.NotificationID,
                            .AlertName = AlertName,
                            .VenueId = MyBase.VenueId,
                            .GMID = MyBase.GMID,
                            .MachineId = MyBase.MachineId,
                            .NetLoss = MyBase.NetLoss / 100,
                            .LossPercentage = LossPercentage,
                            .MemberId = MemberId,
                            .MemberName = MemberName,
                            .GamesPlayed = GamesPlayed
                        }
                    End Function
                    ''' <summary>
                    ''' Returns every email user who subscribes to EGM funds-out alerts and whose
                    ''' site filter accepts this machine's site.
                    ''' </summary>
                    Public Function GetEmailUsers() As List(Of OBJ.AnUser) Implements ServiceFuncs.OutputConnectionHandler2.IAlertInfoBase.GetEmailUsers
                        Dim lst As New List(Of OBJ.AnUser)
                        For Each i In DAL.Serv.AnUserSv.Inst.GetEmailUsers
                            If i.ContainAlertType(AlertdataType.EGM_FundsOut) Then
                                If i.PassSiteFilter(_egm.Site_ID) Then lst.Add(i)
                            End If
                        Next
                        Return lst
                    End Function
                    <Newtonsoft.Json.JsonIgnore()>
                    Public Overrides ReadOnly Property TempMemberSessPKS() As String
                        Get
                            ' Empty string when there is no temp member session.
                            If _tms IsNot Nothing Then
                                Return _tms.MemberSession_ID.ToString
                            End If
                            Return ""
                        End Get
                    End Property

                    <Newtonsoft.Json.JsonIgnore()>
                    Public Overrides ReadOnly Property TimeAtMachine As TimeSpan
                        Get
                            ' Without a temp session, the loop keeps the first row's UpdateTime;
                            ' the 1900 date only marks the value as unset. Time at machine runs
                            ' from that row to the alert's updated time. An empty Lst gives a zero
                            ' span.
                            If _tms Is Nothing Then
                                Dim est As Date = #1/1/1900#
                                For Each i In Lst
                                    If est = #1/1/1900# Then
                                        est = i.UpdateTime
                                    End If
                                Next
                                If est <> #1/1/1900# Then
                                    Return _ad.updatedTime - est
                                End If
                                Return New TimeSpan()
                            Else
                                Return _tms.TimeAtMachine
                            End If
                        End Get
                    End Property
                    Public ReadOnly Property GamesPlayed() As Long
                        Get
                            If _tms Is Nothing Then
                                Dim egp As Long
                                ' Without a temp session, the count is the sum of Games_Played
                                ' over all rows in Lst.
                                For Each i In Lst
                                    egp += i.Games_Played
                                Next
                                Return egp
                            Else
                                Return _tms.GamesPlayed
                            End If
                        End Get
                    End Property
                    Public ReadOnly Property GameAndSAPWon As Long
                        Get
                            ' Unlike the other totals, this is always summed from Lst, even when a
                            ' temp member session exists.
                            Dim sum As Long
                            For Each i In Lst
                                sum += i.GameAndSAPWon
                            Next
                            Return sum
                        End Get
                    End Property
                    Public ReadOnly Property FirstUpdateTime As Date
                        Get
                            If _tms Is Nothing Then
                                ' Returns the first row's UpdateTime. With an empty Lst, it falls
                                ' back to the alert's updated time.
                                For Each i In Lst
                                    Return i.UpdateTime
                                Next
                                Return _ad.updatedTime
                            Else
                                Return _tms.FirstUpdateTime
                            End If
                        End Get
                    End Property
                    Public Property Turnover As Long
                        Get
                            ' The temp session's turnover wins when present. Otherwise per-row
                            ' turnover is summed. The setter discards its value.
                            If _tms IsNot Nothing Then
                                Return _tms.Turnover
                            End If
                            Dim sum As Long
                            For Each i In Lst
                                sum += i.Turnover
                            Next
                            Return sum
                        End Get
                        Set(value As Long)

                        End Set
                    End Property

                    ''' <summary>
                    ''' Returns the holder itself as the JSON payload. Properties marked JsonIgnore
                    ''' are left out when Newtonsoft serialises it.
                    ''' </summary>
                    Public Overrides ReadOnly Property JsonObject As Object
                        Get
                            Return Me
                        End Get
                    End Property

                    Public Property rptMaker As DevReports.IReportmaker

                    Public Overrides ReadOnly Property NotifyMeCSVSting As String
                        Get
                            Return MyBase.NotifyMeCSVSting
                        End Get
                    End Property

                    ''' <summary>
                    ''' Tags this output record as funds-out data for the output handler.
                    ''' </summary>
                    Public Overrides ReadOnly Property OutPutdataType As Output.OutPutdataTypes Implements ServiceFuncs.OutputConnectionHandler2.IAlertInfoAML.OutPutdataType
                        Get
                            Return Output.OutPutdataTypes.FundsOut
                        End Get
                    End Property

                    Public Property PrimaryKey As Object
                        Get
                            ' The key of the attached alert data, or Nothing before Ad is set.
                            ' Assignments are ignored.
                            If _ad IsNot Nothing Then Return _ad.PrimaryKey
                            Return Nothing
                        End Get
                        Set(value As Object)

                        End Set
                    End Property

                    Public ReadOnly Property SourceName As String
                        Get
                            ' A fixed label naming this source.
                            Return "AML Alert"
                        End Get
                    End Property

                    Public ReadOnly Property HasLosssPercentage As Boolean
                        Get
                            Return True
                        End Get
                    End Property

                    Public Overrides ReadOnly Property MemberInfo As NMPApp.IMemberInfo Implements ServiceFuncs.OutputConnectionHandler2.IAlertInfoAML.MemberInfo
                        Get
                            Return MyBase.MemberInfo
                        End Get
                    End Property

                    Public Overrides Property Ad As DAL.OBJ.AlertData Implements ServiceFuncs.OutputConnectionHandler2.IAlertInfoAML.Ad
                        Get
                            Return _ad
                        End Get
                        Set(value As DAL.OBJ.AlertData)
                            _ad = value
                        End Set
                    End Property
                End Class
                Partial Public Class LargeWinAlertBuilderALM
                    Inherits FundsoutAlertBuilderALM

                    ''' <summary>
                    ''' Stored settings opened with writing enabled. They supply this builder's
                    ''' starting key.
                    ''' </summary>
                    Private _regMisc As NMPApp.MiscStoredData
                    Public Sub New()
                        _regMisc = New NMPApp.MiscStoredData With {.ShouldWrite = True}
                        ' Starts from the stored large-win key instead of the funds-out builder's
                        ' value.
                        LastAMCPk = _regMisc.LastLargeWinAMCPK
                    End Sub
                    ''' <summary>
                    ''' Overridden to do nothing, so the player funds-out step never runs for this
                    ''' builder.
                    ''' </summary>
                    Public Overrides Sub AfterAlertsCreated(EgmDict As PMMachineInfoHandler.EgmDictionary, dict As Dictionary(Of Object, ADLHolder.AMC))
                        'nothing to do for now
                    End Sub
                End Class

            End Class

        End Class

    End Class


End Class
