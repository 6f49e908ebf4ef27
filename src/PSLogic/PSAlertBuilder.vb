' Decides whether PlaySafe alert rules fire for play on a gaming machine, and records each alert
' sent so that the same rule, or a lower-severity one, is not sent again to the same member or
' session. A shared instance loads the non-funds-out rules through PSAlertSv and keeps them by
' carded or uncarded play. Within each of those, rules are grouped by machine type and alert type
' into AlertGroup objects. CheckAlert takes the active, sorted and filtered rules for one alert
' type, asks each rule's group whether it may send, and tests the rule against an _InputDataBase
' snapshot of meters and times. When a rule passes, SavePSAlertData stores a PSAlertData row and
' calls the group's AddAlertSent, which persists a sent record keyed by temp member id or session
' id. Funds-out rules are kept apart in FundsOutAlerts, and Init must run before CheckAlert finds
' any rules.
Imports CR.Logging
Imports NMPApp
Imports NMPApp.MemSess
Imports NMPApp.Output
Imports NMPApp.PlaySafe
Imports PSApp
Imports PSDAL.OBJ
Imports PSDAL.Serv
Public Class PSAlertBuilder
    ''' <summary>
    ''' Created together with the builder, so Clear, ClearAlertsSent and AllDictionary work even
    ''' before Init has loaded any rules.
    ''' </summary>
    Private _AllAlertDictionary As New AllAlertDictionary
    Private _FundsOutAlerts As FundsOutAlerts
    ''' <summary>
    ''' Filled on the first read of inst and reused by every later read.
    ''' </summary>
    Private Shared _inst As PSAlertBuilder
    ''' <summary>
    ''' Maps a minimum session break length in minutes to the first multi-session rule loaded with
    ''' that length; stays Nothing until Init runs.
    ''' </summary>
    Private _dictPsaByBreak As Dictionary(Of Integer, PSA)

    ''' <summary>
    ''' Chooses the check method for an alert type. The multi-session types use the same checks as
    ''' the single ones because CheckAlert has already replaced mld.wgd with totals across sessions.
    ''' Any other type gives Nothing, so the caller moves on to the next rule.
    ''' </summary>
    Private Function CheckalertLocal(psa As PSA, at As NMPApp.PlaySafe.AlertTypes, mld As _InputDataBase) As IPSAData
        Dim r As IPSAData
        Select Case at
            Case NMPApp.PlaySafe.AlertTypes.FundsIn, NMPApp.PlaySafe.AlertTypes.MultiSessionFundsIn
                r = mld.CheckfundsIn(psa)
            Case NMPApp.PlaySafe.AlertTypes.TimeAtMachine
                r = mld.CheckTimeIsUpatMachine(psa)
            Case NMPApp.PlaySafe.AlertTypes.MultiSessionTimeAtMachine
                r = mld.CheckTimeIsUpatMachine(psa)
            Case NMPApp.PlaySafe.AlertTypes.LossRatio, NMPApp.PlaySafe.AlertTypes.MultiSessionLossRatio
                r = mld.CheckLossRatio(psa)
            Case Else
                r = Nothing
        End Select
        Return r
    End Function
    ''' <summary>
    ''' Returns the first active funds-out rule that matches the machine and whose threshold the
    ''' funds out reaches, or Nothing.
    ''' </summary>
    Public Function CheckFundsOutAlert(wg As IWatchGroupData, egm As IEGM) As FundsOutAlerts.IFundsoutwithAlert
        Return _FundsOutAlerts.CheckAlert(wg, egm)
    End Function
    ''' <summary>
    ''' True when an active funds-out rule was loaded by the last Init or Refresh.
    ''' </summary>
    Public ReadOnly Property HasFundsoutAlertsEnabled As Boolean
        Get
            Return _FundsOutAlerts.HasActiveAlerts
        End Get
    End Property
    ''' <summary>
    ''' Hands FundsOutAlerts a back reference to this builder; the funds-out rule list stays empty
    ''' until Init or Refresh loads it.
    ''' </summary>
    Public Sub New()
        _FundsOutAlerts = New FundsOutAlerts(Me)
    End Sub
    Public Shared ReadOnly Property inst As PSAlertBuilder
        Get
            If _inst Is Nothing Then
                _inst = New PSAlertBuilder
            End If
            Return _inst
        End Get
    End Property
    ''' <summary>
    ''' Same effect as ClearAlertsSent: clears the in-memory sent state of every group and deletes
    ''' all persisted member and non-member sent rows.
    ''' </summary>
    Public Sub Clear()
        _AllAlertDictionary.ClearAlertsSent()
    End Sub
    ''' <summary>
    ''' Reloads funds-out rules, then clears the grouped rules and reloads them without the
    ''' 600-second throttle, then rebuilds the break-time map from the returned list.
    ''' </summary>
    Public Sub Init()
        _FundsOutAlerts.InitRefresh()
        _dictPsaByBreak = New Dictionary(Of Integer, PSA)
        Dim l = _AllAlertDictionary.Init()
        For Each item In l
            ' Only the three multi-session types are kept, and the first rule in sorted order wins
            ' for each break length. For example, rules with breaks of 30, 30 and 60 minutes give
            ' two keys, and key 30 holds the first of the two.
            If (item.AlertType = NMPApp.PlaySafe.AlertTypes.MultiSessionFundsIn Or item.AlertType = NMPApp.PlaySafe.AlertTypes.MultiSessionTimeAtMachine Or item.AlertType = NMPApp.PlaySafe.AlertTypes.MultiSessionLossRatio) AndAlso Not _dictPsaByBreak.ContainsKey(item.MinMemberSessBreakTimeMinutes) Then
                _dictPsaByBreak.Add(item.MinMemberSessBreakTimeMinutes, item)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Runs Init on first use, which also reloads every rule.
    ''' </summary>
    Public ReadOnly Property Breaktimedictionary As Dictionary(Of Integer, PSA)
        Get
            If _dictPsaByBreak Is Nothing Then
                Init()
            End If
            Return _dictPsaByBreak
        End Get
    End Property
    ''' <summary>
    ''' Funds-out rules reload on every call, but the grouped rules reload only when 600 seconds
    ''' have passed since the last load. The break-time map is not rebuilt here.
    ''' </summary>
    Public Sub Refresh()
        _FundsOutAlerts.InitRefresh()
        _AllAlertDictionary.Refresh(False)
    End Sub
    Public ReadOnly Property AllDictionary As AllAlertDictionary
        Get
            Return _AllAlertDictionary
        End Get
    End Property
    Public Sub ClearAlertsSent()
        _AllAlertDictionary.ClearAlertsSent()
    End Sub
    ''' <summary>
    ''' Walks the candidate rules in sorted order and returns the first one that its group allows
    ''' and whose check passes; saving the PSAlertData and the sent record happens inside that
    ''' check. When lstsess is given, each rule gets totals from imsb.GettotalsExBreaks for its own
    ''' break length, and those totals overwrite mld.wgd, so the caller's mld keeps the last rule's
    ''' totals.
    ''' </summary>
    Public Function CheckAlert(at As NMPApp.PlaySafe.AlertTypes, mld As _InputDataBase, lstsess As IList) As IPSAData
        Dim psa As PSA = Nothing
        Dim psadata As IPSAData
        Dim l = _AllAlertDictionary.GetPsalist2(at, mld.CardedUncarded, mld.egm)
        With mld
            For Each psa In l
                ' Shouldsend reads mld.wgd as it stands here. In the lstsess path, from the second
                ' rule onward that is the previous rule's totals, not the caller's original value.
                If psa IsNot Nothing AndAlso psa.AlertGroup.Shouldsend(mld, psa) Then
                    If lstsess IsNot Nothing Then
                        Dim sess = .imsb.GettotalsExBreaks(psa.MinMemberSessBreakTimeMinutes, lstsess)
                        If sess Is Nothing Then
                            Continue For
                        End If
                        mld.wgd = sess
                        ' A CardTimeStart on or before 1 Jan 1900 is the sentinel for an unset
                        ' start, so these totals are skipped.
                        If sess.CardTimeStart <= #1/1/1900# Then
                            Continue For
                        End If
                        psadata = CheckalertLocal(psa, at, mld)
                        If psadata Is Nothing Then
                            Continue For
                        End If
                        Return psadata
                    End If
                    ' Without a session list, the rule is tested against mld exactly as the caller
                    ' built it.
                    psadata = CheckalertLocal(psa, at, mld)
                    If psadata IsNot Nothing Then
                        Return psadata
                    End If
                End If
            Next
        End With
        Return Nothing
    End Function
    ''' <summary>
    ''' Holds the non-funds-out rules keyed by carded flag. Each key has a list of AlertGroup
    ''' objects, and a rule joins a group when it shares the group's machine type and alert type.
    ''' The groups also hold the alert-sent state.
    ''' </summary>
    Public Class AllAlertDictionary

        ''' <summary>
        ''' Starts at 1900 so that the first throttled Refresh always reloads.
        ''' </summary>
        Dim _lastRefresHinit As DateTime = #1/1/1900#
        Dim _dict As New Dictionary(Of PSApp.IsCardedPlay, List(Of PSAlertBuilder.AllAlertDictionary.AlertGroup))
        Dim _sevsorter As New sevsorter
        ''' <summary>
        ''' Optional. When it is set and CheckAllPSAlerts is false, GetPsalist2 returns only the
        ''' rules it accepts.
        ''' </summary>
        Public Property AlertCheckingFilter As PSApp.IAlertChecking
        ''' <summary>
        ''' Builds a fresh list of active rules from every group under the exact carded key that
        ''' match the alert type and machine, then sorts the list with PSA's own ordering. If the
        ''' key is missing, the list is empty.
        ''' </summary>
        Function GetPsalist2(AlertType As NMPApp.PlaySafe.AlertTypes, carded As PSApp.IsCardedPlay, egm As NMPApp.PlaySafe.IEGM) As List(Of PSA)
            Dim newlst As New List(Of PSA)
            If _dict.ContainsKey(carded) Then
                Dim l = _dict.Item(carded)
                For Each item In l
                    item.GetPsaList(AlertType, carded, egm, newlst)
                Next
            End If
            newlst.Sort()
            If AlertCheckingFilter Is Nothing Then
                Return newlst
            ElseIf AlertCheckingFilter.CheckAllPSAlerts Then
                Return newlst
            Else
                Dim lfiltered As New List(Of PSA)
                For Each item In newlst
                    If AlertCheckingFilter.ShouldcheckPSA(item) Then
                        lfiltered.Add(item)
                    End If
                Next
                Return lfiltered
            End If
        End Function
        ''' <summary>
        ''' Returns a one-item list holding the rule with the lowest Severity, the earliest one on
        ''' ties; an empty input gives a list whose only item is Nothing.
        ''' </summary>
        Private Function GetMinseverity(newpsalist As List(Of PSA)) As List(Of PSA)
            Dim w As PSA = Nothing
            For Each item In newpsalist
                If w Is Nothing Then
                    w = item
                ElseIf item.Severity < w.Severity Then
                    w = item
                End If
            Next
            Return New List(Of PSA) From {w}
        End Function
        ''' <summary>
        ''' Clearing first means Refresh(True) rebuilds every group from scratch instead of merging
        ''' into old groups.
        ''' </summary>
        Function Init() As List(Of PSA)
            _dict.Clear()
            Return Refresh(True)
        End Function
        ''' <summary>
        ''' Reloads rules when forced or when 600 seconds have passed, merges them into groups,
        ''' re-sorts each group and re-attaches the persisted sent records. Without clearing,
        ''' existing groups are updated in place through TryAddUpdate. When throttled it returns
        ''' Nothing.
        ''' </summary>
        Public Function Refresh(Optional bonstartup As Boolean = False) As List(Of PSA)
            If bonstartup OrElse _lastRefresHinit.AddSeconds(600) <= Now Then
                Dim l = PSAlertSv.Inst.GetNonFundsoutAlerts(Of PSA)()
                ' Sorting first fixes the order in which rules are added, and so which rule
                ' becomes the first entry that defines each new group.
                l.Sort()
                For Each psa In l
                    Dim w As List(Of AlertGroup)
                    If Not _dict.ContainsKey(psa.CardedUncarded) Then
                        w = New List(Of AlertGroup)
                        _dict.Add(psa.CardedUncarded, w)
                    Else
                        w = _dict.Item(psa.CardedUncarded)
                    End If
                    ' Carded rules go into member groups. Any other value, including All, goes
                    ' into non-member groups under its own key.
                    If psa.CardedUncarded = PSApp.IsCardedPlay.Carded Then
                        AlertGroup.AddTolistUpdate(Of AlertGroupMember)(psa, w, Me)
                    Else
                        AlertGroup.AddTolistUpdate(Of AlertGroupnonMember)(psa, w, Me)
                    End If
                Next

                ' Re-sorts each group because merged rules are appended at the end.
                If _dict.ContainsKey(PSApp.IsCardedPlay.Carded) Then
                    For Each item In _dict.Item(PSApp.IsCardedPlay.Carded)
                        item.Sort()
                    Next
                End If
                If _dict.ContainsKey(PSApp.IsCardedPlay.uncarded) Then
                    For Each item In _dict.Item(PSApp.IsCardedPlay.uncarded)
                        item.Sort()
                    Next
                End If
                ' Each persisted non-member sent row is given to every uncarded group containing
                ' its parent rule, with matching by PSA equality. The parent is a PSA because
                ' NmAlsent creates it as one.
                If _dict.ContainsKey(PSApp.IsCardedPlay.uncarded) Then
                    Dim lsent = PSNMAlertsSentSv.Inst.GetinitList(Of AlertGroupnonMember.NmAlsent)
                    Dim w2 = _dict.Item(PSApp.IsCardedPlay.uncarded)
                    For Each item In lsent
                        For Each psga In w2
                            ' This cast holds because only rules whose CardedUncarded is uncarded
                            ' are stored under this key, and those always go into
                            ' AlertGroupnonMember groups.
                            Dim psagnm As AlertGroupnonMember = psga
                            If psagnm.Containsalert(item.PSAlert_Parent) Then
                                psagnm.Addnmalsent(item)
                            End If
                        Next
                    Next
                End If
                ' Same re-attachment for member sent rows. Only Carded rules, and so only
                ' AlertGroupMember groups, sit under this key.
                If _dict.ContainsKey(PSApp.IsCardedPlay.Carded) Then
                    Dim lsent = PSMemberAlertsSentSv.Inst.GetinitList(Of AlertGroupMember.MemAlsent)
                    Dim w2 = _dict.Item(PSApp.IsCardedPlay.Carded)
                    For Each item In lsent
                        For Each psga In w2
                            Dim psagnm As AlertGroupMember = psga
                            If psagnm.Containsalert(item.PSAlert_Parent) Then
                                psagnm.AddpsmemAlert(item)
                            End If
                        Next
                    Next
                End If
                ' Set only after a full reload, so the next 600-second window starts here.
                _lastRefresHinit = Now
                Return l
            End If
        End Function
        ''' <summary>
        ''' A rule marked All matches both carded and uncarded play; any other rule needs an exact
        ''' match.
        ''' </summary>
        Private Function Cardedok(psa As PSA, carded As PSApp.IsCardedPlay) As Boolean
            If psa.CardedUncarded = PSApp.IsCardedPlay.All Then
                Return True
            Else
                Return carded = psa.CardedUncarded
            End If
        End Function
        ''' <summary>
        ''' The database deletes run even when no groups of that kind are loaded, so all persisted
        ''' sent rows are removed either way.
        ''' </summary>
        Public Sub ClearAlertsSent()
            If _dict.ContainsKey(PSApp.IsCardedPlay.Carded) Then
                Dim l = _dict.Item(PSApp.IsCardedPlay.Carded)
                For Each item In l
                    CType(item, AlertGroupMember).Clear()
                Next
            End If
            PSMemberAlertsSentSv.Inst.DeleteAll()
            If _dict.ContainsKey(PSApp.IsCardedPlay.uncarded) Then
                Dim l = _dict.Item(PSApp.IsCardedPlay.uncarded)

                For Each item In l
                    CType(item, AlertGroupnonMember).Clear()
                Next
            End If
            PSNMAlertsSentSv.Inst.DeleteAll()
        End Sub
        ''' <summary>
        ''' Base of a set of rules that share a machine type and alert type; the first entry in _lst
        ''' defines that pair. Subclasses decide whether a rule may send and how a sent alert is
        ''' recorded.
        ''' </summary>
        Public MustInherit Class AlertGroup
            Dim _lst As New List(Of PSA)
            Protected _parent As AllAlertDictionary
            Public MustOverride Function Shouldsend(mld As PSAlertBuilder._InputDataBase, psa As PSA) As Boolean
            Public MustOverride Sub AddAlertSent(mld As _InputDataBase, psa As PSA, psaldataid As Long)
            Public MustOverride Sub AddMemberAlertSent(tms As IMemberSession, psa As PSA)
            Public Sub New()

            End Sub
            ''' <summary>
            ''' Declared without a return type, so it returns Object; the result depends on PSA
            ''' equality.
            ''' </summary>
            Function Containsalert(al As PSA)
                Return _lst.Contains(al)
            End Function
            ''' <summary>
            ''' Links the rule back to this group so that SavePSAlertData can reach the group
            ''' through psa.AlertGroup.
            ''' </summary>
            Public Sub New(psa As PSA, parent As AllAlertDictionary)
                _parent = parent
                _lst.Add(psa)
                psa.AlertGroup = Me
            End Sub
            ''' <summary>
            ''' Does the same work as the two-argument constructor. AddTolistUpdate needs it because
            ''' its New constraint only allows building t with no arguments.
            ''' </summary>
            Sub SetFirst(psa As PSA, parent As AllAlertDictionary)
                _parent = parent
                psa.AlertGroup = Me
                _lst.Add(psa)
            End Sub

            ''' <summary>
            ''' Places a rule in the first group whose key matches it, or starts a new group of type
            ''' t. For example, rules A and B of type EGM/FundsIn and rule C of type Fixed/FundsIn
            ''' give a group {A, B} and a group {C}.
            ''' </summary>
            Shared Sub AddTolistUpdate(Of t As {AlertGroup, New})(psa As PSA, lstag As List(Of AlertGroup), parent As AllAlertDictionary)

                If lstag.Count = 0 Then
                    Dim w As New t
                    w.SetFirst(psa, parent)
                    lstag.Add(w)
                Else
                    For Each item In lstag
                        ' Narrowing cast to t; this works because each carded list only holds
                        ' groups of the one type used for it.
                        Dim w As t = item
                        If w.TryAddUpdate(psa) Then
                            Exit For
                        End If
                    Next
                    ' Addedtogroup is set only by TryAddUpdate, so a rule that matched no group
                    ' still reads False here and gets a new group.
                    If psa.Addedtogroup = False Then
                        Dim w As New t
                        w.SetFirst(psa, parent)
                        lstag.Add(w)
                    End If
                End If
            End Sub
            ''' <summary>
            ''' Matches on the first rule's MachineType and AlertType. If an equal rule is already
            ''' in the group, the new values are copied into the existing object with
            ''' BasicCopymeToTarget, so references already held elsewhere see them; otherwise the
            ''' rule is appended.
            ''' </summary>
            Public Overridable Function TryAddUpdate(psa As PSA) As Boolean
                Dim fp = Me._lst(0)
                If fp.MachineType = psa.MachineType AndAlso fp.AlertType = psa.AlertType Then
                    Dim w = Me._lst.IndexOf(psa)
                    If w > -1 Then
                        psa.BasicCopymeToTarget(Me._lst(w))
                    Else
                        Me._lst.Add(psa)
                    End If
                    ' The incoming object is pointed at this group even when its values were
                    ' copied into an older object that stays in the list.
                    psa.AlertGroup = Me
                    psa.Addedtogroup = True
                    Return True
                Else
                    fp = Nothing
                    Return False
                End If
            End Function

            Public Sub Sort()
                _lst.Sort()
            End Sub

            ''' <summary>
            ''' Appends active rules to newlst only when the group's type and carded flag match and
            ''' its machine type is All or equals the machine's. It returns the same newlst instance
            ''' it was given.
            ''' </summary>
            Public Function GetPsaList(AlertType As NMPApp.PlaySafe.AlertTypes, carded As PSApp.IsCardedPlay, egm As NMPApp.PlaySafe.IEGM, newlst As List(Of PSA)) As List(Of PSA)
                Dim fp = Me._lst(0)
                If fp.AlertType = AlertType AndAlso fp.CardedUncarded = carded Then
                    If fp.MachineType = NMPApp.PlaySafe.MachineAlertTypes.All Then
                        For Each item In Me._lst
                            If item.Active Then
                                newlst.Add(item)
                            End If
                        Next
                    Else
                        If egm.MachineType = fp.MachineType Then
                            For Each item In Me._lst
                                If item.Active Then
                                    newlst.Add(item)
                                End If
                            Next
                        End If
                    End If
                End If
                fp = Nothing
                Return newlst
            End Function
            ''' <summary>
            ''' Sorts by ascending Severity, so in MemberAlertList the Last entry is the highest
            ''' severity sent.
            ''' </summary>
            Public Class sevsorter
                Implements IComparer(Of PSDAL.OBJ.PSAlert)

                Public Function Compare(x As PSDAL.OBJ.PSAlert, y As PSDAL.OBJ.PSAlert) As Integer Implements IComparer(Of PSDAL.OBJ.PSAlert).Compare
                    Return Comparer.Default.Compare(x.Severity, y.Severity)
                End Function
            End Class
        End Class
        ''' <summary>
        ''' Tracks, for each temp member id, which rules have already been sent, and allows a new
        ''' send only at a higher severity.
        ''' </summary>
        Public Class AlertGroupMember
            Inherits AlertGroup


            Private _MemberAlertList As MemberAlertList
            ''' <summary>
            ''' Only this constructor creates _MemberAlertList, and AddTolistUpdate uses it through
            ''' the New constraint.
            ''' </summary>
            Public Sub New()
                _MemberAlertList = New MemberAlertList
            End Sub
            Public Sub New(psa As PSA, parent As AllAlertDictionary)
                MyBase.New(psa, parent)
            End Sub
            Sub AddpsmemAlert(nma As PSMemberAlertsSent)
                _MemberAlertList.Add(nma)
            End Sub
            ''' <summary>
            ''' Records a send for a temp member id directly, without an input snapshot.
            ''' </summary>
            Overloads Sub AddAlertSent(tempmember_id As Long, psa As PSA) ' should be on the member session
                _MemberAlertList.AddAlertSent(psa, tempmember_id)
            End Sub
            ''' <summary>
            ''' No return type is declared, so the Boolean from ShouldSend comes back as Object.
            ''' </summary>
            Function CheckTempmeberidShouldSend(TempMember_ID As Long, psa As PSA)
                Return _MemberAlertList.ShouldSend(psa, TempMember_ID)
            End Function
            ''' <summary>
            ''' Keys the sent record by mld.tms, so member input must carry a member session.
            ''' </summary>
            Public Overrides Sub AddAlertSent(mld As _InputDataBase, psa As PSA, psaldataid As Long)
                _MemberAlertList.AddAlertSent(psa, mld.tms.TempMember_ID)
            End Sub

            Public Overrides Function Shouldsend(mld As _InputDataBase, psa As PSA) As Boolean
                Return _MemberAlertList.ShouldSend(psa, mld.tms.TempMember_ID)
            End Function
            Overloads Sub AddMemberAlertSent(TempMember_ID As Long, psa As PSA) ' should be on the member session
                _MemberAlertList.AddAlertSent(psa, TempMember_ID)
            End Sub
            Public Overrides Sub AddMemberAlertSent(tms As IMemberSession, psa As PSA) ' should be on the member session
                _MemberAlertList.AddAlertSent(psa, tms.TempMember_ID)
            End Sub
            Public Sub Clear()
                _MemberAlertList.Clear()
            End Sub
            ''' <summary>
            ''' While loading, builds the PSAlert_Parent property as a PSA, so loaded records can be
            ''' matched against the group's rules. GetTypeLookup reports the base type for the data
            ''' layer.
            ''' </summary>
            Public Class MemAlsent
                Inherits PSMemberAlertsSent

                Public Overrides Function CreatePropertyObject(spropname As String, stype As Type) As Object
                    If spropname = PSNMAlertsSent.Prop.PSAlert_Parent Then
                        Return New PSA
                    Else
                        Return MyBase.CreatePropertyObject(spropname, stype)

                    End If

                End Function
                Public Overrides ReadOnly Property GetTypeLookup As Type
                    Get
                        Return GetType(PSMemberAlertsSent)
                    End Get
                End Property
            End Class
            ''' <summary>
            ''' Maps a temp member id to the rules sent to it, kept sorted by ascending severity
            ''' after each add.
            ''' </summary>
            Private Class MemberAlertList
                Dim _dict As New Dictionary(Of Long, List(Of PSAlert))
                Sub New()

                End Sub
                Sub New(psas As PSMemberAlertsSent)
                    Add(psas)

                End Sub
                ''' <summary>
                ''' Appends to the member's list, creating it on first use, and then re-sorts so
                ''' that Last is the highest severity.
                ''' </summary>
                Sub Add(psas As PSMemberAlertsSent)
                    Dim l As New List(Of PSDAL.OBJ.PSAlert)
                    If _dict.ContainsKey(psas.TempMember_ID) Then
                        l = _dict.Item(psas.TempMember_ID)
                    Else
                        l = New List(Of PSAlert)
                        _dict.Add(psas.TempMember_ID, l)
                    End If
                    l.Add(psas.PSAlert_Parent)
                    l.Sort(New AlertGroup.sevsorter)
                End Sub
                ''' <summary>
                ''' Persists a sent row with a blank MemberId, then adds it to the in-memory lookup
                ''' through Add.
                ''' </summary>
                Sub AddAlertSent(psa As PSAlert, TempMember_ID As Long)
                    Dim w As New PSMemberAlertsSent
                    w.MemberId = ""
                    w.TempMember_ID = TempMember_ID
                    w.Severity = psa.Severity
                    w.PSAlert_Parent = psa
                    w.SaveMe()
                    'add to dictionary
                    Add(w)
                End Sub
                ''' <summary>
                ''' Example: a member who has only a severity 2 rule on record gets True for a
                ''' severity 3 rule, False for a severity 1 rule, and False for the same rule again.
                ''' A member with no entry always gets True.
                ''' </summary>
                Friend Function ShouldSend(psa As PSDAL.OBJ.PSAlert, TempMember_ID As Long) As Boolean
                    Dim l As New List(Of PSDAL.OBJ.PSAlert)
                    If _dict.ContainsKey(TempMember_ID) Then
                        l = _dict.Item(TempMember_ID)
                        If l.Contains(psa) Then
                            Return False ' already sent at this level 
                        ElseIf psa.Severity > l.Last.Severity Then
                            Return True 'needs updating at next level
                        Else
                            Return False 'already sent at higher level
                        End If
                    End If
                    Return True
                End Function
                Public Sub Clear()
                    _dict.Clear()
                End Sub
            End Class


        End Class
        ''' <summary>
        ''' Tracks, for each session id, the highest severity sent from this group. Because
        ''' SessSeverity equality compares only session ids, there is at most one entry per session.
        ''' </summary>
        Public Class AlertGroupnonMember
            Inherits PSAlertBuilder.AllAlertDictionary.AlertGroup
            Private _lstSess As New List(Of PSAlertBuilder.AllAlertDictionary.AlertGroupnonMember.SessSeverity)
            Public Sub New()
                MyBase.New()
            End Sub
            Public Sub New(psa As PSA, parent As AllAlertDictionary)
                MyBase.New(psa, parent)
            End Sub
            ''' <summary>
            ''' Used while reloading; a session already present keeps whichever record has the
            ''' higher severity.
            ''' </summary>
            Sub Addnmalsent(nma As NmAlsent)
                Dim sv As New SessSeverity(nma.Session_ID, CType(nma.PSAlert_Parent, PSA))
                Dim w = _lstSess.IndexOf(sv)
                If w > -1 Then
                    If _lstSess.Item(w).severity < sv.severity Then
                        _lstSess.Item(w).Setpsnmas(nma)
                    End If
                Else
                    sv.Setpsnmas(nma)
                    _lstSess.Add(sv)
                End If
            End Sub

            ''' <summary>
            ''' Blocks the send if any session in the watch group already has an entry at or above
            ''' this rule's severity. Example: sessions 10 and 11 with 11 recorded at 3 give False
            ''' for severity 2 and True for severity 4. A missing watch group also gives False.
            ''' </summary>
            Private Function lCheckShouldSend(egmid As Integer, wgl As NMPApp.PlaySafe.IWatchGroupListData, psa As PSA) As Boolean
                If wgl Is Nothing Then
                    Return False ' only for sessions at the moment
                Else
                    Dim r = True
                    For Each item In wgl.SessionIdlist
                        Dim sv As New SessSeverity(item, psa)
                        Dim w = _lstSess.IndexOf(sv)
                        If w > -1 Then
                            If _lstSess.Item(w).severity >= psa.Severity Then
                                r = False
                            End If
                        End If
                    Next
                    Return r
                End If
            End Function

            ''' <summary>
            ''' Drops the in-memory entry of every session in the watch group; persisted rows are
            ''' left as they are.
            ''' </summary>
            Sub RemoveAlertsent(wgl As NMPApp.PlaySafe.IWatchGroupListData, psa As PSA)

                For Each item In wgl.SessionIdlist
                    Dim sv As New SessSeverity(item, psa)
                    Dim w = _lstSess.IndexOf(sv)
                    If w > -1 Then
                        _lstSess.RemoveAt(w)
                    End If
                Next
            End Sub
            ''' <summary>
            ''' A session seen for the first time gets a new entry and a persisted row linked to the
            ''' alert data key. An existing session is overwritten with this rule's severity and
            ''' parent rule.
            ''' </summary>
            Private Sub lAddAlertSent(egmid As Integer, wgl As NMPApp.PlaySafe.IWatchGroupListData, psa As PSA, psaldatsaid As Long)


                For Each item In wgl.SessionIdlist
                    Dim sv As New SessSeverity(item, psa)
                    Dim w = _lstSess.IndexOf(sv)
                    If w = -1 Then
                        _lstSess.Add(sv)
                        sv.BuildNMasentsave(psaldatsaid)
                    Else
                        _lstSess.Item(w).UpdateSeveritySave(psa)
                    End If
                Next
            End Sub
            ''' <summary>
            ''' Without watch-group data the rule is never sent for non-member play.
            ''' </summary>
            Public Overrides Function Shouldsend(mld As _InputDataBase, psa As PSA) As Boolean
                With mld
                    Dim wgl = .wgd
                    If wgl IsNot Nothing Then
                        Return lCheckShouldSend(.egm.EGM_ID, wgl, psa)
                    End If
                    Return False
                End With
            End Function

            ''' <summary>
            ''' Skipped when no machine is set; the session ids come from mld.wgd.
            ''' </summary>
            Public Overrides Sub AddAlertSent(mld As _InputDataBase, psa As PSA, psaldataid As Long)
                With mld
                    If .egm IsNot Nothing Then
                        lAddAlertSent(.egm.EGM_ID, .wgd, psa, psaldataid)
                    End If
                End With
            End Sub
            Public Sub Clear()
                _lstSess.Clear()
            End Sub
            ''' <summary>
            ''' Member-session tracking does not apply to non-member groups, so this does nothing.
            ''' </summary>
            Public Overrides Sub AddMemberAlertSent(tms As IMemberSession, psa As PSA)

            End Sub
            Public Class NmAlsent
                Inherits PSDAL.OBJ.PSNMAlertsSent

                Public Overrides Function CreatePropertyObject(spropname As String, stype As Type) As Object
                    If spropname = PSNMAlertsSent.Prop.PSAlert_Parent Then
                        Return New PSA
                    Else
                        Return MyBase.CreatePropertyObject(spropname, stype)

                    End If
                End Function
                Public Overrides ReadOnly Property GetTypeLookup As Type
                    Get
                        Return GetType(PSDAL.OBJ.PSNMAlertsSent)
                    End Get
                End Property
            End Class

            ''' <summary>
            ''' One session's latest sent severity and rule, along with the persisted row behind it
            ''' when one is known.
            ''' </summary>
            Private Class SessSeverity
                Public sessionid As Long
                Public severity As Double
                Public PSa As PSA
                Dim _psnmas As PSDAL.OBJ.PSNMAlertsSent

                Sub New(sessionid As Long, alert As PSA)
                    Me.sessionid = sessionid
                    severity = alert.Severity
                    PSa = alert
                End Sub
                ''' <summary>
                ''' Equality compares only sessionid, so List.IndexOf finds a session's entry
                ''' whatever rule or severity it holds.
                ''' </summary>
                Public Overrides Function Equals(obj As Object) As Boolean
                    Dim vp = TryCast(obj, SessSeverity)
                    If vp Is Nothing Then
                        Return False
                    Else
                        If sessionid = vp.sessionid Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                End Function

                ''' <summary>
                ''' Creates and saves a new sent row for this session and rule, and keeps it so
                ''' later severity changes can update it.
                ''' </summary>
                Sub BuildNMasentsave(PSAlertData_ID As Long)
                    _psnmas = New PSDAL.OBJ.PSNMAlertsSent
                    _psnmas.PSAlert_Parent = PSa
                    _psnmas.Session_ID = sessionid
                    _psnmas.PSAlertData_ID = PSAlertData_ID
                    _psnmas.SaveMe()
                End Sub
                ''' <summary>
                ''' Takes the session id and severity from the loaded row instead of from the
                ''' constructor arguments.
                ''' </summary>
                Sub Setpsnmas(psnmas As PSDAL.OBJ.PSNMAlertsSent)
                    _psnmas = psnmas
                    sessionid = psnmas.Session_ID
                    severity = psnmas.PSAlert_Parent.Severity
                End Sub
                ''' <summary>
                ''' The in-memory severity always changes; the parent rule is saved only when a
                ''' backing row exists.
                ''' </summary>
                Sub UpdateSeveritySave(psa As PSA)
                    severity = psa.Severity
                    If _psnmas IsNot Nothing Then
                        _psnmas.PSAlert_Parent = psa
                        _psnmas.SaveProperty(PSDAL.OBJ.PSNMAlertsSent.Prop.PSAlert_Parent)
                    End If
                End Sub
            End Class

        End Class
        Private Class sevsorter
            Implements IComparer(Of PSA)

            ''' <summary>
            ''' Three-way comparison on Severity, giving ascending order.
            ''' </summary>
            Public Function Compare(x As PSA, y As PSA) As Integer Implements IComparer(Of PSA).Compare
                If x.Severity > y.Severity Then
                    Return 1
                ElseIf x.Severity = y.Severity Then
                    Return 0
                Else
                    Return -1
                End If
            End Function
        End Class
    End Class
    ''' <summary>
    ''' Holds the funds-out rules, which are loaded and checked apart from the grouped rules.
    ''' </summary>
    Public Class FundsOutAlerts
        Private _parent As PSAlertBuilder
        Sub New(parent As PSAlertBuilder)
            _parent = parent
        End Sub
        Private _lst As New List(Of PSALogic)
        ''' <summary>
        ''' Replaces the whole list on each call, with no time throttle.
        ''' </summary>
        Sub InitRefresh()
            _lst = PSAlertSv.Inst.GetAllbyOneType(Of PSALogic)(NMPApp.PlaySafe.AlertTypes.FundsOut)
        End Sub
        Friend ReadOnly Property HasActiveAlerts As Boolean
            Get
                Return _lst.Exists(Function(x) x.Active)
            End Get
        End Property
        ''' <summary>
        ''' Returns the first rule in list order that is active, matches the machine type and whose
        ''' threshold is reached. EGM rules match only EGM machines, Fixed rules only Fixed
        ''' machines, and All rules match both; other machine types never match. FundsOut is divided
        ''' by 100 before comparing, so FundsOut 150000 becomes 1500 and triggers a threshold of
        ''' 1500 or less.
        ''' </summary>
        Friend Function CheckAlert(wg As IWatchGroupData, egm As IEGM) As IFundsoutwithAlert
            For Each item In _lst
                Dim b = False
                If item.Active Then
                    If egm.MachineType = MachineTypes.EGM Then
                        If item.MachineType = MachineAlertTypes.EGM Then
                            b = True
                        ElseIf item.MachineType = MachineAlertTypes.All Then
                            b = True
                        End If
                    ElseIf egm.MachineType = MachineTypes.Fixed Then
                        If item.MachineType = MachineAlertTypes.Fixed Then
                            b = True
                        ElseIf item.MachineType = MachineAlertTypes.All Then
                            b = True
                        End If
                    End If
                End If
                If b Then
                    If item.FundsOutThreshhold <= wg.FundsOut / 100 Then
                        Return New FundsoutwithAlert(wg, item)
                    End If
                End If
            Next
            Return Nothing
        End Function
        ''' <summary>
        ''' Maps back to PSAlert for the data layer, so funds-out rules load as this type.
        ''' </summary>
        Public Class PSALogic
            Inherits PSAlert

            Public Overrides ReadOnly Property GetTypeLookup As Type
                Get
                    Return GetType(PSAlert)
                End Get
            End Property
        End Class
        ''' <summary>
        ''' Pairs the watch-group data that triggered the alert with the funds-out rule that matched
        ''' it.
        ''' </summary>
        Public Class FundsoutwithAlert
            Implements IFundsoutwithAlert
            Sub New(wGD As IWatchGroupData, alert As IPlayerAlert)
                _WGD = wGD
                _Alert = alert
            End Sub
            Dim _WGD As IWatchGroupData
            Dim _Alert As IPlayerAlert
            Public ReadOnly Property WGD As IWatchGroupData Implements IFundsoutwithAlert.WGD
                Get
                    Return _WGD
                End Get
            End Property

            Public ReadOnly Property Alert As IPlayerAlert Implements IFundsoutwithAlert.Alert
                Get
                    Return _Alert
                End Get
            End Property
        End Class
        Public Interface IFundsoutwithAlert
            ReadOnly Property WGD As IWatchGroupData
            ReadOnly Property Alert As IPlayerAlert

        End Interface
    End Class
