' Imports machine-identity lines into EGM, controller, jackpot-level and controller-link records,
' and extends the per-machine PMS record with counters, reset handling and fund updaters. For each
' line, MachineIdImporter2 parses a machine through the import spec and checks it. EgmUpdater then
' finds or creates the EGM under the site resolved from the venue id, and EJlUpdater finds or
' creates its jackpot levels. For EGM lines, JcLinkUpdater also ties the EGM to the matching
' levels of its controller. The nested updaters keep only a back-reference to the importer, whose
' logging and sibling updaters they call, and per-run counts gather on the spec's ImportInfo.
' PMSLogic saves named properties where it can and routes meter updates through fund updaters
' keyed by property name and index object.
Imports SQLLib
Imports NMPDAL
Imports ImportLogic
Imports NMPApp
Imports Archivelogic
Imports MivaLio
Imports SULogic
Imports TCommSettings
Imports SQLLib.General.Sorter
Imports CR
Imports CR.ThreadClasses
Imports CR.Logging
Imports NMPDAL.DAL
Imports DAL.OBJ
Imports DAL.Serv
Imports NMPApp.MyApplicationLogic
Imports MivaLio.ExceptionClass
Imports NMPApp.MachineAndTypeRecord
Imports SVCL
Imports SintDelImport
Imports RequestLogic.Requests
Imports RequestLogic
Imports MsgDecodeSettings
Imports MsgDecoding.MsgDecode
Imports MsgDecoding
Imports SQLLib.Serv.Init
Imports UpgradeLogic
Imports UpgraderApp.Registration
Imports SULogic.FileClient
Imports PSLogic
Imports MivaLio.STypes
Imports SQLLib.ObjC.OC.DB


Partial Public Class ServiceFuncs
    Inherits ThreadClasses.SafeThread
    Implements IWinServFunctions
    Implements IGrandParent
    Implements IRegGrandparent


    Partial Public Class MachineIdImporter2
        Inherits LoggingClass


        ''' <summary>
        ''' Handles one EGM line: parse, validate, then create or update the EGM, its link
        ''' controller, up to four controller links and up to four jackpot levels. It always returns
        ''' Nothing; results are kept only as saved records and ImportInfo counts.
        ''' </summary>
        Private Function UpdateEgmsandEJlevels(ByVal line As String, ByVal spec As ImportSpecLogic, ByVal linenum As Integer)
            Dim eg As ImportSpecLogic.EGMMachine = spec.GetEgmMachine(line, _twMachine, _VenuePrefix, Me)
            ' A line that parses to Nothing or to a machine that is not IsOk is only logged and
            ' counted in LineFailCount; no record is touched for it.
            If Checkline(eg, linenum, line) Then
                Dim gp As EgmUpdater.EGMSite = _EgmUpdater.UpdateCreategm(eg, spec.II)
                If gp IsNot Nothing Then
                    ' The controller is resolved before any links are made, because the link step
                    ' looks up jackpot levels on this controller record.
                    gp.EGMController = _EgmUpdater.AddUpdatecontrollers(eg, gp.Site, spec.II)

                    ' Levels are passed as the strings "1" to "4" here but as integers to
                    ' UpdateCreateEJL. Each call links the EGM only if the controller already has
                    ' a jackpot level with the name this machine gives for that level.
                    _JcLinkUpdater.Addupdate(eg, "1", gp.EGMController, gp.EGM)
                    _JcLinkUpdater.Addupdate(eg, "2", gp.EGMController, gp.EGM)
                    _JcLinkUpdater.Addupdate(eg, "3", gp.EGMController, gp.EGM)
                    _JcLinkUpdater.Addupdate(eg, "4", gp.EGMController, gp.EGM)

                    ' The EGM is Nothing when the site has no default machine group for this type,
                    ' so level creation is skipped in that case.
                    If gp.EGM IsNot Nothing Then
                        _EJlUpdater.UpdateCreateEJL(eg, gp.EGM, 1)
                        _EJlUpdater.UpdateCreateEJL(eg, gp.EGM, 2)
                        _EJlUpdater.UpdateCreateEJL(eg, gp.EGM, 3)
                        _EJlUpdater.UpdateCreateEJL(eg, gp.EGM, 4)
                    End If
                End If
            Else
                spec.II.LineFailCount += 1
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Shared gate for both line kinds: True only for a non-null machine whose IsOk is set.
        ''' Each failure logs the reason, and callers count it as a failed line.
        ''' </summary>
        Private Function Checkline(ByVal machine As ImportSpecLogic.MachineBase, ByVal linenumber As Integer,
                                   ByVal line As String) As Boolean
            If machine IsNot Nothing Then
                If machine.IsOk Then
                    Return True
                Else
                    LogAlways("machine not ok " & machine.ToString)
                End If
            Else
                LogAlways("machine was nothing linenum: " & linenumber & " " & line)
            End If
            Return False
        End Function

        ''' <summary>
        ''' Handles one jackpot-link line: the same EGM find-or-create as EGM lines and up to four
        ''' jackpot levels, but no controller or controller links. The link name is then refreshed
        ''' from the EGM. It always returns Nothing.
        ''' </summary>
        Private Function UpdateJLCs(ByVal line As String, ByVal spec As ImportSpecLogic, ByVal linenum As Integer)
            Dim eg As ImportSpecLogic.JackpotLinkMachine = spec.GetJackpotLinkMachine(line, _twJackpot, _VenuePrefix, Me)
            If Checkline(eg, linenum, line) Then
                Dim gp As EgmUpdater.EGMSite = _EgmUpdater.UpdateCreategm(eg, spec.II)
                If gp IsNot Nothing Then
                    If gp.EGM IsNot Nothing Then
                        _EJlUpdater.UpdateCreateEJL(eg, gp.EGM, 1)
                        _EJlUpdater.UpdateCreateEJL(eg, gp.EGM, 2)
                        _EJlUpdater.UpdateCreateEJL(eg, gp.EGM, 3)
                        _EJlUpdater.UpdateCreateEJL(eg, gp.EGM, 4)
                    End If
                    ' Runs whenever a site was found, even if no EGM could be created for lack of
                    ' a machine group.
                    eg.UpdateLinkname(Me, gp.EGM)
                End If
            Else
                spec.II.LineFailCount += 1
            End If
            Return Nothing
        End Function

