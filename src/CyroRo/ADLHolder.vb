' Builds miscellaneous AML alerts from newly read meter rows (AMC). A builder loads its alert
' definitions into a keyed dictionary and fetches meter rows newer than a stored last primary key.
' It tests each row against every definition for the row's EGM. For each hit it saves an AlertData
' record, builds its report, emails it when users are configured and queues output data. The base
' class drives this in CreateAlerts: Checkall and SaveAalert run per row, then SaveHandled runs
' for each row and SaveLastPK stores the last key so the next run resumes after it. Subclasses
' supply the definitions, the meter query, the severity and where the last key is kept, and Init
' must have filled the dictionary before MinLongThreshold or GetAMCDict is used.
Option Explicit On
Option Strict On

Imports CR.ThreadClasses
Imports CR.Reg
Imports DAL.OBJ
Imports NMPApp.PlaySafe
Imports NMPApp
Imports CS
Imports NMPApp.MiscHelperFuncs
Imports DevReports
Imports SQLLib
Imports DAL.Serv
Imports CyroRo.Emails

Partial Public Class ServiceFuncs : Inherits SafeThread

    Partial Class PMMachineInfoHandler : Inherits CR.Logging.LoggingClass
        Partial Class EGMHolder
            Partial Class ADLHolder

                'abstract base class for misc alert builder
                MustInherit Class MiscAlertBuilderALMBase
                    ''' <summary>
                    ''' Alert definitions; the high-cashable Init keys them by database primary key.
                    ''' Stays Nothing until InitIfNeeded or a subclass Init creates it.
                    ''' </summary>
                    Protected _dict As Dictionary(Of Object, FundsoutAlertBuilderALM.IIsAlert)
                    ''' <summary>
                    ''' Backing field for the base LastAMCPk only; subclasses that override the
                    ''' property keep their own field instead.
                    ''' </summary>
                    Private _LastAMCPk As Long

                    ''' <summary>
                    ''' Fetches the rows CreateAlerts walks; the implementations here start after
                    ''' LastAMCPk and bound the query by MinLongThreshold and the partial list's min
                    ''' and max ids.
                    ''' </summary>
                    Public MustOverride Function GetAMCDict(EgmDict As EgmDictionary) As Dictionary(Of Object, AMC)

                    Protected MustOverride ReadOnly Property MiscAlertType As AmlMiscAlertType

                    Public MustOverride ReadOnly Property MySeverity As AlertdataSeverity

                    Public MustOverride Sub Init()

                    ''' <summary>
                    ''' Persists LastAMCPk so the next run resumes after it; CreateAlerts calls this
                    ''' only when at least one row was fetched.
                    ''' </summary>
                    Public MustOverride Sub SaveLastPK()

                    Public MustOverride Sub AfterAlertsCreated(EgmDict As EgmDictionary, dict As Dictionary(Of Object, AMC))
                    ''' <summary>
                    ''' Called by CreateAlerts once per fetched row, after every row has been
                    ''' checked and before SaveLastPK.
                    ''' </summary>
                    Protected MustOverride Sub SaveHandled(amc As AMC)
                    Public Overridable Property LastAMCPk As Long
                        Get
                            Return _LastAMCPk
                        End Get
                        Set(value As Long)
                            _LastAMCPk = value
                        End Set
                    End Property

                    ''' <summary>
                    ''' Creates the dictionary before calling Init so Init fills an existing
                    ''' instance; once it exists, later calls do nothing, so definitions load only
                    ''' once unless Init is called directly.
                    ''' </summary>
                    Public Sub InitIfNeeded()
                        If _dict Is Nothing Then
                            _dict = New Dictionary(Of Object, FundsoutAlertBuilderALM.IIsAlert)
                            Init()
                        End If
                    End Sub

                    Friend Overridable Sub CreateAlerts(EgmDict As EgmDictionary, dict As Dictionary(Of Object, AMC))
                        ' Registers the fetched rows with the partial list getter under CreateName
                        ' before any alert is built.
                        EgmDict.PartialListGetter.AddDatafound(dict, CreateName)
                        Dim egmh As EGMHolder

                        For Each i In dict.Values
                            egmh = EgmDict.GetHolder(i.EGM_ID)
                            ' Set for every row, even those whose EGM is not found, so after the
                            ' loop it holds the key of the last row enumerated, which SaveLastPK
                            ' then stores.
                            LastAMCPk = CLng(i.PrimaryKey)
                            ' A row whose EGM is absent from EgmDict raises no alerts but is still
                            ' passed to SaveHandled below.
                            If egmh IsNot Nothing Then
                                For Each s In Checkall(i, egmh._egm)

                                    If s IsNot Nothing Then
                                        ' The email is built from the CloneMe result rather than
                                        ' from the holder's own report maker.
                                        Dim rptMaker = s.rptMaker.CloneMe()
                                        Dim users = s.GetEmailUsers()
                                        Dim epath As String
                                        ' Email goes out only when GetEmailUsers returns at least
                                        ' one user; the output entry below is added either way.
                                        If users.Count > 0 Then
                                            rptMaker.BuildEmailSendAsync(users, AnEmailCreator2.Inst, epath)
                                        End If
                                        SI._OutputHandler2.AddOutPut(New OutputConnectionHandler2.AMLMiscAlertData(s))
                                    End If
                                Next
                            End If
                        Next

                        ' With no rows, neither SaveHandled nor SaveLastPK runs, so the stored key
                        ' keeps its previous value.
                        If dict.Count > 0 Then
                            For Each i In dict.Values
                                SaveHandled(i)
                            Next
                            SaveLastPK()
                        End If
                    End Sub

                    ''' <summary>
                    ''' Returns one holder per definition that matches, is enabled, and whose
                    ''' severity, long session, session and update time the sent keeper does not
                    ''' already report as sent; each saved alert's AlertData is then given to the
                    ''' keeper's AddAlert.
                    ''' </summary>
                    Public Overridable Function Checkall(amc As AMC, EGM As EGM) As List(Of FundsOutSessionHolder3)
                        ' Only Init is called here; the subclass Init creates the dictionary
                        ' itself when it is Nothing.
                        If _dict Is Nothing Then Init()
                        Dim retval As New List(Of FundsOutSessionHolder3)
                        For Each IAlert In _dict.Values
                            ' And rather than AndAlso, so IsAlert is evaluated even for disabled
                            ' definitions.
                            If IAlert.IsAlert(amc, EGM) And IAlert.Enabled Then
                                If Not SI._AllAlertBuilder.AMLAlertSentKeeper.AlertAlreadySent(MySeverity, amc.LongSession_ID, amc.Session_ID, amc.UpdateTime) Then
                                    ' Every definition must be an AMLMiscAlert, or the cast throws
                                    ' InvalidCastException.
                                    Dim fco As FundsOutSessionHolder3 = SaveAalert(CType(IAlert, AMLMiscAlert), amc, EGM)
                                    retval.Add(fco)
                                    SI._AllAlertBuilder.AMLAlertSentKeeper.AddAlert(fco.Ad)
                                End If

                            End If
                        Next
                        Return retval
                    End Function


                    ''' <summary>
                    ''' Label passed to AddDatafound; each subclass overrides it with its own.
                    ''' </summary>
                    Friend Overridable ReadOnly Property CreateName As String
                        Get
                            Return "CreateFundsoutAlerts"
                        End Get
                    End Property
                    Friend ReadOnly Property Dict As Dictionary(Of Object, FundsoutAlertBuilderALM.IIsAlert)
                        Get
                            Return _dict
                        End Get
                    End Property
                    Friend ReadOnly Property MinLongThreshold As Long
                        Get
                            ' Smallest FundsLongThreshold across the definitions, used as a query
                            ' bound by GetAMCDict. Min throws on an empty dictionary and a Nothing
                            ' one throws too, so Init must have loaded at least one definition.
                            Return _dict.Values.Min(Function(x) x.FundsLongThreshold)
                        End Get
                    End Property


                    Friend Overridable ReadOnly Property HasEnabledAlerts As Boolean
                        Get
                            For Each i In _dict.Values
                                If i.Enabled Then Return True
                            Next
                            ' When no local definition is enabled, this falls back to the PlaySafe
                            ' builder's funds-out flag, so it can be True with every definition
                            ' here disabled.
                            Return PSLogic.PSAlertBuilder.inst.HasFundsoutAlertsEnabled
                        End Get
                    End Property

                    'ALERTDATA CREATER
                    Protected Overridable ReadOnly Property AlertdataType As AlertdataType
                        Get
                            ' Written to AlertType on every alert SaveAalert creates.
                            Return AlertdataType.FUNDSOUT
                        End Get

                    End Property

                    ''' <summary>
                    ''' Maps the row and EGM into an ADLogic record. Money and game totals come from
                    ''' a FundsOutSessionHolder3 built from the row, while ratings and factors are
                    ''' zeroed. The record is single-session, with SessionPKS set to Session_ID
                    ''' alone and the row's key as LastMeterData_ID. It is saved before the report
                    ''' maker is created, initialised and built.
                    ''' </summary>
                    Public Overridable Function SaveAalert(amia As DAL.OBJ.AMLMiscAlert, amc As AMC, EGM As EGM) As FundsOutSessionHolder3
                        Dim fco As New FundsOutSessionHolder3(amc, EGM)

                        Dim ad As New LorbeZo.ReportObjects.ADLogic

                        ad.AMLSetting_Parent = Nothing
                        ad.AlertType = AlertdataType

                        ad.Severity = Me.MySeverity

                        ad.ReadTime = amc.ReadTime

                        ad.EGM_Parent = EGM

                        ad.updatedTime = amc.UpdateTime
                        ad.TotalFundsIn = fco.Cash_In

                        ad.TicketedFundsIn = fco.TicketedFundsIn

                        ad.ElectronicFundsIn = fco.ElectronicFundsIn
                        ad.TotalTurnover = fco.Turnover

                        ad.TotalGamesPlayed = fco.GamesPlayed
                        ad.TotalWinsMeter = 0

                        ad.TotalFundsOut = fco.FundsOut

                        ad.TotalGamesandSAPWon = fco.GameAndSAPWon
                        ad.TotalRating = 0

                        ad.ResetNo = amc.ResetNo

                        ad.AverageBetFactor = 0

                        ad.CashOutFactor = 0

                        ad.TurnoverFundsInFactor = 0
                        ad.FundsInFactor = 0
                        ad.GamesPlayedFactor = 0
                        ad.FundsInOutProximityFactor = 0

                        ad.IsMultiSession = False
                        ad.SessionPKS = amc.Session_ID.ToString()

                        ad.MemberData_ID = amc.MemberData_Id

                        ad.Session_ID = amc.Session_ID
                        ad.LongSession_ID = amc.LongSession_ID
                        ad.TicketedFundsOut = fco.TicketedFundsOut
                        ad.LastWgd_ID = amc.WatchGroupData_ID
                        ad.LastMeterData_ID = CLng(amc.PrimaryKey)
                        ' Attached to the holder before saving, so Checkall's AddAlert and the
                        ' report maker work with this same record.
                        fco.ad = ad

                        ' CInt narrows the key; a primary key beyond Integer range throws
                        ' OverflowException.
                        ad.AMLMiscAlert_ID = CInt(amia.PrimaryKey)
                        ad.AMLMiscAlert_Parent = amia


                        ad.Cashable = amc.Cashable

                        ' Saved first so the report maker created next receives the stored record.
                        AlertDataSv.Inst.SaveObject(ad)
                        fco.rptMaker = GetNewReportMaker(ad, fco)
                        fco.rptMaker.Init()
                        fco.rptMaker.BuildReport()
                        Return fco
                    End Function
                    ''' <summary>
                    ''' Hook for a different report maker; this version and the high-cashable
                    ''' override both return AMLReportMaker.
                    ''' </summary>
                    Protected Overridable Function GetNewReportMaker(ad As AlertData, fosh As FundsOutSessionHolder3) As IReportmaker
                        Return New LorbeZo.Reportmakers.AMLReportMaker(ad, fosh)

                    End Function
                End Class

                'needs to override loading of the alerts from the database since the generic object do not perform cash-based
                Class HighCashablAlertBuilderALM : Inherits LargeWinAlertBuilderALM
                    ''' <summary>
                    ''' Persistent store with writing enabled; the constructor reads the
                    ''' high-cashable last key from it and SaveLastPK writes it back.
                    ''' </summary>
                    Private _regMisc As New MiscStoredData With {.ShouldWrite = True}
                    ''' <summary>
                    ''' Own backing field for the overridden LastAMCPk, separate from the base class
                    ''' field.
                    ''' </summary>
                    Private _LastAMCPk As Long
                    Public Sub New()
                        ' Resumes after the key saved by SaveLastPK on the previous run.
                        Me.LastAMCPk = _regMisc.LastHighCashableAMCPK
                    End Sub
                    Public Overrides Function GetAMCDict(EgmDict As EgmDictionary) As Dictionary(Of Object, AMC)
                        Dim minmax = EgmDict.PartialListGetter.MaxMinvalues
                        ' Fetches rows with cashable data after LastAMCPk within the partial
                        ' list's id bounds; MinLongThreshold reads the dictionary, so Init must
                        ' have run first.
                        Return AMC.DB.GetWithCashable(Of AMC)(Me.LastAMCPk, MinLongThreshold, minmax.minId, minmax.maxId)
                    End Function

                    ''' <summary>
                    ''' Unlike the base version, the sent keeper is neither consulted nor updated,
                    ''' so every enabled matching definition saves an alert each time the row is
                    ''' checked.
                    ''' </summary>
                    Public Overrides Function Checkall(amc As AMC, EGM As EGM) As List(Of FundsOutSessionHolder3)
                        If _dict Is Nothing Then Init()
                        Dim retval As New List(Of FundsOutSessionHolder3)
                        For Each IAlert In _dict.Values
                            If IAlert.IsAlert(amc, EGM) And IAlert.Enabled Then
                                Dim fco As FundsOutSessionHolder3 = SaveAalert(CType(IAlert, AMLMiscAlert), amc, EGM)
                                retval.Add(fco)
                            End If
                        Next
                        Return retval
                    End Function

                    Public Overrides Property LastAMCPk As Long
                        Get
                            Return _LastAMCPk
                        End Get
                        Set(value As Long)
                            _LastAMCPk = value
                        End Set
                    End Property
                    Public Overrides Sub SaveLastPK()
                        _regMisc.LastHighCashableAMCPK = Me.LastAMCPk
                    End Sub
                    ''' <summary>
                    ''' Label passed to AddDatafound for this builder's rows.
                    ''' </summary>
                    Friend Overrides ReadOnly Property CreateName As String
                        Get
                            Return "CreateHighCashableAlerts"

                        End Get
                    End Property

                    Protected Overrides ReadOnly Property MiscAlertType As AmlMiscAlertType
                        Get
                            Return AmlMiscAlertType.HighCashable
                        End Get
                    End Property
                    ''' <summary>
                    ''' Every high-cashable alert is saved with MajorWin severity.
                    ''' </summary>
                    Public Overrides ReadOnly Property MySeverity As AlertdataSeverity
                        Get
                            Return AlertdataSeverity.MajorWin
                        End Get
                    End Property
                    Protected Overrides Function GetNewReportMaker(ad As AlertData, fosh As FundsOutSessionHolder3) As IReportmaker
                        Return New LorbeZo.Reportmakers.AMLReportMaker(ad, fosh)

                    End Function
                    ''' <summary>
                    ''' Reloads from scratch: creates the dictionary if needed, clears it, then adds
                    ''' every HighCashable AMLMiscAlert as HighCashableAlertLogic by primary key,
                    ''' keeping the first when a key repeats.
                    ''' </summary>
                    Public Overrides Sub Init()
                        If _dict Is Nothing Then Me._dict = New Dictionary(Of Object, FundsoutAlertBuilderALM.IIsAlert)
                        _dict.Clear()
                        Dim alertsn = DAL.OBJ.AMLMiscAlert.DB.GetallfByType(Of HighCashableAlertLogic)(MiscAlertType)
                        For Each i In alertsn.Values
                            If Not _dict.ContainsKey(i.PrimaryKey) Then
                                _dict.Add(i.PrimaryKey, i)
                            End If
                        Next
                    End Sub

                    Protected Class HighCashableAlertLogic : Inherits FundsoutAlertBuilderALM.AMLFundsoutAlertLogic
                        ''' <summary>
                        ''' True only for an enabled definition whose machine type matches the EGM
                        ''' and whose FundsThreshold times 100 is at most amc.Cashable. For example,
                        ''' a SAPS definition with FundsThreshold 5000 on a SAPS EGM alerts at
                        ''' Cashable 500000 but not at 499999. Other MachineType values fall through
                        ''' to False.
                        ''' </summary>
                        Public Overrides Function IsAlert(amc As AMC, EGM As EGM) As Boolean
                            If Enabled Then
                                Select Case MachineType
                                    Case MachineAlertTypes.SAPS
                                        If EGM.MachineType = MachineTypes.SAPS Then
                                            If FundsThreshold * 100 <= amc.Cashable Then
                                                Return True
                                            End If
                                        End If
                                    Case MachineAlertTypes.SapsPoker
                                        ' SapsPoker accepts either machine type; Or evaluates both
                                        ' comparisons.
                                        If EGM.MachineType = MachineTypes.SAPS Or EGM.MachineType = MachineTypes.Poker Then
                                            If FundsThreshold * 100 <= amc.Cashable Then
                                                Return True
                                            End If
                                        End If
                                    Case MachineAlertTypes.Poker
                                        If EGM.MachineType = MachineTypes.Poker Then
                                            If FundsThreshold * 100 <= amc.Cashable Then
                                                Return True
                                            End If
                                        End If

                                End Select
                            End If
                            Return False

                        End Function
                    End Class
                End Class

                Partial Class TicketStackingAlertBuilder : Inherits FundsoutAlertBuilderALM

                    Private _regMisc As New MiscStoredData With {.ShouldWrite = True}
                    ''' <summary>
                    ''' Lets Checkall find the EGM itself when it is called without one.
                    ''' </summary>
                    Private _parent As PMMachineInfoHandler
                    Private _LastAMCPk As Long
                    ''' <summary>
                    ''' Nothing is done after alerts are created.
                    ''' </summary>
                    Public Overrides Sub AfterAlertsCreated(EgmDict As EgmDictionary, dict As Dictionary(Of Object, AMC))
                    End Sub
                    Public Sub New(parent As PMMachineInfoHandler)
                        ' Reads the same LargeWin key that SaveLastPK writes, so each run resumes
                        ' where the previous one stopped.
                        LastAMCPk = _regMisc.LastLargeWinAMCPK
                        _parent = parent
                    End Sub
                    Public Overrides Function GetAMCDict(EgmDict As EgmDictionary) As Dictionary(Of Object, AMC)
                        Dim minmax = EgmDict.PartialListGetter.MaxMinvalues
                        ' Same bounds as the high-cashable query but through GetWithGSAPWon;
                        ' MinLongThreshold needs Init to have loaded definitions.
                        Return AMC.DB.GetWithGSAPWon(Of AMC)(Me.LastAMCPk, MinLongThreshold, minmax.minId, minmax.maxId)
                    End Function


                    ''' <summary>
                    ''' No PlaySafe fallback here, unlike the base: False whenever no definition is
                    ''' enabled.
                    ''' </summary>
                    Friend Overrides ReadOnly Property HasEnabledAlerts As Boolean
                        Get
                            For Each i In _dict.Values
                                If i.Enabled Then Return True
                            Next
                            Return False
                        End Get
                    End Property




                    ''' <summary>
                    ''' When EGM is Nothing, looks it up in the parent's EgmDict and returns an
                    ''' empty list if it is not found. Otherwise IsAlert alone decides, and neither
                    ''' Enabled nor the sent keeper is checked here.
                    ''' </summary>
                    Public Overrides Function Checkall(amc As AMC, EGM As EGM) As List(Of FundsOutSessionHolder3)
                        If _dict Is Nothing Then Init()

                        If EGM Is Nothing Then
                            Dim egmtest = _parent.EgmDict.GetHolder(amc.EGM_ID)
                            If egmtest Is Nothing Then
                                Return New List(Of FundsOutSessionHolder3)
                            End If
                            EGM = egmtest.egm
                        End If

                        Dim retval As New List(Of FundsOutSessionHolder3)

                        For Each IAlert In _dict.Values
                            If IAlert.IsAlert(amc, EGM) Then
                                Dim fco As FundsOutSessionHolder3 = SaveAalert(CType(IAlert, AMLMiscAlert), amc, EGM)
                                retval.Add(fco)
                            End If
                        Next


                        Return retval
                    End Function

                    Public Overrides Property LastAMCPk As Long
                        Get
                            Return _LastAMCPk
                        End Get
                        Set(value As Long)
                            _LastAMCPk = value
                        End Set
                    End Property
                    ''' <summary>
                    ''' Writes the LargeWin key the constructor reads.
                    ''' </summary>
                    Public Overrides Sub SaveLastPK()
                        _regMisc.LastLargeWinAMCPK = Me.LastAMCPk
                    End Sub
                    Friend Overrides ReadOnly Property CreateName As String
                        Get
                            Return "CreateLargeWinAlerts"

                        End Get
                    End Property

                    Protected Overrides ReadOnly Property MiscAlertType As AmlMiscAlertType
                        Get
                            Return AmlMiscAlertType.LargeWin
                        End Get
                    End Property
                    Public Overrides ReadOnly Property MySeverity As AlertdataSeverity
                        Get
                            Return AlertdataSeverity.LargeWin
                        End Get
                    End Property
                End Class

            End Class
        End Class
    End Class

End Class