#Region "datamodel"
    ''' <summary>
    ''' Input for a single member session. It reuses the multi-session logic but limits
    ''' FinalSessList to that one session. The base constructor sets Asd to Active even when this
    ''' type is chosen for an Inactive stat.
    ''' </summary>
    Public Class Input_MemberSession
        Inherits Input_MemberMultiSession

        Sub New(egm As IEGM, tms As IMemberSession)
            MyBase.New(egm, tms)
            Me.tms = tms
            ' The member session also serves as the watch-group data for meters and session ids.
            wgd = tms
        End Sub

        Protected Overrides ReadOnly Property FinalSessList As List(Of ISessionWithStartEnd)
            Get
                Return New List(Of ISessionWithStartEnd) From {tms}
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A snapshot of one machine's play, for one member or none, that rules are checked against.
    ''' wgd supplies the meters and session ids, md being set marks the play as carded, and PSA
    ''' remembers the last rule saved.
    ''' </summary>
    Public MustInherit Class _InputDataBase

        Public egm As IEGM
        Public md As ITMemberInfo
        Public logger As LoggingClass
        Public Property wgd As PlaySafe.IWatchGroupListData
        Public PSA As PSA

        Public Property tms As IMemberSession
        Public imsb As IMEMberSessionBuilder3
        Public Asd As MultiSessionStat
        ''' <summary>
        ''' More than one session id in the watch group; Nothing gives False.
        ''' </summary>
        Public ReadOnly Property HasMoreThanOneSession As Boolean
            Get
                If wgd IsNot Nothing Then
                    Return (wgd.SessionIdlist.Count > 1)
                End If
                Return False ' could be multi user but one session
            End Get
        End Property
        Public ReadOnly Property CardedUncarded As PSApp.IsCardedPlay
            Get
                If md Is Nothing Then
                    Return PSApp.IsCardedPlay.uncarded
                Else
                    Return PSApp.IsCardedPlay.Carded
                End If
            End Get
        End Property
        ''' <summary>
        ''' Drops only repeats that follow each other, so ids 5, 5, 7, 5 give 5, 7, 5. Because i
        ''' starts at 0, a first machine with id 0 is skipped too. An empty result falls back to
        ''' this input's own machine.
        ''' </summary>
        Public Function GetNonRepeatEgmlist() As List(Of IEGM)
            Dim w = wgd
            Dim Lreturn As New List(Of IEGM)
            Dim i As Integer
            If w IsNot Nothing Then
                For Each egm In w.GetEgmList
                    If egm.EGM_ID <> i Then
                        Lreturn.Add(egm)
                    End If
                    i = egm.EGM_ID
                Next
            End If
            If Lreturn.Count = 0 Then
                Lreturn.Add(egm)
            End If
            Return Lreturn
        End Function

        ''' <summary>
        ''' Non-member input takes its watch group and multi-session stat from the caller.
        ''' </summary>
        Public Shared Function GetNonMemberInputData(egm As IEGM, wgd As PlaySafe.IWatchGroupListData, asd As MultiSessionStat, logger As LoggingClass) As _InputDataBase
            Return New Input_NonMember(egm, asd) With {
                .wgd = wgd,
                .logger = logger}
        End Function
        ''' <summary>
        ''' Inactive picks the single-session type and any other stat picks the multi-session type;
        ''' in both cases the member session becomes wgd.
        ''' </summary>
        Public Shared Function GetMemberInputData(egm As IEGM, tms As IMemberSession, asd As MultiSessionStat, md As ITMemberInfo, logger As LoggingClass) As _InputDataBase
            Dim w As _InputDataBase
            If asd = MultiSessionStat.Inactive Then
                w = New Input_MemberSession(egm, tms)
            Else
                w = New Input_MemberMultiSession(egm, tms)
            End If
            w.wgd = tms
            w.md = md
            w.logger = logger
            Return w

        End Function
        Protected Sub New(egm As IEGM, asd As MultiSessionStat)
            Me.egm = egm
            Me.Asd = asd
        End Sub
        ''' <summary>
        ''' Cash_In divided by 100, as in CheckfundsIn.
        ''' </summary>
        Public ReadOnly Property Funds_inDec As Double
            Get
                Return CType(wgd, IWatchGroupData).Cash_In / 100
            End Get
        End Property
        ''' <summary>
        ''' Uses the member session's first update, then its card start, then md's card time. The
        ''' 1900 date marks an unset value, and if every source is unset the result is ten minutes
        ''' before now.
        ''' </summary>
        Public Overridable ReadOnly Property StartTimeAtMachine As Date
            Get
                Dim dt As Date = #1/1/1900#
                If tms IsNot Nothing Then
                    dt = tms.FirstUpdateTime
                    If dt = #1/1/1900# Then
                        dt = tms.CardTimeStart
                    End If
                ElseIf md IsNot Nothing Then
                    dt = md.CardTime
                End If
                If dt = #1/1/1900# Then
                    dt = Now.AddMinutes(-10)
                End If
                Return dt
            End Get

        End Property
        Public Overridable ReadOnly Property SessionPKs As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' Uses the last watch-group update, then the card finish of the member session, then md.
        ''' If all are unset it uses now.
        ''' </summary>
        Public Overridable ReadOnly Property EndTimeAtMachine As Date
            Get
                Dim dt As Date = #1/1/1900#
                Dim mss = TryCast(tms, IMemberSessionEx)
                If mss IsNot Nothing Then
                    dt = mss.LastWGDUpdateTime
                End If
                If dt = #1/1/1900# AndAlso tms IsNot Nothing Then
                    dt = tms.CardTimeFinish
                End If
                If dt = #1/1/1900# AndAlso md IsNot Nothing Then
                    dt = md.CardFinishTime
                End If
                If dt = #1/1/1900# Then
                    dt = Now
                End If
                Return dt
            End Get
        End Property
        Public Overridable ReadOnly Property UpdateTime As Date
            Get
                Return Now
            End Get
        End Property
        ''' <summary>
        ''' Uses the watch group's own time at machine when there is one, otherwise end minus start.
        ''' </summary>
        Public Overridable ReadOnly Property tsAtMachine As TimeSpan
            Get
                Dim w = wgd
                If w IsNot Nothing Then
                    Return w.TimeAtMachine
                End If
                Return EndTimeAtMachine - StartTimeAtMachine
            End Get
        End Property

        Public Overridable ReadOnly Property TempMemberSessPKS As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' Example: Cash_In 50000 becomes 500, which meets a MaxFundsIn of 500, so the alert data
        ''' is saved and returned.
        ''' </summary>
        Public Function CheckfundsIn(psa As PSA) As IPSAData
            If CType(wgd, IWatchGroupData).Cash_In / 100 >= psa.MaxFundsIn Then
                Return SavePSAlertData(psa, wgd)

            End If
            Return Nothing
        End Function
        Public ReadOnly Property IWGDL As PlaySafe.IWatchGroupListData
            Get
                Return wgd
            End Get
        End Property
        Protected Overridable Sub setPSAlertData_ID(pk As Long)

        End Sub
        ''' <summary>
        ''' Adds ticketed, electronic and cash funds in. For active multi-session input with
        ''' sessions, a positive PreviousSessionTicketsIn is subtracted: 2000 + 3000 + 5000 - 1000 =
        ''' 9000.
        ''' </summary>
        Public Overridable ReadOnly Property GetNetFundsIn As Long
            Get
                Dim lreturn = CType(wgd, IWatchGroupData).TicketedFundsIn + CType(wgd, IWatchGroupData).ElectronicFundsIn + CType(wgd, IWatchGroupData).Cash_In
                If Asd = MultiSessionStat.Active Then
                    With IWGDL

                        If .SessionIdlist.Count > 0 Then
                            If wgd IsNot Nothing Then
                                Dim prev = wgd.PreviousSessionTicketsIn
                                If prev > 0 Then
                                    lreturn = lreturn - prev
                                End If

                            End If
                        End If
                    End With
                End If

                Return lreturn
            End Get
        End Property
        ''' <summary>
        ''' Zero means not yet computed, so a real ratio of zero is computed again on every read.
        ''' </summary>
        Dim _LossToFundsInRatio As Single = 0

        Public ReadOnly Property LossToFundsInRatio As Single
            Get
                If _LossToFundsInRatio = 0 Then
                    Dim serr As String = ""
                    _LossToFundsInRatio = GetLossToFundsinRatio(NetLoss, serr)
                End If
                Return _LossToFundsInRatio
            End Get
        End Property

        ''' <summary>
        ''' Divides net loss by net funds in. Above 1.5 the result is replaced by 0, above 1 it is
        ''' capped at 1, and zero funds in gives 0. Example: 1200 / 1000 = 1.2, which becomes 1. The
        ''' result is also written to the cache that LossToFundsInRatio reads.
        ''' </summary>
        Friend Overridable Function GetLossToFundsinRatio(netloss As Long, ByRef serr As String) As Single
            If wgd Is Nothing Then
                Return 0.0F
            End If
            Dim netfis = GetNetFundsIn
            If netfis <> 0 Then

                Dim filratio As Single = CSng(netloss / netfis)
                If filratio > 1.5 Then
                    serr = "filratio > 1.5 makes no sense ignore " & filratio
                    _LossToFundsInRatio = 0
                    Return 0 'suspect dodgy data
                ElseIf filratio > 1 Then
                    serr = "filratio " & filratio & " > 1 Use 1.00 "
                    _LossToFundsInRatio = 1
                    Return 1.0F
                Else
                    _LossToFundsInRatio = filratio
                    Return filratio
                End If
            Else
                Return 0
            End If
        End Function
        ''' <summary>
        ''' Records the rule for GetHeaderFooter, fills a PSAlertData row from this snapshot and
        ''' saves it. It then tells the rule's group, using the new key, so the sent state blocks
        ''' repeats. Finally it updates the rule's last data id.
        ''' </summary>
        Public Overridable Function SavePSAlertData(psa As PSA, wgd As IWatchGroupData) As IPSAData
            Me.PSA = psa
            Dim w As New PSAlertData
            With w
                .SetMdEgmData(egm, md)
                .PSAlert_Parent = psa
                .UpdateTime = UpdateTime
                .StartTimeAtMachine = StartTimeAtMachine
                .EndTimeAtMachine = EndTimeAtMachine
                ' Reads the cached ratio, which may come from an earlier call to
                ' GetLossToFundsinRatio.
                .Loss_Percentage = LossToFundsInRatio
                .Turnover = wgd.Turnover
                .Funds_In = GetNetFundsIn
                .GameAndSAPWon = wgd.GameAndSAPWon
                .Funds_Out = wgd.FundsOut
                .WinsMeter = wgd.WinsMeter
                .GamesPlayed = wgd.GamesPlayed
                .Funds_Out = wgd.FundsOut
                .LastWatchGroupData_ID = LastWatchGroupData_ID
                .SessionPKs = SessionPKs
                .TotalTimatMachineSeconds = tsAtMachine.TotalSeconds
                .TempMemberSessPKS = TempMemberSessPKS
                If IWGDL IsNot Nothing Then
                    .LastMeterData_ID = IWGDL.LastMeterData_ID
                End If
                .SaveMe()
                ' PrimaryKey exists only after SaveMe, which is why the group is told after
                ' saving.
                psa.AlertGroup.AddAlertSent(Me, psa, .PrimaryKey)
                PSAlertDataSv.Inst.UpdateLastWdataId(psa.PrimaryKey)

            End With
            Return w
        End Function
        ''' <summary>
        ''' Turnover minus game and SAP wins minus the watch group's net cash out.
        ''' </summary>
        Public ReadOnly Property NetLoss As Long
            Get
                Dim w = wgd
                If w IsNot Nothing Then
                    Return CType(wgd, IWatchGroupData).Turnover - CType(wgd, IWatchGroupData).GameAndSAPWon - w.NetCashOut
                End If
                Return CType(wgd, IWatchGroupData).Turnover - CType(wgd, IWatchGroupData).GameAndSAPWon
            End Get

        End Property
        Public Overridable ReadOnly Property LastWatchGroupData_ID As Long
            Get
                Dim w = wgd
                If w IsNot Nothing Then
                    Return w.LastWatchGroupData_ID
                End If
                Return 0
            End Get

        End Property
        Public Function CheckTimeIsUpatMachine(psa As PSA) As IPSAData

            ' Example: 125 minutes at the machine against a MaxMinutesAtMachine of 120 saves and
            ' returns alert data.
            If tsAtMachine.TotalMinutes >= psa.MaxMinutesAtMachine Then
                Return SavePSAlertData(psa, wgd)
            Else
                Return Nothing
            End If
        End Function
        ''' <summary>
        ''' Relies on PSA as set by the last SavePSAlertData; before any save it returns Nothing.
        ''' </summary>
        Public Function GetHeaderFooter(egm As IEGM, meminfo As IMemberInfo, contype As OutputTypes, ai As PSAlertBuilder._InputDataBase) As IHeaderFooter
            If PSA IsNot Nothing Then
                Return PSA.GetHeaderFooter(egm, meminfo, contype, ai)
            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' Every condition must hold: net loss strictly above the minimum, a ratio capped at 1 at
        ''' or above its threshold, minutes at or above the maximum, and games played strictly above
        ''' the threshold. Example: a loss of 600 over a minimum of 500, ratio 0.8 against 0.7, 130
        ''' minutes against 120, and 90 games against 50 all pass.
        ''' </summary>
        Public Function CheckLossRatio(psa As PSA) As IPSAData
            Dim serr As String = ""
            Dim w = NetLoss
            If w > psa.MinLossAmountThreshold Then '  test against rule minnetloss )
                Dim lossrat = GetLossToFundsinRatio(w, serr)
                lossrat = Math.Min(1, lossrat)  ' should not happen 
                If lossrat >= psa.LossToFundsInRatioThreshold Then
                    If tsAtMachine.TotalMinutes >= psa.MaxMinutesAtMachine Then
                        If CType(wgd, IWatchGroupData).GamesPlayed > psa.GamesPlayedThreshold Then
                            Return SavePSAlertData(psa, wgd)
                        End If
                    End If
                End If

            Else
                Return Nothing
            End If

        End Function
    End Class
    ''' <summary>
    ''' Input for non-member play; times, the last data id, session keys and time at machine all
    ''' come from the watch-group list.
    ''' </summary>
    Public Class Input_NonMember
        Inherits _InputDataBase

        Public Sub New(egm As IEGM, asd As MultiSessionStat)
            MyBase.New(egm, asd)

        End Sub
        Public ReadOnly Property WgList As PlaySafe.IWatchGroupListData
            Get
                Return wgd
            End Get
        End Property

        Public Overrides ReadOnly Property StartTimeAtMachine As Date
            Get
                Return WgList.FirstUpdateTime
            End Get
        End Property
        Public Overrides ReadOnly Property EndTimeAtMachine As Date
            Get
                Return WgList.LastUpdateTime
            End Get
        End Property
        Public Overrides ReadOnly Property LastWatchGroupData_ID As Long
            Get
                Return WgList.LastWatchGroupData_ID
            End Get
        End Property
        Public Overrides ReadOnly Property SessionPKs As String
            Get
                Return WgList.SessionIDs
            End Get
        End Property
        Public Overrides ReadOnly Property tsAtMachine As TimeSpan
            Get
                Return WgList.TimeAtMachine
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Input for a member playing across several sessions. When wgd also implements
    ''' ISessionWithStartEnd, times and funds come from its combined session data; Asd is always
    ''' Active.
    ''' </summary>
    Public Class Input_MemberMultiSession
        Inherits _InputDataBase

        Public Sub New(egm As IEGM, tms As IMemberSession)
            MyBase.New(egm, MultiSessionStat.Active)
            Me.tms = tms
        End Sub
        Protected ReadOnly Property WGED As ISessionWithStartEnd
            Get
                Return TryCast(wgd, ISessionWithStartEnd)
            End Get
        End Property
        ''' <summary>
        ''' The combined sessions when available, otherwise just the member session.
        ''' </summary>
        Protected Overridable ReadOnly Property FinalSessList As List(Of ISessionWithStartEnd)
            Get
                Dim w = WGED
                If w IsNot Nothing Then
                    Return w.FinalSessList
                Else
                    Return New List(Of ISessionWithStartEnd) From {tms}
                End If
            End Get
        End Property
        ''' <summary>
        ''' Adds each session's card start up to its last update, so gaps between sessions are not
        ''' counted: 30 minutes plus 45 minutes gives 75. Without combined data the result is a zero
        ''' TimeSpan.
        ''' </summary>
        Public Overrides ReadOnly Property tsAtMachine As TimeSpan
            Get
                If WGED IsNot Nothing Then ' for the moment we can get start and end of session time
                    Dim ts As TimeSpan
                    For Each item In FinalSessList
                        ts = ts + (item.LastWGDUpdateTime - item.CardTimeStart)
                    Next
                    Return ts
                End If

            End Get
        End Property


        ''' <summary>
        ''' Uses TotalFundsIn from the combined sessions. Otherwise it adds the three funds-in
        ''' meters without the previous-ticket subtraction that the base applies.
        ''' </summary>
        Public Overrides ReadOnly Property GetNetFundsIn As Long
            Get
                Dim z = MyBase.GetNetFundsIn
                Dim w = WGED 'wgd is for all sessions
                If w IsNot Nothing Then
                    Return w.TotalFundsIn
                End If
                Return CType(wgd, IWatchGroupData).TicketedFundsIn + CType(wgd, IWatchGroupData).ElectronicFundsIn + CType(wgd, IWatchGroupData).Cash_In


            End Get
        End Property

        Public Overrides ReadOnly Property StartTimeAtMachine As Date
            Get
                Return WGED.CardTimeStart
            End Get
        End Property

        Public Overrides ReadOnly Property EndTimeAtMachine As Date
            Get
                Return WGED.CardTimeFinish
            End Get
        End Property
        ''' <summary>
        ''' Joins the nonzero member session ids with commas, for example "12,15"; it is empty when
        ''' none are set.
        ''' </summary>
        Public Overrides ReadOnly Property TempMemberSessPKS As String
            Get
                Dim s = ""
                For Each item In FinalSessList
                    If item.MemberSession_ID <> 0 Then
                        If s = "" Then
                            s = item.MemberSession_ID
                        Else
                            s = s & "," & item.MemberSession_ID
                        End If
                    End If
                Next
                Return s
            End Get
        End Property
        ''' <summary>
        ''' Writes the alert data key onto the combined session object; this needs wgd to implement
        ''' ISessionWithStartEnd.
        ''' </summary>
        Protected Overrides Sub setPSAlertData_ID(pk As Long)
            WGED.PSAlertData_ID = pk
        End Sub
    End Class
#End Region
End Class