#Region "EGMUpdater"

        ''' <summary>
        ''' Resolves and persists the EGM records for an import line. It also serves as the
        ''' machine-group lookup handed to UpdateMachine, so the parsed machine can ask for a site's
        ''' default group.
        ''' </summary>
        Public Class EgmUpdater
            Implements ImportSpecLogic.EGMMachine.IMachineGroupGetter
            Private _parent As MachineIdImporter2

            Public Sub New(ByVal parent As MachineIdImporter2)
                _parent = parent
            End Sub

            ''' <summary>
            ''' Create EGM if new, otherwise update the existing one
            ''' </summary>
            ''' <returns>Nothing if the site is not found</returns>
            ''' <remarks></remarks>
            Public Function UpdateCreategm(ByVal egmach As ImportSpecLogic.MachineBase, ByVal ii As ImportSpecLogic.ImportInfo) As EGMSite
                ' The result carries the site even when no EGM is set. Callers tell "site missing"
                ' (Nothing) apart from "EGM not created" (EGM is Nothing).
                Dim res As New EGMSite
                If egmach.GMID = "469432" Then Nop()

                With res
                    .Site = Sitesv.Inst.MI_GetForVenueid(egmach.Venue_ID)
                    If .Site IsNot Nothing Then
                        res.EGM = EGMSv.Inst.MI_GetFromSiteandGMID(.Site, egmach.GMID)
                        ' A new EGM needs the site's default machine group for the parsed machine
                        ' type. Without one nothing is saved and the failure is only logged.
                        If .EGM Is Nothing Then
                            Dim mg As MachineGroup = MachineGroupSv.Inst.MI_GetDefaultForSite(.Site, egmach.GetMT)
                            If mg IsNot Nothing Then
                                .EGM = CreatNewEgmSave(egmach, .Site, mg)
                                ' New EGMs are recorded on ImportInfo, while existing ones only
                                ' raise EGMFoundCount.
                                ii.AddEgm(.EGM)
                            Else
                                _parent.LogAlways("Cannot create new egm no machinegroup: " & egmach.ToString)
                            End If
                        Else
                            ii.EGMFoundCount += 1
                            Dim upd As Boolean = False
                            Dim proplist As New List(Of String)
                            ' UpdateMachine fills proplist with the names of changed properties,
                            ' so only those columns are written. An unchanged machine causes no
                            ' save.
                            egmach.UpdateMachine(.EGM, .Site, Me, proplist, upd, _parent)
                            If proplist.Count > 0 Then
                                .EGM.SaveObjectProps(proplist)

                            End If
                        End If
                    Else
                        _parent.LogAlways("Cannot find site from venueid which is : " & egmach.Venue_ID)
                        Return Nothing
                    End If
                End With
                Return res
            End Function

            ''' <summary>
            ''' Plain holder returned by UpdateCreategm. EGMController is filled in afterwards by
            ''' the EGM-line path only.
            ''' </summary>
            Class EGMSite
                Public Site As Site
                Public EGM As EGM
                Public EGMController As EGM
            End Class

            ''' <summary>
            ''' Copies the parsed fields into a new EGM first, so the site, group and both
            ''' timestamps set afterwards override anything the copy wrote.
            ''' </summary>
            Friend Function CreatNewEgmSave(ByVal egmach As ImportSpecLogic.IMachine, ByVal site As DAL.OBJ.Site, ByVal mg As DAL.OBJ.MachineGroup) As DAL.OBJ.EGM
                Dim egm As New EGM

                egmach.CopytoEgm(egm)

                egm.Site_Parent = site
                egm.MachineGroup_Parent = mg
                egm.CreationTime = Now
                egm.LastImportFileTime = Now
                _parent.LogAlways("Save new egm " & egm.ToString())
                EGMSv.Inst.SaveObject(egm)
                Return egm
            End Function

            ''' <summary>
            ''' Interface entry point used by UpdateMachine. It gives the same default-group lookup
            ''' that UpdateCreategm uses for new EGMs.
            ''' </summary>
            Public Function GetDefaultMachineGroup(ByVal site As Site, ByVal mtype As MachineTypes) As MachineGroup Implements ImportSpecLogic.EGMMachine.IMachineGroupGetter.GetDefaultMachineGroup
                Return MachineGroupSv.Inst.MI_GetDefaultForSite(site, mtype)
            End Function


            ''' <summary>
            ''' Finds or creates the link controller named by the machine's first linked GMID under
            ''' the same site. An existing controller is updated through a property list, while a
            ''' new one is saved and added to ImportInfo.
            ''' </summary>
            Public Function AddUpdatecontrollers(ByVal egmach As ImportSpecLogic.EGMMachine, ByVal site As Site,
                                                 ByVal ii As ImportSpecLogic.ImportInfo) As EGM
                ' whether or not the link is linked to the egm or the egm linked to the link is synch'd later

                Dim controller_gmid As String = egmach.GetlinkedGMID(1)
                Dim cont As DAL.OBJ.EGM = EGMSv.Inst.MI_GetFromSiteandGMID(site, controller_gmid)
                ' The controller is always put in the site's default Link group. This value is
                ' fetched before knowing whether the controller exists, since both branches need
                ' it.
                Dim mgdef As MachineGroup = MachineGroupSv.Inst.MI_GetDefaultForSite(site, MachineTypes.Link)
                If cont IsNot Nothing Then
                    cont.SaveObjectProps(UpdateController(cont, mgdef, egmach, site, 1))
                Else
                    cont = Savenewcontroller(controller_gmid, mgdef, site, egmach, 1)
                    ii.AddEgm(cont)
                End If
                Return cont
            End Function

            ''' <summary>
            ''' Returns the properties it changed and the caller saves exactly those.
            ''' LastImportFileTime is always listed, so an existing controller is written on every
            ''' import.
            ''' </summary>
            Private Function UpdateController(ByVal egmcontroller As DAL.OBJ.EGM, ByVal mgdef As MachineGroup, ByVal egmach As ImportSpecLogic.EGMMachine, _
                                              ByVal site As Site, ByVal index As Integer) As List(Of String)

                Dim proplist As New List(Of String)
                Dim p As EGM.lProp = EGM.Prop
                With egmcontroller

                    If .MachineType <> MachineTypes.Link Then .MachineType = MachineTypes.Link : proplist.Add(p.MachineType)
                    ' Compares primary keys rather than objects, so a group loaded separately but
                    ' with the same key is not counted as a change.
                    If .MachineGroupPK <> mgdef.PrimaryKey Then .MachineGroup_Parent = mgdef : proplist.Add(p.MachineGroup_Parent)

                    ' Index 1 takes the serial from Link1_Serial and any other index from
                    ' Link2_Serial. An empty serial leaves the stored one alone instead of
                    ' blanking it.
                    If index = 1 Then
                        If egmach.Link1_Serial = "" Then
                        Else
                            If .SerialNo <> egmach.Link1_Serial Then .SerialNo = egmach.Link1_Serial : proplist.Add(p.SerialNo)
                        End If
                    Else
                        If egmach.Link2_Serial = "" Then
                        Else
                            If .SerialNo <> egmach.Link2_Serial Then .SerialNo = egmach.Link2_Serial : proplist.Add(p.SerialNo)
                        End If
                    End If
                    proplist.Add(p.LastImportFileTime)
                    .LastImportFileTime = Now
                End With
                Return proplist
            End Function

            ''' <summary>
            ''' Builds a controller EGM with the given GMID as its electronic id, type Link and the
            ''' default link group, then saves it straight away.
            ''' </summary>
            Friend Function Savenewcontroller(ByVal controller_gmid As String, ByVal mgdef As MachineGroup, ByVal site As Site, ByVal egmach As ImportSpecLogic.EGMMachine, ByVal index As Integer) As EGM
                Dim egm As New EGM
                egm.egmElectronicId = controller_gmid
                egm.MachineType = MachineTypes.Link
                egm.MachineGroup_Parent = mgdef
                egm.Site_Parent = site
                egm.SerialNo = egmach.Link1_Serial
                egm.CreationTime = Now
                egm.LastImportFileTime = Now
                EGMSv.Inst.SaveObject(egm)
                Return egm
            End Function

        End Class

        ''' <summary>
        ''' Finds or creates one jackpot level per EGM per level number. Levels are matched by EGM
        ''' and level name, not by number.
        ''' </summary>
        Public Class EJlUpdater
            Private _parent As MachineIdImporter2

            Public Sub New(ByVal parent As MachineIdImporter2)
                _parent = parent
            End Sub


            Friend Sub UpdateCreateEJL(ByVal egmach As ImportSpecLogic.MachineBase, ByVal egm As EGM, ByVal level As Integer)
                With egmach
                    ' Name, maximum and link type all come from the parsed machine for this level
                    ' number. An empty name means the machine has no such level, and nothing is
                    ' done.
                    Dim levelname As String = .GetLevelName(level)
                    Dim maxjp As Double = .GetMaximum(level)
                    Dim linktype As LinkTypes = .GetLinkType(level)
                    If levelname <> "" Then
                        Dim ejl As EGMJackpotLevel
                        ejl = EGMJackpotLevelSv.Inst.MI_GetFromEgmandlevelName(egm, levelname)
                        If ejl Is Nothing Then
                            ' New levels start with no Link_Parent; only the EGM, number, name,
                            ' maximum and link type are set before the save.
                            ejl = New EGMJackpotLevel
                            ejl.EGM_Parent = egm
                            ejl.Link_Parent = Nothing
                            ejl.JackpotLevel = level
                            ejl.LevelName = levelname
                            ejl.MaxJackpot = maxjp
                            ejl.LinkType = egmach.GetLinkType(level)
                            EGMJackpotLevelSv.Inst.SaveObject(ejl)
                            _parent.LogInDebug(egm.ToString & " create new ejl " & ejl.ToString)
                        Else
                            ' Each differing field is updated and its property name collected. The
                            ' level is saved with only those properties, and not at all when
                            ' nothing differs.
                            Dim props As New List(Of String)
                            Dim el As LinkTypes = egmach.GetLinkType(level)
                            If ejl.LinkType <> el Then
                                ejl.LinkType = el
                                props.Add(EGMJackpotLevel.Prop.LinkType)
                                _parent.LogInDebug(egm.ToString & " ejl updating  link type to " & ejl.LinkType.ToString)
                            End If

                            If ejl.LevelName <> levelname Then
                                ejl.LevelName = levelname
                                props.Add(EGMJackpotLevel.Prop.LevelName)
                                _parent.LogInDebug(egm.ToString & " ejl updating SAP level name " & ejl.ToString)
                            End If
                            If ejl.MaxJackpot <> maxjp Then
                                ejl.MaxJackpot = maxjp
                                props.Add(EGMJackpotLevel.Prop.MaxJackpot)
                                _parent.LogInDebug(egm.ToString & " ejl updating MaxJackpot " & ejl.ToString)
                            End If
                            If props.Count > 0 Then
                                EGMJackpotLevelSv.Inst.SaveObjectWithPropertyList(ejl, props)
                            End If
                        End If
                    End If
                End With
            End Sub



        End Class


        ''' <summary>
        ''' Refreshes jackpot levels of an already stored EGM from a parsed machine. It never
        ''' creates an EGM, and it ignores its level argument.
        ''' </summary>
        Public Class ControllerUpdater
            Private _parent As MachineIdImporter2
            Public Sub New(ByVal parent As MachineIdImporter2)
                _parent = parent
            End Sub
            Public Sub UpdateFromMachine(ByVal egmach As ImportSpecLogic.MachineBase, ByVal level As Integer)
                Dim egm As EGM = Nothing
                Dim site As Site = Sitesv.Inst.MI_GetForVenueid(egmach.Venue_ID)
                If site IsNot Nothing Then
                    egm = EGMSv.Inst.MI_GetFromSiteandGMID(site, egmach.GMID)
                    ' Only levels 1 to 3 are handled here, while the import paths handle 1 to 4.
                    ' If the GMID is not found, no level is touched, as on the import paths.
                    If egm IsNot Nothing Then
                        _parent._EJlUpdater.UpdateCreateEJL(egmach, egm, 1)
                        _parent._EJlUpdater.UpdateCreateEJL(egmach, egm, 2)
                        _parent._EJlUpdater.UpdateCreateEJL(egmach, egm, 3)
                    End If
                End If
            End Sub
        End Class

        ''' <summary>
        ''' Maintains the records that tie a child EGM to one jackpot level of its controller, each
        ''' carrying a found flag.
        ''' </summary>
        Public Class JcLinkUpdater
            Private _parent As MachineIdImporter2
            Public Sub New(ByVal parent As MachineIdImporter2)
                _parent = parent
            End Sub

            ''' <summary>
            ''' Both bulk methods delegate straight to JCLinkMachineSv with no filtering or logging
            ''' here.
            ''' </summary>
            Public Sub Deletallnotfound()
                JCLinkMachineSv.Inst.DeleteallNotFound()
            End Sub

            Public Sub Setallnotfound()
                JCLinkMachineSv.Inst.SetallNotFound()
            End Sub

            ''' <summary>
            ''' Translates a level number into this machine's level name, then finds that level on
            ''' the controller. A missing name or missing controller level silently skips the link.
            ''' </summary>
            Friend Sub Addupdate(ByVal egmach As ImportSpecLogic.EGMMachine, ByVal level As String,
                                 ByVal egmcontroller As EGM, ByVal Childegm As EGM)
                Dim sLevelname As String = egmach.GetJackpotLevelName(level)
                If sLevelname <> "" Then
                    Dim ControllerEJl As EGMJackpotLevel
                    ControllerEJl = EGMJackpotLevelSv.Inst.MI_GetFromEgmandlevelName(egmcontroller, sLevelname)
                    If ControllerEJl IsNot Nothing Then AdddUpdateJCLink(Childegm, ControllerEJl)
                End If
            End Sub

            ''' <summary>
            ''' The link is identified by the pair of controller level and child EGM. A new pair is
            ''' saved with LinkFound set, and an existing one is re-marked found and saved.
            ''' </summary>
            Friend Sub AdddUpdateJCLink(Childegm As EGM, Controlerejl As EGMJackpotLevel)
                Dim jcl As JCLinkMachine = JCLinkMachineSv.Inst.Mi_GetFromControlleEJLandChildEGM(Controlerejl, Childegm)
                If jcl Is Nothing Then
                    jcl = New JCLinkMachine
                    jcl.EGM_Parent = Childegm
                    jcl.EGMJackpotLevel_Parent = Controlerejl
                    jcl.LinkFound = True
                    jcl.SaveMe()
                    _parent.LogInDebug("saving JCLinkMachine for " & Childegm.ToString & " " & Controlerejl.ToString)
                Else
                    jcl.SetFoundSave()
                    'my connection to this controller is still present
                End If
            End Sub

        End Class

