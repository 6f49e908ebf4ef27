' Turns each new machine reading for one EGM into meter movements. AddMddDiff fills a dictionary
' with named ChangeValues entries, choosing the entry type from the updater type. AddUpdate and
' Peek take a list reading, look up each key's item in it and pass that item to the matching
' entry. Each entry keeps a LastValues record holding the current reading and the baseline since
' the last reset. SetLastValue compares a new reading with that record, and the resulting
' increments go to the Updateinfo by watch group. InitValues and InitNewlv load and store these
' records from a LastMeterVal, and ResetToLastIncrement moves each baseline up to the current
' reading.
Imports System.ComponentModel
Imports DAL.OBJ
Imports NMPApp
Imports CyroRo.SQLExpressions
Partial Public Class ServiceFuncs
	Inherits CR.ThreadClasses.SafeThread
	Implements SQLLib.Serv.Init.IWinServFunctions, SULogic.FileClient.IGrandParent, UpgraderApp.Registration.IRegGrandparent
	''' <summary>
	''' Every time there is a new PMInfo we will check the CSV with the last data. This class wil return all the difference between the 2 CSVs
	''' </summary>
	Partial Public Class PMMachineInfoHandler
		Inherits CR.Logging.LoggingClass
#Region "EGMHolder"
		Partial Public Class EGMHolder 'related to one EGM (by masterid/assetnumber combination)
			Partial Public MustInherit Class GetAdFDH
				''' <summary>
				''' CASH MOVEMENT Processing
				''' a LastMeterVal is kept and the incremetal change is calculated from that.
				''' If a 'current' no in the cash movement file is smaller than that in the previous Data.Pminfo or latest cash meter vals, we assume a reset of the value
				''' from the point of that reset on the movement is 0.
				''' e.g. if the previous cash drop.csv showed a no of -5 & the current one shows -2, the incremental change in the cash drop since the last poll will be 3
				''' </summary>
				Protected _parent As EGMHolder
				Protected _dict As New Dictionary(Of String, EGMHolder.MDDiff)  'updates per specific object for a specific pmid
				Protected _lstAddupdater As List(Of CSVTranslater.MachineData.IUpdater)
                Protected prop As PMMachineInfo.lProp = DAL.OBJ.PMMachineInfo.Prop
                Private _msgType As String
                ''' <summary>
                ''' The constructor calls this, so a derived override runs before the derived
                ''' class's own constructor body and must not rely on anything set there.
                ''' </summary>
                Protected MustOverride Function GetAddUpdaters() As List(Of CSVTranslater.MachineData.IUpdater)
                ''' <summary>
                ''' The updater list is built once here, and GetUpdateHolder later reads its first
                ''' entry, so GetAddUpdaters must return a list with at least one item.
                ''' </summary>
                Public Sub New(parent As EGMHolder, msgType As String)
                    Me._parent = parent
                    _msgType = msgType
                    _lstAddupdater = GetAddUpdaters()
                End Sub
                ''' <summary>
                ''' Looks only at the first updater from GetAddUpdaters. When that updater is an
                ''' AddupdaterDict2, it becomes the getter that resolves entries by name.
                ''' </summary>
                Public Function GetUpdateHolder() As CSVTranslater.MachineData.IUpgdaterGetter
                    Dim retval As CSVTranslater.MachineData.IUpgdaterGetter
                    Dim parent As EGMHolder.UpdateObject = Nothing
                    Dim test As AddupdaterDict2 = TryCast(_lstAddupdater(0), AddupdaterDict2)
                    If test IsNot Nothing Then
                        retval = test
                    Else
                        retval = parent
                    End If
                    Return retval
                End Function
                Public Overridable Sub AddMessage(msg As CSVTranslater.CSVMessage)

                End Sub
                Partial Public MustInherit Class AddupdaterDict2
                    Inherits EGMHolder.AddUpdaterDict
                    Implements CSVTranslater.MachineData.IUpgdaterGetter
                    ''' <summary>
                    ''' Each stored entry adds itself to the fund updater dictionary, in the
                    ''' dictionary's enumeration order.
                    ''' </summary>
                    Public Overrides Sub AddToDict(fud As PMSLogic.IFundUpdterDict)
                        For Each ob In _dict.Values
                            ob.AddToDict(fud)
                        Next
                    End Sub
                    ''' <summary>
                    ''' The EGMHolder passed here is the link that ChangeValues follows through its
                    ''' _parent chain to reach the EGM, PMS and the handler.
                    ''' </summary>
                    Public Sub New(parent As EGMHolder)
                        MyBase.new(parent)

                    End Sub
                    ''' <summary>
                    ''' Moves every entry's reset baseline to its current reading. For ordinary
                    ''' entries this also flags the next movement as a reset and stores the baseline
                    ''' in the holder's reset meter values.
                    ''' </summary>
                    Public Sub ResetToLastIncrement() 'reset all dict(object,changevalues)
                        For Each cv As EGMHolder.GetAdFDH.AddupdaterDict2.ChangeValues In _dict.Values
                            cv.ResetToLastIncrement()
                        Next
                    End Sub
                    Private Function GetNormalObject(md As CSVTranslater.MachineData) As CSVTranslater.NormalObject
                        Return TryCast(md, CSVTranslater.NormalObject)
                    End Function
                    ''' <summary>
                    ''' Handles only Listbase readings; any other kind of reading is ignored. For
                    ''' each registered name, ui.md is replaced with the list's item of that name,
                    ''' and names that are missing from the list are skipped. As a result the
                    ''' caller's ui is left holding the last item looked up.
                    ''' </summary>
                    Public Overrides Function AddUpdate(ui As CSVTranslater.MachineData.Updateinfo) As CSVTranslater.MachineData.IUpdater
                        With ui
                            Dim nl = TryCast(.md, CSVTranslater.Listbase)
                            If nl IsNot Nothing Then
                                For Each m In _dict.Keys
                                    .md = nl.GetMd(m)
                                    If .md IsNot Nothing Then
                                        _dict(m).AddUpdate(ui)
                                    End If
                                Next
                            End If
                        End With
                        Return Nothing 'for the updater interface
                    End Function
                    ''' <summary>
                    ''' Builds the entry for one meter name, with its type chosen by the updater
                    ''' type, and registers it under that name.
                    ''' </summary>
                    Protected Overrides Function AddMddDiff(name As String, type As updaterType, sprop As String) As EGMHolder.ObjBase
                        Dim pd As PropertyDescriptor = Nothing
                        ' When sprop is empty there is no property descriptor, so the entry's
                        ' watch group falls through to Ignore in GetWatchgroup.
                        If sprop <> "" Then
                            pd = PH.GetPD(sprop)
                        End If
                        ' The index is the dictionary count at creation time, so entries are
                        ' numbered in the order they are added. For example, the third new name
                        ' gets index 2.
                        Dim retval As GetAdFDH.AddupdaterDict2.ChangeValues = New ChangeValues(name, pd, _dict.Count, Me)
                        Select Case type 'these are the movementypes to be recorded. 1object can have more movementypes
                            Case updaterType.FundInAddtoObject 'Fundsin
                                retval = New ChangeValuesFundsIn(name, pd, _dict.Count, Me)
                            Case updaterType.ApprovalDescriptionUpdater 'ApprovalDescriptionCV
                                retval = New ApprovalDescriptionCV(name, pd, _dict.Count, Me)
                            Case updaterType.WinMeters, updaterType.Output ' JackpotObject
                                retval = New JackpotObject(name, _dict.Count, Me) 'NO PD for the movements
                            Case updaterType.Cashable
                                retval = New CVCashable(name, pd, _dict.Count, Me)
                            Case Else
                                retval = New ChangeValues(name, pd, _dict.Count, Me)
                        End Select
                        ' If the name is already registered, the existing entry is kept and the
                        ' newly built one is returned without being stored.
                        If retval IsNot Nothing AndAlso Not _dict.ContainsKey(name) Then
                            _dict.Add(name, retval)
                        End If
                        Return retval
                    End Function
                    ''' <summary>
                    ''' Uses the same per-name lookup as AddUpdate, but only peeks. Entries set
                    ''' flags on ui and do not change their stored readings.
                    ''' </summary>
                    Public Overrides Sub Peek(ui As CSVTranslater.MachineData.Updateinfo)
                        With ui
                            Dim nl = TryCast(.md, CSVTranslater.Listbase)
                            If nl IsNot Nothing Then
                                For Each m In _dict.Keys
                                    .md = nl.GetMd(m)
                                    If .md IsNot Nothing Then
                                        _dict(m).Peek(ui)
                                    End If
                                Next
                            End If
                        End With
                    End Sub
                    ''' <summary>
                    ''' sprop plays no part in the lookup. A name that AddMddDiff never registered
                    ''' returns Nothing.
                    ''' </summary>
                    Public Function GetUpdateobject(name As String, sprop As String) As CSVTranslater.MachineData.IUpdater Implements CSVTranslater.MachineData.IUpgdaterGetter.GetUpdateobject
                        If _dict.ContainsKey(name) Then
                            Return _dict(name)
                        End If
                        Return Nothing
                    End Function
                    Public Class ApprovalDescriptionCV
                        Inherits ChangeValues
                        Public Sub New(name As String, pd As PropertyDescriptor, indexobject As Integer, parent As EGMHolder.AddUpdaterDict)
                            MyBase.new(name, pd, indexobject, parent)
                        End Sub
                        ''' <summary>
                        ''' Keeps no meter state and produces no increments. It only copies the
                        ''' reading's text into PMS.SpecificationId when the text differs.
                        ''' </summary>
                        Public Overrides Function AddUpdate(ui As CSVTranslater.MachineData.Updateinfo) As CSVTranslater.MachineData.IUpdater
                            With ui
                                With PMS
                                    ' The update call is made only on a real change, so repeated
                                    ' identical descriptions do not trigger it again.
                                    If ui.md.TextValue <> .SpecificationId Then
                                        .SpecificationId = ui.md.TextValue
                                        SI._ApprovalSpecHolder.UpdateEgm(PMS)
                                    End If
                                End With
                            End With
                            Return Nothing 'for the updater interface
                        End Function

                    End Class
                    Public Class CVCashable
                        Inherits ChangeValues
                        Public Sub New(name As String, pd As PropertyDescriptor, index As Integer, parent As AddupdaterDict2)
                            MyBase.New(name, pd, index, parent)
                        End Sub

                        Private _CashableValue As New CashableValue
                        ''' <summary>
                        ''' Shifts the held current value into PreviousValue and reads the new one.
                        ''' The holder is then attached to ui, and ui is marked as having found a
                        ''' cashable value.
                        ''' </summary>
                        Public Overrides Sub Peek(ui As CSVTranslater.MachineData.Updateinfo)
                            ' ui receives the same CashableValue instance every time, so a holder
                            ' kept from an earlier Peek changes when the next Peek runs.
                            _CashableValue.PreviousValue = _CashableValue.Currentvalue
                            _CashableValue.Currentvalue = ui.md.LongValue()
                            ui.CashableValue = _CashableValue
                            ui.Setcashablefound()
                        End Sub
                        ''' <summary>
                        ''' Returns Nothing and records nothing, so cashable readings are tracked
                        ''' only through Peek.
                        ''' </summary>
                        Public Overrides Function AddUpdate(ui As CSVTranslater.MachineData.Updateinfo) As CSVTranslater.MachineData.IUpdater
                        End Function
                        ''' <summary>
                        ''' Sets both values to the stored cashable meter, so NetChange stays 0
                        ''' until the next Peek brings a new reading.
                        ''' </summary>
                        Public Overrides Sub InitValues(lv As LastMeterVal)
                            _CashableValue.PreviousValue = lv.Cashable
                            _CashableValue.Currentvalue = lv.Cashable
                        End Sub
                        Public Class CashableValue
                            ''' <summary>
                            ''' -1 marks a value that has not been read yet. WasInitialised tests
                            ''' this only on Currentvalue.
                            ''' </summary>
                            Public Currentvalue As Long = -1
                            Public PreviousValue As Long = -1
                            Public ReadOnly Property WasInitialised As Boolean
                                Get
                                    Return Currentvalue <> -1
                                End Get
                            End Property
                            Public ReadOnly Property WasChanged As Boolean
                                Get
                                    Return Currentvalue <> PreviousValue
                                End Get
                            End Property
                            ''' <summary>
                            ''' With PreviousValue 500 and Currentvalue 700, NetChange is 200. With
                            ''' PreviousValue -1 and Currentvalue 700, the whole 700 counts as
                            ''' change.
                            ''' </summary>
                            Public ReadOnly Property NetChange As Long
                                Get
                                    If PreviousValue = -1 Then Return Currentvalue
                                    Return Currentvalue - PreviousValue
                                End Get
                            End Property
                            Public Overrides Function toString() As String
                                Return "CurrentValue : " & Currentvalue & " PreviousValue : " & PreviousValue & " NetChange : " & NetChange
                            End Function
                        End Class
                    End Class
                    ''' <summary>
                    ''' One tracked meter of an EGM. It pairs a property descriptor with a
                    ''' LastValues record and turns readings into increments for the watch group
                    ''' that the descriptor maps to.
                    ''' </summary>
                    Public Class ChangeValues
                        Inherits ObjBase
                        Protected _name As String
                        Friend _pd As PropertyDescriptor
                        Protected _index As Integer
                        Protected _parent As EGMHolder.GetAdFDH.AddupdaterDict2 'the dictionary
                        Protected _lastValues As LastValues
                        ''' <summary>
                        ''' The Turnover default only holds until the constructor, which overwrites
                        ''' it with GetWatchgroup's result.
                        ''' </summary>
                        Public wg As WatchGoups = WatchGoups.Turnover 'from which watchgroups does the value belong
                        Public ReadOnly Property Egmh As EGMHolder
                            Get
                                Return _parent._parent
                            End Get
                        End Property
                        Public ReadOnly Property PMMachineInfoHandler As PMMachineInfoHandler
                            Get
                                Return _parent._parent._parent
                            End Get
                        End Property
                        ''' <summary>
                        ''' Adds an increment onto the last known reading. For example, current 1000
                        ''' plus 50 gives 1050. When no reading is known yet (-1), only the
                        ''' increment is returned.
                        ''' </summary>
                        Public Overrides Function GetcurrentPlus(increment As Long) As Long
                            If _lastValues Is Nothing Then _lastValues = New LastValues(Me)
                            If _lastValues.Current <> -1 Then
                                Return _lastValues.Current + increment
                            End If
                            Return increment
                        End Function
                        Public ReadOnly Property PMS As PMSLogic
                            Get
                                Return _parent._parent._PMS
                            End Get
                        End Property
                        ''' <summary>
                        ''' Needs a property descriptor; entries built without one have _pd as
                        ''' Nothing.
                        ''' </summary>
                        Public ReadOnly Property PDName As String
                            Get
                                Return _pd.Name()
                            End Get
                        End Property
                        Public Property Name As String
                            Get
                                Return _name
                            End Get
                            Set(value As String)
                                _name = value
                            End Set
                        End Property
                        Public Property Index As Integer
                            Get
                                Return _index
                            End Get
                            Set(value As Integer)
                                _index = value
                            End Set
                        End Property
                        ''' <summary>
                        ''' The watch group is worked out last because GetWatchgroup reads _pd,
                        ''' which must already be set.
                        ''' </summary>
                        Public Sub New(name As String, pd As PropertyDescriptor, index As Integer, parent As EGMHolder.GetAdFDH.AddupdaterDict2)
                            _pd = pd
                            _parent = parent
                            _name = name
                            _index = index
                            wg = GetWatchgroup()
                        End Sub
                        ''' <summary>
                        ''' Maps the descriptor's property name to a watch group. An entry with no
                        ''' descriptor, or with a name not listed here, gets Ignore.
                        ''' </summary>
                        Friend Function GetWatchgroup() As WatchGoups
                            'add as needed.
                            With DAL.OBJ.PMMachineInfo.Prop
                                If _pd IsNot Nothing Then
                                    Select Case _pd.Name
                                        Case .WinMeter
                                            Return WatchGoups.Meters
                                        Case .FundsOut
                                            Return WatchGoups.Cashdrop
                                        Case .GameAndSAPWon
                                            Return WatchGoups.GameWon
                                        Case .GamesPlayed
                                            Return WatchGoups.Games
                                        Case .Turnover
                                            Return WatchGoups.Turnover
                                        Case .FundsIn
                                            Return WatchGoups.Cashin
                                        Case .Cashable
                                            Return WatchGoups.Cashable
                                        Case .ElectronicFundsIn
                                            Return WatchGoups.Ticketsin
                                        Case Else
                                            Return WatchGoups.Ignore
                                    End Select
                                End If
                            End With
                            Return WatchGoups.Ignore
                        End Function
                        ''' <summary>
                        ''' Before any reading or stored value has created LastValues, peeking does
                        ''' nothing.
                        ''' </summary>
                        Public Overrides Sub Peek(ui As CSVTranslater.MachineData.Updateinfo)
                            If _lastValues IsNot Nothing Then
                                _lastValues.Peek(ui, Me.wg)
                            End If
                        End Sub
                        ''' <summary>
                        ''' Both branches end up loading the current and reset readings from lv. The
                        ''' only difference is that the record is created first when it is missing.
                        ''' </summary>
                        Public Overridable Sub InitValues(lv As LastMeterVal)
                            If _lastValues Is Nothing Then
                                _lastValues = New LastValues(Me)
                                _lastValues.InitValues(lv)
                            Else
                                _lastValues.InitValues(lv)
                            End If
                        End Sub
                        ''' <summary>
                        ''' Sends the total movement since the last reset, not the single-poll
                        ''' increment, as the PM increment.
                        ''' </summary>
                        Protected Overridable Sub AddPMIncrements(ui As CSVTranslater.MachineData.Updateinfo, vm As LastValues.ValueMovements)
                            ui.AddPMIncrement(vm.TotalIncrement, Me)
                        End Sub
                        'overridden in subclasses
                        Public Overrides Function AddUpdate(ui As CSVTranslater.MachineData.Updateinfo) As CSVTranslater.MachineData.IUpdater
                            'the last pminfo change: fundin should get different treatment.....
                            If _lastValues Is Nothing Then
                                ' The first reading only sets the baseline. Current and reset are
                                ' both set to it, and no increment is reported until a second
                                ' reading arrives.
                                _lastValues = New LastValues(ui, Me) 'exception
                            Else
                                ' vm comes back Nothing while either the reset baseline or the
                                ' reading is -1 (except for the Cashable watch group). In that
                                ' case nothing is reported for this poll.
                                Dim vm = _lastValues.SetLastValue(ui)  'exception
                                If vm IsNot Nothing Then
                                    ' A reset is reported even with a zero increment so that the
                                    ' aggregated value picks up the new baseline.
                                    If vm.WasReset Or vm.increment > 0 Then 'resets get added immediately to the aggregated pminfo value
                                        AddPMIncrements(ui, vm)
                                    End If
                                    'condition: if there is no change to the value then onincrement is not called
                                    'default: OnIncrement is called with an increment when an increment is detected
                                    'override only if needed for something else.
                                    'since there is no change in cashable and the onincrement is otherwise not overridden for cashable, onincrement is always called.
                                    If PDName = DAL.OBJ.PMMachineInfo.Prop.Cashable Then
                                        OnIncrement(ui, vm)
                                    Else
                                        ' Readings that did not move do not reach OnIncrement, so
                                        ' watch-group totals and daily totals see only actual
                                        ' changes.
                                        If vm.increment <> 0 Then
                                            'exception
                                            OnIncrement(ui, vm)
                                        End If
                                    End If
                                End If
                            End If
                            Return Nothing 'for the updater interface
                        End Function
                        ''' <summary>
                        ''' Adds this poll's increment to the entry's watch group on ui, then hands
                        ''' the same movement to the daily-totals hook.
                        ''' </summary>
                        Protected Overridable Sub OnIncrement(ui As CSVTranslater.MachineData.Updateinfo, vm As LastValues.ValueMovements)
                            ui.AddWGIncrement(vm.increment, Me) ' updates the linked pminfovalue
                            AddToDailyTotals(wg, vm)
                        End Sub
                        ''' <summary>
                        ''' Does nothing in this class; the shown subclass calls it with the watch
                        ''' group it picked.
                        ''' </summary>
                        Protected Overridable Sub AddToDailyTotals(WG As WatchGoups, vc As LastValues.ValueMovements)
                        End Sub
                        Public Overridable Sub ResetToLastIncrement()
                            If _lastValues IsNot Nothing Then
                                _lastValues.ResetToLastIncrement()
                            End If
                        End Sub
                        ''' <summary>
                        ''' Writes the held current reading into lv's current meter values under
                        ''' this entry's name. Nothing is written before a reading exists.
                        ''' </summary>
                        Public Sub InitNewlv(lv As LastMeterVal)
                            If _lastValues IsNot Nothing Then
                                _lastValues.InitNewlv(lv)
                            End If
                        End Sub
                        ''' <summary>
                        ''' Holds two readings: the last one seen, and the baseline at the last
                        ''' reset. From these SetLastValue derives the per-poll increment and the
                        ''' total since reset.
                        ''' </summary>
                        Public Class LastValues
                            ''' <summary>
                            ''' -1 means no baseline is known. While it stays -1, SetLastValue
                            ''' withholds movements for every watch group except Cashable.
                            ''' </summary>
                            Public _Lastreset As Long = -1
                            Private _current As Long = -1
                            Private _parent As ChangeValues
                            Private _WasReset As Boolean
                            Public Sub New(parent As ChangeValues) 'called from LastMeterval.Init()
                                _parent = parent
                            End Sub
                            ''' <summary>
                            ''' Used for the very first reading. Setting the baseline equal to the
                            ''' reading makes the first total since reset 0.
                            ''' </summary>
                            Public Sub New(ui As CSVTranslater.MachineData.Updateinfo, Parent As ChangeValues)
                                _current = ui.md.LongValue
                                _Lastreset = _current
                                _parent = Parent
                            End Sub
                            Public Sub InitNewlv(lv As LastMeterVal)
                                lv.CurrentMeterVal.SetValue(_parent.Name, _current)
                            End Sub
                            ''' <summary>
                            ''' Loads both readings by entry name from the stored meter values,
                            ''' replacing whatever was held.
                            ''' </summary>
                            Public Sub InitValues(lv As LastMeterVal)
                                Dim v As Long = lv.CurrentMeterVal.GetValue(_parent.Name)
                                _current = v
                                _Lastreset = lv.ResetMeterVal.GetValue(_parent.Name)
                            End Sub
                            Friend ReadOnly Property Current As Long
                                Get
                                    Return _current
                                End Get
                            End Property
                            ''' <summary>
                            ''' Only compares the reading with the held current value and sets ui's
                            ''' category flags. Meters, Cashable and Ignore groups set no flag, and
                            ''' the held value is never changed.
                            ''' </summary>
                            Public Overridable Sub Peek(ui As CSVTranslater.MachineData.Updateinfo, wg As WatchGoups)
                                With ui.md
                                    Select Case wg
                                        Case WatchGoups.GameWon
                                            If .LongValue <> _current Then
                                                ui.HasNonFundsoutData = True
                                            End If
                                        Case WatchGoups.Turnover
                                            If .LongValue <> _current Then
                                                ui.HasNonFundsoutData = True
                                            End If
                                        Case WatchGoups.Games
                                            If .LongValue <> _current Then
                                                ui.HasNonFundsoutData = True
                                            End If
                                        Case WatchGoups.Cashin, WatchGoups.FundsinCalculated
                                            If .LongValue <> _current Then
                                                ui.HasFundsIn = True
                                            End If
                                        Case WatchGoups.Ticketsin
                                            If .LongValue <> _current Then
                                                ui.HasFundsIn = True
                                            End If
                                        Case WatchGoups.Cashdrop
                                            If .LongValue <> _current Then
                                                ui.HasFundsOut = True
                                            End If
                                    End Select
                               End With
                            End Sub
                            ''' <summary>
                            ''' ui.md is the new value, New value & current value are compared to get the netchange
                            ''' updates current
                            ''' </summary>
                            ''' <param name="ui"></param>
                            Public Function SetLastValue(ui As CSVTranslater.MachineData.Updateinfo) As ValueMovements
                                'netchange & resets are counted with totalincremen
                                'increments are everything which is in the normal direction of the cash flo
                                'Most aggregated values only count the increment. a few counting levels count all to develop totaled meter values
                                'e.g.:
                                'previous value=23 new value =25 increment=2 totalincrement=2
                                'previous value=25 new value =20 increment=0 totalincrement=-5 (cash drop)
                                'previous value=20 new value =22 increment=2 totalincrement=7
                                'prev=30 current=21 increment=21 totalIncrement=11(reset & binnen 1 poll)
                                Dim wg = _parent.wg
                                Dim retval As ValueMovements
                                Dim valueMovement As New ValueMovements
                                ' The reset flag from ResetToLastIncrement is reported on exactly
                                ' one movement and then cleared.
                                valueMovement.WasReset = _WasReset
                                _WasReset = False
                                With valueMovement
                                    Dim newvalue As Long = ui.md.LongValue()
                                    ' Traced with baseline 100 and current 150. A reading of 170
                                    ' gives increment 20 and total 70. A reading of 40 is taken as
                                    ' a reset, giving increment 40 and total 40+50=90. A reading
                                    ' of 150 leaves increment 0 and total 50.
                                    If newvalue > _current Then 'normal increase no reset 
                                        .increment = newvalue - _current
                                        .TotalIncrement = newvalue - _Lastreset
                                    ElseIf newvalue < _current Then 'reset
                                        .increment = newvalue
                                        .TotalIncrement = newvalue + (_current - _Lastreset) 'full new value is increment
                                    Else 'no change
                                        .TotalIncrement = newvalue - _Lastreset
                                    End If
                                    ' The held reading is updated even when the movement below is
                                    ' withheld, so the next poll compares against this reading.
                                    _current = newvalue
                                    .SetCurrent(newvalue, _parent._name)
                                    ' The name and reading are passed to ui on every call,
                                    ' including those that return Nothing.
                                    ui.addnamecur(valueMovement.namecur)
                                End With
                                'this handles the situation where there was no value in the last_meter_vals table at the time the object was created 
                                If wg <> WatchGoups.Cashable AndAlso (_Lastreset = -1 Or _current = -1) Then 'no last value.
                                    ' The baseline becomes this reading, so totals since reset
                                    ' start counting from here.
                                    _Lastreset = ui.md.LongValue()
                                    retval = Nothing ' don't add to cash movement until next reading arrives
                                Else
                                    retval = valueMovement
                                End If
                                Return retval
                            End Function
                            ''' <summary>
                            ''' Makes the next total since reset start at zero by raising the
                            ''' baseline to the current reading. It also flags the next movement and
                            ''' stores the baseline through the EGM holder's GetLValue, so the reset
                            ''' survives a reload through InitValues.
                            ''' </summary>
                            Friend Overridable Sub ResetToLastIncrement()
                                _WasReset = True
                                _Lastreset = _current
                                _parent._parent._parent.GetLValue.ResetMeterVal.SetValue(_parent.Name, _Lastreset)
                            End Sub
                            Public Class ValueMovements
                                Public increment As Long
                                Public TotalIncrement As Long
                                Public current As Long 'is really the higher measured value
                                Public namecur As NameCurrent
                                Public WasReset As Boolean
                                ''' <summary>
                                ''' Copies increment, current, TotalIncrement and a new NameCurrent.
                                ''' WasReset is not copied, and namecur must already be set by
                                ''' SetCurrent or this call fails.
                                ''' </summary>
                                Public Function GetValMovement() As ValueMovements
                                    Return New ValueMovements With {
                                        .increment = Me.increment,
                                        .current = Me.current,
                                        .TotalIncrement = Me.TotalIncrement,
                                        .namecur = New NameCurrent(Me.namecur.current, Me.namecur.Name)}
                                End Function
                                ''' <summary>
                                ''' Keeps the numeric reading and a name/reading pair in step.
                                ''' SetLastValue hands that pair to ui.
                                ''' </summary>
                                Public Sub SetCurrent(newval As Long, name As String)
                                    current = newval
                                    namecur = New NameCurrent(newval, name)
                                End Sub
                                ''' <summary>
                                ''' Sums the three numeric fields of another movement into this one.
                                ''' namecur and WasReset are left unchanged.
                                ''' </summary>
                                Public Sub Addincrement(vc As ValueMovements)
                                    Me.current += vc.current
                                    Me.increment += vc.increment
                                    Me.TotalIncrement += vc.TotalIncrement
                                End Sub
                                Public Class NameCurrent
                                    Public current As Long
                                    Public Name As String
                                    Public Sub New(current As Long, name As String)
                                        Me.current = current
                                        Me.Name = name
                                    End Sub
                                End Class
                            End Class
                        End Class
                    End Class
                    Partial Public Class ChangeValuesFundsIn
                        Inherits GetAdFDH.AddupdaterDict2.ChangeValues
                        ''' <summary>
                        ''' Funds-in entry. It reports no PM increment and instead splits each
                        ''' increment into cash or tickets, keeping a running session total for
                        ''' each.
                        ''' </summary>
                        Public Sub New(name As String, pd As PropertyDescriptor, index As Integer, parent As GetAdFDH.AddupdaterDict2)
                            MyBase.New(name, pd, index, parent)
                        End Sub
                        ''' <summary>
                        ''' Session totals are added on every increment and cleared by
                        ''' ResetToLastIncrement.
                        ''' </summary>
                        Private _Sessioncashin As Long
                        Private _SessionTicketsIn As Long
                        ''' <summary>
                        ''' Empty on purpose, so the base AddUpdate sends no PM increment for funds
                        ''' in. Session totals are reported from OnIncrement instead.
                        ''' </summary>
                        Protected Overrides Sub AddPMIncrements(ui As CSVTranslater.MachineData.Updateinfo, vm As GetAdFDH.AddupdaterDict2.ChangeValues.LastValues.ValueMovements)
                        End Sub
                        ''' <summary>
                        ''' Picks cash or tickets for this increment, adds it to that session total
                        ''' and to ui under the chosen group, then reports both session totals.
                        ''' </summary>
                        Protected Overrides Sub OnIncrement(ui As CSVTranslater.MachineData.Updateinfo, vc As GetAdFDH.AddupdaterDict2.ChangeValues.LastValues.ValueMovements)
                            Dim e = _parent._parent.egm
                            Dim wg = Me.wg
                            ' Without an EGM or a site parent, every increment counts as tickets.
                            If e?.Site_Parent IsNot Nothing Then
                                If e.Site_Parent.NonElectronicFundsInAreCash Then
                                    _Sessioncashin += vc.increment
                                    wg = WatchGoups.Cashin
                                Else
                                    ' A nonzero remainder makes it tickets. For example, with
                                    ' TicketFundsInDivisorDollars 20 the modulus is 2000, so an
                                    ' increment of 2500 leaves 500 and counts as tickets, while
                                    ' 4000 leaves 0 and counts as cash.
                                    If vc.increment Mod (SI.SCF.TicketFundsInDivisorDollars * 100) Then
                                        _SessionTicketsIn += vc.increment
                                        wg = WatchGoups.Ticketsin
                                    Else
                                        _Sessioncashin += vc.increment
                                        wg = WatchGoups.Cashin
                                    End If
                                End If
                            Else
                                _SessionTicketsIn += vc.increment
                                wg = WatchGoups.Ticketsin
                            End If
                            ' The per-poll increment goes to the group chosen above, not to the
                            ' entry's stored wg.
                            ui.AddWGIncrement(vc.increment, Me, wg)
                            ' Both session totals are sent on every increment, including the one
                            ' that did not change.
                            ui.AddpmTotalInc(_Sessioncashin, Me, WatchGoups.Cashin)
                            ui.AddpmTotalInc(_SessionTicketsIn, Me, WatchGoups.Ticketsin)
                            AddToDailyTotals(wg, vc)
                        End Sub
                        Public Overrides Sub ResetToLastIncrement()
                            MyBase.ResetToLastIncrement()
                            ' Assigning Nothing to a Long sets it to 0, so both session totals
                            ' restart together with the new baseline.
                            _SessionTicketsIn = Nothing
                            _Sessioncashin = Nothing
                        End Sub
                        Public Overrides Sub Peek(ui As CSVTranslater.MachineData.Updateinfo)
                            MyBase.Peek(ui)
                        End Sub
                        Partial Public Class ValueMvtsFundsin
                            Inherits GetAdFDH.AddupdaterDict2.ChangeValues.LastValues.ValueMovements
                        End Class

                    End Class

                End Class
            End Class
        End Class
#End Region

    End Class
End Class
