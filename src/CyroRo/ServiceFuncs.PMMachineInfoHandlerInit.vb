' Receives machine meter data and CSV messages and routes them into a per-machine dictionary, and
' holds the session, watch-group, machine and alert logic types used along that path. The session
' and watch-group overrides persist only chosen properties through the service singletons, so each
' save method writes only the fields it names. EGMLogic makes the data layer build logic
' subclasses for its parent objects, and PSAlertLogic turns a stored alert definition into a list
' of AMC items. PMMachineInfoHandler creates its alert builders and helpers in its constructor,
' and Init must then load machines, dictionaries and field data before Update or UpdateFromadl
' run. The update paths share the message counter and the dormancy checker's latest update time.
Imports System.Collections.Concurrent
Imports CR.Logging
Imports DAL
Imports DAL.OBJ
Imports DAL.Serv
Imports NMPApp
Imports NMPApp.PlaySafe
Imports ADLHolder = CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.ADLHolder

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread

    ''' <summary>
    ''' These classes override the base classes to modify the behaviour of the classes
    ''' </summary>
    Partial Public Class Overriders
    ''' <summary>
    ''' These classes merely provide a name to distinguish from the old derived classes
    ''' </summary>
    Partial Public Class Old

        Partial Public Class SESS
            Inherits itSession
            Implements ITSess

            ''' <summary>
            ''' Shows the previous session's last update, this session's first update, "to" and last
            ''' update, then the next session's first update and the key, for example "09:58:00
            ''' 10:00:00  to 10:30:00  10:31:00 pk 42".
            ''' </summary>
            Public Overrides Function ToString() As String
                Return Format(LastPrevUpdate, "HH:mm:ss") & " " & Format(FirstUpdate, "HH:mm:ss") & $"  to {Format(LastUpdate, "HH:mm:ss")}  {Format(FirstNextUpdate, "HH:mm:ss")}" & (" pk " & PrimaryKey)
            End Function

            ''' <summary>
            ''' Sets the PrevSession_ID to the incoming sessions id so the linked session doesn't get updated from the next update
            ''' </summary>
            Public Sub SavePrevSessionid(wgdfound As IWGDExtra, wgd As IWatchGroupData, bwaselectronic As Boolean, currentSessionid As Long) Implements ITSess.SavePrevSessionid
                ' The found record's session id becomes PrevSession_ID. Only the funds-in figure
                ' matching bwaselectronic is copied and saved with it, so the other linked field
                ' keeps its stored value.
                PrevSession_ID = wgdfound.Session_ID
                If bwaselectronic Then
                    LinkedElectronic = wgd.ElectronicFundsIn
                    SessionSv.Inst.SaveObjectTwoProperties(Me, Prop.PrevSession_ID, Prop.LinkedElectronic)
                Else
                    LinkedTicket = wgd.TicketedFundsIn
                    SessionSv.Inst.SaveObjectTwoProperties(Me, Prop.PrevSession_ID, Prop.LinkedTicket)
                End If
            End Sub

            ''' <summary>
            ''' The link runs both ways in memory, but only the session's AlertData_ID is saved
            ''' here. The alert's Session_ID is set on the object and not written by this method.
            ''' </summary>
            Public Sub SetSessionAlert(ad As AlertData, logger As CR.Logging.LoggingClass) Implements ITSess.SetSessionAlert
                AlertData_ID = ad.PrimaryKey
                ad.Session_ID = PrimaryKey
                logger.LogInDebug("set session alert " & ad.shortDescription)
                SessionSv.Inst.SaveObjectOneProperty(Me, Prop.AlertData_ID)
            End Sub

            ''' <summary>
            ''' Only FirstNextUpdate is assigned, yet LastUpdate is saved as well, so whatever
            ''' LastUpdate holds at this moment is written too.
            ''' </summary>
            Public Sub SaveFirstNextandLastUpdate(updatedtime As Date) Implements ITSess.SaveFirstNextandLastUpdate
                FirstNextUpdate = updatedtime
                SessionSv.Inst.SaveObjectTwoProperties(Me, Prop.FirstNextUpdate, Prop.LastUpdate)
            End Sub

            ''' <summary>
            ''' GetNewTempSession runs before the full save, so any state it changes on this object
            ''' is part of what SaveObject writes.
            ''' </summary>
            Public Sub SaveMe() Implements ITSess.SaveMe
                GetNewTempSession()
                SessionSv.Inst.SaveObject(Me)
            End Sub

            ''' <summary>
            ''' This override and the two members below only forward to the base class, so that
            ''' these inherited behaviours satisfy ITSess through Implements.
            ''' </summary>
            Public Overrides Function SessionEndTimeisBeforeCardTime(md As NMPApp.IMemberData) As Boolean Implements ITSess.SessionEndTimeisBeforeCardTime
                Return (MyBase.SessionEndTimeisBeforeCardTime(md))
            End Function

            Public Overrides Function CheckUpdateSessionId(md As NMPApp.IMemberData, Optional limittoLast As Boolean = False) As Boolean Implements ITSess.CheckUpdateSessionId
                Return MyBase.CheckUpdateSessionId(md, limittoLast)
            End Function

            Public Sub SaveLastUpdate(updatedtime As Date) Implements ITSess.SaveLastUpdate
                LastUpdate = updatedtime
                SessionSv.Inst.SaveObjectOneProperty(Me, Prop.LastUpdate)
            End Sub

            Public Overrides ReadOnly Property CurrentTempSessionpk As Long Implements ITSess.CurrentTempSessionpk
                Get
                    Return MyBase.CurrentTempSessionpk
                End Get
            End Property
        End Class

        Partial Public Class WGDPerm
            Inherits WatchGroupData
            Implements ITWGD

            ''' <summary>
            ''' Stored in the base IEgm_Parent. The getter's DirectCast returns Nothing for an empty
            ''' parent and throws InvalidCastException if the stored parent is not an EGM.
            ''' </summary>
            Public Property EGM_Parent As EGM Implements ITWGD.EGM_Parent
                Get
                    Return DirectCast(IEgm_Parent, EGM)
                End Get
                Set(value As EGM)
                    IEgm_Parent = value
                End Set
            End Property

            Public Sub SaveMe() Implements ITWGD.SaveMe
                WatchGroupDataSv.Inst.SaveObject(Me)
            End Sub

            ''' <summary>
            ''' Reports WatchGroupData, not WGDPerm, as the lookup type. EGMLogic and PSAlertLogic
            ''' follow the same pattern for their base types.
            ''' </summary>
            Public Overrides ReadOnly Property GetTypeLookup As Type
                Get
                    Return GetType(WatchGroupData)
                End Get
            End Property

        End Class

    End Class

    Public Class EGMLogic
        Inherits EGM
        ''' <summary>
        ''' Public and not assigned anywhere in this class.
        ''' </summary>
        Public PMS As ADLHolder.ADLPMSLogic

        ''' <summary>
        ''' Returns False when no site parent is loaded, and otherwise compares the site's address
        ''' through IsIPEqual rather than plain string equality.
        ''' </summary>
        Public Function SiteHasIpaddress(ipaddress As String) As Boolean
            If Site_Parent IsNot Nothing AndAlso Site_Parent.IpAddress.IsIPEqual(ipaddress) Then
                Return True
            End If
            Return False
        End Function


        Public Overrides ReadOnly Property GetTypeLookup As Type
            Get
                Return GetType(EGM)
            End Get
        End Property
        ''' <summary>
        ''' Site name, then site id and electronic id, for example "SiteA site id 3 1234".
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim strRet As String = SiteName
            strRet &= " site id " & Site_ID & " " & egmElectronicId
            Return strRet
        End Function

        ''' <summary>
        ''' When the data layer builds a named property object, the machine group and site parents
        ''' become logic subclasses. Every other property gets the base class's object.
        ''' </summary>
        Public Overrides Function CreatePropertyObject(spropname As String, stype As Type) As Object
            If spropname = Prop.MachineGroup_Parent Then
                Return New MachineGroupLogic
            ElseIf spropname = Prop.Site_Parent Then
                Return New REgmPkGetter.SiteLogic
            Else
                Return MyBase.CreatePropertyObject(spropname, stype)
            End If
        End Function
    End Class

        ''' <summary>
        ''' Member info with a link back to its PMMachineInfo and a check used when deciding on an
        ''' alert for the next card.
        ''' </summary>
        Public Interface ITLogicMemberInfo
            Inherits ITMemberInfo
            Sub SetPmMemberParent(pm As PMMachineInfo)
            Function CardIsInAtAlert(mdnext As ITMemberInfo, ad As AlertData) As Boolean
        End Interface

        Public Interface ITLogicMemberInfowithMapObject
            Inherits ITLogicMemberInfo
            Property MappingObject As InputConHandler.MappingObject

        End Interface

        ''' <summary>
        ''' GetUpperLimit is the default property, so on an ITSess value sess(nt) or sess(nt, True)
        ''' returns the upper limit date.
        ''' </summary>
        Public Interface ITSess
            Inherits ISession
            Default Overloads ReadOnly Property GetUpperLimit(nt As NotifyTypes, Optional limittoLast As Boolean = False) As Date
            ReadOnly Property GetLowerLimit(nt As NotifyTypes) As Date
            Function Cloneme() As ITSess
            Function IsAfterLowerBounds(md As IMemberData, Optional limittoLast As Boolean = False) As Boolean
            Function Getsesstionstring(nt As NotifyTypes, Optional limittoLast As Boolean = False) As String
            Sub SavePrevSessionid(wgdfound As IWGDExtra, wgd As IWatchGroupData, bwaselectronic As Boolean, currentSessionId As Long)
            Sub SetSessionAlert(ad As AlertData, logger As LoggingClass)
            Sub SaveLastUpdate(updatedtime As Date)
            Sub SaveFirstNextandLastUpdate(updatedtime As Date)
            Sub SaveMe()
            Function SessionEndTimeisBeforeCardTime(md As IMemberData) As Boolean
            Function CheckUpdateSessionId(md As IMemberData, Optional limittoLast As Boolean = False) As Boolean
            ReadOnly Property CurrentTempSessionpk As Long

        End Interface
        ''' <summary>
        ''' Watch-group data typed with an EGM parent and able to save itself.
        ''' </summary>
        Public Interface ITWGD
            Inherits IWGDExtra
            Property EGM_Parent As EGM
            Sub SaveMe()

        End Interface
    End Class

        ''' <summary>
        ''' Alert definition whose logic builds the AMC lists for particular alert types.
        ''' </summary>
        Public Class PSAlertLogic
            Inherits PSDAL.OBJ.PSAlert

            Public Overrides ReadOnly Property GetTypeLookup As Type
                Get

                    Return GetType(PSDAL.OBJ.PSAlert)
                End Get
            End Property

            ''' <summary>
            ''' Only CardoutZeroCredits and NoActivtyHandpay produce items; any other type returns
            ''' an empty list, not Nothing. Both use the same holder built from MaxFundsIn, for
            ''' example 300 gives 302, 0, 100, 100, 10, 0, and they differ only in the GetAmclist
            ''' arguments (0, 2, 1 against 0, 4, 2). In VB, / is floating-point division, so for 301
            ''' each third is 100.33 before conversion to the holder's parameter type.
            ''' </summary>
            Public Function Getlst() As List(Of ADLHolder.AMC)


                Dim lst As New List(Of ADLHolder.AMC)
                Select Case AlertType
                    Case AlertTypes.CardoutZeroCredits
                        Dim coplength As Integer = 2
                        Dim cop As New ADLHolder.AMC.DataHolder(MaxFundsIn + 2, 0, MaxFundsIn / 3, MaxFundsIn / 3, 10, 0)

                        lst = cop.GetAmclist(0, coplength, 1)
                    Case AlertTypes.NoActivtyHandpay
                        Dim clp As New ADLHolder.AMC.DataHolder(MaxFundsIn + 2, 0, MaxFundsIn / 3, MaxFundsIn / 3, 10, 0)
                        lst = clp.GetAmclist(0, 4, 2)
                    Case Else
                End Select
                Return lst

            End Function
            ''' <summary>
            ''' Falls through without a Return when no alert of that type is stored, so callers
            ''' receive Nothing and must check for it.
            ''' </summary>
            Public Shared Function Getlist(atype As NMPApp.PlaySafe.AlertTypes) As List(Of ADLHolder.AMC)
                Dim psa As PSAlertLogic = PSDAL.Serv.PSAlertSv.Inst.GetOneByType(Of PSAlertLogic)(atype)
                If psa IsNot Nothing Then
                    Return psa.Getlst()
                End If

            End Function
        End Class

        Partial Public Class PMMachineInfoHandler
            Inherits LoggingClass
            ''' <summary>
            ''' The builders and helpers declared here are created in the constructor. _EgmDict,
            ''' _reportScheduler and _AverageUploadTimeKeeper below come from field initializers,
            ''' which run before the constructor body.
            ''' </summary>
            Dim _MachineUpdater As MachineUpdater
            Private _egmLinkdictionary As EGmLinkdictionary
            Dim _TotalFundKeeper5 As TotalFundKeeper5
            Dim _HighCashablAlertBuilderALM As ADLHolder.HighCashablAlertBuilderALM
            Dim _TickStackBuilder As ADLHolder.TicketStackingAlertBuilder
            Dim _RunDownHighCashableAlertBuilder As ADLHolder.RunDownHighCashableAlertBuilder
            Dim _FundsoutAlertBuilder3 As ADLHolder.FundsoutAlertBuilderALM
            Dim _LargeWinAlertBuilder As ADLHolder.LargeWinAlertBuilderALM
            Dim _GGTicketinChecker As GGTicketinChecker
            Dim _EgmDict As New EgmDictionary(Me)
            Dim _reportScheduler As New ReportScheduler(Me)
            Dim _AverageUploadTimeKeeper As New AverageuploadTimekeeper(Me)
            ''' <summary>
            ''' Field data keyed by primary key, filled by Init and AddfieldData. The first object
            ''' seen for a key is kept.
            ''' </summary>
            Dim _dictfd As New Dictionary(Of Integer, PMFieldData)
            Dim _parent As ServiceFuncs
            ''' <summary>
            ''' Incremented by both UpdateFromadl and Update, one per accepted message.
            ''' </summary>
            Friend _msgcount As Long
            Friend _ReportDicts As ReportScheduler.ReportDicts
            Dim _Lastegmhreset As EGMHolder
            ''' <summary>
            ''' Shared by all handler instances and starts at -1.
            ''' </summary>
            Protected Shared _lastpk As Long = -1


            Public ReadOnly Property PMMachineUpdater As MachineUpdater
                Get
                    Return _MachineUpdater
                End Get
            End Property
            Friend ReadOnly Property Linkdictionary As EGmLinkdictionary
                Get
                    Return _egmLinkdictionary
                End Get
            End Property
            Friend ReadOnly Property TFKeeper5 As TotalFundKeeper5
                Get
                    Return _TotalFundKeeper5
                End Get
            End Property
            ''' <summary>
            ''' Severities without a dedicated builder fall back to the funds-out builder, so the
            ''' method never returns a builder chosen from outside these four.
            ''' </summary>
            Public Function GetMiscAlertBuilder(Severity As NMPApp.AlertdataSeverity) As ADLHolder.MiscAlertBuilderALMBase
                Select Case Severity
                    Case AlertdataSeverity.FundsOut
                        Return _FundsoutAlertBuilder3
                    Case AlertdataSeverity.LargeWin
                        Return _LargeWinAlertBuilder
                    Case AlertdataSeverity.HighCashOnHand
                        Return _HighCashablAlertBuilderALM
                    Case AlertdataSeverity.RunDownHighCashOnHand
                        Return _RunDownHighCashableAlertBuilder
                    Case Else
                        Return _FundsoutAlertBuilder3
                End Select
            End Function
            Friend ReadOnly Property higCashablehalertbuilder As ADLHolder.HighCashablAlertBuilderALM
                Get
                    Return _HighCashablAlertBuilderALM
                End Get
            End Property
            Friend ReadOnly Property TickStackBuilder As ADLHolder.TicketStackingAlertBuilder
                Get
                    Return _TickStackBuilder
                End Get
            End Property
            Friend ReadOnly Property RunDownHighAlertBuilder As ADLHolder.RunDownHighCashableAlertBuilder
                Get
                    Return _RunDownHighCashableAlertBuilder
                End Get
            End Property
            Friend ReadOnly Property FO_AlertBuilder As ADLHolder.FundsoutAlertBuilderALM
                Get
                    Return _FundsoutAlertBuilder3
                End Get
            End Property
            Friend ReadOnly Property LargewinAlertBuilder As ADLHolder.LargeWinAlertBuilderALM
                Get
                    Return _LargeWinAlertBuilder
                End Get
            End Property
            Public ReadOnly Property GlobalTicketinChecker As GGTicketinChecker
                Get
                    Return _GGTicketinChecker
                End Get
            End Property

            ''' <summary>
            ''' Meter data with a time not later than five days before SI.GetDate() is dropped
            ''' without counting; with a date of day 10 12:00, an update at day 5 11:00 is ignored.
            ''' The latest time is recorded first, then the machine key is resolved through the
            ''' parent's EgmPkGetter. Dormancy is checked before the dictionary applies the update.
            ''' </summary>
            Public Sub UpdateFromadl(adl As ADLHolder.MeterdataLogic)
                Dim updatetime As Date = adl.UpdateTime
                If updatetime > SI.GetDate().AddDays(-5) Then
                    _EgmDict.DormChecker.SetLatestUpdateTime(updatetime)
                    _msgcount += 1
                    _parent._EgmPkGetter.GetPkUpdate(adl)
                    _EgmDict.CheckDormancy()
                    _EgmDict.UpdateFromadl(adl)
                End If

            End Sub
            Public ReadOnly Property EgmDict As EgmDictionary
                Get
                    Return _EgmDict
                End Get
            End Property

            Friend ReadOnly Property RptScheduler As ReportScheduler
                Get
                    Return _reportScheduler
                End Get
            End Property

            ''' <summary>
            ''' The ticket checker and stacking builder receive this handler, so those objects can
            ''' reach its other members. Init must still be called before any updates are processed.
            ''' </summary>
            Friend Sub New(parent As ServiceFuncs)
                MyBase.New()
                _parent = parent
                _ReportDicts = New ReportScheduler.ReportDicts
                _TotalFundKeeper5 = New TotalFundKeeper5(Me)
                _GGTicketinChecker = New GGTicketinChecker(Me)
                _FundsoutAlertBuilder3 = New ADLHolder.FundsoutAlertBuilderALM
                _LargeWinAlertBuilder = New ADLHolder.LargeWinAlertBuilderALM
                _HighCashablAlertBuilderALM = New ADLHolder.HighCashablAlertBuilderALM
                _RunDownHighCashableAlertBuilder = New ADLHolder.RunDownHighCashableAlertBuilder
                _TickStackBuilder = New ADLHolder.TicketStackingAlertBuilder(Me)
                _MachineUpdater = New MachineUpdater(Me)
                _egmLinkdictionary = New EGmLinkdictionary(Me)
            End Sub

            Public ReadOnly Property ReportDicts As ReportScheduler.ReportDicts
                Get
                    Return _ReportDicts
                End Get
            End Property

            Public ReadOnly Property TicketinChecker As GGTicketinChecker
                Get
                    Return _GGTicketinChecker
                End Get
            End Property
            Public Function GetHolder(pk As Integer) As EGMHolder
                Return _EgmDict.GetHolder(pk)
            End Function

            Public Function GetEgms(lstint As List(Of Integer)) As List(Of EGM)
                Return _EgmDict.GetEgms(lstint)
            End Function
            Friend ReadOnly Property parent() As ServiceFuncs
                Get
                    Return _parent
                End Get
            End Property
            Friend ReadOnly Property SiteSettings As SiteConfigSetting
                Get
                    Return _parent.SCF
                End Get
            End Property


            ''' <summary>
            ''' Setting the logger passes it on to the report scheduler and, when one exists, the
            ''' ticket checker, so their log output goes to the same place.
            ''' </summary>
            Public Overrides Property Logger As CR.Logging.ALogBase
                Get
                    Return MyBase.Logger
                End Get
                Set(value As CR.Logging.ALogBase)
                    _reportScheduler.Logger = value
                    MyBase.Logger = value
                    If _GGTicketinChecker IsNot Nothing Then
                        _GGTicketinChecker.Logger = value
                    End If
                End Set
            End Property
            ''' <summary>
            ''' Order matters. The link dictionary and temp session builder are set up and stored
            ''' info is reset before machines are loaded. The machines are loaded as EGMLogic so
            ''' their parents come through CreatePropertyObject. The partial list getter is
            ''' initialised only after the dictionaries exist, and the report dicts are built from
            ''' the same machine list.
            ''' </summary>
            Public Sub Init()
                _egmLinkdictionary.Init()
                TempSessionBuilder3.Inst.Init()
                Serv.PMMachineInfoSv.Inst.ResetAllInfo()
                Dim lst As List(Of Overriders.EGMLogic) = Serv.EGMSv.Inst.GetParents(Of Overriders.EGMLogic)()
                ' USEJSONDATA decides which of the two dictionary builders fills _EgmDict from the
                ' same list.
                If USEJSONDATA Then
                    _EgmDict.BuildEgmdictsJsonObj(lst)


                Else
                    _EgmDict.BuildEgmdicts(lst)

                End If
                _EgmDict.PartialListGetter.Init()
                _ReportDicts.Init(lst)
                If _GGTicketinChecker IsNot Nothing Then
                    _GGTicketinChecker.Logger = Logger
                End If
                ' Only the funds-out and large-win builders get Init here. The high-cashable,
                ' run-down and stacking builders rely on their construction alone.
                _FundsoutAlertBuilder3.Init()
                _LargeWinAlertBuilder.Init()
                ' Keys already present are skipped, so calling Init again leaves existing field
                ' data in place rather than refreshing it.
                For Each fd As PMFieldData In Serv.PMFieldDataSv.Inst.Getall()
                    If _dictfd.ContainsKey(fd.PrimaryKey) = False Then
                        _dictfd.Add(fd.PrimaryKey, fd)
                    End If
                Next

            End Sub
            ''' <summary>
            ''' A field record whose key is already held is ignored, not replaced.
            ''' </summary>
            Public Sub AddfieldData(pmfd As PMFieldData)
                If _dictfd.ContainsKey(pmfd.PrimaryKey) = False Then
                    _dictfd.Add(pmfd.PrimaryKey, pmfd)
                End If
            End Sub

            ''' <summary>
            ''' Unlike UpdateFromadl, CSV messages have no age filter, key lookup or dormancy check
            ''' before the dictionary applies them.
            ''' </summary>
            Public Sub Update(msg As CSVTranslater.CSVMessage)
                _EgmDict.DormChecker.SetLatestUpdateTime(msg.updatedTime)
                _msgcount += 1


                _EgmDict.Update(msg)

            End Sub

            ''' <summary>
            ''' The dictionary finishes the group before the average upload time is recalculated.
            ''' </summary>
            Public Sub SetEndofGroup()
                _EgmDict.SetEndofGroup()
                _AverageUploadTimeKeeper.CalcAverage()
            End Sub

            Partial Public Class EgmDictionary
                ''' <summary>
                ''' Each dictionary keeps its own partial list getter, dormancy checker and
                ''' back-reference to the owning handler.
                ''' </summary>
                Dim _PartialEgmListGetter As PartialEgmListGetter
                Dim _DormancyChecker As DormancyChecker
                Dim _parent As PMMachineInfoHandler

            End Class

        End Class
End Class