#End Region

    End Class

    Partial Public Class PMSLogic
        Inherits DAL.OBJ.PMMachineInfo
        Implements IFundUpdterDict
        Implements ISessionTotalsEX

        ''' <summary>
        ''' Each holder below is created with this record as its owner when the record is
        ''' constructed, so every record has its own dormancy, current, member, reset and alert
        ''' state.
        ''' </summary>
        Friend ReadOnly Property Dormancy2 As Dormantimeout2
            Get
                Return _Dormantimeout2
            End Get
        End Property

        Private _Dormantimeout2 As New Dormantimeout2(Me)
        Friend ReadOnly Property CH As CurrentHolder
            Get
                Return _CurrentHolder
            End Get
        End Property
        ''' <summary>
        ''' Delegates wholly to the current holder's state.
        ''' </summary>
        Public ReadOnly Property CashOutReceivedOrDormant() As Boolean Implements NMPApp.ISessionTotalsEX.CashOutReceivedOrDormant
            Get
                Return CH.CashOutReceivedOrDormant
            End Get
        End Property

        Private _CurrentHolder As New CurrentHolder(Me)


        Public ReadOnly Property MDH As MemberDataHolder
            Get
                Return _MemberDataHolder
            End Get
        End Property
        Private _MemberDataHolder As New MemberDataHolder(Me)
        Private _ResetPmHolder As New ResetPmHolder
        Public ReadOnly Property ResetHolder As ResetPmHolder
            Get
                Return _ResetPmHolder
            End Get
        End Property


        ''' <summary>
        ''' Writes only the Status column, and only when the status actually changes to Playing.
        ''' </summary>
        Public Sub SetToPlayingSave()
            ServiceFuncs.SI.LastAction = "SetToPlayingSave"
            If Status = MachineStatus.Playing Then
            Else
                Status = MachineStatus.Playing
                SaveOneProperty(DAL.OBJ.PMMachineInfo.Prop.Status)
            End If
        End Sub

        ''' <summary>
        ''' Any non-zero Turnover counts as true. The result is Turnover divided by GamesPlayed
        ''' times 100; for example, Turnover 5000 over 25 games gives 5000 / 2500 = 2.0. Zero
        ''' turnover returns 0.0.
        ''' </summary>
        Public ReadOnly Property AverageBetDec() As Double
            Get

                If Turnover Then
                    Dim fl As Double = GamesPlayed * 100
                    fl = Turnover / fl
                    Return fl
                Else
                    Return 0.0
                End If
            End Get

        End Property
        ''' <summary>
        ''' With no parent EGM this returns Nothing, which for the enum is its zero value, not a
        ''' distinct "unknown".
        ''' </summary>
        Public ReadOnly Property MachineType As MachineTypes
            Get
                If _EGM_Parent IsNot Nothing Then
                    Return _EGM_Parent.MachineType
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Private _ApprovalDescription As String = ""
        Public Overrides Property ApprovalDescription As String
            Get
                Return _ApprovalDescription
            End Get
            Set(value As String)
                ' Setting the description also sets _SpecificationId from the text FindBetween
                ' picks out between '(' and ')'. A Nothing value leaves the previous id untouched.
                _ApprovalDescription = value
                If value IsNot Nothing Then
                    _SpecificationId = value.FindBetween("("c, ")"c, True)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Attaches the EGM and zeroes the meter-message and reset counts, starting dormancy only
        ''' on request, then saves the whole record. InitNoSave does the same without saving.
        ''' </summary>
        Public Sub InitSave(ByVal egm As DAL.OBJ.EGM, Optional ByVal initdoramncy As Boolean = False)
            EGM_Parent = egm
            If initdoramncy Then Dormancy2.Init()
            MeterMessageCount = 0
            ResetCount = 0
            PMMachineInfoSv.Inst.SaveObject(Me)
        End Sub

        Public Sub InitNoSave(ByVal egm As DAL.OBJ.EGM, Optional ByVal initdoramncy As Boolean = False)
            EGM_Parent = egm
            If initdoramncy Then Dormancy2.Init()
            MeterMessageCount = 0
            ResetCount = 0
        End Sub


        ''' <summary>
        ''' Lookups for this record use the base PMMachineInfo type, not PMSLogic.
        ''' </summary>
        Public Overrides ReadOnly Property GetTypeLookup As Type
            Get
                Return GetType(DAL.OBJ.PMMachineInfo)
            End Get
        End Property

        ''' <summary>
        ''' Zeroes the counters and factors and blanks LastTurnovers. It then clears every
        ''' registered fund updater before saving the whole record, so updaters do not keep
        ''' increments from before the clear.
        ''' </summary>
        Public Sub Clear()
            _GamesPlayed = 0
            _FundsOut = 0
            _FundsIn = 0
            Turnover = 0
            WinsMeter = 0
            CValueGauge = 0
            DValueGauge = 0
            GameAndSAPWon = 0
            LastTurnovers = ""
            FundsInFactor = 0.0
            CashOutFactor = 0.0
            AveBetFactor = 0.0
            TurnoverFundsInFactor = 0.0
            TicketedFundsIn = 0
            ElectronicFundsIn = 0
            Cashable = 0
            For Each dd In _dict.Dicts
                For Each it In dd.Values
                    it.Clear()
                Next
            Next
            Saveme()
        End Sub


        ''' <summary>
        ''' Fund updaters keyed first by the property name they update and then by their index
        ''' object.
        ''' </summary>
        Private _dict As New Dicts.TwokeyDictionary(Of String, Object, IFundUpdater)
        Public Sub AddtoFundUpdaterDict(ByVal fu As IFundUpdater) Implements IFundUpdterDict.AddtoFundUpdaterDict
            Select Case fu.PDName
                Case DAL.OBJ.PMMachineInfo.Prop.WinMeter
                    Nop()
            End Select
            ' A second updater with the same name and index object is ignored, so the first one
            ' registered stays in use.
            If _dict.ContainsKey(fu.PDName, fu.IndexObject) = False Then
                _dict.AddItem(fu.PDName, fu.IndexObject, fu)
            End If
        End Sub

        ''' <summary>
        ''' Marks the end of a group on every registered updater, whatever property it serves.
        ''' </summary>
        Public Sub Setendofgroup()
            For Each dd In _dict.Dicts
                For Each it In dd.Values
                    it.StEndOfGroup()
                Next
            Next
        End Sub

        ''' <summary>
        ''' Gathers updaters for both FundsIn and ElectronicFundsIn, as either kind of credit counts
        ''' toward funds in.
        ''' </summary>
        Private Function GetFundsInUpdaters() As List(Of IFundUpdater)
            Dim res As New List(Of IFundUpdater)
            Dim di = _dict.GetKeyAValues(DAL.OBJ.PMMachineInfo.Prop.FundsIn)
            For Each it In di
                res.Add(it)
            Next
            di = _dict.GetKeyAValues(DAL.OBJ.PMMachineInfo.Prop.ElectronicFundsIn)
            For Each it In di
                res.Add(it)
            Next

            Return res
        End Function

        ''' <summary>
        ''' True only when the machine is not Playing and at least one funds-in updater holds a
        ''' current increment.
        ''' </summary>
        Private Function ShouldresetFundsin() As Boolean
            If Status <> MachineStatus.Playing Then
                Dim upd As List(Of IFundUpdater) = GetFundsInUpdaters()
                If upd IsNot Nothing Then
                    For Each it In upd
                        If it.HascurrentIncrement Then
                            Return True
                        End If
                    Next
                End If
            End If
            Return False
        End Function


        ''' <summary>
        ''' Hands back the old ResetNo through prev and raises both ResetNo and ResetCount by one;
        ''' for example, ResetNo 7 gives prev 7 and leaves 8. Only those two columns are saved.
        ''' </summary>
        Public Function IncResetNo(ByRef prev As Long)
            ServiceFuncs.SI.LastAction = "IncResetNo"
            prev = ResetNo
            ResetNo += 1
            ResetCount += 1
            With DAL.OBJ.PMMachineInfo.Prop
                SaveObjectwithprops(New String() {.ResetNo, .ResetCount})
            End With

        End Function

        ''' <summary>
        ''' Returns the reset number in force before this reset, raises both reset counters and
        ''' zeroes the play meters. It then saves just the listed columns in one call.
        ''' </summary>
        Public Function Reset(ByVal egm As DAL.OBJ.EGM) As Long
            Dim res As Long = ResetNo
            ResetNo += 1
            ResetCount += 1
            Cash_In = 0
            FundsOut = 0
            GamesPlayed = 0
            GameAndSAPWon = 0
            Turnover = 0
            TicketedFundsIn = 0
            ElectronicFundsIn = 0
            With DAL.OBJ.PMMachineInfo.Prop
                SaveObjectwithprops(New String() {.ResetNo, .ResetCount, .FundsIn, .FundsOut, .GamesPlayed,
                                                  .GameAndSAPWon, .Turnover, .TicketedFundsIn, .ElectronicFundsIn})
            End With
            Return res
        End Function

        ''' <summary>
        ''' Passes the updater collection, this record, the updater's current value and the updater
        ''' itself to UpdateFromList. Only the first updater for the property is run, and an empty
        ''' or missing collection does nothing.
        ''' </summary>
        Public Sub UpdateOneProperty(ByVal prop As String)
            Dim ls As Dictionary(Of Object, IFundUpdater).ValueCollection = _dict.GetKeyAValues(prop)
            Dim ui As CyroRo.ServiceFuncs.PMSLogic.UInfo
            If ls IsNot Nothing Then
                For Each it In ls
                    ui = New CyroRo.ServiceFuncs.PMSLogic.UInfo(ls, Me, it.PDGetValue(Me), it)
                    it.UpdateFromList(ui)
                    Return
                Next
            End If
        End Sub

        ''' <summary>
        ''' Writes straight to the backing fields without saving or raising updates. Unknown
        ''' property names are ignored.
        ''' </summary>
        Public Sub UpdateFromPropName(ByVal name As String, ByVal value As Object)
            Select Case name
                Case DAL.OBJ.PMMachineInfo.Prop.FundsIn : _FundsIn = value
                Case DAL.OBJ.PMMachineInfo.Prop.FundsOut : _FundsOut = value
                Case DAL.OBJ.PMMachineInfo.Prop.GameAndSAPWon : _GameAndSAPWon = value
                Case DAL.OBJ.PMMachineInfo.Prop.GamesPlayed : _GamesPlayed = value
                Case DAL.OBJ.PMMachineInfo.Prop.ResetNo : _ResetNo = value
                Case DAL.OBJ.PMMachineInfo.Prop.ResetCount : _ResetCount = value

                Case DAL.OBJ.PMMachineInfo.Prop.Rating : _Rating = value
                Case Else
                    Nop()
            End Select
        End Sub

        Friend ReadOnly Property PreviousAlerts As LastAlerts
            Get
                Return _lastAlerts
            End Get
        End Property
        Private _lastAlerts As New LastAlerts(Me)

        Public Function GetStatusString() As String
            ' Status appears twice: first as its numeric value, then by name at the end.
            Return CStr(Status) & " Ticketed funds in " & CStr(TicketedFundsIn) & " CashIn " & CStr(_FundsIn) & " FundsOut " & CStr(_FundsOut) &
                " Turnover " & CStr(Turnover) & " GameAndSAPWon " & CStr(GameAndSAPWon) & " Winmeters " & CStr(WinsMeter) &
                " Cashable " & CStr(Cashable) & " Status  " & Status.ToString
        End Function

        Friend ReadOnly Property Dormancy As Dormantimeout
            Get
                Return _Dormantimeout
            End Get
        End Property

        ''' <summary>
        ''' The older dormancy timeout is kept alongside Dormantimeout2, and each is created with
        ''' this record as owner.
        ''' </summary>
        Private _Dormantimeout As New Dormantimeout(Me)
        Friend ReadOnly Property LastSGA As LastSGAAlert
            Get
                Return _LastSGAAlert
            End Get
        End Property
        Private _LastSGAAlert As New LastSGAAlert(Me)

    End Class


End Class
