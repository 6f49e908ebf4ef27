' Turns successive meter readings from a gaming machine into increments. Each UpdateObject owns an
' MDDiff, and its DiffHolder keeps start, current and previous values. A reading travels
' UpdateObject.AddUpdate → MDDiff.AddMd → DiffHolder.AddMd, which either initialises the holder or
' records a rise (or a meter reset) as PMWatchData on the update info and adds it to the EGMHolder
' totals. AddUpdaterDict creates the updaters by name and fans list readings out to them;
' DiffHolderTicket splits steps into ticketed and non-ticketed parts, and ActualValueDH follows
' the raw value. Results are read back through IncUpdatevalue or UpdateFromList only after a
' holder has seen two readings.
Imports System.Security
Imports System.IO
Imports CR.ThreadClasses
Imports CR.General
Imports CR
Imports CRC
Imports CR.XMLFuncs
Imports DAL.OBJ
Imports WinServLib
Imports SQLLib.DBFuncs
Imports NMPApp
Imports DAL
Imports MsgDecoding.Messages
Imports MivaLio.STypes

Partial Public Class ServiceFuncs
    Inherits SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions
    Implements SULogic.FileClient.IGrandParent
    Implements UpgraderApp.Registration.IRegGrandparent

    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass
        Partial Public Class EGMHolder
            Partial Public Class MultiTotalSessions
                Implements NMPApp.IWatchGroupData
                Public Property GamesPlayed As Long Implements NMPApp.IWatchGroupData.GamesPlayed


                ''' <summary>
                ''' Alias for TicketedFundsIn, so callers can read the ticket total under this name.
                ''' </summary>
                Public ReadOnly Property TotalTicketsIn As Long
                    Get
                        Return Me.TicketedFundsIn
                    End Get
                End Property

                ''' <summary>
                ''' Accumulates one session's figures into this running total; `iwgd.` and `.` refer
                ''' to the same object here.
                ''' </summary>
                Public Sub AddToTotal(iwgd As NMPApp.IWGDWithMatching)
                    With iwgd

                        Me.Cash_In += iwgd.Cash_In
                        ' Ticket-in and funds-out are only added when they differ, so a pair such
                        ' as 500 in and 500 out contributes nothing to either total, while 500 in
                        ' and 300 out adds both figures.
                        If (iwgd.TicketedFundsIn <> iwgd.FundsOut) Then
                            Me.TicketedFundsIn += iwgd.TicketedFundsIn
                            Me.FundsOut += iwgd.FundsOut
                        End If

                        Me.ElectronicFundsIn += .ElectronicFundsIn
                        Me.Turnover += .Turnover
                        Me.GameAndSAPWon += .GameAndSAPWon
                        Me.GamesPlayed += .GamesPlayed


                    End With
                End Sub
                ''' <summary>
                ''' Builds a fresh total and folds every list entry into it; an empty list yields a
                ''' total whose accumulated figures are all zero.
                ''' </summary>
                Public Shared Function AddToTotals(lst As List(Of NMPApp.IWGDWithMatching)) As MultiTotalSessions
                    Dim ret As New MultiTotalSessions()
                    For Each i In lst
                        ret.AddToTotal(i)
                    Next
                    Return ret
                End Function
            End Class ' multitotal

            ''' <summary>
            ''' Wraps a DiffHolder for one UpdateObject and turns its state into values and watch
            ''' records for that updater.
            ''' </summary>
            Public Class MDDiff
                Private _parent As UpdateObject
                Protected _diffholder As DiffHolder

                Friend ReadOnly Property DH As DiffHolder
                    Get
                        Return Me._diffholder
                    End Get
                End Property
                Sub New(ByVal parent As UpdateObject)
                    ' The parent must be stored before the holder is created, because a holder
                    ' made by an overriding getNewDiffHolder may walk back through this parent
                    ' chain in its own constructor.
                    _parent = parent
                    _diffholder = getNewDiffHolder()
                End Sub
                ''' <summary>
                ''' Factory hook: subclasses return DiffHolderTicket or ActualValueDH here to change
                ''' how readings are interpreted.
                ''' </summary>
                Friend Overridable Function getNewDiffHolder() As DiffHolder
                    Return New DiffHolder
                End Function

                Public ReadOnly Property HasNewIncrement As Boolean
                    Get
                        Return _diffholder.HasNewIncrement
                    End Get
                End Property
                ''' <summary>
                ''' Copies the message identity, times, machine key and level of the current reading
                ''' into a new watch record, choosing the watch group by the step's ticketed flag.
                ''' </summary>
                Private Function GetWatchData(wi As PMWatchData.Watchinfo, ui As CSVTranslater.MachineData.Updateinfo) As PMWatchData

                    Dim ret As New PMWatchData
                    With ui.md
                        If SI.processingmmessages = 0 Then SI.LogAlways("full path not found " & .FullPath)
                        ret.WatchGroup = Me._parent.GetWatchgroup(wi.bWasTicketed)
                        ret.Message_ID = .Message.Message_ID
                        ret.MessageGroup_ID = .Message.MessageGroupId
                        ret.ReadTime = .Message.ReadTimeDate
                        ret.updatedTime = .Message.updatedTime
                        ret.EGM_ID = .Message.EgmPk
                        ret.JackpotLevel = ui.md.Level
                        If wi IsNot Nothing Then
                            ret.SetWatchinfo(wi)
                        End If
                    End With

                    Return ret
                End Function

                Public Sub AddMd(ui As CSVTranslater.MachineData.Updateinfo)
                    Me._diffholder.AddMd(ui, Me)

                End Sub
                Public Sub clear()
                    Me._diffholder.Clear()
                End Sub
                Public Sub SetNewGroup()
                End Sub
                Public Sub ResettoLatestIncement(pm As PMSLogic)
                    Me._diffholder.ResettoLatestIncement()
                End Sub

                Public ReadOnly Property Current As Long
                    Get
                        Current = Me._diffholder.Current
                    End Get
                End Property
                ''' <summary>
                ''' Adds the holder's TotalDiff to funds only once the holder is initialised; before
                ''' that, funds and bvalueok are left exactly as the caller passed them.
                ''' </summary>
                Public Sub Incvalue(ByRef funds As Long, ByRef bvalueok As Boolean)
                    Dim diff As Long = Me._diffholder.TotalDiff
                    If _diffholder.IsFinishedInitialisation Then
                        bvalueok = True
                        funds += diff
                    End If
                End Sub
                ''' <summary>
                ''' Same gate as Incvalue but replaces funds with TotalDiff instead of adding to it;
                ''' IncUpdatevalue and UpdateFromList use this form.
                ''' </summary>
                Public Sub SetValue(ByRef funds As Long, ByRef bvalueok As Boolean)
                    Dim diff As Long = Me._diffholder.TotalDiff
                    If _diffholder.IsFinishedInitialisation Then
                        bvalueok = True
                        funds = diff
                    End If

                End Sub
                ''' <summary>
                ''' Holds the first, latest and preceding reading of one meter; -1 in any field
                ''' means "not yet seen".
                ''' </summary>
                Public Class DiffHolder
                    Protected _StartValue As Long = -1
                    Protected _Current As Long = -1
                    Protected _Previous As Long = -1
                    Sub New()
                    End Sub
                    ''' <summary>
                    ''' True only after two AddMd calls, because the first call sets start and
                    ''' current and only the second copies current into previous.
                    ''' </summary>
                    Public ReadOnly Property IsFinishedInitialisation As Boolean
                        Get
                            If _StartValue = -1 Then Return False
                            If _Current = -1 Then Return False
                            If _Previous = -1 Then Return False

                            Return True
                        End Get
                    End Property
                    Protected Overridable ReadOnly Property WasTicketed As Boolean
                        Get
                            Return False
                        End Get
                    End Property
                    Public ReadOnly Property Current As Long
                        Get
                            Return Me._Current
                        End Get
                    End Property
                    ''' <summary>
                    ''' Before any reading has arrived the increment alone is returned, so a
                    ''' projected value never includes the -1 sentinel.
                    ''' </summary>
                    Public Overridable Function CurrentPlusIncrement(inc As Long) As Long
                        If Me._Current = -1 Then Return inc
                        Return Me._Current + inc

                    End Function
                    ''' <summary>
                    ''' Reports the step to the owning UpdateObject (which adds it to the EGMHolder
                    ''' totals), then builds the watch record and flags the update info so the value
                    ''' and watch data are saved.
                    ''' </summary>
                    Protected Overridable Sub UpdateIncrement(newval As Long, diff As Long, ui As CSVTranslater.MachineData.Updateinfo, parent As MDDiff, totaldiff As Long)
                        parent._parent.OnIncrement(diff, WasTicketed)
                        Dim wi As New PMWatchData.Watchinfo(newval, diff, totaldiff, Me.WasTicketed)

                        ' Current is moved to the new reading before the watch record is built, so
                        ' anything reading this holder during GetWatchData already sees the
                        ' updated value.
                        Me._Current = ui.md.LongValue
                        Dim wd As PMWatchData = parent.GetWatchData(wi, ui)
                        ui.AddWatch(wd)


                        ui.Valuechanged = True
                        ui.bSaveWatchData = True
                        Me._Current = newval
                    End Sub
                    Protected Overridable Sub BeforeIncrement(ui As CSVTranslater.MachineData.Updateinfo, parent As MDDiff)
                    End Sub
                    Protected Overridable Sub OnInitialise(ui As CSVTranslater.MachineData.Updateinfo, parent As MDDiff)
                    End Sub

                    Overridable Sub AddMd(ByVal ui As CSVTranslater.MachineData.Updateinfo, ByVal parent As MDDiff)

                        ' Previous is refreshed on every reading, even an unchanged one, so a
                        ' repeated value makes HasNewIncrement false again.
                        Me._Previous = Me._Current
                        Dim lvl As Integer = ui.md.Level
                        Dim newval As Long = ui.md.LongValue

                        ' First reading: it becomes both start and current and no increment is
                        ' reported, but watch data is still flagged for saving.
                        If Me._StartValue = -1 Then
                            OnInitialise(ui, parent)
                            Me._StartValue = newval
                            Me._Current = newval
                            ui.bSaveWatchData = True
                        Else
                            Dim idiff As Long
                            ' Runs on every later reading, including equal ones, so subclasses can
                            ' classify the step before it is applied.
                            Me.BeforeIncrement(ui, parent)
                            ' A rise reports the difference and the total since start; e.g. start
                            ' 100, current 250, new 300 gives a step of 50 and a total of 200.
                            If newval > Me._Current Then
                                idiff = newval - Me._Current
                                UpdateIncrement(newval, idiff, ui, parent, newval - Me._StartValue)
                            ElseIf newval < Me._Current Then
                                idiff = newval
                                DirectCast(SI, CR.Logging.LoggingClass).LogAlways(parent._parent.PDName & " newval less than current newval =" & newval & " current = " & Me._Current & " startval = " & Me._StartValue)
                                ' Start is shifted negative so the running total carries across
                                ' the reset; with start 100, current 250 and new 40 the start
                                ' becomes -150 and the total becomes 40 - (-150) = 190.
                                Me._StartValue = -(Me._Current - Me._StartValue)
                                UpdateIncrement(newval, idiff, ui, parent, newval - Me._StartValue)
                                DirectCast(SI, CR.Logging.LoggingClass).LogAlways(parent._parent.PDName & " reset values " & " current = " & Me._Current & " startval = " & Me._StartValue)
                            End If

                        End If
                    End Sub
                    ''' <summary>
                    ''' True when the last reading rose above the one before it and start has not
                    ''' been shifted negative by a reset.
                    ''' </summary>
                    Overridable ReadOnly Property HasNewIncrement As Boolean
                        Get
                            HasNewIncrement = (Me._StartValue > -1 AndAlso Me._Previous > -1 AndAlso Me._Current > Me._Previous)
                        End Get
                    End Property
                    ''' <summary>
                    ''' Makes the total cover only the latest step, since start becomes the reading
                    ''' before the last one.
                    ''' </summary>
                    Overridable Sub ResettoLatestIncement()
                        _StartValue = Me._Previous
                    End Sub
                    ''' <summary>
                    ''' Zero until both start and current are known, otherwise the growth since
                    ''' start.
                    ''' </summary>
                    Public Overridable ReadOnly Property TotalDiff As Long
                        Get
                            If _StartValue = -1 Then Return 0
                            If _Current = -1 Then Return 0
                            Return _Current - _StartValue
                        End Get
                    End Property
                    Public Overridable ReadOnly Property TicketedDiff As Long
                        Get
                            Return 0
                        End Get
                    End Property
                    ''' <summary>
                    ''' Moves the start up to the latest reading, so TotalDiff restarts at zero
                    ''' without losing the current value.
                    ''' </summary>
                    Overridable Sub Clear()
                        Me._StartValue = Me._Current
                    End Sub
                    Public Overrides Function ToString() As String
                        Return " Start " & _StartValue & " Current " & _Current & " Previous " & _Previous & " Total diff " & TotalDiff
                    End Function
                End Class 'DiffHolder
                ''' <summary>
                ''' Splits each step into a ticketed and a non-ticketed share, and reports only the
                ''' non-ticketed share as TotalDiff.
                ''' </summary>
                Friend Class DiffHolderTicket
                    Inherits DiffHolder
                    Private _TicketHolder As holder = New holder
                    Private _NonTicketholder As holder = New holder
                    Private _WasTicketed As Boolean
                    Private _parent As MDDiff
                    Dim _NonElectronicFundsInAreCash As Boolean

                    Sub New(ByVal parent As MDDiff)
                        _parent = parent
                        ' The site setting is read once at construction and kept, so later changes
                        ' on the site are not seen by this holder.
                        _NonElectronicFundsInAreCash = Me.NonElectronicFundsInAreCash
                    End Sub
                    Public ReadOnly Property NonElectronicFundsInAreCash As Boolean
                        Get
                            ' Walks MDDiff → UpdateObject → AddUpdaterDict → EGMHolder to reach
                            ' the machine; any missing link yields False.
                            Dim egm As Overriders.EGMLogic = Me._parent?._parent?.parent?.Parent?.egm
                            If egm?.Site_Parent IsNot Nothing Then
                                Return egm.Site_Parent.NonElectronicFundsInAreCash
                            Else
                                Return False
                            End If

                        End Get
                    End Property
                    ''' <summary>
                    ''' The most recent non-ticketed step, which is 0 whenever the last step was
                    ''' ticketed or the reading did not change.
                    ''' </summary>
                    Public ReadOnly Property LastCashDifference As Long
                        Get
                            Return _NonTicketholder.LastDiff
                        End Get
                    End Property
                    ''' <summary>
                    ''' True while either share has accumulated anything since the last Clear.
                    ''' </summary>
                    Public Overrides ReadOnly Property HasNewIncrement As Boolean
                        Get
                            If Me._TicketHolder.TotalDiff > 0 Then Return True
                            If Me._NonTicketholder.TotalDiff > 0 Then Return True
                            Return False
                        End Get
                    End Property
                    Public Overrides ReadOnly Property TotalDiff As Long
                        Get
                            If _StartValue = -1 Then Return 0
                            If _Current = -1 Then Return 0
                            Return _NonTicketholder.TotalDiff
                        End Get
                    End Property
                    ''' <summary>
                    ''' A step is classed as ticketed when it is not a whole multiple of the
                    ''' configured divisor scaled by 100; with a divisor of 5 a step of 1250 leaves
                    ''' 250 and is ticketed, while 1500 is not. Zero is never ticketed, and the site
                    ''' setting forces every step to be non-ticketed.
                    ''' </summary>
                    Public Function IsTicketed(increment As Long) As Boolean
                        If _NonElectronicFundsInAreCash Then Return False
                        If CLng(increment Mod (SI.SCF.TicketFundsInDivisorDollars * 100)) <> 0 Then Return True
                        Return False
                    End Function
                    ''' <summary>
                    ''' Clears the base start point and zeroes both shares, so TotalDiff and
                    ''' TicketedDiff restart together.
                    ''' </summary>
                    Public Overrides Sub Clear()
                        MyBase.Clear()
                        _TicketHolder.clear()
                        _NonTicketholder.clear()
                    End Sub
                    ''' <summary>
                    ''' Both shares keep only their last step, matching the base start being moved
                    ''' back one reading.
                    ''' </summary>
                    Public Overrides Sub ResettoLatestIncement()
                        MyBase.ResettoLatestIncement()
                        _TicketHolder.ResetToLatest()
                        _NonTicketholder.ResetToLatest()
                    End Sub


                    ''' <summary>
                    ''' On the first reading the machine's session handler is initialised from that
                    ''' reading's message.
                    ''' </summary>
                    Protected Overrides Sub OnInitialise(ui As CSVTranslater.MachineData.Updateinfo, parent As MDDiff)
                        parent._parent.Init(ui.md.Message)
                    End Sub
                    Protected Overrides Sub BeforeIncrement(ui As CSVTranslater.MachineData.Updateinfo, parent As MDDiff)
                        ' Guard for the first reading, which has no current value to measure a
                        ' step from.
                        If _StartValue = -1 Then Return
                        Dim idiff As Long = ui.md.LongValue - Me._Current
                        ' A drop is taken as a machine reset, so the whole new reading is the
                        ' step, matching the reset handling in the base AddMd.
                        If idiff < 0 Then idiff = ui.md.LongValue ' egm has reset
                        ' The flag set here is what WasTicketed returns when the base
                        ' UpdateIncrement then reports the step.
                        Me._WasTicketed = IsTicketed(idiff)
                        If Me._WasTicketed Then
                            ' Each reading adds to exactly one share and puts 0 into the other, so
                            ' each holder's LastDiff always describes this reading.
                            Me._TicketHolder.AddDiff(idiff)
                            Me._NonTicketholder.AddDiff(0)
                        Else
                            Me._TicketHolder.AddDiff(0)
                            Me._NonTicketholder.AddDiff(idiff)
                        End If
                    End Sub
                    Public Overrides ReadOnly Property TicketedDiff As Long
                        Get
                            Return Me._TicketHolder.TotalDiff
                        End Get
                    End Property
                    Protected Overrides ReadOnly Property WasTicketed As Boolean
                        Get
                            Return Me._WasTicketed
                        End Get
                    End Property
                    ''' <summary>
                    ''' Running sum of one share plus the most recent amount added to it.
                    ''' </summary>
                    Private Class holder
                        Private _TotalDiff As Long = 0
                        Private _LastDiff As Long = 0
                        Sub New()
                        End Sub
                        Public ReadOnly Property LastDiff As Long
                            Get
                                Return _LastDiff
                            End Get
                        End Property
                        Friend Sub AddDiff(diff As Long)
                            Me._TotalDiff += diff
                            Me._LastDiff = diff
                        End Sub
                        ''' <summary>
                        ''' Keeps only the latest step as the total, used when the start point is
                        ''' moved back one reading.
                        ''' </summary>
                        Friend Sub ResetToLatest()
                            Me._TotalDiff = Me._LastDiff
                        End Sub
                        Friend ReadOnly Property TotalDiff As Long
                            Get
                                Return Me._TotalDiff
                            End Get
                        End Property
                        Public Sub clear()
                            Me._TotalDiff = 0
                            Me._LastDiff = 0
                        End Sub
                    End Class ' TICKETHOLDER
                End Class 'DiffHolderTicket
                ''' <summary>
                ''' Follows the meter's absolute value: any change up or down produces a watch
                ''' record, and nothing is added to the EGMHolder totals.
                ''' </summary>
                Friend Class ActualValueDH
                    Inherits DiffHolder
                    Public Overrides Sub AddMd(ui As CSVTranslater.MachineData.Updateinfo, parent As MDDiff)
                        Me._Previous = Me._Current
                        Dim newval As Long = ui.md.LongValue
                        If Me._StartValue = -1 Then
                            Me._StartValue = newval
                            Me._Current = newval
                            ' First reading marks the value as changed but, unlike the base
                            ' holder, does not flag watch data for saving.
                            ui.Valuechanged = True
                        ElseIf newval <> Me._Current Then
                            ' The step here may be negative, because a fall is recorded as it is
                            ' rather than treated as a reset.
                            Dim wi As New PMWatchData.Watchinfo(newval, newval - Me._Current, newval - Me._StartValue, False)
                            Me._Current = ui.md.LongValue
                            Dim wd As PMWatchData = parent.GetWatchData(wi, ui)
                            ui.AddWatch(wd)

                            ui.Valuechanged = True
                            ui.bSaveWatchData = True
                        End If
                        ' A zero reading resets the start to 0, so the following total equals the
                        ' raw value.
                        If newval = 0 Then
                            _StartValue = 0
                        End If
                        Me._Current = newval
                    End Sub

                    ''' <summary>
                    ''' True whenever the latest value is positive, whether or not it changed.
                    ''' </summary>
                    Public Overrides ReadOnly Property HasNewIncrement As Boolean
                        Get
                            Return Me._Current > 0

                        End Get
                    End Property
                End Class 'ActualValueDH
            End Class 'MDDiff
            ''' <summary>
            ''' Remembers the first alert sent at each severity so the same or a lesser alert is not
            ''' sent again until clear is called.
            ''' </summary>
            Public Class LastAlerts
                Private _parent As EGMHolder
                Dim _dict As New Dictionary(Of NMPApp.AlertdataSeverity, AlertData)
                Sub New(ByVal parent As EGMHolder)
                    Me._parent = parent
                End Sub
                ''' <summary>
                ''' A non-Normal severity is refused when any recorded severity compares greater
                ''' than or equal to it; any severity, Normal included, is refused when it has
                ''' already been recorded.
                ''' </summary>
                Public Function CanAddAlert(sev As NMPApp.AlertdataSeverity) As Boolean
                    If sev <> NMPApp.AlertdataSeverity.Normal Then
                        For Each i In _dict.Keys
                            If i >= sev Then
                                Return False
                            End If
                        Next
                    End If
                    If Not _dict.ContainsKey(sev) Then
                        Return True
                    End If

                    Me._parent._parent.LogInDebug("alert already sent " & sev)
                    Return False
                End Function
                ''' <summary>
                ''' Only the first alert per severity is kept; later ones are logged and dropped.
                ''' </summary>
                Public Sub TryAddAlert(ad As AlertData)
                    If Not _dict.ContainsKey(ad.Severity) Then
                        _dict.Add(ad.Severity, ad)
                    Else
                        Me._parent._parent.LogInDebug("alert already sent " & ad.shortDescription)
                    End If
                End Sub
                Public Sub clear()
                    _dict.Clear()
                End Sub
            End Class 'LastAlerts
            ''' <summary>
            ''' Base for a named set of updaters belonging to one EGMHolder; derived classes fill
            ''' the dictionary in BuildChildren using AddMddDiff.
            ''' </summary>
            Public MustInherit Class AddUpdaterDict
                Inherits ObjBase
                Protected ph As TDWrapper = Discover.GetWrapper(Of PMSLogic)()
                Protected _dict As New Dictionary(Of Object, ObjBase)
                Protected prop As PMMachineInfo.lProp = DAL.OBJ.PMMachineInfo.Prop
                Protected _parent As EGMHolder
                Private _GetNames() As Object
                Public MustOverride Sub BuildChildren()
                Friend ReadOnly Property Parent As EGMHolder
                    Get
                        Return Me._parent
                    End Get
                End Property
                Public Overrides Sub AddToDict(fud As PMSLogic.IFundUpdterDict)
                    For Each i In Me._dict.Values
                        i.AddToDict(fud)

                    Next
                End Sub
                Protected ReadOnly Property GetNames As Object()
                    Get
                        Return _GetNames
                    End Get
                End Property
                ''' <summary>
                ''' BuildChildren runs from this base constructor, so overrides can use the fields
                ''' declared here but not field initialisers of the derived class, which run only
                ''' after this constructor returns.
                ''' </summary>
                Sub New(parent As EGMHolder)
                    Me._parent = parent

                    BuildChildren()
                End Sub
                Private Function GetNormalObject(ByVal md As CSVTranslater.MachineData) As CSVTranslater.NormalObject
                    Return TryCast(md, CSVTranslater.NormalObject)
                End Function
                ''' <summary>
                ''' Only list readings are handled: for each registered key the matching child
                ''' reading is put into ui.md and passed to that updater, and keys with no reading
                ''' are skipped. ui.md is left holding the last lookup, and the result is always
                ''' Nothing.
                ''' </summary>
                Public Overrides Function AddUpdate(ui As CSVTranslater.MachineData.Updateinfo) As CSVTranslater.MachineData.IUpdater

                    With ui
                        Dim list As CSVTranslater.Listbase = TryCast(.md, CSVTranslater.Listbase)
                        If list IsNot Nothing Then
                            For Each i In _dict.Keys
                                Dim val = i
                                .md = list.GetMd(val)
                                If .md IsNot Nothing Then
                                    _dict(val).AddUpdate(ui)
                                End If

                            Next
                        End If
                    End With

                    Return Nothing
                End Function

                ''' <summary>
                ''' Creates one updater of the requested kind and registers it under str; an empty
                ''' sprop leaves it without a property descriptor, which disables its totals and
                ''' fund updates.
                ''' </summary>
                Protected Overridable Function AddMddDiff(str As String, type As updaterType, sprop As String) As ObjBase
                    Dim pd As ComponentModel.PropertyDescriptor = Nothing
                    If sprop <> "" Then
                        pd = ph.GetPD(sprop)
                    End If
                    Dim ret As UpdateObject = Nothing
                    Select Case type
                        Case updaterType.updateobject
                            ' The index given to each updater is the dictionary size before adding
                            ' it, so indices follow creation order.
                            ret = New UpdateObject(str, pd, _dict.Count, Me)
                        Case updaterType.AddToObject
                            ret = New AddToObject(str, pd, _dict.Count, Me)
                        Case updaterType.WinMeters
                            Dim wmret = New WinMeterValsOBJ(str, pd, _dict.Count, Me)
                            ret = wmret
                        Case updaterType.FundInAddtoObject
                            ret = New FundsInObject(str, pd, _dict.Count, Me)
                        Case updaterType.FundsinElectronic
                            Dim fie As New FundsinElectronic(str, pd, _dict.Count, Me)
                            ret = fie
                        Case updaterType.ApprovalDescriptionUpdater
                            ret = New ApprovalDescriptionUpdater(str, pd, _dict.Count, Me)
                        Case updaterType.HistoryOnly
                            ret = New HistoryOnly(str, _dict.Count, Me)
                        Case updaterType.Output
                            ret = New OutputObject(str, _dict.Count, Me)
                        Case updaterType.ActualLongValueUpdater
                            ret = New ActualLongValueUpdater(str, pd, _dict.Count, Me)

                    End Select
                    ' Unknown kinds return Nothing and register nothing; registering the same name
                    ' twice makes Dictionary.Add throw.
                    If ret IsNot Nothing Then _dict.Add(str, ret)
                    Return ret

                End Function

            End Class 'AddUpdaterDict
            Partial Public Class UpdateObject
                Inherits EGMHolder.ObjBase
                Implements PMSLogic.IFundUpdater
                Protected _mdd As EGMHolder.MDDiff

                Protected _parent As EGMHolder.AddUpdaterDict
                Protected _name As String
                Private _PD As ComponentModel.PropertyDescriptor
                Public Sub New()

                End Sub
                ''' <summary>
                ''' PD, index and parent are set before the MDDiff is created, because a ticket
                ''' holder built there reads the parent chain in its constructor.
                ''' </summary>
                Sub New(ByVal name As String, pd As ComponentModel.PropertyDescriptor, indexobject As String, parent As EGMHolder.AddUpdaterDict)
                    Me.PD = pd
                    Me.IndexObject = indexobject
                    Me._parent = parent

                    _mdd = GetNewMDDdif()
                    _name = name
                End Sub
                ''' <summary>
                ''' Hands the first message to the EGMHolder's session handler; called when a ticket
                ''' holder receives its first reading.
                ''' </summary>
                Friend Sub Init(msg As CSVTranslater.CSVMessage)
                    Dim s As ServiceFuncs.PMMachineInfoHandler.EGMHolder.SessionHandler = Me._parent.Parent._SessionHandler
                    s.Init(msg)
                End Sub
                Protected Overridable ReadOnly Property HasProperty As Boolean
                    Get
                        Return Me.PD IsNot Nothing
                    End Get
                End Property
                Friend ReadOnly Property parent As EGMHolder.AddUpdaterDict
                    Get
                        Return Me._parent
                    End Get
                End Property
                Friend ReadOnly Property mdd As EGMHolder.MDDiff
                    Get
                        Return _mdd

                    End Get
                End Property
                Public Property PD As ComponentModel.PropertyDescriptor
                    Get
                        Return _PD
                    End Get
                    Set(value As ComponentModel.PropertyDescriptor)
                        _PD = value
                    End Set
                End Property
                Public Overrides Function GetcurrentPlus(increment As Long) As Long
                    Return Me._mdd.DH.CurrentPlusIncrement(increment)

                End Function
                Protected Overridable Function GetNewMDDdif() As EGMHolder.MDDiff
                    Return New MDDiff(Me)
                End Function

                ''' <summary>
                ''' called from MDdiff.Addmd.UPdateIncrement
                ''' </summary>
                Friend Overridable Sub OnIncrement(diff As Long, bwasTicketed As Boolean)
                    ' Only updaters with a property descriptor contribute their step to the
                    ' EGMHolder totals, keyed by the property name.
                    If HasProperty Then

                        Me._parent.Parent.AdddToTotals(PDName, diff)

                    End If
                End Sub
                Private Function GetNormalObject(ByVal md As CSVTranslater.MachineData) As CSVTranslater.NormalObject
                    Return TryCast(md, CSVTranslater.NormalObject)
                End Function
                ''' <summary>
                ''' Only updaters with a property descriptor register as fund updaters.
                ''' </summary>
                Public Overrides Sub AddToDict(ifu As PMSLogic.IFundUpdterDict)
                    If HasProperty Then
                        ifu.AddtoFundUpdaterDict(Me)
                    End If
                End Sub

                Protected Overridable Sub OnAddUpdate(ui As CSVTranslater.MachineData.Updateinfo)

                End Sub
                ''' <summary>
                ''' The reading goes into the holder first, so overrides of OnAddUpdate see the
                ''' updated state.
                ''' </summary>
                Public Overrides Function AddUpdate(ui As CSVTranslater.MachineData.Updateinfo) As CSVTranslater.MachineData.IUpdater
                    Me._mdd.AddMd(ui)
                    OnAddUpdate(ui)
                    Return Nothing

                End Function

                ''' <summary>
                ''' Despite the name this uses SetValue, so funds is replaced by this updater's
                ''' total rather than added to.
                ''' </summary>
                Public Overridable Sub IncUpdatevalue(ByRef funds As Long, ByRef bvalueok As Boolean) Implements PMSLogic.IFundUpdater.IncUpdatevalue
                    If HasProperty Then
                        Me._mdd.SetValue(funds, bvalueok)
                    End If

                End Sub
                ''' <summary>
                ''' Takes the first UpdateObject in the list whose holder is initialised, uses its
                ''' total as the new value and stops; if none is ready, nothing is set.
                ''' </summary>
                Protected Overridable Sub UpdateFromList(ui As PMSLogic.UInfo)
                    Dim lfunds As Long
                    Dim bvalueok As Boolean
                    Dim newf As EGMHolder.UpdateObject


                    If HasProperty Then
                        For Each obj As Object In ui.values
                            newf = TryCast(obj, EGMHolder.UpdateObject)
                            If newf IsNot Nothing Then
                                newf._mdd.SetValue(lfunds, bvalueok)
                                If bvalueok = True Then
                                    ui.NewValue = lfunds
                                    SetValues(ui)
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If
                End Sub
                Private Sub IFundUpdater_UpdateFromList(ui As PMSLogic.UInfo) Implements PMSLogic.IFundUpdater.UpdateFromList
                    Me.UpdateFromList(ui)
                End Sub

                ''' <summary>
                ''' Reads this updater's property from the given object; a missing object or a
                ''' non-numeric value gives 0, and PD must be set before calling.
                ''' </summary>
                Friend Function GetPMValue(pm As PMSLogic) As Long

                    If pm IsNot Nothing Then
                        Dim val As Object = PD.GetValue(pm)
                        If IsNumeric(val) Then
                            Return val
                        End If
                    End If
                    Return 0
                End Function
                ''' <summary>
                ''' Moves the holder's start point to the latest reading, so the reported total
                ''' restarts from zero.
                ''' </summary>
                Public Sub Clear() Implements PMSLogic.IFundUpdater.Clear
                    Me._mdd.clear()
                End Sub
                Public Sub StEndOfGroup() Implements PMSLogic.IFundUpdater.StEndOfGroup
                    Me._mdd.SetNewGroup()
                End Sub
                Public Sub ResettoLatestIncement(pm As PMSLogic) Implements PMSLogic.IFundUpdater.ResettoLatestIncement
                    Me._mdd.ResettoLatestIncement(pm)
                End Sub
                Public Property Name As String Implements PMSLogic.IFundUpdater.Name
                    Get
                        Return _name
                    End Get
                    Set(value As String)
                        _name = value
                    End Set
                End Property

                Public Overrides Property IndexObject As Object Implements PMSLogic.IFundUpdater.IndexObject
                    Set(value As Object)
                        Me._IndexObject = value
                    End Set
                    Get
                        Return Me._IndexObject
                    End Get
                End Property
            End Class
        End Class 'EGMHolder

    End Class 'PMMachineInfoHandler
End Class 'ServiceFuncs
