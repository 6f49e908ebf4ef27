' Defines, inside the service's nested machine-info handler, the updater objects that turn
' incoming machine meter records into values on machine info, and a holder that pairs player
' card-in/card-out records with play sessions. Each meter updater receives records through
' AddUpdate and keeps differences in an _mdd object; later, UpdateFromList builds a new value (a
' sum, a text or a current reading) and SetValues writes it. NewSessHolder keeps the newest card
' record and the newest session, each linked to older ones. When both exist, a card event or
' session update re-runs allocation down the whole card chain, then prunes sessions that ended
' before the oldest card-in. A plain class holds watch-group totals.
Option Explicit On
Imports CR.DateFMT
Imports DAL
Imports DAL.Serv
Imports NMPApp
Imports SULogic.FileClient
Imports UpgraderApp.Registration

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions
    Implements IRegGrandparent
    Implements IGrandParent

#Region "properties"


#End Region
#Region "enums"

#End Region

#Region "Funds on Player Session Tiles Implementation"

#End Region

#Region "New Meter checking"

    Partial Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass
        Partial Class EGMHolder

#Region "abstract"

            ''' <summary>
            ''' Base for meter updaters: subclasses must supply AddUpdate, while Peek, AddToDict and
            ''' GetcurrentPlus have do-nothing defaults so a subclass overrides only the hooks it
            ''' uses.
            ''' </summary>
            Public MustInherit Class ObjBase
                Implements CSVTranslater.MachineData.IUpdater

                Protected _IndexObject As Object

                Public MustOverride Function AddUpdate(ui As CSVTranslater.MachineData.Updateinfo) As CSVTranslater.MachineData.IUpdater Implements CSVTranslater.MachineData.IUpdater.AddUpdate

                Protected Sub New()
                End Sub

                ''' <summary>
                ''' Stores any index object as given, with no conversion or validation.
                ''' </summary>
                Public Overridable Property IndexObject As Object
                    Get
                        Return _IndexObject
                    End Get
                    Set(value As Object)
                        _IndexObject = value
                    End Set
                End Property

                Public Overridable Sub Peek(ui As CSVTranslater.MachineData.Updateinfo) Implements CSVTranslater.MachineData.IUpdater.Peek
                End Sub

                ''' <summary>
                ''' Does nothing here; AddToObject overrides it to register itself with the fund
                ''' dictionary.
                ''' </summary>
                Public Overridable Sub AddToDict(fud As PMSLogic.IFundUpdterDict) Implements CSVTranslater.MachineData.IUpdater.AddToDict
                End Sub

                ''' <summary>
                ''' Returns 0 for any increment unless a subclass overrides it.
                ''' </summary>
                Public Overridable Function GetcurrentPlus(increment As Long) As Long
                    Return 0
                End Function
            End Class

#End Region

            ''' <summary>
            ''' Updater whose value is the sum of the differences held by every AddToObject in the
            ''' same update-info collection, not just its own.
            ''' </summary>
            Public Class AddToObject
                Inherits UpdateObject
                Public Sub New(name As String, pd As ComponentModel.PropertyDescriptor, indexobject As Object, parent As AddUpdaterDict)
                    ' The index object is converted to a string with CStr before the base
                    ' constructor gets it.
                    MyBase.New(name, pd, CStr(indexobject), parent)
                End Sub

                Public Overrides Sub AddToDict(pmMachine As PMSLogic.IFundUpdterDict)
                    ' Registers this object so it is among the values that BuildFromUi later sums.
                    pmMachine.AddtoFundUpdaterDict(Me)
                End Sub
                Public Overrides Sub IncUpdatevalue(ByRef funds As Long, ByRef bvalueok As Boolean)
                    ' Adds this object's own held difference into the caller's running total
                    ' through the diff object.
                    _mdd.Incvalue(funds, bvalueok)
                End Sub
                ''' <summary>
                ''' Starts from 0 and lets every AddToObject entry in ui.Values add its difference,
                ''' so two entries holding 300 and 200 give NewValue 500; entries of other types are
                ''' skipped by the TryCast.
                ''' </summary>
                Protected Overridable Function BuildFromUi(ui As PMSLogic.UInfo, ByRef bvalueok As Boolean) As PMSLogic.UInfo
                    Dim lpluschange = 0L
                    For Each uo In ui.Values
                        Dim eto = TryCast(uo, AddToObject)
                        If eto IsNot Nothing Then

                            eto._mdd.Incvalue(lpluschange, bvalueok)
                        End If
                    Next
                    ' The total replaces NewValue rather than being added to a previous value.
                    ui.NewValue = lpluschange
                    Return ui
                End Function
                Protected Overrides Sub UpdateFromList(ui As PMSLogic.UInfo)
                    ' bvalueok starts False and changes only inside the Incvalue calls, so if no
                    ' entry sets it, SetValues is skipped and nothing is written.
                    Dim bvalueok As Boolean
                    ui = BuildFromUi(ui, bvalueok)
                    If bvalueok Then
                        SetValues(ui)
                    End If
                End Sub
            End Class

            ''' <summary>
            ''' all fundsin objects should override thius
            ''' </summary>
            Public Class FundsinElectronic
                Inherits UpdateObject
                ''' <summary>
                ''' Differs from a plain UpdateObject only in reporting itself as a funds-in
                ''' updater.
                ''' </summary>
                Public Sub New(name As String, pd As ComponentModel.PropertyDescriptor, indexobject As Object, parent As AddUpdaterDict)
                    MyBase.New(name, pd, CStr(indexobject), parent)
                End Sub

                Public Overrides ReadOnly Property WasFundsIn As Boolean
                    Get
                        Return True
                    End Get
                End Property
            End Class

            ''' <summary>
            ''' Funds-in updater that keeps a ticket-aware difference and writes both total and
            ''' ticketed funds-in.
            ''' </summary>
            Public Class FundsInObject
                Inherits UpdateObject
                Public Sub New(name As String, pd As ComponentModel.PropertyDescriptor, indexobject As Object, parent As AddUpdaterDict)
                    MyBase.New(name, pd, CStr(indexobject), parent)
                End Sub

                Protected Overrides Function GetNewMDDdif() As MDDiff
                    ' Supplies the ticket-aware diff type; DiffWithTicket casts _mdd back to this
                    ' type.
                    Return New MDDDiffWithTicket(Me)
                End Function

                Protected Overrides Sub OnAddUpdate(ui As CSVTranslater.MachineData.Updateinfo)
                    ' Adds nothing to the base behaviour; it only forwards the record.
                    MyBase.OnAddUpdate(ui)
                End Sub

                ''' <summary>
                ''' Counts an increment as ticketed when it is not a whole multiple of 500: 1000
                ''' gives False, 1250 gives True, and 0 gives False.
                ''' </summary>
                Public Shared Function IsTicketed(increment As Long) As Boolean
                    If increment Mod 500 <> 0 Then
                        Return True
                    Else
                        Return False
                    End If
                End Function

                Friend ReadOnly Property DiffWithTicket As MDDDiffWithTicket
                    Get
                        ' DirectCast throws unless _mdd holds the MDDDiffWithTicket created by
                        ' GetNewMDDdif.
                        Return DirectCast(_mdd, MDDDiffWithTicket)
                    End Get
                End Property

                ''' <summary>
                ''' Writes the diff's total to Cash_In and its ticketed part to TicketedFundsIn, and
                ''' does not call the base SetValues.
                ''' </summary>
                Public Overrides Sub SetValues(ui As PMSLogic.UInfo)
                    Try
                        ui.pminfo.Cash_In = _mdd.DH.TotalDiff
                        Dim ticketed = _mdd.DH.TicketedDiff
                        ui.pminfo.TicketedFundsIn = _mdd.DH.TicketedDiff
                    Catch ex As Exception
                    End Try
                End Sub

                Public Overrides ReadOnly Property WasFundsIn As Boolean
                    Get
                        Return True
                    End Get
                End Property
            End Class

            ''' <summary>
            ''' Tracks a text value and refreshes the machine's approval spec whenever the written
            ''' text changes.
            ''' </summary>
            Public Class ApprovalDescriptionUpdater
                Inherits UpdateObject
                Public Sub New(name As String, pd As ComponentModel.PropertyDescriptor, indexobject As Integer, parent As AddUpdaterDict)
                    MyBase.New(name, pd, CStr(indexobject), parent)
                End Sub
                ''' <summary>
                ''' Starting empty means the first non-empty text received counts as a change.
                ''' </summary>
                Private _lastvalue As String = ""
                Public Overrides Function AddUpdate(ui As CSVTranslater.MachineData.Updateinfo) As CSVTranslater.MachineData.IUpdater
                    With ui
                        ' A differing text marks the record as changed and turns off watch-data
                        ' saving for that record.
                        If .md.TextValue <> _lastvalue Then
                            .Valuechanged = True
                            .bSaveWatchData = False
                        End If
                        ' The latest text is stored even when unchanged, so UpdateFromList always
                        ' writes the most recent text.
                        _lastvalue = CStr(.md.TextValue)
                    End With
                    ' Returns Nothing and records nothing in the diff object; the text itself is
                    ' the only state kept.
                    Return Nothing

                End Function
                Protected Overrides Sub UpdateFromList(ui As PMSLogic.UInfo)
                    'if there was a value change taken care of in AddUpdate method 
                    'so just set the value
                    ui.NewValue = _lastvalue

                    SetValues(ui)
                End Sub
                Public Overrides Sub SetValues(ui As PMSLogic.UInfo)
                    ' Both the write and the approval-spec refresh happen only when the new text
                    ' differs from the original, so repeated identical texts cause no refresh.
                    If ui.NewValue <> ui.OriginalValue Then
                        MyBase.SetValues(ui)
                        _parent.Parent.UpdateEgmApprovalspec()
                    End If
                End Sub

            End Class

            ''' <summary>
            ''' Keeps records in the diff history but has no target property, so it never writes a
            ''' value.
            ''' </summary>
            Public Class HistoryOnly
                Inherits UpdateObject
                Public Sub New(name As String, indexobject As Integer, parent As AddUpdaterDict)


                    ' Passes Nothing as the property descriptor; PDGetValue and HasProperty are
                    ' overridden to match.
                    MyBase.New(name, Nothing, CStr(indexobject), parent)
                End Sub
                Public Overrides Function PDGetValue(obj As Object) As Object
                    Return Nothing
                End Function
                Protected Overrides ReadOnly Property HasProperty As Boolean
                    Get
                        Return False
                    End Get
                End Property

                Public Overrides ReadOnly Property PDName As String

                    Get
                        Return "HistoryOnly"
                    End Get

                End Property


                ''' <summary>
                ''' Left empty so that the base OnAddUpdate behaviour is not run for history-only
                ''' records.
                ''' </summary>
                Protected Overrides Sub OnAddUpdate(ui As CSVTranslater.MachineData.Updateinfo)

                End Sub

                Public Overrides Function AddUpdate(ui As CSVTranslater.MachineData.Updateinfo) As CSVTranslater.MachineData.IUpdater
                    ' Records the update in the diff history, then calls the empty OnAddUpdate,
                    ' and returns Nothing.
                    _mdd.AddMd(ui)
                    OnAddUpdate(ui)
                    Return Nothing
                End Function

                Public Overrides Sub IncUpdatevalue(ByRef funds As Long, ByRef bvalueok As Boolean)
                    ' HasProperty is always False here, so funds and bvalueok are left as they
                    ' came in.
                    If HasProperty Then
                        _mdd.SetValue(funds, bvalueok)
                    End If
                End Sub

            End Class

            ''' <summary>
            ''' Forwards non-zero record values to the EGM jackpot updater and keeps no history of
            ''' its own.
            ''' </summary>
            Public Class OutputObject
                Inherits UpdateObject

                Public Sub New(name As String, indexobject As Integer, parent As AddUpdaterDict)
                    MyBase.New(name, Nothing, CStr(indexobject), parent)
                End Sub
                Public Overrides Function PDGetValue(obj As Object) As Object
                    Return Nothing
                End Function
                Protected Overrides ReadOnly Property HasProperty As Boolean
                    Get
                        Return False
                    End Get
                End Property
                Public Overrides ReadOnly Property PDName As String

                    Get
                        Return "OutputOnly"
                    End Get

                End Property

                Protected Overrides Sub OnAddUpdate(ui As CSVTranslater.MachineData.Updateinfo)
                End Sub
                Public Overrides Function AddUpdate(ui As CSVTranslater.MachineData.Updateinfo) As CSVTranslater.MachineData.IUpdater

                    ' Name, value, level and message go to the jackpot updater together with the
                    ' owning EGM holder.
                    Dim level = ui.md.Level
                    Dim temp As CSVTranslater.MachineData.IUpdater
                    Dim v As Long = CLng(ui.md.LongValue)
                    ' A record whose LongValue is 0 is not forwarded at all.
                    If v <> 0 Then
                        _parent.Parent._EgmJackpotUpdater.AddUpdateEGM(Name, v, level, ui.md.Message, _parent.Parent)
                    End If
                    ' temp is never assigned, so this returns Nothing.
                    Return temp
                End Function
                ''' <summary>
                ''' HasProperty is always False here, so funds and bvalueok are not touched.
                ''' </summary>
                Public Overrides Sub IncUpdatevalue(ByRef funds As Long, ByRef bvalueok As Boolean)
                    If HasProperty Then
                        _mdd.SetValue(funds, bvalueok)
                    End If
                End Sub


            End Class

            ''' <summary>
            ''' Wins meter stuff.... no output objects just an awarded object
            ''' </summary>
            Public Class WinMeterValsOBJ
                Inherits AddToObject

                ''' <summary>
                ''' Win-meter updater that both reports win values to the jackpot updater and sums
                ''' them like AddToObject.
                ''' </summary>
                Public Sub New(name As String, pd As ComponentModel.PropertyDescriptor, indexobject As Integer, parent As AddUpdaterDict)
                    MyBase.New(name, pd, indexobject, parent)
                End Sub
                ''' <summary>
                ''' Each non-zero value is sent to the jackpot updater first; the base AddUpdate
                ''' then records it as usual.
                ''' </summary>
                Public Overrides Function AddUpdate(ui As CSVTranslater.MachineData.Updateinfo) As CSVTranslater.MachineData.IUpdater
                    Dim level = ui.md.Level
                    Dim v As Long = CLng(ui.md.LongValue)
                    If v <> 0 Then
                        _parent.Parent._EgmJackpotUpdater.AddUpdateEGM(Name, v, level, ui.md.Message, _parent.Parent)
                    End If
                    Return MyBase.AddUpdate(ui)
                End Function

                ''' <summary>
                ''' Diff value has to be added to existing value
                ''' </summary>
                Protected Overrides Function BuildFromUi(ui As PMSLogic.UInfo, ByRef bvalueok As Boolean) As PMSLogic.UInfo
                    ' Same summing as AddToObject.BuildFromUi, but only WinMeterValsOBJ entries
                    ' count, so other AddToObject entries in the collection are excluded from the
                    ' win total.
                    Dim newval = 0L
                    For Each ufg As PMSLogic.IFundUpdater In ui.Values
                        ' TryCast leaves non-win updaters as Nothing, which the check below skips.
                        Dim wmu = TryCast(ufg, WinMeterValsOBJ)

                        If wmu IsNot Nothing Then
                            wmu.mdd.Incvalue(newval, bvalueok)
                        End If
                    Next
                    ui.NewValue = newval
                    Return ui
                End Function
                Protected Overrides Sub UpdateFromList(ui As PMSLogic.UInfo)
                    ' As in AddToObject, nothing is written unless some Incvalue call set
                    ' bvalueok.
                    Dim bvalueok As Boolean
                    ui = BuildFromUi(ui, bvalueok)
                    If bvalueok Then
                        SetValues(ui)
                    End If
                End Sub
            End Class

            ''' <summary>
            ''' Updater that writes the latest absolute reading rather than a summed difference.
            ''' </summary>
            Public Class ActualLongValueUpdater
                Inherits UpdateObject
                Public Sub New(name As String, pd As ComponentModel.PropertyDescriptor, indexobject As Integer, parent As AddUpdaterDict)
                    MyBase.New(name, pd, CStr(indexobject), parent)
                End Sub
                Protected Overrides Function GetNewMDDdif() As MDDiff
                    ' Supplies the long-value diff type whose Current holds the latest reading.
                    Return New MDDDiffLongvalueUpdate(Me)
                End Function

                Public Overrides Function AddUpdate(ui As CSVTranslater.MachineData.Updateinfo) As CSVTranslater.MachineData.IUpdater
                    ' Records the update and runs OnAddUpdate, returning Nothing.
                    _mdd.AddMd(ui)
                    OnAddUpdate(ui)
                    Return Nothing

                End Function
                Protected Overrides Sub UpdateFromList(ui As PMSLogic.UInfo)
                    ' NewValue takes the current reading, e.g. a meter now at 12000 gives 12000
                    ' however many records arrived.
                    ui.NewValue = _mdd.DH.Current
                    SetValues(ui)
                End Sub
                Public Overrides Sub SetValues(ui As PMSLogic.UInfo)

                    ' The reading is written only when it differs from OriginalValue, so an
                    ' unchanged meter causes no write.
                    If _mdd.DH.Current <> ui.OriginalValue Then
                        PD.SetValue(ui.pminfo, _mdd.DH.Current)
                    End If


                End Sub

            End Class
        End Class

    End Class

