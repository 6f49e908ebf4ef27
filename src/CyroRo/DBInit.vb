' Holds one-off database repair and initialisation routines, mostly shared methods that load
' records through the DAL service singletons, correct or fill in values and save them back,
' usually one property at a time. The two long record-by-record fixes take a ByRef keeprunning
' flag that is checked after each record, sleep briefly between records and report progress
' through the AML logger. JackpotLevelFixer groups jackpot levels that share a machine and level,
' picks one record per group, merges the others into it, moves their links onto it and deletes
' them. Sessiontotalfixer rebuilds member session totals with set-based SQL, first from the
' current database and then from each archive table. It saves a FixStage through a form after each
' step, so a stopped run can resume after the last table it finished.
Imports CR.DotnetCore
Imports NMPApp
Imports DAL.Serv
Imports CommonFuncs
Imports SQLLib
Imports System.ComponentModel

Public Class DBInit
    ''' <summary>
    ''' Backing field for STF. It is created on the first read of STF and reused afterwards, so the
    ''' form logger set by InitFormLogger and the stop flag cleared by StopUpdate belong to that one
    ''' shared instance.
    ''' </summary>
    Private Shared _Sessiontotalfixer As Sessiontotalfixer
    Public Shared ReadOnly Property STF As Sessiontotalfixer
        Get
            If _Sessiontotalfixer Is Nothing Then _Sessiontotalfixer = New Sessiontotalfixer
            Return _Sessiontotalfixer
        End Get
    End Property
    Public Const USE_NEW_GROUP_DATA As Boolean = True

    ''' <summary>
    ''' For each record whose tickets equal its cash-in, works out how much credit the meters cannot
    ''' account for, using the previous record's Cashable, and removes that much from Cash_In.
    ''' keeprunning is read by reference after each record, so a caller that sets its variable to
    ''' False ends the loop after the current record.
    ''' </summary>
    Public Shared Sub FixWgdataCashwherduplicateCashTicketing(ByRef keeprunning As Boolean)
        Dim wgdlist As List(Of DAL.OBJ.WatchGroupDataDirect) = WGDSv.Inst.GetTicketsEqualCashIn(Of DAL.OBJ.WatchGroupDataDirect)()
        CyroRo.Logging.AMLLogger.Inst.Logindebug("found " & wgdlist.Count & " wgd records where tickets = cashin")
        Dim mcount As Long
        For Each wgd As DAL.OBJ.WatchGroupDataDirect In wgdlist
            Dim prewgd As DAL.OBJ.WatchGroupDataDirect = WGDSv.Inst.GetPreviousWgdWhere(Of DAL.OBJ.WatchGroupDataDirect)(wgd)
            If prewgd IsNot Nothing Then
                ' Expected carry-over minus actual: previous Cashable plus all funds in, minus
                ' funds out and turnover, plus wins, minus this Cashable. Example: previous 100,
                ' Cash_In 50, other funds 0, out 0, turnover 30, won 10, Cashable 80 gives
                ' 100+50-30+10-80 = 50.
                Dim balancediff As Long = prewgd.Cashable + wgd.Cash_In + wgd.ElectronicFundsIn +
                                          wgd.TicketedFundsIn - wgd.FundsOut - wgd.Turnover +
                                          wgd.GameAndSAPWon - wgd.Cashable

                ' A zero or negative difference means nothing is over-counted, so the record is
                ' only logged.
                If balancediff > 0 Then
                    ' When the whole excess equals Cash_In, as in the example above where both are
                    ' 50, cash-in is treated as fully duplicated and cleared.
                    If balancediff = wgd.Cash_In Then
                        wgd.Cash_In = 0
                        CyroRo.Logging.AMLLogger.Inst.LogToform("diff = cashin : wgd " & wgd.PrimaryKey & " " & balancediff & " Cash_In set to 0")
                        WGDSv.Inst.SaveObjectOneProperty(wgd, DAL.OBJ.WatchGroupDataDirect.Prop.Cash_In)
                    Else
                        ' Otherwise only the excess is removed. For example, Cash_In 50 with a
                        ' difference of 20 saves 30, while a difference of 60 would give -10, so
                        ' the record is left unchanged and logged.
                        Dim originalCash As Long = wgd.Cash_In
                        Dim newcash As Long = originalCash - balancediff
                        If newcash > 0 Then
                            wgd.Cash_In = newcash
                            CyroRo.Logging.AMLLogger.Inst.LogToform(" wgd " & wgd.PrimaryKey & " " & originalCash & " Cash_In set to " & wgd.Cash_In)
                            WGDSv.Inst.SaveObjectOneProperty(wgd, DAL.OBJ.WatchGroupDataDirect.Prop.Cash_In)
                        Else
                            CyroRo.Logging.AMLLogger.Inst.LogToform("wgd " & wgd.PrimaryKey & " " & originalCash & " Cash_In not changed as balancediff = " & balancediff)
                        End If
                    End If

                Else
                    CyroRo.Logging.AMLLogger.Inst.LogToform(" wgd " & wgd.PrimaryKey & "  balance diff = " & balancediff & " Cash_In not changed balancediff <= 0")
                End If

            Else
                ' With no earlier record there is no balance to check against, so Cash_In is
                ' cleared unconditionally.
                wgd.Cash_In = 0
                WGDSv.Inst.SaveObjectOneProperty(wgd, DAL.OBJ.WatchGroupDataDirect.Prop.Cash_In)
                CyroRo.Logging.AMLLogger.Inst.LogToform(" wgd " & wgd.UpdateTime.AusLongDate & " no previous wgd found set to zero anyway")
            End If
            If Not keeprunning Then
                CyroRo.Logging.AMLLogger.Inst.LogToform(" stopped by user")
                Exit For
            End If
            ' A 5 ms pause per record spreads the single-property saves over time.
            Threading.Thread.Sleep(5)
            mcount += 1
            ' Progress is logged after every 50 records.
            If mcount Mod 50 = 0 And mcount <> 0 Then
                CyroRo.Logging.AMLLogger.Inst.LogToform("processed " & mcount & " records " & wgdlist.Count - mcount & "  remaining ")
            End If
        Next

        CyroRo.Logging.AMLLogger.Inst.LogToform("FixWgdataCashwherduplicateCshTicketing: finished")

    End Sub
    ''' <summary>
    ''' Recomputes each alert's TotalFundsIn and ElectronicFundsIn from the readings of the alert's
    ''' session and saves a field only when the stored value differs. keeprunning is checked by
    ''' reference after each alert, and setting it to False stops the loop.
    ''' </summary>
    Public Shared Sub FixIlgaAlerts(ByRef keeprunning As Boolean)
        Dim al As List(Of DAL.OBJ.AlertData) = AlertDataSv.Inst.GetIlgaAlerts()
        CyroRo.Logging.AMLLogger.Inst.LogToform("found " & al.Count & " ilga alerts")
        Dim mcount As Long
        Dim totfunds As Long
        Dim totelectfunds As Long
        For Each ad As DAL.OBJ.AlertData In al
            ' Readings are fetched for the alert's session within one day either side of the
            ' alert's updatedTime, then filtered below.
            Dim wgdlist As List(Of LorbeZo.ReportObjects.WGD) =
                LorbeZo.WgdAllGetter.Inst.GetFromOnesession(Of LorbeZo.ReportObjects.WGD, LorbeZo.ReportObjects.WGDAmdN)(ad.Session_ID, ad.updatedTime.AddDays(-1), ad.updatedTime.AddDays(1))
            totfunds = 0
            totelectfunds = 0
            For Each wgd As LorbeZo.ReportObjects.WGD In wgdlist
                ' When the alert stores the last reading ID, readings up to and including that
                ' primary key count. Otherwise only readings strictly earlier than the alert's
                ' updatedTime count.
                If ad.LastWgd_ID <> 0 Then
                    If CType(wgd, SQLLib.SqlDirectObject).PrimaryKey <= ad.LastWgd_ID Then
                        ' Only positive amounts are added, so zero or negative cash-in and
                        ' electronic-in values never reduce the totals.
                        If wgd.Cash_In > 0 Then
                            totfunds += wgd.Cash_In
                        End If
                        If wgd.ElectronicFundsIn > 0 Then
                            totelectfunds += wgd.ElectronicFundsIn
                        End If
                    End If
                Else
                    If wgd.UpdateTime < ad.updatedTime Then
                        If wgd.Cash_In > 0 Then
                            totfunds += wgd.Cash_In
                        End If
                        If wgd.ElectronicFundsIn > 0 Then
                            totelectfunds += wgd.ElectronicFundsIn
                        End If
                    End If
                End If

            Next
            ' Example: a stored TotalFundsIn of 500 with counted readings of 200 and 250 is logged
            ' and saved as 450.
            If ad.TotalFundsIn <> totfunds Then
                CyroRo.Logging.AMLLogger.Inst.LogToform("Fixed: alert " & ad.PrimaryKey & " totalfundsin = " & ad.TotalFundsIn & " should be = " & totfunds)
                ad.TotalFundsIn = totfunds
                AlertDataSv.Inst.SaveObjectOneProperty(ad, DAL.OBJ.AlertData.Prop.TotalFundsIn)
            End If
            If ad.ElectronicFundsIn <> totelectfunds Then
                CyroRo.Logging.AMLLogger.Inst.LogToform("Fixed: alert " & ad.PrimaryKey & " electronicfundsin = " & ad.ElectronicFundsIn & " should be = " & totelectfunds)
                ad.ElectronicFundsIn = totelectfunds
                AlertDataSv.Inst.SaveObjectOneProperty(ad, DAL.OBJ.AlertData.Prop.ElectronicFundsIn)
            End If

            If Not keeprunning Then
                CyroRo.Logging.AMLLogger.Inst.LogToform(" stopped by user")
                Exit For
            End If
            ' mcount is incremented after this check, so the progress line appears before alerts
            ' 11, 21 and so on, reporting 10, 20 and so on as processed.
            If mcount > 0 Then
                If mcount Mod 10 = 0 Then
                    CyroRo.Logging.AMLLogger.Inst.LogToform("processed " & mcount & " records " & al.Count - mcount & "  remaining ")
                End If
            End If
            mcount += 1
            Threading.Thread.Sleep(5)
        Next

    End Sub
    ''' <summary>
    ''' Gives every site whose ticketing import is still None a default. Sites with a gaming import
    ''' type get AllTickets and the rest get Importbyangel. Sites that already have an import type
    ''' are left as they are.
    ''' </summary>
    Public Shared Sub UpdatesiteTicketing()
        Dim allSites = Sitesv.Inst.Getall()
        For Each site In allSites
            If site.GamingImportType <> NMPApp.Tickets.GamingImportTypes.None Then


                If site.TicketingImport = NMPApp.Tickets.TicketImportTypes.None Then
                    site.TicketingImport = NMPApp.Tickets.TicketImportTypes.AllTickets
                    Sitesv.Inst.SaveObjectOneProperty(site, DAL.OBJ.Site.Prop.TicketingImport)
                End If
            Else
                If site.TicketingImport = NMPApp.Tickets.TicketImportTypes.None Then
                    site.TicketingImport = NMPApp.Tickets.TicketImportTypes.Importbyangel
                    Sitesv.Inst.SaveObjectOneProperty(site, DAL.OBJ.Site.Prop.TicketingImport)
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Copies the site name from the site configuration row into a new GobalGamingSettings object.
    ''' </summary>
    Public Shared Sub UpdateSiteNamesinReg()
        Dim ssconf As DAL.OBJ.SiteConfigSetting = SiteConfigSettingSv.Inst.ZGetSiteConfig
        Dim Reg1 As NMPApp.AmRegistry.TicketDBConnections.GobalGamingSettings
        Reg1 = New NMPApp.AmRegistry.TicketDBConnections.GobalGamingSettings
        Reg1.SiteName = ssconf.SiteName

    End Sub
    ''' <summary>
    ''' Delegates the repair of alert-data session keys to the alert-data service.
    ''' </summary>
    Public Shared Sub Fixalertdatasessionpks()
        DAL.Serv.AlertDataSv.Inst.UpdateAlertDatasessionpks()
    End Sub
    ''' <summary>
    ''' Starts the member-data initialiser held by ServiceFuncs.
    ''' </summary>
    Public Shared Sub UpdatememberData()
        ServiceFuncs.MemberDataInitialiser.Ins.start()

    End Sub
    ''' <summary>
    ''' Merges duplicate jackpot level rows. Rows sharing an EGM_ID and JackpotLevel form one group,
    ''' and each group with more than one row is reduced to a single chosen row.
    ''' </summary>
    Public Class JackpotLevelFixer
        ''' <summary>
        ''' Holds every level row sharing one EGM_ID and JackpotLevel, plus the row chosen to keep.
        ''' The constructor adds the first row, so _lst(0) always exists for GMID, LinkName and
        ''' Uniqueval.
        ''' </summary>
        Private Class Ejlgroup
            Public Sub New(ByVal ejl As EJLLogic)
                MyBase.New()
                _lst = New List(Of EJLLogic)
                _lst.Add(ejl)

            End Sub
            Public ReadOnly Property GMID As String
                Get
                    ' Returns an empty string when the first row has no parent EGM loaded.
                    If _lst(0).EGM_Parent IsNot Nothing Then
                        Return _lst(0).EGM_Parent.egmElectronicId
                    End If
                    Return ""
                End Get
            End Property
            Public ReadOnly Property LinkName As String
                Get
                    Return _lst(0).LinkName
                End Get
            End Property

            Friend Sub Add(ejl As EJLLogic)
                _lst.Add(ejl)
            End Sub
            Public ReadOnly Property Count As Integer
                Get
                    Return _lst.Count
                End Get
            End Property
            ''' <summary>
            ''' Builds the same key that FixJackpotLevels uses for grouping, for example EGM_ID 12
            ''' and level 3 give "12-3".
            ''' </summary>
            Public ReadOnly Property Uniqueval As String
                Get
                    Dim eg As EJLLogic
                    eg = _lst(0)
                    Return eg.EGM_ID & "-" & eg.JackpotLevel
                End Get
            End Property
            Dim _lst As List(Of EJLLogic)

            'do we want to select a particular best EJL
            Public Sub GetOnewithLinks()
                ' Chooses the row to keep in four passes of decreasing strictness, stopping at the
                ' first match. Pass 1 needs link machines, a linked type, a level name and a
                ' MaxJackpot other than 1000. Pass 2 drops the link-machine check. Pass 3 needs
                ' only a level name. Pass 4 takes the first row. Because the group is never empty,
                ' a row is always chosen.
                Dim count As Integer = 0
                For Each ejl As EJLLogic In _lst
                    ' This pass queries the link-machine service once for each row it examines.
                    If DAL.Serv.JCLinkMachineSv.Inst.GetFromEJLNojoin(ejl).Count > 0 _
                        AndAlso ejl.LinkType <> LinkTypes.None_Linked _
                        AndAlso ejl.LevelName <> "" _
                        AndAlso ejl.MaxJackpot <> 1000 Then
                        _bestejl = ejl
                        _bestindex = count
                        Exit For
                    End If
                    count += 1
                Next
                If _bestejl Is Nothing Then
                    For Each ejl As EJLLogic In _lst
                        If ejl.LinkType <> LinkTypes.None_Linked _
                            AndAlso ejl.LevelName <> "" _
                            AndAlso ejl.MaxJackpot <> 1000 Then
                            _bestejl = ejl
                            _bestindex = count
                            Exit For
                        End If
                        count += 1
                    Next
                End If
                If _bestejl Is Nothing Then
                    For Each ejl As EJLLogic In _lst
                        If ejl.LevelName <> "" Then
                            _bestejl = ejl
                            _bestindex = count
                            Exit For
                        End If
                        count += 1
                    Next
                End If
                If _bestejl Is Nothing Then
                    For Each ejl As EJLLogic In _lst
                        _bestejl = ejl
                        _bestindex = count
                        Exit For
                    Next
                End If
            End Sub
            ''' <summary>
            ''' changes the link type if the bestejl type is none_linked but others have a type
            ''' </summary>
            Public Sub FixSelectedLinkType()
                ' When the chosen row is None_Linked, it takes the link type of the first other
                ' row that has one and saves only that property. A chosen row that is already
                ' linked is never changed.
                If _bestejl IsNot Nothing Then
                    For Each ejl As EJLLogic In _lst
                        If _bestejl.PrimaryKey <> ejl.PrimaryKey Then
                            If ejl.LinkType <> LinkTypes.None_Linked AndAlso _bestejl.LinkType = LinkTypes.None_Linked Then
                                _bestejl.LinkType = ejl.LinkType
                                DAL.Serv.EGMJackpotLevelSv.Inst.SaveObjectOneProperty(_bestejl, DAL.OBJ.EGMJackpotLevel.Prop.LinkType)
                                Exit For
                            End If
                        End If

                    Next
                End If

            End Sub
            ''' <summary>
            ''' fixes selected ejl amounts from others
            ''' </summary>
            Public Sub FixSelectedAmount()
                ' Merges the meters of every other row with a non-zero gauge into the chosen row.
                ' Gauge, hits and wins take the larger value and LastUpdateTime takes the later
                ' one. MaxJackpot is replaced only while the chosen row holds 1000. For example,
                ' gauges of 200 and 350 leave 350. All five properties are saved even when nothing
                ' changed.
                Dim lstwithstuff As New List(Of EJLLogic)
                If _bestejl IsNot Nothing Then
                    For Each ejl As EJLLogic In _lst
                        If ejl.currentValueGauge <> 0 AndAlso _bestejl.PrimaryKey <> ejl.PrimaryKey Then
                            'can be update selected EJL

                            If _bestejl.MaxJackpot = 1000 AndAlso ejl.MaxJackpot <> 1000 Then
                                _bestejl.MaxJackpot = ejl.MaxJackpot
                            End If
                            _bestejl.currentValueGauge = Math.Max(_bestejl.currentValueGauge, ejl.currentValueGauge)
                            _bestejl.hitsCounter = Math.Max(_bestejl.hitsCounter, ejl.hitsCounter)
                            _bestejl.WinsMeter = Math.Max(_bestejl.WinsMeter, ejl.WinsMeter)
                            If _bestejl.LastUpdateTime < ejl.LastUpdateTime Then
                                _bestejl.LastUpdateTime = ejl.LastUpdateTime
                            End If


                        End If

                    Next
                    DAL.Serv.EGMJackpotLevelSv.Inst.SaveObjectwithProps(_bestejl, New String() {DAL.OBJ.EGMJackpotLevel.Prop.MaxJackpot, DAL.OBJ.EGMJackpotLevel.Prop.currentValueGauge,
                                                    DAL.OBJ.EGMJackpotLevel.Prop.hitsCounter, DAL.OBJ.EGMJackpotLevel.Prop.WinsMeter,
                                                    DAL.OBJ.EGMJackpotLevel.Prop.LastUpdateTime})

                End If

            End Sub
            ''' <summary>
            ''' Returns True as soon as any row in the group has a gauge above zero.
            ''' </summary>
            Private Function Hascurrentvalue() As Boolean
                For Each ejl As EJLLogic In _lst
                    If ejl.currentValueGauge > 0 Then
                        Return True
                    End If
                Next
                Return False
            End Function
            ''' <summary>
            ''' changes the linking of joins so the selected ejl will be used
            ''' </summary>
            Public Sub FixLinking()
                ' First loads each row's link machines into LinkList, then points every link
                ' machine of the other rows at the chosen row. This must run before
                ' DeleteAllExceptBest, which removes those rows.
                If _bestejl IsNot Nothing Then
                    For Each ejl As EJLLogic In _lst
                        ejl.LinkList = DAL.Serv.JCLinkMachineSv.Inst.GetFromEJLNojoin(ejl)
                    Next

                    'update all the link machines to use the winning ejl
                    For Each ejl As EJLLogic In _lst
                        If ejl.PrimaryKey <> _bestejl.PrimaryKey Then
                            For Each jclm As DAL.OBJ.JCLinkMachine In ejl.LinkList
                                DAL.Serv.JCLinkMachineSv.Inst.UpdateJoinParents(jclm, _bestejl)
                            Next
                        End If
                    Next
                End If
            End Sub
            Public Sub DeleteAllExceptBest()
                If _bestejl IsNot Nothing Then
                    For Each ejl As EJLLogic In _lst
                        If ejl.PrimaryKey <> _bestejl.PrimaryKey Then
                            'update links here 
                            DAL.Serv.TempJackpotSv.Inst.UpdateEjlparent(ejl, _bestejl)
                            DAL.Serv.EGMJackpotLevelSv.Inst.Delete(ejl)
                        End If
                    Next
                End If


            End Sub
            ''' <summary>
            ''' Set only by GetOnewithLinks. Until then, every Fix method and DeleteAllExceptBest
            ''' does nothing.
            ''' </summary>
            Private _bestejl As EJLLogic
            Private _bestindex As Integer

        End Class

        ''' <summary>
        ''' Loads the levels, groups them by EGM_ID and JackpotLevel, and repairs only groups with
        ''' two or more rows. Groups with a single row are never touched.
        ''' </summary>
        Public Shared Sub FixJackpotLevels()
            Dim currlevels As List(Of EJLLogic)
            currlevels = EGMJackpotLevelSv.Inst.GetJackpotsOuterControllerlevels(Of EJLLogic)()
            Dim gdic As New Dictionary(Of String, Ejlgroup)
            For Each ejl As EJLLogic In currlevels
                Dim g As Ejlgroup
                ' The key is built the same way as Ejlgroup.Uniqueval, so the lookup and the Add
                ' use the same string.
                If gdic.ContainsKey(ejl.EGM_ID & "-" & ejl.JackpotLevel) = False Then
                    g = New Ejlgroup(ejl)
                    gdic.Add(g.Uniqueval, g)
                Else
                    g = gdic(ejl.EGM_ID & "-" & ejl.JackpotLevel)
                    g.Add(ejl)
                End If

            Next
            For Each gr As Ejlgroup In gdic.Values
                If gr.Count > 1 Then
                    ' The order matters: selection sets the kept row, the merges update it, and
                    ' relinking must happen before the delete step removes the other rows.
                    gr.GetOnewithLinks()
                    gr.FixSelectedAmount()
                    gr.FixSelectedLinkType()
                    gr.FixLinking()
                    gr.DeleteAllExceptBest()
                End If

            Next


        End Sub



        ''' <summary>
        ''' An EGMJackpotLevel whose GetTypeLookup returns the base EGMJackpotLevel type rather than
        ''' EJLLogic. It also carries the link machines that FixLinking loads.
        ''' </summary>
        Public Class EJLLogic
            Inherits DAL.OBJ.EGMJackpotLevel
            Public Overrides ReadOnly Property GetTypeLookup As Type
                Get
                    Return GetType(DAL.OBJ.EGMJackpotLevel)
                End Get
            End Property


            Public Property LinkList As New List(Of DAL.OBJ.JCLinkMachine)

        End Class

    End Class
    ''' <summary>
    ''' Maps each machine type to the first named default group returned for it. Every group with a
    ''' null name is then replaced by that default in the funds-in turnover and EGM records.
    ''' Null-named groups whose type has no default are left alone and are not deleted here.
    ''' </summary>
    Public Shared Sub FixMachineGroups()
        Dim defaultGroups As New Dictionary(Of NMPApp.MachineTypes, DAL.OBJ.MachineGroup)
        For Each mg As DAL.OBJ.MachineGroup In DAL.Serv.MachineGroupSv.Inst.GetDefaultNonNullNames()
            If defaultGroups.ContainsKey(mg.MachineType) = False Then
                defaultGroups.Add(mg.MachineType, mg)
            End If
        Next
        For Each mg As DAL.OBJ.MachineGroup In DAL.Serv.MachineGroupSv.Inst.GetNullNames()
            If defaultGroups.ContainsKey(mg.MachineType) Then
                DAL.Serv.FundsInTurnoverSv.Inst.UpdateMachineGroups(mg, defaultGroups(mg.MachineType))
                DAL.Serv.EGMSv.Inst.UpdateMachineGroups(mg, defaultGroups(mg.MachineType))
            End If

        Next
    End Sub
    ''' <summary>
    ''' fixes a strange problem with PMwatchdata where sitename and _parent EGM was not set
    ''' sets all the correct sites if possible if only one venue
    ''' </summary>
    Public Shared Sub InitSitefromSiteConfig()


        ' A site is created only when none exists and the configuration has both a site name and a
        ' venue ID. Its primary key is read after SaveObject and passed to the ZFixSites calls for
        ' PM watch data, EGMs and funds-in turnover.
        Dim allsites As List(Of DAL.OBJ.Site) = Sitesv.Inst.Getall
        Dim ssconf As DAL.OBJ.SiteConfigSetting = SiteConfigSettingSv.Inst.ZGetSiteConfig()
        If allsites.Count = 0 Then
            If ssconf IsNot Nothing AndAlso ssconf.SiteName <> "" AndAlso ssconf.VenueId <> "" Then
                Dim ste As New DAL.OBJ.Site
                ste.VenueId = ssconf.VenueId
                ste.SiteName = ssconf.SiteName
                DAL.Serv.Sitesv.Inst.SaveObject(ste)
                DAL.Serv.PMWatchDataSv.Inst.ZFixSites(CType(ste, SqlObject).PrimaryKey)

                DAL.Serv.EGMSv.Inst.ZFixSites(CType(ste, SqlObject).PrimaryKey)
                DAL.Serv.FundsInTurnoverSv.Inst.ZFixSites(CType(ste, SqlObject).PrimaryKey)

            End If
        End If

        ' This runs whatever the site count: an empty VenueGroup defaults to the configured site
        ' name.
        If ssconf IsNot Nothing AndAlso ssconf.SiteName <> "" AndAlso ssconf.VenueGroup = "" Then
            ssconf.VenueGroup = ssconf.SiteName
            DAL.Serv.SiteConfigSettingSv.Inst.SaveObjectOneProperty(ssconf, DAL.OBJ.SiteConfigSetting.Prop.VenueGroup)

        End If

    End Sub
    ''' <summary>
    ''' Converts each PlaySafe funds-out alert into an AML misc alert, copying its colour, state,
    ''' name, threshold, notification and machine type. The PlaySafe alert is deleted only after
    ''' SaveMe returns, so an exception while saving leaves it in place.
    ''' </summary>
    Public Shared Sub SwapFundsOutAlerts()
        For Each psa As PSDAL.OBJ.PSAlert In PSDAL.Serv.PSAlertSv.Inst.GetAllbyOneType(Of PSDAL.OBJ.PSAlert)(NMPApp.PlaySafe.AlertTypes.FundsOut)
            ' Matched by threshold; an AML alert found for another machine type is not reused, so
            ' only funds-out alerts with the same threshold and machine type share one AML alert.
            Dim aml As DAL.OBJ.AMLMiscAlert = DAL.OBJ.AMLMiscAlert.DB.GetOneBythreshold(Of DAL.OBJ.AMLMiscAlert)(psa.FundsOutThreshhold)
            If aml Is Nothing OrElse aml.MachineType <> psa.MachineType Then
                aml = New DAL.OBJ.AMLMiscAlert
            End If
            aml.ColourValue = psa.ColourValue
            aml.Enabled = psa.Active
            aml.AlertType = NMPApp.AmlMiscAlertType.FundsOut
            aml.Name = psa.AlertName
            aml.FundsThreshold = psa.FundsOutThreshhold
            aml.NotificationID = psa.Notification_ID
            aml.MachineType = psa.MachineType
            aml.SaveMe()
            PSDAL.Serv.PSAlertSv.Inst.Delete(psa)

        Next

    End Sub

    Public Shared Sub InitMemberDataCreationtimesetting()
        'only run if found creation time in te table
        Dim hch As Boolean = DAL.Serv.MapItemSv.Inst.HasCreationTime()
        ' UseMemberDataCreationTime is set only when the map items and the member data both report
        ' a creation time and the setting is currently False. It is never set back to False here.
        If hch Then
            Dim siteconf As DAL.OBJ.SiteConfigSetting = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig()
            If siteconf IsNot Nothing AndAlso siteconf.UseMemberDataCreationTime = False Then
                hch = DAL.Serv.MemberDataDirectSv.Inst.HasCreationTime()
                If hch Then
                    siteconf.UseMemberDataCreationTime = hch
                    DAL.Serv.SiteConfigSettingSv.Inst.SaveObjectOneProperty(siteconf, DAL.OBJ.SiteConfigSetting.Prop.UseMemberDataCreationTime)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Gives each machine group its own AML setting. Existing settings are indexed by their group's
    ''' primary key and by machine type, with the first one seen winning. A group without a setting
    ''' gets a copy of the first setting of its type. Groups whose type has no setting stay without
    ''' one.
    ''' </summary>
    Public Shared Sub CreateAMLSforMachineGroups()

        Dim amldict As New Dictionary(Of Integer, DAL.OBJ.AMLSetting)
        Dim typedict As New Dictionary(Of NMPApp.MachineTypes, DAL.OBJ.AMLSetting)

        For Each ams As DAL.OBJ.AMLSetting In DAL.Serv.AMLSettingSv.Inst.Getall()
            If amldict.ContainsKey(CType(ams.MachineGroup_Parent, SqlObject).PrimaryKey) = False Then
                amldict.Add(CType(ams.MachineGroup_Parent, SqlObject).PrimaryKey, ams)
            End If

            If typedict.ContainsKey(ams.MachineType) = False Then
                typedict.Add(ams.MachineType, ams)
            End If

        Next
        For Each mg As DAL.OBJ.MachineGroup In DAL.Serv.MachineGroupSv.Inst.Getall()
            If amldict.ContainsKey(CType(mg, SqlObject).PrimaryKey) = False Then
                If typedict.ContainsKey(mg.MachineType) Then
                    ' The copy starts with the source's values. Its PrimaryKey is reset to 0 and
                    ' its parent pointed at the group before it is saved.
                    Dim nams As DAL.OBJ.AMLSetting = CType(typedict(mg.MachineType), SqlObject).DBCloneMe
                    CType(nams, SqlObject).PrimaryKey = 0
                    nams.MachineGroup_Parent = mg
                    DAL.Serv.AMLSettingSv.Inst.SaveObject(nams)
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Deletes, one at a time, every Neogate setting that the service reports as unmatched.
    ''' </summary>
    Public Shared Sub DeleteUnmatchedNeogateSettings()
        Dim namslist As List(Of DAL.OBJ.NeogateSetting) = DAL.Serv.NeogateSettingSv.Inst.GetUnmatched()
        For Each ngs As DAL.OBJ.NeogateSetting In namslist
            DAL.Serv.NeogateSettingSv.Inst.Delete(ngs)
        Next

    End Sub
    ''' <summary>
    ''' if only one site assume all tempmembers at that site
    ''' if more than one take the site of the egm in the tempmember data
    ''' </summary>
    Public Shared Sub InitTempMemberSites()
        ' Only temp members with no site are changed, so sites already assigned are kept. When the
        ' count is anything other than one, including zero, the EGM-based branch runs.
        Dim sites As Hashtable = DAL.Serv.Sitesv.Inst.GetAllHashTable()
        If sites.Count = 1 Then
            For Each tm As DAL.OBJ.TempMember In DAL.Serv.TempMemberSv.Inst.ZGetSitesOuter
                If tm.Site_Parent Is Nothing Then
                    tm.Site_Parent = sites.Values(0)
                    DAL.Serv.TempMemberSv.Inst.SaveObjectOneProperty(tm, DAL.OBJ.TempMember.Prop.Site_Parent)
                End If
            Next
        Else

            Dim egms As Hashtable = DAL.Serv.EGMSv.Inst.ZGetSitesHT()

            Dim tmds As List(Of DAL.OBJ.TempMemData) = DAL.Serv.TempMemDatasSv.Inst.ZGetAllwithparents()
            For Each tmd As DAL.OBJ.TempMemData In tmds
                ' Temp member data whose EGM is not in the site table, or whose EGM has no site,
                ' is skipped.
                If egms.ContainsKey(tmd.EGM_ID) Then
                    Dim site As DAL.OBJ.Site = (CType(egms(tmd.EGM_ID), DAL.OBJ.EGM)).Site_Parent
                    If site IsNot Nothing Then
                        Dim tm As DAL.OBJ.TempMember = tmd.TempMember_Parent
                        If tm IsNot Nothing AndAlso tm.Site_Parent Is Nothing Then
                            tm.Site_Parent = site
                            DAL.Serv.TempMemberSv.Inst.SaveObjectOneProperty(tm, DAL.OBJ.TempMember.Prop.Site_Parent)
                        End If

                    End If
                End If

            Next
        End If
        'look at tempmembers with all records then look up egms and sites from egms so we get a site . 
    End Sub
    ''' <summary>
    ''' delete all but the last tempmember with the same MemberId
    ''' </summary>
    Public Shared Sub DeleteDoubleMemberdata(logger As CR.Logging.ALogBase)
        ' Groups temp members by MemberId and sorts each group by TimeLastUpdate ascending, so the
        ' last entry is the most recent. Sessions of every older entry are moved to that entry's
        ' key before the older entry is deleted. When times tie, which entry survives is not
        ' fixed, because List.Sort is unstable.
        Dim tmgrps As New Dictionary(Of String, List(Of DAL.OBJ.TempMemberBP))
        For Each tm As DAL.OBJ.TempMemberBP In DAL.OBJ.TempMemberBP.DB.GetDictAll(Of DAL.OBJ.TempMemberBP)().Values
            Dim lst As List(Of DAL.OBJ.TempMemberBP)
            If tmgrps.ContainsKey(tm.MemberId) Then
                lst = tmgrps(tm.MemberId)
            Else
                lst = New List(Of DAL.OBJ.TempMemberBP)
                tmgrps.Add(tm.MemberId, lst)
            End If
            lst.Add(tm)
        Next

        Dim sorter As New Tmsorter

        For Each lst As List(Of DAL.OBJ.TempMemberBP) In tmgrps.Values
            lst.Sort(sorter)
        Next
        Dim mcount As Integer = 0
        For Each lst As List(Of DAL.OBJ.TempMemberBP) In tmgrps.Values
            For Each tm As DAL.OBJ.TempMemberBP In lst
                ' This is a reference comparison, so exactly one object per group, the last one
                ' after sorting, is kept.
                If tm IsNot lst.Last Then
                    ' Member sessions and temp member sessions are repointed before the delete, so
                    ' none refers to a removed temp member.
                    DAL.Serv.MemberSessionSv.Inst.UpdateTempmemberids(tm.PrimaryKey, lst.Last.PrimaryKey)
                    DAL.Serv.TempMemSessDirectSv.Inst.UpdateTempmemberids(tm.PrimaryKey, lst.Last.PrimaryKey)
                    DAL.OBJ.TempMemberBP.DB.Delete(tm)
                    mcount += 1
                End If
            Next
        Next
        If logger IsNot Nothing Then logger.LogAlways("deleted TempMembers record count " & mcount)
    End Sub

    Public Sub FixoldMembersessions()
        Dim mdlist As List(Of DAL.OBJ.MemberDataDirect) = DAL.Serv.MemberDataDirectSv.Inst.GetLastestNonmatchedsessions()
        For Each md As DAL.OBJ.MemberDataDirect In mdlist
        Next
    End Sub

    Public Class Sessiontotalfixer
        Protected _del As TwoacttionDelegate
        Private _shouldRun As Boolean

        Public Sub InitFormLogger(ifrm As IFSaver)
            _del = New TwoacttionDelegate(ifrm)
        End Sub

        ''' <summary>
        ''' Wraps a name in brackets and doubles any closing bracket, so "a]b" becomes "[a]]b]" and
        ''' cannot end the identifier early.
        ''' </summary>
        Private Shared Function QuoteIdentifier(name As String) As String
            Return "[" & Replace(name, "]", "]]") & "]"
        End Function

        ''' <summary>
        ''' Sums one table's readings per member session. Rows with a null or non-positive session
        ''' ID are excluded before grouping.
        ''' </summary>
        Private Function GetInnerquery(datbaseName As String, tableName As String) As String
            Dim sql As String = ""
            sql &= " SELECT  " & vbCrLf
            sql &= " MemberSession_ID as MemberSession_ID, " & vbCrLf
            sql &= " SUM(Turnover)      As Turnover, " & vbCrLf
            sql &= " SUM(GameAndSAPWon) As GameAndSAPWon, " & vbCrLf
            sql &= " SUM(Games_Played)  As Games_Played, " & vbCrLf
            sql &= " SUM(TicketedFundsIn) As TicketedFundsIn, " & vbCrLf
            sql &= " SUM(Funds_Out)" & vbTab & "As Funds_Out, " & vbCrLf
            sql &= " sum(Cash_In) As Cash_In, " & vbCrLf
            sql &= " sum(ElectronicFundsIn) As ElectronicFundsIn " & vbCrLf
            sql = sql & " From " & QuoteIdentifier(datbaseName) & ".dbo." & QuoteIdentifier(tableName) & vbCrLf
            sql &= " where MemberSession_ID is not null and MemberSession_ID > 0"
            sql &= " GROUP BY MemberSession_ID " & vbCrLf
            Return sql
        End Function

        ''' <summary>
        ''' Because the join is inner, sessions with no readings in this table keep their current
        ''' totals.
        ''' </summary>
        Private Function Getwgdstring(datbaseName As String, tableName As String) As String
            Dim sql As String = ""
            ' Switches to ValraNia so the unqualified dbo.MemberSessions resolves there; the
            ' source table is fully qualified, so it can live in another database.
            sql &= " use ValraNia " & vbCrLf
            sql &= " UPDATE MS  " & vbCrLf
            sql &= " SET  " & vbCrLf
            sql &= " MS.Turnover = MS.Turnover + w.Turnover, " & vbCrLf
            sql &= " MS.GameAndSAPWon = MS.GameAndSAPWon + w.GameAndSAPWon, " & vbCrLf
            sql &= " MS.Games_Played = MS.Games_Played + w.Games_Played, " & vbCrLf
            sql &= " MS.TicketedFundsIn = MS.TicketedFundsIn + w.TicketedFundsIn, " & vbCrLf
            sql &= " MS.Cash_In = MS.Cash_In + w.Cash_In, " & vbCrLf
            sql &= " MS.ElectronicFundsIn = MS.ElectronicFundsIn + w.ElectronicFundsIn " & vbCrLf
            sql &= " From dbo.MemberSessions as ms  " & vbCrLf
            sql &= " INNER Join( " & vbCrLf
            sql &= GetInnerquery(datbaseName, tableName)
            ' Each table's sums are added to the session totals, which the current-database pass
            ' first sets to zero, so a session with readings in several tables gets the full total.
            sql &= " ) w ON w.MemberSession_ID = ms.MemberSession_ID; " & vbCrLf
            Return sql
        End Function

        Public Sub StopUpdate()
            _shouldRun = False
        End Sub

        ''' <summary>
        ''' A missing fs means a fresh run. A supplied fs with a saved archive table name resumes:
        ''' TableNameFound is set to False, so archive tables are skipped until the saved one is
        ''' reached.
        ''' </summary>
        Public Sub FixMembersessionTotals(Optional fs As FixStage = Nothing)
            Dim count As Integer
            _shouldRun = True
            If fs Is Nothing Then
                fs = New FixStage
                fs.TableNameFound = True
            ElseIf fs.ArchTableName <> "" Then
                fs.TableNameFound = False
            End If
            Dim archDict As Dictionary(Of String, LorbeZo.WgdAllGetter.ArchHolder.WGD_ArchLogic)
            Dim archService As DAL.Serv.BPArchService
            ' The current-database pass runs only when the stage is below UpdateCurrentDbFinished.
            ' It zeroes every session total and then adds the WatchGroupDatas sums in one batch. A
            ' resumed run past this stage skips the zeroing, so the archive sums add onto the
            ' saved progress.
            If fs Is Nothing Or fs.UpdateStage < UdateStage.UpdateCurrentDbFinished Then
                Dim bps As DAL.Serv.BPService = DAL.Serv.BPService.Inst
                Dim sql As String = " use ValraNia " & vbCrLf &
                    " UPDATE dbo.MemberSessions SET Turnover = 0, GameAndSAPWon = 0, Games_Played = 0, TicketedFundsIn = 0, Cash_In = 0, ElectronicFundsIn = 0; " & vbCrLf &
                    Getwgdstring(bps.DatabaseName, "WatchGroupDatas")
                bps.Executesql(sql, Nothing)
                fs.UpdateStage = UdateStage.UpdateCurrentDbFinished
                LogMessage("Updated  totals " & bps.DatabaseName & " from  WatchGroupDatas", False)
                ' Saving the stage here means a later resume will not zero the totals again.
                _del.Secondaction(fs)
            End If
            Dim getter As LorbeZo.WgdAllGetter = LorbeZo.WgdAllGetter.Inst
            ' Init is called before reading ArchTableHolder.Dict, which supplies the archive
            ' tables in dictionary order.
            getter.Init()
            archDict = getter.ArchTableHolder.Dict
            LogMessage("acrhive table count " & archDict.Count, False)
            fs.UpdateStage = UdateStage.ArchiveUpdate
            archService = DAL.Serv.BPArchService.Inst
            For Each arch As LorbeZo.WgdAllGetter.ArchHolder.WGD_ArchLogic In archDict.Values
                ' CanUpdateThisTable both decides and records the table in fs, and Secondaction
                ' then saves fs, so the saved name is always the last table updated.
                If fs.CanUpdateThisTable(arch.ArchTableName) Then
                    Dim sql As String = Getwgdstring(archService.DatabaseName, arch.ArchTableName)
                    archService.Executesql(sql, Nothing)
                    LogMessage("Updated  totals " & archService.DatabaseName & " from  " & arch.ArchTableName, False)
                    _del.Secondaction(fs)
                End If
                ' The stop flag is read only between tables, so a table's update always finishes
                ' before the loop exits.
                If Not _shouldRun Then
                    Exit For
                End If
                count += 1
            Next
            If _shouldRun Then
                LogMessage("update complete", False)
            Else
                LogMessage("update stoped", False)
            End If
        End Sub

        Private Sub UpdateFromdatarow(dr As DataRow)
        End Sub

        ''' <summary>
        ''' Prefixes the message with the current time as HH:mm:ss and sends it to the form logger.
        ''' Nothing happens when no logger has been set.
        ''' </summary>
        Public Sub LogMessage(msg As String, onlyindebug As Boolean)
            If _del IsNot Nothing Then
                _del.DelegateSub(Format(Now, "HH:mm:ss") & " " & msg)
            End If
        End Sub

        ''' <summary>
        ''' Adds a second action that hands a FixStage to the form's Savefs. Off the UI thread it
        ''' invokes itself through _del2 on the form's thread, which then calls Savefs. Any
        ''' exception is caught and discarded, so a failed save never stops the update.
        ''' </summary>
        Protected Class TwoacttionDelegate
            Inherits CR.Logging.OneParameterDelegate
            Private _del2 As OneParamDel

            Public Sub New(Frm As IFSaver)
                MyBase.New(Frm)
                _del2 = New OneParamDel(AddressOf Secondaction)
            End Sub

            Public Overridable Sub Secondaction(fs As Object)
                Try
                    Dim frm As System.Windows.Forms.Form = _ifrm.Form
                    If frm IsNot Nothing Then
                        Dim saver As IFSaver = TryCast(_ifrm, IFSaver)
                        If saver IsNot Nothing Then
                            If frm.InvokeRequired Then
                                frm.Invoke(_del2, New Object() {fs})
                            Else
                                saver.Savefs(CType(fs, FixStage))
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            End Sub

            Private Delegate Sub OneParamDel(obj As Object)
        End Class

        Public Class FixStage
            Public TableNameFound As Boolean
            Public CheckrowNum As Boolean

            Public Sub New()
                UpdateStage = UdateStage.Initial
                ArchTableName = ""
                TableNameFound = True
            End Sub

            Public Property UpdateStage As UdateStage
            Public Property ArchTableName As String
            Public Property RowNum As Integer

            ''' <summary>
            ''' When CheckrowNum is set, rows up to RowNum are rejected. For example, with RowNum
            ''' 100, row 100 gives False and row 101 gives True.
            ''' </summary>
            Friend Function AllowRow(currentRow As Integer) As Boolean
                If CheckrowNum Then
                    If currentRow <= RowNum Then
                        Return False
                    End If
                    Return True
                End If
                Return True
            End Function

            ''' <summary>
            ''' Example with saved table T2 and tables T1, T2, T3: T1 is skipped because T2 has not
            ''' been found yet. T2 is matched, marked as found and not redone. T3 is updated and
            ''' becomes the saved name. With no saved name, every table is updated.
            ''' </summary>
            Public Function CanUpdateThisTable(tablename As String) As Boolean
                If ArchTableName = "" Then
                    ArchTableName = tablename
                    CheckrowNum = False
                    Return True
                ElseIf ArchTableName = tablename Then
                    TableNameFound = True
                    CheckrowNum = True
                    Return False
                ElseIf TableNameFound Then
                    ArchTableName = tablename
                    CheckrowNum = False
                    Return True
                Else
                    Return False
                End If
            End Function
        End Class

        ''' <summary>
        ''' A form logger that can also persist the resume state.
        ''' </summary>
        Public Interface IFSaver
            Inherits CR.Logging.IFormLogger
            Sub Savefs(fs As FixStage)
        End Interface

        Public Enum UdateStage As Integer
            Initial = 0
            UpdateCurrentDbFinished = 1
            ArchiveUpdate = 2
        End Enum
    End Class

    ''' <summary>
    ''' Orders temp members by TimeLastUpdate, oldest first. For example, comparing a later record
    ''' to an earlier one returns 1.
    ''' </summary>
    Private Class Tmsorter
        Implements IComparer(Of DAL.OBJ.TempMemberBP)

        Public Function Compare(x As DAL.OBJ.TempMemberBP, y As DAL.OBJ.TempMemberBP) As Integer Implements IComparer(Of DAL.OBJ.TempMemberBP).Compare
            If x.TimeLastUpdate > y.TimeLastUpdate Then
                Return 1
            ElseIf x.TimeLastUpdate = y.TimeLastUpdate Then
                Return 0
            Else
                Return -1
            End If
        End Function
    End Class
End Class
