' Tracks each jackpot level of one machine by pairing its live meter values with a snapshot taken
' at the last update, then turns the difference between the two into outgoing messages and stored
' jackpot records. Meter updates flow in through AddUpdateEGM into per-level LastJLHolder objects,
' which are keyed by level number in one dictionary. SendJackpotsToOuputsIncTotalFunds builds the
' increment and jackpot outputs, updates fund totals and records jackpots. It then copies the live
' values into the snapshots, so every delta is measured from the previous update. PSOCon carries
' one built increment message together with its connection and level until its linked levels are
' attached.
Imports NMPApp
Imports NMPApp.Output
Imports DAL.Serv
Imports DAL.OBJ
Imports CR.Logging
Imports CR.DateFMT
Imports CR.MiscFuncs
Imports CR.Ext
Imports SQLLib

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions
    Implements SULogic.FileClient.IGrandParent
    Implements UpgraderApp.Registration.IRegGrandparent

    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass

        Partial Public Class EGMHolder
            Partial Public Class EgmJackpotUpdater
                ''' <summary>
                ''' Holds one LastJLHolder per jackpot level number; Init and AddUpdateEGM add
                ''' entries, and a level number is never added twice.
                ''' </summary>
                Dim _dict As New Dictionary(Of Integer, LastJLHolder)

                ''' <summary>
                ''' Builds an increment message for one level and one connection only. When a
                ''' message results, it snapshots every level, links it and queues it on
                ''' SI.OutputHandler; with bistest set the snapshots are not written to the
                ''' database.
                ''' </summary>
                Sub TestJackpotsOutputsFromCon(ljh As EGMHolder.EgmJackpotUpdater.LastJLHolder, updatetime As DateTime, con As OutputConnectionHandler2.IConnection2, Optional bistest As Boolean = False)
                    ' Returns Nothing when the level has no change or the connection does not take
                    ' this machine type and link type, and then nothing below runs.
                    Dim testpso = GetOneIncPso(ljh, updatetime, con, bistest)

                    If testpso IsNot Nothing Then

                        ' The message data was already built in GetOneIncPso, so moving every
                        ' level's live values into its snapshot here sets the baseline for the
                        ' next comparison.
                        For Each dljh In _dict.Values
                            dljh.CopyValues(True, updatetime)
                            If bistest = False Then
                                dljh.Save()
                            End If

                        Next

                        ' Attaches the other levels linked to this one, found through the machine
                        ' dictionary two parents up, before the message is wrapped and queued.
                        testpso.Setlinks(_parent._parent._EgmDict, _parent.egm, bistest)

                        ' Wraps the message with the connection's message type, the machine and
                        ' the level, and carries the connection so the output handler can send it
                        ' on that connection.
                        Dim outdata As New OutputConnectionHandler2.PsoData(testpso.pso, con.AMCon.MessageType, _parent.egm, ljh.Ejl)
                        outdata.AMCon = con.AMCon
                        SI.OutputHandler.AddOutPut(outdata)

                    End If

                End Sub

                ''' <summary>
                ''' Returns Nothing unless the level's live meters differ from its snapshot, the
                ''' connection accepts this machine type and link type, and GetPsodata produces
                ''' data.
                ''' </summary>
                Private Function GetOneIncPso(ljh As EGMHolder.EgmJackpotUpdater.LastJLHolder, updatetime As DateTime, con As OutputConnectionHandler2.IConnection2, Optional bistest As Boolean = False) As PSOCon
                    Dim lst As New List(Of PSOCon)
                    Dim pcon As PSOCon = Nothing
                    Dim egm = _parent.egm
                    If ljh.HasIncrement AndAlso con.AMCon.SendMachineTypeAndLinkType(egm.MachineType, ljh.Ejl.LinkType) Then

                        Dim psodata = ljh.GetPsodata(egm, updatetime, con.AMCon.MessageType)

                        If psodata IsNot Nothing Then

                            pcon = New PSOCon(psodata, con, ljh)

                        End If
                    End If

                    Return pcon
                End Function




                Sub New(parent As EGMHolder)
                    _parent = parent
                End Sub
                ''' <summary>
                ''' Runs once per incoming meter message. Outputs and jackpots are built from the
                ''' difference between live values and snapshots, so the snapshot copy at the end
                ''' must stay last; copying earlier would make every delta zero.
                ''' </summary>
                Sub SendJackpotsToOuputsIncTotalFunds(msg As CSVTranslater.CSVMessage)
                    'need to update meters
                    Dim updatetime = msg.updatedTime
                    'here we get all the outputs

                    With _parent._parent._parent._OutputHandler2
                        ' Each message type the output handler knows can need its own increment
                        ' message, so the list drives GetPsoList.
                        Dim lst As List(Of JackpotMessageTypes) = .GetMesssageTypeList

                        Dim psolst = GetPsoList(lst, updatetime)

                        For Each pso In psolst
                            .AddOutPut(pso)
                        Next

                        ' The jackpot list is built once and used twice, so the fund totals and
                        ' the queued outputs cover the same jackpots.
                        Dim jplist = GetjackpotList(updatetime)

                        'need to add to totalfundkeeper
                        For Each Jp In jplist
                            ' Adds each jackpot's raw win amount and hit count to the fund totals
                            ' for this machine, before the jackpots are queued as outputs.
                            _parent._parent._TotalFundKeeper5.IncJackpot(_parent.egm, updatetime, Jp.Jackpot.RawJackpot, Jp.Jackpot.HitIncrement)
                        Next

                        For Each jp In jplist
                            .AddOutPut(jp)
                        Next

                    End With
                    ' Stores a TempJackpot for each level whose hit counter rose since its
                    ' snapshot; this still compares against the old snapshot because the copy has
                    ' not run yet.
                    For Each ljh In _dict.Values
                        ljh.SaveJackpotIf(_parent.egm, updatetime)
                    Next
                    ' Moves live values into the snapshots and saves the four meter fields, making
                    ' this update the baseline for the next message.
                    _parent._EgmJackpotUpdater.CopyAndSave(updatetime)

                End Sub
                ''' <summary>
                ''' Empties each level's link list while keeping the levels themselves in the
                ''' dictionary.
                ''' </summary>
                Public Sub ClearJCLLists()
                    For Each key In _dict.Keys
                        _dict(key).ClearJCLList()
                    Next
                End Sub
                ''' <summary>
                ''' Time of the last link-list reload, used by RefreshIfNeeded to limit reloads to
                ''' one per minute.
                ''' </summary>
                Dim _lastRefresh As DateTime = #1/1/1900#
                ''' <summary>
                ''' Does nothing unless a machine is set and it is a jackpot link controller.
                ''' Example: last refresh at 10:00:00, a call at 10:00:40 does nothing, and a call
                ''' at 10:01:05 reloads every level's link list and resets the time.
                ''' </summary>
                Public Sub RefreshIfNeeded()
                    If _parent.egm Is Nothing OrElse _parent.MachineType <> MachineTypes.Jackpot_Link_Controller Then
                    Else
                        ' When the stored time equals DATENOTSET, the clock starts now, so the
                        ' first reload waits a further minute.
                        If _lastRefresh = DATENOTSET Then
                            _lastRefresh = Now
                        End If

                        If _lastRefresh.AddMinutes(1) < Now Then
                            _lastRefresh = Now
                            For Each key In _dict.Keys
                                _dict(key).Refresh(_parent.EGM_ID, key)
                            Next
                        End If
                    End If
                End Sub

                ''' <summary>
                ''' Registers a level from stored data; a second call for the same level number is
                ''' ignored, so the first holder stays.
                ''' </summary>
                Friend Sub Init(ejl As EGMJackpotLevel)
                    If Not _dict.ContainsKey(ejl.JackpotLevel) Then
                        _dict.Add(ejl.JackpotLevel, New LastJLHolder(ejl, _parent))
                    End If
                End Sub

                ''' <summary>
                ''' Link records for levels not yet in the dictionary are dropped.
                ''' </summary>
                Friend Sub AddJcl(jcl As JCLinkMachine)
                    If _dict.ContainsKey(jcl.JackpotLevel) Then
                        _dict(jcl.JackpotLevel).AddJCLInk(jcl)
                    End If
                End Sub

                ''' <summary>
                ''' Applies one named meter value to a level, creating the level record if needed.
                ''' The level arrives as a Long and is converted with CInt, which throws an
                ''' OverflowException outside the Integer range.
                ''' </summary>
                Friend Sub AddUpdateEGM(name As String, newvalue As Long, level As Long, Message As CSVTranslater.CSVMessage, egmh As EGMHolder)
                    Dim egm = _parent.egm
                    Dim ejl As EGMJackpotLevel
                    If Not _dict.ContainsKey(CInt(level)) Then
                        ' Looks up a stored level first; only when none exists is a new one
                        ' created and saved, so later saves have a record to update.
                        ejl = EGMJackpotLevelSv.Inst.Getlevel(egm, CInt(level))
                        If ejl Is Nothing Then
                            ejl = New EGMJackpotLevel
                            ejl.EGM_Parent = egm
                            ejl.JackpotLevel = CInt(level)
                            ejl.SaveMe()
                        End If
                        _dict.Add(CInt(level), New LastJLHolder(ejl, _parent))
                    Else
                        ejl = _dict(CInt(level)).Ejl
                    End If
                    ' Runs for both new and existing levels; names other than the three recognised
                    ' meters leave the level unchanged.
                    _dict(CInt(level)).SetCurrentvalues(name, newvalue, egm)
                End Sub

                ''' <summary>
                ''' Returns Nothing for a level number that has not been registered, so callers must
                ''' check the result.
                ''' </summary>
                Public Function GetlastJLHolder(index As Integer) As LastJLHolder
                    If _dict.ContainsKey(index) Then
                        Return _dict(index)
                    Else
                        Return Nothing
                    End If
                End Function

                ''' <summary>
                ''' Unlike the test path, this always writes every level's meters, so the snapshot
                ''' and the database move together.
                ''' </summary>
                Public Sub CopyAndSave(updatetime As DateTime)
                    For Each ljh In _dict.Values
                        ljh.CopyValues(True, updatetime)
                        ljh.Save()
                    Next
                End Sub

                ''' <summary>
                ''' Adds this machine's levels that share the given level's number to lst when the
                ''' game type matches, leaving out the given level itself by primary key. EGM_Parent
                ''' is set first so the added level carries its machine.
                ''' </summary>
                Public Sub AddtoSameLevelgametype(lst As List(Of EGMJackpotLevel), gametype As String, ejl As EGMJackpotLevel)
                    If _parent.egm.GameType = gametype Then
                        For Each ljh In _dict.Values
                            If ljh.Ejl.JackpotLevel = ejl.JackpotLevel AndAlso ljh.Ejl.PrimaryKey <> ejl.PrimaryKey Then
                                ljh.Ejl.EGM_Parent = _parent.egm
                                lst.Add(ljh.Ejl)
                            End If
                        Next
                    End If
                End Sub

                ''' <summary>
                ''' With a matching non-empty game type, every level of this machine except the
                ''' given one is added. With an empty game type, only levels on the same machine ID
                ''' as the given level are added.
                ''' </summary>
                Public Sub AddtoSameGameType(lst As List(Of EGMJackpotLevel), gametype As String, ejl As EGMJackpotLevel)
                    If _parent.egm.GameType = gametype Then
                        For Each ljh In _dict.Values
                            If gametype = "" Then
                                If ljh.Ejl.EGM_ID = ejl.EGM_ID AndAlso ljh.Ejl.PrimaryKey <> ejl.PrimaryKey Then
                                    ljh.Ejl.EGM_Parent = _parent.egm
                                    lst.Add(ljh.Ejl)
                                End If
                            ElseIf ljh.Ejl.PrimaryKey <> ejl.PrimaryKey Then
                                ljh.Ejl.EGM_Parent = _parent.egm
                                lst.Add(ljh.Ejl)
                            End If
                        Next
                    End If
                End Sub

                ''' <summary>
                ''' Ignores game type; adds every other level on the same machine ID as the given
                ''' level.
                ''' </summary>
                Public Sub AddtoSameMachine(lst As List(Of EGMJackpotLevel), ejl As EGMJackpotLevel)
                    For Each ljh In _dict.Values
                        If ljh.Ejl.EGM_ID = ejl.EGM_ID AndAlso ljh.Ejl.PrimaryKey <> ejl.PrimaryKey Then
                            ljh.Ejl.EGM_Parent = _parent.egm
                            lst.Add(ljh.Ejl)
                        End If
                    Next
                End Sub



                ''' <summary>
                ''' Pairs a live level (Ejl) with LastEjl, a separate snapshot object. All
                ''' increment, jackpot and change checks compare these two.
                ''' </summary>
                Public Class LastJLHolder

                    Private _ejl As EGMJackpotLevel
                    Public LastEjl As EGMJackpotLevel
                    ''' <summary>
                    ''' Property descriptors for EGMJackpotLevel, used by Save to pick which fields
                    ''' are written.
                    ''' </summary>
                    Dim prop As EGMJackpotLevel.lProp = EGMJackpotLevel.Prop

                    Dim _lstJcl As List(Of JCLinkMachine)
                    Dim _egmh As EGMHolder

                    ''' <summary>
                    ''' Gauge value saved by CreateTestincrement so reversetestIncrement can restore
                    ''' it.
                    ''' </summary>
                    Private Shadows _beforereverse As Long
                    ''' <summary>
                    ''' Set to the live hit counter whenever GetJackpot creates a jackpot;
                    ''' RestettoTest lowers it by one.
                    ''' </summary>
                    Private Shadows _lastsentJackptHitcounter As Long

                    ''' <summary>
                    ''' The list is created on first use and re-sorted after every add, so it stays
                    ''' ordered by JCLinkMachine's own comparison.
                    ''' </summary>
                    Public Sub AddJCLInk(jcl As JCLinkMachine)
                        If _lstJcl Is Nothing Then
                            _lstJcl = New List(Of JCLinkMachine)
                        End If
                        _lstJcl.Add(jcl)
                        _lstJcl.Sort()
                    End Sub
                    Public Sub ClearJCLList()
                        If _lstJcl IsNot Nothing AndAlso _lstJcl.Count > 0 Then
                            _lstJcl.Clear()
                        End If
                    End Sub
                    ''' <summary>
                    ''' Replaces the whole link list with a fresh load for this machine and level,
                    ''' dropping any links added with AddJCLInk.
                    ''' </summary>
                    Public Sub Refresh(egmid As Integer, level As Integer)
                        _lstJcl = JCLinkMachineSv.Inst.ZGetParentsParents(egmid, level)
                    End Sub
                    Public ReadOnly Property Ejl As EGMJackpotLevel
                        Get
                            Return _ejl
                        End Get
                    End Property
                    ''' <summary>
                    ''' Undoes CreateTestincrement and must follow it, since the saved gauge is only
                    ''' set there. Example: gauge 25000 and hits 10 become 24000 and 11, then return
                    ''' to 25000 and 10.
                    ''' </summary>
                    Public Sub reversetestIncrement()
                        _ejl.currentValueGauge = _beforereverse
                        _ejl.hitsCounter -= 1
                    End Sub
                    ''' <summary>
                    ''' Changes only the live values, so HasIncrement becomes true against an
                    ''' unchanged snapshot.
                    ''' </summary>
                    Public Sub CreateTestincrement()
                        _beforereverse = _ejl.currentValueGauge
                        _ejl.currentValueGauge -= 1000
                        _ejl.hitsCounter += 1
                    End Sub
                    ''' <summary>
                    ''' Each assignment happens only when the value differs; unrecognised names fall
                    ''' through the Select and change nothing.
                    ''' </summary>
                    Friend Sub SetCurrentvalues(name As String, newvalue As Long, egm As EGM)
                        Select Case name
                            Case "JackpotLinkLevelMeters.currentValueGauge"
                                If Ejl.currentValueGauge <> newvalue Then
                                    Ejl.currentValueGauge = newvalue
                                End If
                            Case "JackpotLinkLevelMeters.hitsCounter"
                                If Ejl.hitsCounter <> newvalue Then
                                    Ejl.hitsCounter = newvalue
                                End If

                            Case "JackpotLinkLevelMeters.winsMeter"
                                If Ejl.WinsMeter <> newvalue Then
                                    Ejl.WinsMeter = newvalue
                                End If
                        End Select

                    End Sub
                    ''' <summary>
                    ''' True when the wins meter, hit counter or gauge differs from the snapshot in
                    ''' either direction, so a drop in a meter also counts as a change.
                    ''' </summary>
                    Public ReadOnly Property HasIncrement As Boolean

                        Get
                            If LastEjl.WinsMeter <> _ejl.WinsMeter Then
                                Return True
                            End If
                            If LastEjl.hitsCounter <> _ejl.hitsCounter Then
                                Return True
                            End If
                            If LastEjl.currentValueGauge <> _ejl.currentValueGauge Then
                                Return True
                            End If
                            Return False
                        End Get
                    End Property


                    ''' <summary>
                    ''' Simulates one hit of amt on the live level; RestettoTest with the same
                    ''' amount reverses it.
                    ''' </summary>
                    Friend Sub CreateTest(amt As Long)
                        _ejl.WinsMeter += amt
                        _ejl.hitsCounter += 1
                    End Sub

                    ''' <summary>
                    ''' Reverses CreateTest and also lowers the last-sent hit counter by one.
                    ''' </summary>
                    Friend Sub RestettoTest(amt As Long)
                        _ejl.WinsMeter -= amt
                        _ejl.hitsCounter -= 1
                        _lastsentJackptHitcounter -= 1
                    End Sub


                    ''' <summary>
                    ''' Creates a jackpot only when the live hit counter is above the snapshot's.
                    ''' Example: hits 5 to 7 and wins 120000 to 125000 give HitIncrement 2 and
                    ''' RawJackpot 5000. When the counter is equal or lower, Nothing is returned.
                    ''' </summary>
                    Public Function GetJackpot(EGM As EGM, updateTime As DateTime) As Jackpot
                        If _ejl.hitsCounter > LastEjl.hitsCounter Then
                            Dim JP = New Jackpot(EGM, LastEjl, _ejl)
                            JP.LevelName = _ejl.LevelName
                            JP.JackpotLevel = _ejl.JackpotLevel
                            JP.UpdateTime = updateTime

                            _lastsentJackptHitcounter = _ejl.hitsCounter

                            Return JP
                        End If
                        Return Nothing
                    End Function
                    ''' <summary>
                    ''' Builds a TempJackpot from the same deltas as GetJackpot and saves it; the
                    ''' read time comes from SI.GetDate when SI is set, otherwise from the local
                    ''' clock.
                    ''' </summary>
                    Public Sub SaveJackpotIf(EGM As EGM, updateTime As DateTime)
                        Dim jp As Jackpot = GetJackpot(EGM, updateTime)
                        If jp IsNot Nothing Then
                            Dim tempjack As New TempJackpot
                            tempjack.EGMJackpotLevel_Parent = _ejl
                            tempjack.HitIncrement = jp.HitIncrement
                            tempjack.Jackpot = jp.RawJackpot
                            If SI IsNot Nothing Then
                                tempjack.ReadTime = SI.GetDate
                            Else
                                tempjack.ReadTime = Now
                            End If

                            tempjack.UpdateTime = updateTime
                            tempjack.SaveMe()
                        End If
                    End Sub

                    ''' <summary>
                    ''' Copies live values into the snapshot; after this call, comparisons such as
                    ''' HasIncrement and GetJackpot measure changes from this point.
                    ''' </summary>
                    Public Sub CopyValues(bchangeupdateTime As Boolean, updatetime As DateTime)
                        LastEjl.CopyValuesFrom(_ejl, bchangeupdateTime, updatetime)
                    End Sub
                    ''' <summary>
                    ''' LastEjl is a new object filled from ejl and marked isPrevious. It is the
                    ''' baseline that every delta for this level is measured from.
                    ''' </summary>
                    Sub New(ejl As EGMJackpotLevel, egmh As EGMHolder)
                        _ejl = ejl
                        LastEjl = New EGMJackpotLevel
                        LastEjl.CopyValuesFrom(ejl, False, Now)
                        LastEjl.isPrevious = True
                        _egmh = egmh
                    End Sub

                    ''' <summary>
                    ''' Picks the message class: controllers get controller data, other machines get
                    ''' full linked increments for FullLinkMessage and game-type linked increments
                    ''' otherwise. All three are filled from the live level, the snapshot and the
                    ''' machine.
                    ''' </summary>
                    Friend Function GetPsodata(egm As EGM, updatetime As DateTime, messagetype As JackpotMessageTypes) As OutputConnectionHandler2.PSOIncrements
                        Dim psoi As OutputConnectionHandler2.PSOIncrements

                        If egm.MachineType = MachineTypes.Controller Then
                            psoi = New OutputConnectionHandler2.PSOControllerData
                        Else
                            If messagetype = JackpotMessageTypes.FullLinkMessage Then
                                psoi = New OutputConnectionHandler2.PSOLinkedIncrements
                            Else
                                psoi = New OutputConnectionHandler2.PSOLinkedIncrementsatGameType
                            End If
                        End If
                        psoi.SetPsoData(_ejl, updatetime, Me.LastEjl, egm)
                        Return psoi

                    End Function


                    ''' <summary>
                    ''' Writes only the gauge, wins meter, hit counter and last update time of the
                    ''' live level, so other level fields are left untouched in storage.
                    ''' </summary>
                    Friend Sub Save()
                        Dim plev = prop
                        With EGMJackpotLevelSv.Inst
                            .SaveObjectprops(_ejl, {plev.currentValueGauge, plev.WinsMeter, plev.hitsCounter, plev.LastUpdateTime}, Nothing)
                        End With
                    End Sub
                    ''' <summary>
                    ''' Holds one jackpot's before and after counters, copied when it is built, so
                    ''' later meter changes do not alter its amounts. Link type and machine fields
                    ''' are still read live from the level and machine.
                    ''' </summary>
                    Public Class Jackpot
                        Dim _egm As EGM
                        Dim _amc As EGmLinkdictionary.ACMLogic
                        Dim _ejl As EGMJackpotLevel
                        Public Sub New(egm As EGM, lastejl As EGMJackpotLevel, ejl As EGMJackpotLevel)
                            _egm = egm
                            _ejl = ejl
                            PreviousHitsCounter = lastejl.hitsCounter
                            CurrentHitsCounter = ejl.hitsCounter
                            PreviousWinsMeter = lastejl.WinsMeter
                            CurrentWinsMeter = ejl.WinsMeter
                            GameName = _egm.GameName

                        End Sub

                        Friend Sub Setamc(amc As EGmLinkdictionary.ACMLogic)
                            _amc = amc
                        End Sub

                        ''' <summary>
                        ''' Serialised under the JSON name LinkType as text, while the enum form
                        ''' below is left out of the JSON.
                        ''' </summary>
                        <Newtonsoft.Json.JsonProperty("LinkType")>
                        Public ReadOnly Property LinkTypeString As String
                            Get
                                Return _ejl.LinkType.ToString
                            End Get
                        End Property

                        <Newtonsoft.Json.JsonIgnoreAttribute>
                        Public ReadOnly Property EJLinkType As LinkTypes
                            Get
                                Return _ejl.LinkType
                            End Get

                        End Property
                        Public ReadOnly Property LinkName As String
                            Get
                                Return _egm.LinkName
                            End Get
                        End Property
                        Public ReadOnly Property ParentEGM_ID As Integer
                            Get
                                Return _egm.EGM_ID
                            End Get
                        End Property
                        <Newtonsoft.Json.JsonIgnoreAttribute>
                        Public ReadOnly Property EGMMachinetype As MachineTypes
                            Get
                                Return _egm.MachineGrouparentMachineType
                            End Get
                        End Property

                        Public Property MemberId As String = ""
                        Public Property MemberName As String = ""
                        Public Property GameName As String = ""
                        Public Property UpdateTime As DateTime?


                        ''' <summary>
                        ''' Turns underscores into spaces, so Jackpot_Link_Controller becomes
                        ''' Jackpot Link Controller.
                        ''' </summary>
                        Public ReadOnly Property MachineType As String
                            Get
                                Return _egm.MachineGrouparentMachineType.ToString.Replace("_", " ")
                            End Get
                        End Property
                        Public Overridable ReadOnly Property CustomIdentifier As String
                            Get
                                Return "SelteTo"
                            End Get
                        End Property
                        Public ReadOnly Property Name As String
                            Get
                                Return "Jackpot Data"
                            End Get
                        End Property
                        Public ReadOnly Property SiteName As String
                            Get
                                Return _egm.SiteName
                            End Get
                        End Property
                        Public ReadOnly Property VenueId As String

                            Get
                                Return _egm.VenueId
                            End Get
                        End Property

                        Public ReadOnly Property GMID As String
                            Get
                                Return _egm.egmElectronicId
                            End Get
                        End Property

                        Public ReadOnly Property MachineId As String
                            Get
                                If _amc IsNot Nothing Then
                                    Return _amc.MachineID
                                Else
                                    ' A set ACMLogic takes priority. Without one, a jackpot link
                                    ' controller reports the link name instead of the machine ID.
                                    If EGMMachinetype <> MachineTypes.Jackpot_Link_Controller Then
                                        Return _egm.MachineID
                                    Else
                                        Return _egm.LinkName
                                    End If

                                End If

                            End Get
                        End Property
                        Public Property LevelName As String
                        Public Property JackpotLevel As Integer
                        ''' <summary>
                        ''' Change in the wins meter divided by 100, for example 125000 minus 120000
                        ''' gives 50.
                        ''' </summary>
                        Public ReadOnly Property lw As Decimal
                            Get
                                Return CDec((CurrentWinsMeter - PreviousWinsMeter) / 100)
                            End Get
                        End Property
                        ''' <summary>
                        ''' Number of hits between the snapshot and the live values; a value above
                        ''' one means several hits arrived in one update.
                        ''' </summary>
                        Public ReadOnly Property HitIncrement As Long
                            Get
                                Return CurrentHitsCounter - PreviousHitsCounter
                            End Get
                        End Property

                        Public Shadows Property PreviousHitsCounter As Long
                        Public Shadows Property CurrentHitsCounter As Long
                        Public Shadows Property PreviousWinsMeter As Long
                        Public Shadows Property CurrentWinsMeter As Long
                        ''' <summary>
                        ''' Same difference as lw, without the division by 100; it is not serialised
                        ''' and is the amount passed to the fund totals and TempJackpot.
                        ''' </summary>
                        <Newtonsoft.Json.JsonIgnoreAttribute>
                        Public ReadOnly Property RawJackpot As Long
                            Get
                                Return CurrentWinsMeter - PreviousWinsMeter
                            End Get
                        End Property

                        Public Overrides Function ToString() As String
                            Return "Jackpot " & lw & " HitIncrement " & HitIncrement
                        End Function
                    End Class


                End Class


                ''' <summary>
                ''' Keeps a built increment message together with the connection it is meant for and
                ''' the level it came from, so links can be added before it is queued.
                ''' </summary>
                Private Class PSOCon
                    Public pso As OutputConnectionHandler2.PSOIncrements
                    Public con As OutputConnectionHandler2.IConnection2

                    Private _ljh As EGMHolder.EgmJackpotUpdater.LastJLHolder
                    Protected _parent As EgmJackpotUpdater


                    Sub New(pso As OutputConnectionHandler2.PSOIncrements, con As OutputConnectionHandler2.IConnection2, ljh As EGMHolder.EgmJackpotUpdater.LastJLHolder)
                        Me.pso = pso
                        Me.con = con
                        _ljh = ljh
                    End Sub

                    ''' <summary>
                    ''' Starts the list with this level and lets the machine dictionary extend it by
                    ''' message type and test flag. The result becomes the message's linked values,
                    ''' and the machine becomes its link.
                    ''' </summary>
                    Friend Sub Setlinks(egmdict As EgmDictionary, egm As EGM, bistest As Boolean)
                        Dim ej As EGMJackpotLevel = _ljh.Ejl
                        ej.EGM_Parent = egm
                        Dim lst As New List(Of EGMJackpotLevel)
                        lst.Add(ej)
                        lst = egmdict.GetMachines(con.AMCon.MessageType, ej, lst, bistest, egm)
                        pso.SetlinkedValues(lst)
                        pso.SetLink(egm)
                    End Sub
                End Class

            End Class
        End Class
    End Class
End Class