#End Region


#Region "Reflection messing"

    Partial Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass

        Partial Class EGMHolder


            ''' <summary>
            ''' Pairs card-in/card-out records with session objects for one machine; both are kept
            ''' as chains whose newest entry is held here.
            ''' </summary>
            Public Class NewSessHolder
                ''' <summary>
                ''' Newest card record; older ones are reached through its Prev chain.
                ''' </summary>
                Private _currentCard As NMSCardInout
                ''' <summary>
                ''' Newest session; older ones are reached through Prevsess and later ones through
                ''' NextSess.
                ''' </summary>
                Private _currentsess As Overriders.Temp.TSessDirLogic
                Public Sub AddCard(md As Overriders.Temp.TMemberInfo, egm As DAL.OBJ.EGM)
                    ' A card-in starts a new card record and pushes the previous newest one behind
                    ' it as Prev.
                    If md.NotifyType = NotifyTypes.CardIn Then
                        Dim pre = _currentCard
                        _currentCard = New NMSCardInout(md, Me)
                        _currentCard.Prev = pre
                    Else
                        If _currentCard IsNot Nothing Then
                            _currentCard.AddCardOut(md)
                        End If


                    End If
                    ' The machine is updated from the member info before allocation is re-run
                    ' through Update.
                    md.UpdateMachine(egm)
                    Update()
                End Sub

                ''' <summary>
                ''' Every time an update is received update sessions with new cardinout data
                ''' if there is nothing in cardinout then in case a session died or there are outputObjects only
                ''' </summary>
                Public Sub UpdatSession(sess As Overriders.Temp.TSSLogic)
                    ' The new session becomes newest and links back to the previous one;
                    ' DirectCast throws if the object is not a TSessDirLogic.
                    Dim pre = _currentsess
                    _currentsess = DirectCast(sess, Overriders.Temp.TSessDirLogic)
                    _currentsess.Prevsess = pre
                    If _currentCard IsNot Nothing Then
                        ' Allocation runs down the whole card chain against this session and its
                        ' predecessors.
                        _currentCard.Allocate(_currentsess)
                    End If
                    Removeoldsessions()

                End Sub
                ''' <summary>
                ''' Allocation needs both a card record and a session; pruning still runs when only
                ''' a session exists.
                ''' </summary>
                Public Sub Update()
                    If _currentsess IsNot Nothing AndAlso _currentCard IsNot Nothing Then
                        _currentCard.Allocate(_currentsess)
                    End If
                    Removeoldsessions()
                End Sub
                ''' <summary>
                ''' Walks every session from the first to the newest, letting the oldest card record
                ''' decide which ones to drop.
                ''' </summary>
                Private Sub Removeoldsessions()
                    Dim tsessa As Overriders.Temp.TSessDirLogic = Nothing
                    If _currentsess IsNot Nothing Then
                        tsessa = DirectCast(_currentsess.GetFirst(), Overriders.Temp.TSessDirLogic)

                        Do


                            If _currentCard IsNot Nothing Then
                                _currentCard.RemoveOldSession(tsessa)
                            End If
                            ' The walk ends at the session that has no NextSess.
                            If tsessa.NextSess Is Nothing Then Exit Do
                            tsessa = tsessa.NextSess
                        Loop
                    End If
                End Sub
                ''' <summary>
                ''' One card-in/card-out pair for a machine, linked to older pairs through Prev and
                ''' newer ones through _next.
                ''' </summary>
                Public Class NMSCardInout
                    Public Const ISTEST As Boolean = False
                    Private _card_In As Overriders.Temp.TMD
                    Private _card_out As Overriders.Temp.TMD
                    Private _next As NMSCardInout
                    Private _parent As NewSessHolder

                    ''' <summary>
                    ''' Set True when the pair is saved against a session and False when it is
                    ''' removed as falling between sessions.
                    ''' </summary>
                    Public IsAllocated As Boolean

                    Private _Prev As NMSCardInout
                    Private _tsessAllocated As Overriders.Temp.TSessDirLogic

                    Public Property Prev As NMSCardInout
                        Get

                            Return _Prev
                        End Get
                        Set(value As NMSCardInout)
                            ' Setting Prev also points the older record's _next back at this one,
                            ' keeping both directions of the link in step.
                            If value IsNot Nothing Then value._next = Me
                            _Prev = value
                        End Set
                    End Property
                    ''' <summary>
                    ''' Stores the record as card-in or card-out according to its notify type.
                    ''' </summary>
                    Public Sub New(card As Overriders.Temp.TMD, parent As NewSessHolder)
                        _parent = parent
                        If card.NotifyType = NotifyTypes.CardIn Then

                            _card_In = card
                        Else
                            _card_out = card

                        End If
                    End Sub

                    Public ReadOnly Property IsComplete As Boolean
                        Get

                            ' A pair counts as complete once any card-out is present.
                            Return _card_out Is Nothing = False
                        End Get
                    End Property
                    ''' <summary>
                    ''' Returns the card-out's CardTimePlus, or the fixed date 1/1/1900 when there
                    ''' is no card-out.
                    ''' </summary>
                    Friend ReadOnly Property CardOutDatePlus As Date
                        Get
                            If _card_out Is Nothing = False Then
                                Return _card_out.CardTimePlus
                            End If

                            Return #1/1/1900#
                        End Get
                    End Property


                    Friend ReadOnly Property CardInDatePlus As Date
                        Get
                            If _card_In Is Nothing = False Then
                                Return _card_In.CardTimePlus
                            End If

                            Return #1/1/1900#
                        End Get
                    End Property
                    ''' <summary>
                    ''' Takes the machine id from the card-in first, then the card-out, and returns
                    ''' 0 when neither exists.
                    ''' </summary>
                    Public ReadOnly Property EGM_ID As Integer

                        Get


                            If _card_In Is Nothing = False Then
                                Return _card_In.EGM_ID
                            End If
                            If _card_out Is Nothing = False Then
                                Return _card_out.EGM_ID
                            End If

                            Return 0
                        End Get

                    End Property
                    Friend Sub AddCardOut(card As Overriders.Temp.TMD)
                        If card.NotifyType = NotifyTypes.CardOut Then
                            ' A card-out with a different member id is logged but still stored as
                            ' this pair's card-out.
                            If card.MemberId <> _card_In.MemberId Then
                                SI.Logsession(" Added non matching card in " & _card_In.ToString & " card out memberid " & card.MemberId)
                            End If
                            _card_out = card
                        End If
                    End Sub
                    ''' <summary>
                    ''' True only for a complete pair whose card-in and card-out both fall strictly
                    ''' inside a gap beside the session: before it (after LastPrevUpdate, before
                    ''' FirstUpdate) or after it (after LastUpdate, before FirstNextUpdate). With
                    ''' LastPrevUpdate 10:00 and FirstUpdate 10:30, times 10:05 and 10:20 give True;
                    ''' a card-out at 10:30 gives False.
                    ''' </summary>
                    Public Function IsBetweenSessions(sess As Overriders.Temp.TSessDirLogic) As Boolean

                        If _card_out Is Nothing Then
                            Return False
                        ElseIf _card_In Is Nothing Then

                            Return False
                        ElseIf sess.LastPrevUpdate <> DATENOTSET AndAlso
                            _card_In.CardTimePlus < sess.FirstUpdate AndAlso _card_In.CardTimePlus > sess.LastPrevUpdate AndAlso  ' card in is between last prev update and first update 
                            _card_out.CardTimePlus < sess.FirstUpdate AndAlso _card_out.CardTimePlus > sess.LastPrevUpdate Then
                            Return True

                        ElseIf sess.FirstNextUpdate <> DATENOTSET AndAlso
                            _card_In.CardTimePlus > sess.LastUpdate AndAlso _card_In.CardTimePlus < sess.FirstNextUpdate AndAlso
                        _card_out.CardTimePlus > sess.LastUpdate AndAlso _card_out.CardTimePlus < sess.FirstNextUpdate Then
                            ' card in is between first update and first next update 
                            Return True
                        Else
                            Return False
                        End If
                    End Function

                    ''' <summary>
                    ''' This can be used to test for old sessions whitch are not allocated
                    ''' </summary>
                    ''' <param name="sess"></param>
                    Public Sub RemoveOldSession(sess As Overriders.Temp.TSessDirLogic)
                        'If existing old card data then check dates
                        If _Prev Is Nothing Then
                            ' Only the oldest card record judges sessions; a complete session that
                            ' lies before its card-in is dropped.
                            If sess.IsComplete AndAlso sess.IsBeforeCardIn(Me) Then
                                If sess.NextSess IsNot Nothing Then
                                    SI.Logsession("removing old session " & ToString() & " " & sess.ToString())

                                    ' A session with a later session is removed from its parent,
                                    ' and the walk in Removeoldsessions then moves on through
                                    ' NextSess.
                                    sess.RemoveFromParent()
                                    Return
                                End If
                                ' When the stale session is the last one, the holder's newest
                                ' session is cleared instead of being removed from its parent.
                                _parent._currentsess = Nothing
                                Return
                            End If
                        Else
                            ' Delegates until the record with no Prev is reached, so later card
                            ' records never judge sessions.
                            _Prev.RemoveOldSession(sess)
                        End If
                    End Sub
                    ''' <summary>
                    ''' Unlinks this record from the chain: a newer record is joined to this
                    ''' record's Prev, while the newest record clears the holder's current card.
                    ''' </summary>
                    Private Sub Removeme()
                        If _next IsNot Nothing Then
                            _next.Prev = Me.Prev
                        Else
                            _parent._currentCard = Nothing
                        End If
                    End Sub
                    ''' <summary>
                    ''' Links the session to this card-in, saves only the session's MemberData_ID
                    ''' property, then stamps the session id on the card-out and card-in, saving
                    ''' each with False.
                    ''' </summary>
                    Public Sub SaveSesssion(tsess As Overriders.Temp.TSessDirLogic)
                        tsess.MD = _card_In
                        tsess.MemberData_ID = _card_In.MemberData_ID
                        TempSesDirectSv.Inst.SaveObjectOneProperty(tsess, OBJ.TempSesDirect.Prop.MemberData_ID)
                        If _card_out Is Nothing = False Then
                            _card_out.Session_ID = tsess.Session_ID
                            _card_out.SaveSessionIdSetComplete(False)

                        End If
                        _card_In.Session_ID = tsess.Session_ID
                        _card_In.SaveSessionIdSetComplete(False)

                        ' Keeps the session this pair was last saved to.
                        _tsessAllocated = tsess
                    End Sub
                    Public Sub DeallocateSssion(tsess As Overriders.Temp.TSessDirLogic)
                        ' The session's link and member data are cleared only when it still points
                        ' at this card-in, so another pair's allocation is left as it is.
                        If tsess.MD Is _card_In Then
                            tsess.MD = Nothing
                            tsess.MemberData_ID = 0
                            TempSesDirectSv.Inst.SaveObjectOneProperty(tsess, OBJ.TempSesDirect.Prop.MemberData_ID)
                        End If
                        If _card_out Is Nothing = False Then
                            ' Both card ids are reset to 0 and saved with True, the reverse of the
                            ' False used in SaveSesssion.
                            _card_out.Session_ID = 0
                            _card_out.SaveSessionIdSetComplete(True)
                        End If
                        _card_In.Session_ID = 0
                        _card_In.SaveSessionIdSetComplete(True)
                        _tsessAllocated = Nothing
                    End Sub
                    ''' <summary>
                    ''' if the cardout time starts going past the end of this session then set its sessionid to 0 (nul)
                    ''' </summary>
                    Public Function UpdateCardOutAllocation(ByVal tsess As Overriders.Temp.TSessDirLogic) As Boolean
                        ' Assumes a card-out exists; Allocate calls this only for complete pairs.
                        Dim prevSessID = _card_out.Session_ID
                        ' When the session rejects the card-out, its session id is reset to 0.
                        If tsess.CheckUpdateSessionId(_card_out) = False Then
                            _card_out.Session_ID = 0
                        End If
                        ' Only a changed id is saved; True needs a change and both cards holding
                        ' positive ids, e.g. ids moving from 0 to 42 with the card-in already at
                        ' 42.
                        If prevSessID <> _card_out.Session_ID Then
                            _card_out.SaveSessionIdSetComplete(False)
                            If _card_out.Session_ID > 0 AndAlso _card_In.Session_ID > 0 Then
                                Return True

                            End If
                        End If
                        Return False

                    End Function
                    ''' <summary>
                    ''' Tests this pair against the given session and each older one through
                    ''' Prevsess, then passes the same newest session to the older pair.
                    ''' </summary>
                    Public Sub Allocate(sess As Overriders.Temp.TSessDirLogic)
                        Dim allocated As Boolean
                        Dim oldcard As Overriders.Temp.TSessDirLogic = sess
                        Do While oldcard IsNot Nothing
                            allocated = False
                            If oldcard.IsComplete Then
                                ' A complete pair sitting in a gap beside a complete session is
                                ' deallocated and unlinked, and the within-session checks below
                                ' are skipped for that session.
                                If IsComplete AndAlso IsBetweenSessions(oldcard) Then
                                    IsAllocated = False
                                    SI.Logsession(" removing between sessons " & ToString() & " " & oldcard.ToString())
                                    DeallocateSssion(oldcard)
                                    Removeme()
                                    allocated = True
                                End If
                            Else
                                ' An open session accepts the pair under
                                ' ShouldIncludeinWhenSessIncomplete, which allows incomplete pairs
                                ' too, without unlinking it.
                                If ShouldIncludeinWhenSessIncomplete(oldcard) Then
                                    IsAllocated = True


                                    SaveSesssion(oldcard)
                                    SI.Logsession(" Allocating to session when incomplete " & ToString() & " " & oldcard.ToString())

                                End If
                            End If

                            ' Only complete pairs are finally settled, because an open pair may
                            ' still get a card-out.
                            If allocated = False AndAlso IsComplete Then
                                If oldcard.IsComplete Then
                                    ' Both cards inside a complete session: save and unlink, as
                                    ' the pair is settled.
                                    If Iswithinsession(oldcard) Then
                                        SaveSesssion(oldcard)
                                        IsAllocated = True
                                        SI.Logsession(" removing and allocating within session " & ToString() & " " & oldcard.ToString())
                                        Removeme()
                                    Else
                                        ' Otherwise only the card-out's session id is re-checked;
                                        ' the pair is unlinked when that change leaves both cards
                                        ' allocated.
                                        If UpdateCardOutAllocation(oldcard) Then
                                            Removeme()
                                        End If

                                    End If
                                End If
                                ' At the oldest session, a pair whose card-out came before that
                                ' session's LastPrevUpdate is unlinked.
                                If oldcard.Prevsess Is Nothing Then
                                    If Isbeforesess(oldcard) Then
                                        SI.Logsession(" removing before first session  " & ToString() & " " & oldcard.ToString)
                                        Removeme()
                                    End If
                                End If

                            End If
                            ' Steps to the older session; the loop ends after the oldest one.
                            oldcard = oldcard.Prevsess
                        Loop
                        ' Removeme does not change this record's own Prev, so the older pair is
                        ' still visited after unlinking.
                        If Prev IsNot Nothing Then
                            Prev.Allocate(sess)
                        End If
                    End Sub
                    Friend Function Isbeforesess(tsess As Overriders.Temp.TSessDirLogic) As Boolean
                        ' Compares the raw CardTime, not CardTimePlus, and otherwise falls through
                        ' to the Boolean default False.
                        If _card_out.CardTime < tsess.LastPrevUpdate Then
                            Return True
                        End If
                    End Function
                    Public Function Iswithinsession(tsess As Overriders.Temp.TSessDirLogic) As Boolean
                        ' Both the card-in and the card-out must lie within the session, as judged
                        ' by the session.
                        If tsess.IsWithinSession(_card_In) AndAlso tsess.IsWithinSession(_card_out) Then
                            Return True
                        End If
                        Return False
                    End Function
                    Public Function ShouldIncludeinWhenSessIncomplete(tsess As Overriders.Temp.TSessDirLogic) As Boolean
                        ' With a known LastPrevUpdate, the card-in must fall strictly between it
                        ' and LastUpdate; otherwise the result is False.
                        If tsess.LastPrevUpdate <> DATENOTSET Then
                            If _card_In.CardTimePlus > tsess.LastPrevUpdate AndAlso _card_In.CardTimePlus < tsess.LastUpdate Then
                                If _card_out Is Nothing = False Then ' if card out has not arrive and is not past end of the session then allocate
                                    ' A card-out at or before FirstUpdate means the visit ended
                                    ' before the session began, e.g. card-out 10:30 with
                                    ' FirstUpdate 10:30 gives False.
                                    If _card_out.CardTimePlus <= tsess.FirstUpdate Then ' card out is before start of session don't allocate
                                        Return False
                                    Else
                                        Return True '      allocate if card out is within session
                                    End If
                                Else


                                    Return True ' allocate if card in is within the session and card out is not in (ot anywhere yet
                                End If


                            End If
                        Else
                            ' With no earlier-session boundary the card-in time is not checked;
                            ' only the card-out rule applies, and a missing card-out allows
                            ' allocation.
                            If _card_out Is Nothing = False Then
                                If _card_out.CardTimePlus <= tsess.FirstUpdate Then ' card out is before start of session don't allocate
                                    Return False
                                Else
                                    Return True '      allocate if card out is within session
                                End If
                            Else
                                Return True
                            End If


                        End If


                        Return False
                    End Function

                    Public Overrides Function ToString() As String
                        Dim stimeformat As String = "HH:mm:ss"
                        ' Shows clock times only, e.g. "cardinout 10:05:00 to 10:20:00" or
                        ' "cardinout 10:05:00 Incomplete".
                        Dim rv = "cardinout " & Format(_card_In.CardTime, stimeformat)
                        If IsComplete Then
                            rv = rv & " to " & Format(_card_out.CardTime, stimeformat)
                        Else
                            rv = rv & " Incomplete"
                        End If
                        Return rv
                    End Function

                End Class
            End Class


            Partial Public Class MultiTotalSessions
                Implements NMPApp.IWatchGroupData

                ''' <summary>
                ''' Plain totals implementing IWatchGroupData, with no logic of their own.
                ''' </summary>
                Public Property Cash_In As Long Implements NMPApp.IWatchGroupData.Cash_In

                Public Property ElectronicFundsIn As Long Implements NMPApp.IWatchGroupData.ElectronicFundsIn

                Public Property TicketedFundsIn As Long Implements NMPApp.IWatchGroupData.TicketedFundsIn

                Public Property FundsOut As Long Implements NMPApp.IWatchGroupData.FundsOut

                Public Property Turnover As Long Implements NMPApp.IWatchGroupData.Turnover

                Public Property GameAndSAPWon As Long Implements NMPApp.IWatchGroupData.GameAndSAPWon

                Public Property WinsMeter As Long Implements NMPApp.IWatchGroupData.WinsMeter
            End Class


        End Class
    End Class





#End Region

End Class
