' Collects per-session gaming records and alerts into chains of linked session nodes, then reports
' totals, times, IDs and machine lists over one session or a whole chain. Each node points to an
' earlier session through _prevsessad and to a later one through _nextsad. FirstAd walks back to
' the earliest node, and most list and total helpers then recurse forward through _nextsad, so
' their results run from earliest to latest. TempSData2 and TempAllsData2 build their chain with
' BuildPrevious and BuildFromDatabase, while TempSessionAd, TempAllsessionData and SessionAd build
' theirs from their constructors through GetSession or GetSessionFromDB and GetpreviousSessions.
' Amounts are held as Long in hundredths, the Dec properties convert them by 100, and
' FindLinkedfunds lets chain totals drop ticket amounts that leave one session and reappear as
' ticket-ins in the next.
Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions, SULogic.FileClient.IGrandParent, UpgraderApp.Registration.IRegGrandparent

    Partial Public Class Overriders
        Partial Public Class Temp


            ''' <summary>
            ''' Groups the temporary-session chain types; TempSData2.MD reads member info only from
            ''' sessions that are TSSLogic instances, the base type of this class.
            ''' </summary>
            Public Class TSessDirLogic
                Inherits TSSLogic

                ''' <summary>
                ''' Accumulator for ISessionTotalsEX results. Sesstotals of TempAllsData2 creates
                ''' one, marks it multisession and feeds it every record of the chain through
                ''' AddToTotals. The properties here only convert or compare the inherited Long
                ''' totals.
                ''' </summary>
                Public Class AllSessionResults
                    Inherits PMMachineInfoHandler.EGMHolder.SessionHandler.SessionTotals
                    Implements NMPApp.ISessionTotalsEX


                    ''' <summary>
                    ''' Keeps the machine logic only for CashOutReceivedOrDormant; no totals are
                    ''' read from it.
                    ''' </summary>
                    Sub New(pm As PMSLogic)
                        _pm = pm
                    End Sub
                    Private _lst As New List(Of DAL.OBJ.TempWGDataDirect)
                    Private ReadOnly _pm As PMSLogic
                    ReadOnly Property CashOutReceivedOrDormant As Boolean Implements NMPApp.ISessionTotalsEX.CashOutReceivedOrDormant
                        Get
                            ' A missing PMSLogic reads as False, so totals built without one still
                            ' answer.
                            If _pm Is Nothing Then Return False
                            Return _pm.CashOutReceivedOrDormant
                        End Get
                    End Property
                    ''' <summary>
                    ''' Adds both win counters in currency units; GameAndSAPWon 1250 and WinsMeter
                    ''' 300 give 12.5 + 3.0 = 15.5.
                    ''' </summary>
                    ReadOnly Property TotalWinsDec As Double Implements NMPApp.ISessionTotalsEX.TotalWinsDec
                        Get
                            Return GameAndSAPWonDec + WinsMeterDec
                        End Get
                    End Property
                    ''' <summary>
                    ''' Currency view of the Long FundsOut. The getter divides by 100; the setter
                    ''' multiplies by 100 and stores the product as a Long, so any fraction left
                    ''' after multiplying is rounded away. For example, 12.34 is stored as 1234.
                    ''' </summary>
                    Property FundsOutDec As Double Implements NMPApp.ISessionTotalsEX.FundsOutDec
                        Get
                            Return FundsOut / 100
                        End Get
                        Set(value As Double)
                            FundsOut = value * 100
                        End Set
                    End Property
                    ''' <summary>
                    ''' Unlike TotalWinsDec, this stays in raw units and leaves WinsMeter out, so it
                    ''' equals TotalWinsDec * 100 only when WinsMeter is zero.
                    ''' </summary>
                    ReadOnly Property TotalWins As Long Implements NMPApp.ISessionTotalsEX.TotalWins
                        Get
                            Return GameAndSAPWon
                        End Get
                    End Property
                    ''' <summary>
                    ''' Sums all three inflows after converting each from hundredths; Cash_In 1000,
                    ''' ElectronicFundsIn 500 and TicketedFundsIn 250 give 10 + 5 + 2.5 = 17.5.
                    ''' </summary>
                    ReadOnly Property AllFundsInDec As Double Implements NMPApp.ISessionTotalsEX.AllFundsInDec
                        Get
                            Return FundsinDec + (ElectronicFundsIn / 100) + (TicketedFundsIn / 100)
                        End Get
                    End Property
                    ''' <summary>
                    ''' Same hundredths conversion as FundsOutDec, applied to Turnover; assigning
                    ''' 40.5 stores 4050.
                    ''' </summary>
                    Property TurnoverDec As Double Implements NMPApp.ISessionTotalsEX.TurnoverDec
                        Get
                            Return Turnover / 100
                        End Get
                        Set(value As Double)
                            Turnover = value * 100
                        End Set
                    End Property
                    ''' <summary>
                    ''' Covers Cash_In only; AllFundsInDec is the property that also adds the
                    ''' electronic and ticketed inflows.
                    ''' </summary>
                    Property FundsinDec As Double Implements NMPApp.ISessionTotalsEX.FundsinDec
                        Get
                            Return Cash_In / 100
                        End Get
                        Set(value As Double)
                            Cash_In = value * 100
                        End Set
                    End Property
                    Property WinsMeterDec As Double Implements NMPApp.ISessionTotalsEX.WinsMeterDec
                        Get
                            Return WinsMeter / 100
                        End Get
                        Set(value As Double)
                            WinsMeter = value * 100
                        End Set
                    End Property
                    Property GameAndSAPWonDec As Double Implements NMPApp.ISessionTotalsEX.GameAndSAPWonDec
                        Get
                            Return GameAndSAPWon / 100
                        End Get
                        Set(value As Double)
                            GameAndSAPWon = value * 100
                        End Set
                    End Property
                    ''' <summary>
                    ''' Ratio of turnover to all funds in, taken in raw units so the factor of 100
                    ''' cancels; Turnover 4000 over 1000 + 500 + 500 gives 2.0. A zero sum returns
                    ''' -1 as a marker, so callers must not read -1 as a ratio.
                    ''' </summary>
                    ReadOnly Property TurnoverToFundsIn As Double Implements NMPApp.ISessionTotalsEX.TurnoverToFundsIn
                        Get
                            Dim sum = Cash_In + ElectronicFundsIn + TicketedFundsIn
                            ' The Long is tested as a Boolean, so any nonzero sum, including a
                            ' negative one, takes the division branch.
                            If sum Then
                                Return Turnover / sum
                            Else
                                Return -1
                            End If
                        End Get
                    End Property
                    ''' <summary>
                    ''' Relative distance between funds out and cash in, 0 when they match; Cash_In
                    ''' 1000 with FundsOut 900 or 1100 gives 0.1 either way. Only Cash_In serves as
                    ''' the base here, not the electronic or ticketed funds, and a Cash_In of zero
                    ''' or below returns -1.
                    ''' </summary>
                    ReadOnly Property FundOutToInProximity As Double Implements NMPApp.ISessionTotalsEX.FundOutToInProximity
                        Get
                            If Cash_In > 0 Then

                                Return Math.Abs(FundsOut - Cash_In) / Cash_In
                            Else
                                Return -1
                            End If
                        End Get
                    End Property

                    ''' <summary>
                    ''' Average stake per game in currency units; Turnover 5000 over 25 games gives
                    ''' 50 / 25 = 2.0. With no games played it returns 0 rather than the -1 the two
                    ''' ratios above use.
                    ''' </summary>
                    ReadOnly Property TurnoverToGPDec As Double Implements NMPApp.ISessionTotalsEX.TurnoverToGPDec
                        Get
                            Dim gp = GamesPlayed
                            If gp Then
                                Return TurnoverDec / gp
                            Else
                                Return 0
                            End If
                        End Get
                    End Property

                    ''' <summary>
                    ''' Set by the creator; Sesstotals of TempAllsData2 sets it to True even when
                    ''' the chain holds a single session.
                    ''' </summary>
                    Property IsMultisession As Boolean Implements NMPApp.ISessionTotalsEX.IsMultisession
                    Property Session_ID As Long Implements NMPApp.ISessionTotalsEX.Session_ID

                    ReadOnly Property MatchedTicketsOutDec As Double Implements NMPApp.ISessionTotalsEX.MatchedTicketsOutDec
                        Get
                            Return 0
                        End Get
                    End Property
                    ''' <summary>
                    ''' Returns FundsOut as totalled. No ticket-linking reduction is applied in this
                    ''' class, unlike TempAllsessionData after AddsessionTotals.
                    ''' </summary>
                    ReadOnly Property NetFundsOut As Long Implements NMPApp.ISessionTotalsEX.NetFundsOut
                        Get
                            Return FundsOut
                        End Get
                    End Property
                    ''' <summary>
                    ''' The last positive TicketsOut of the records added; 0 when none.
                    ''' </summary>
                    ReadOnly Property LastTicketedFundsOut As Long Implements NMPApp.ISessionTotalsEX.LastTicketedFundsOut
                        Get
                            Dim r As Long = 0
                            For Each wgd In _lst
                                If wgd.TicketsOut > 0 Then r = wgd.TicketsOut
                            Next
                            Return r
                        End Get
                    End Property
                End Class

                Partial Public Class TempAllsData2
                    Inherits TempSData2
                    Implements PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData, NMPApp.PlaySafe.IWatchGroupListData


                    ''' <summary>
                    ''' Overridden only to tie the base MD to IAllSessionData.MD.
                    ''' </summary>
                    Public Overrides ReadOnly Property MD As NMPApp.IMemberInfo Implements PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData.MD
                        Get
                            Return MyBase.MD
                        End Get
                    End Property
                    ''' <summary>
                    ''' Builds a detached copy covering only this node. The copy shares _session and
                    ''' _pm but has no earlier or later nodes, and each of this node's records goes
                    ''' through AddWgd, so its totals are rebuilt from those records alone. On a
                    ''' chain of three sessions, calling it on the latest totals just the latest
                    ''' session, and the copy's IsMultiSession is False.
                    ''' </summary>
                    Public Function GetOneSessiontotal() As PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData Implements PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData.GetOneSessiontotal

                        Dim tsat As New TempAllsData2(_session, _pm)
                        For Each wgd In _lst
                            tsat.AddWgd(wgd)
                        Next
                        Return tsat

                    End Function
                    ''' <summary>
                    ''' First reloads this node's alerts from the store by SessionId, replacing
                    ''' whatever _lstad held, then asks the earliest node to scan forward; the other
                    ''' nodes keep the alerts BuildFromDatabase loaded. A match is any alert whose
                    ''' Severity is at or above sev, so sev acts as a threshold.
                    ''' </summary>
                    Public Function ContainsSeverity(sev As NMPApp.AlertdataReportSeverity) As Boolean Implements PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData.ContainsSeverity
                        _lstad = DAL.Serv.AlertDataSv.Inst.ZGgetBySession(SessionId)
                        If FirstAd.Severityfound(sev) Then Return True Else Return False
                    End Function


                    ''' <summary>
                    ''' One entry per record, not per session, gathered from the earliest node
                    ''' forward; a session with five records contributes its ID five times.
                    ''' </summary>
                    Public Function SessionIdlist() As List(Of Long) Implements NMPApp.PlaySafe.IWatchGroupListData.SessionIdlist
                        Return FirstAd.GetSessionList()
                    End Function

                    ''' <summary>
                    ''' Returns a fresh AllSessionResults on every read, summing every record of
                    ''' every node from the earliest forward. Nothing is cached, so each read
                    ''' repeats the walk. IsMultisession is forced to True whatever the chain
                    ''' length, and carried-over ticket amounts are not removed here, unlike in
                    ''' TempAllsessionData.AddsessionTotals.
                    ''' </summary>
                    ReadOnly Property Sesstotals As NMPApp.ISessionTotalsEX Implements PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData.Sesstotals
                        Get
                            Dim _tsat As New AllSessionResults(_pm)
                            _tsat.IsMultisession = True
                            Dim ffa = FirstAd
                            For Each sdi In ffa.GetwgList()
                                _tsat.AddToTotals(sdi)
                            Next

                            Return _tsat
                        End Get
                    End Property

                    ''' <summary>
                    ''' True as soon as an earlier node exists, even one without records;
                    ''' HasPrevioussession also requires the earlier node to hold records.
                    ''' </summary>
                    ReadOnly Property IsMultiSession As Boolean Implements PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData.IsMultiSession
                        Get
                            Return _prevsessad IsNot Nothing
                        End Get
                    End Property
                    ''' <summary>
                    ''' Counts this node plus every earlier one; later nodes reached through
                    ''' _nextsad are not counted, so on a chain A, B, C it returns 3 from C but 2
                    ''' from B.
                    ''' </summary>
                    ReadOnly Property SessionCount As Integer Implements PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData.SessionCount
                        Get
                            Dim cnt As Integer = 1
                            Dim sd = _prevsessad
                            Do Until sd Is Nothing
                                cnt += 1
                                sd = sd._prevsessad
                            Loop
                            Return cnt
                        End Get
                    End Property
                    ReadOnly Property PM As PMSLogic Implements PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData.PM
                        Get
                            Return _pm
                        End Get
                    End Property
                    ''' <summary>
                    ''' 0 when no session object was supplied; otherwise the constructing session's
                    ''' ID, which can differ from Session_ID below, since that one is read from the
                    ''' last record.
                    ''' </summary>
                    ReadOnly Property SessionId As Long Implements PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData.SessionId
                        Get
                            If _session Is Nothing Then Return 0
                            Return _session.Session_ID
                        End Get
                    End Property
                    ''' <summary>
                    ''' Distinct machine IDs across the chain, taken only from the first record of
                    ''' each node; a machine that appears only in a later record of a session is not
                    ''' listed.
                    ''' </summary>
                    ReadOnly Property EgMList As List(Of Integer) Implements PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData.EgMList
                        Get
                            Dim rv As New List(Of Integer)
                            FirstAd.AddToEGMList(rv)
                            Return rv
                        End Get
                    End Property
                    ''' <summary>
                    ''' Private because it only exposes the base HasMemberData through
                    ''' IAllSessionData, whose member name differs in case.
                    ''' </summary>
                    Private ReadOnly Property HasMemberDataAll As Boolean Implements PMMachineInfoHandler.EGMHolder.SessionHandler.IAllSessionData.HasmemberData
                        Get
                            Return MyBase.HasMemberData
                        End Get
                    End Property
                    ''' <summary>
                    ''' Time of the earliest session's first record. FirstAd returns at least Me,
                    ''' and an empty record list yields the 1/1/1900 fallback from
                    ''' FirstUpdateTimeLst.
                    ''' </summary>
                    ReadOnly Property FirstUpdateTime As Date Implements NMPApp.PlaySafe.IWatchGroupListData.FirstUpdateTime
                        Get
                            Dim fsd = FirstAd
                            If fsd IsNot Nothing Then
                                Return fsd.FirstUpdateTimeLst
                            Else
                                Return #1/1/1900#
                            End If
                        End Get
                    End Property
                    ''' <summary>
                    ''' Private bridge that exposes the base LastWatchGroupData_ID, from this node's
                    ''' last record, through IWatchGroupListData.
                    ''' </summary>
                    Private ReadOnly Property ListLastWatchGroupData_ID As Long Implements NMPApp.PlaySafe.IWatchGroupListData.LastWatchGroupData_ID
                        Get
                            Return MyBase.LastWatchGroupData_ID
                        End Get
                    End Property
                    ReadOnly Property SessionIDs As String Implements NMPApp.PlaySafe.IWatchGroupListData.SessionIDs
                        Get
                            Dim ffa = FirstAd
                            Dim str As String = ""
                            ffa.AddToSessionIdstring(str)
                            Return str
                        End Get
                    End Property
                    ''' <summary>
                    ''' Reads only this node's records, not the chain, and uses
                    ''' CR.DateFMT.DATENOTSET as its empty marker, whereas FirstUpdateTime and
                    ''' UpdateTime fall back to 1/1/1900.
                    ''' </summary>
                    ReadOnly Property LastUpdateTime As Date Implements NMPApp.PlaySafe.IWatchGroupListData.LastUpdateTime
                        Get
                            If _lst.Count > 0 Then
                                Return _lst.Last.UpdateTime
                            Else
                                Return CR.DateFMT.DATENOTSET
                            End If
                        End Get
                    End Property
                    ''' <summary>
                    ''' Sums the first-to-last record span of each node from the earliest forward;
                    ''' gaps between sessions are not counted. Records at 10:00 and 10:30 in one
                    ''' session and 10:45 and 11:00 in the next give 30 + 15 = 45 minutes, not 60.
                    ''' </summary>
                    ReadOnly Property TimeAtMachine As TimeSpan Implements NMPApp.PlaySafe.IWatchGroupListData.TimeAtMachine
                        Get
                            Dim ts As New TimeSpan
                            FirstAd.AddTimeTotals(ts)
                            Return ts
                        End Get
                    End Property
                    ''' <summary>
                    ''' Reads the last record of this node only; the setter discards its value, so
                    ''' the time always comes from the records.
                    ''' </summary>
                    Property UpdateTime As Date Implements NMPApp.PlaySafe.IWatchGroupListData.UpdateTime
                        Get
                            Dim tm = LastTempWGDataDirecta
                            If tm IsNot Nothing Then
                                Return tm.UpdateTime
                            Else
                                Return #1/1/1900#
                            End If
                        End Get
                        Set(value As Date)

                        End Set
                    End Property
                    Property Message_ID As Long Implements NMPApp.PlaySafe.IWatchGroupListData.Message_ID
                    ''' <summary>
                    ''' Overrides the base, which reads the first record, to report the last
                    ''' record's ResetNo; it is 0 when this node has no records, and writes are
                    ''' ignored.
                    ''' </summary>
                    Public Overrides Property ResetNo As Long Implements NMPApp.PlaySafe.IWatchGroupListData.ResetNo
                        Get
                            If LastTempWGDataDirecta IsNot Nothing Then
                                Return LastTempWGDataDirecta.ResetNo
                            Else
                                Return 0
                            End If
                        End Get
                        Set(value As Long)

                        End Set
                    End Property
                    ''' <summary>
                    ''' Replaces the session-based Session_ID with the last record's Session_ID, so
                    ''' it is 0 for a node with no records even when _session is set; SessionId
                    ''' above still reads _session.
                    ''' </summary>
                    Public Overrides Property Session_ID As Long Implements NMPApp.PlaySafe.IWatchGroupListData.Session_ID
                        Get
                            If LastTempWGDataDirecta IsNot Nothing Then
                                Return LastTempWGDataDirecta.Session_ID
                            Else
                                Return 0
                            End If
                        End Get
                        Set(value As Long)

                        End Set
                    End Property
                    ''' <summary>
                    ''' Cashable of the last record, or 0 without records; as with the other
                    ''' watch-group fields, assignments are dropped.
                    ''' </summary>
                    Property Cashable As Long Implements NMPApp.PlaySafe.IWatchGroupListData.Cashable
                        Get
                            If LastTempWGDataDirecta IsNot Nothing Then
                                Return LastTempWGDataDirecta.Cashable
                            Else
                                Return 0
                            End If
                        End Get
                        Set(value As Long)

                        End Set
                    End Property
                    ''' <summary>
                    ''' Always 0, as is LastMeterData_ID below; neither is derived from the records.
                    ''' </summary>
                    ReadOnly Property NetCashOut As Long Implements NMPApp.PlaySafe.IWatchGroupListData.NetCashOut
                        Get
                            Return 0
                        End Get
                    End Property
                    Property LastMeterData_ID As Long Implements NMPApp.PlaySafe.IWatchGroupListData.LastMeterData_ID
                        Get
                            Return 0
                        End Get
                        Set(value As Long)
                        End Set
                    End Property
                    ''' <summary>
                    ''' One entry per node from the earliest forward, using each node's EGM_ID: the
                    ''' machine of its first record, or 0 when it has none. IDs for which
                    ''' SI._EgmPkGetter.Getegm returns Nothing are skipped. Repeats are kept, so two
                    ''' sessions on the same machine list it twice, unlike EgMList.
                    ''' </summary>
                    Public Function GetEgmList() As List(Of NMPApp.PlaySafe.IEGM) Implements NMPApp.PlaySafe.IWatchGroupListData.GetEgmList
                        Dim rv As New List(Of NMPApp.PlaySafe.IEGM)
                        Dim cur = FirstAd
                        Do Until cur Is Nothing
                            Dim egm = SI._EgmPkGetter.Getegm(cur.EGM_ID)
                            If egm IsNot Nothing Then rv.Add(egm)
                            cur = cur._nextsad
                        Loop
                        Return rv
                    End Function

                    ''' <summary>
                    ''' Tickets in of a later session in the chain that match a funds-out of the session
                    ''' before it (equal amounts), i.e. money carried over by ticket.
                    ''' </summary>
                    ReadOnly Property PreviousSessionTicketsIn As Long Implements NMPApp.PlaySafe.IWatchGroupListData.PreviousSessionTicketsIn
                        Get
                            ' Every qualifying record counts. Unlike FindLinkedfunds, which stops
                            ' at the first match per pair, two records each with TicketedFundsIn
                            ' 5000 against an earlier FundsOut of 5000 add 10000. The earliest
                            ' node adds nothing because it has no earlier session.
                            Dim r As Long = 0
                            Dim cur = FirstAd
                            Do Until cur Is Nothing
                                If cur._prevsessad IsNot Nothing Then
                                    For Each wgd In cur._lst
                                        ' Exists scans the earlier node's records for an exact
                                        ' FundsOut match; the > 0 test comes first, so zero
                                        ' ticket-ins are never matched against zero funds-out
                                        ' records.
                                        If wgd.TicketedFundsIn > 0 AndAlso cur._prevsessad._lst.Exists(Function(p) p.FundsOut = wgd.TicketedFundsIn) Then
                                            r += wgd.TicketedFundsIn
                                        End If
                                    Next
                                End If
                                cur = cur._nextsad
                            Loop
                            Return r
                        End Get
                    End Property

                    ''' <summary>
                    ''' Index 0 marks the current session and starts the depth count that
                    ''' BuildFromDatabase uses. No later node is linked; call BuildPrevious to
                    ''' attach earlier sessions.
                    ''' </summary>
                    Sub New(currentsession As DAL.OBJ.TempSesDirect, pm As PMSLogic)
                        MyBase.New(currentsession, 0)
                        _pm = pm
                    End Sub
                    ''' <summary>
                    ''' Same test as IsMultiSession: any earlier node, with or without records.
                    ''' </summary>
                    ReadOnly Property HasMoreThanOneSession As Boolean
                        Get
                            Return Not (_prevsessad Is Nothing)
                        End Get
                    End Property
                    ''' <summary>
                    ''' Chooses which nodes and machines go to SessionTotalBuilder. CurrentOnly
                    ''' passes just this node and its own machine; any other setting passes every
                    ''' node from the earliest forward together with GetEgmList. The setting itself
                    ''' is passed on as well, so the builder still sees which case applied.
                    ''' </summary>
                    Public Function GetallAllSessionTotalResults(Optional als As NMPApp.MultiSessionStat = NMPApp.MultiSessionStat.Any) As AllSessionTotalResults

                        Dim lst As New List(Of TempSData2)

                        Dim cur = FirstAd
                        Dim lstegm As List(Of NMPApp.PlaySafe.IEGM)
                        If als = NMPApp.MultiSessionStat.CurrentOnly Then
                            lst.Add(Me)
                            lstegm = New List(Of NMPApp.PlaySafe.IEGM)
                            Dim egm = SI._EgmPkGetter.Getegm(EGM_ID)
                            ' An unresolved machine leaves the list empty rather than adding
                            ' Nothing.
                            If egm IsNot Nothing Then lstegm.Add(egm)
                        Else
                            lstegm = GetEgmList()
                            ' The walk runs to the last node reachable through _nextsad, so it
                            ' covers nodes after Me as well as before.
                            Do Until cur Is Nothing
                                lst.Add(cur)
                                cur = cur._nextsad
                            Loop
                        End If
                        Return SessionTotalBuilder.Inst.GetTotalsFromList(lst, lstegm, als)

                    End Function

                    ''' <summary>
                    ''' Builds a one-line diagnostic of the raw Long totals, in hundredths, plus the
                    ''' last record's Cashable.
                    ''' </summary>
                    Public Overrides Function ToString() As String
                        Dim s As String = "Cash in " & Cash_In & " Funds Out " & FundsOut
                        s &= " Ticket in " & TicketedFundsIn
                        s &= "  Turnover " & Turnover & " GameAndSAPWon " & GameAndSAPWon
                        s &= "  Games Played " & GamesPlayed
                        s &= " Cashable " & Cashable
                        Return s
                    End Function
                End Class

                Partial Public Class TempSData2
                    Inherits PMMachineInfoHandler.EGMHolder.SessionHandler.SessionTotals


                    Implements NMPApp.ISessionWithStartEnd

                    ''' <summary>
                    ''' LastWatchGroupData_ID of the last record, or 0 when the node has none;
                    ''' assignments are ignored.
                    ''' </summary>
                    Overridable Property LastWatchGroupData_ID As Long Implements NMPApp.ISessionWithStartEnd.LastWatchGroupData_ID
                        Get
                            If _lst.Count > 0 Then
                                Return _lst.Last.WatchGroupData_ID
                            Else
                                Return 0
                            End If
                        End Get
                        Set(value As Long)

                        End Set
                    End Property
                    ''' <summary>
                    ''' Appends this node's records to lst, creating the list when Nothing, then
                    ''' passes the same list to the next node, so one list collects this node and
                    ''' every later one in order. Started from FirstAd it covers the whole chain;
                    ''' started from a middle node it leaves out the earlier sessions.
                    ''' </summary>
                    Public Overridable Function AddWGDToList(Optional lst As List(Of DAL.OBJ.TempWGDataDirect) = Nothing) As List(Of DAL.OBJ.TempWGDataDirect)
                        If lst Is Nothing Then lst = New List(Of DAL.OBJ.TempWGDataDirect)
                        For Each ad In _lst
                            lst.Add(ad)
                        Next
                        If _nextsad IsNot Nothing Then
                            Return _nextsad.AddWGDToList(lst)
                        Else
                            Return lst
                        End If
                    End Function

                    ''' <summary>
                    ''' Shadows rather than overrides, so code holding a base SessionTotals
                    ''' reference reads the base member. Through ISessionWithStartEnd or a
                    ''' TempSData2 reference it gives the first record's time, or 1/1/1900 when
                    ''' there are no records.
                    ''' </summary>
                    Shadows Property CardTimeStart As Date Implements NMPApp.ISessionWithStartEnd.CardTimeStart
                        Get


                            If _lst.Count > 0 Then
                                Return _lst(0).UpdateTime
                            Else
                                Return #1/1/1900#
                            End If
                        End Get
                        Set(value As Date)

                        End Set
                    End Property
                    ''' <summary>
                    ''' Last record's time by list position, not by comparing timestamps; the setter
                    ''' ignores its value.
                    ''' </summary>
                    Shadows Property CardTimeFinish As Date Implements NMPApp.ISessionWithStartEnd.CardTimeFinish
                        Get
                            If _lst.Count > 0 Then
                                Return _lst.Last.UpdateTime
                            Else
                                Return #1/1/1900#
                            End If
                        End Get
                        Set(value As Date)

                        End Set
                    End Property

                    Private _TotalFundsIn As Long
                    Property TotalFundsIn As Long Implements NMPApp.ISessionWithStartEnd.TotalFundsIn
                        Get
                            Return _TotalFundsIn
                        End Get
                        Set(value As Long)
                            _TotalFundsIn = value
                        End Set
                    End Property
                    Property PSAlertData_ID As Long Implements NMPApp.ISessionWithStartEnd.PSAlertData_ID
                    ''' <summary>
                    ''' Starts as an empty list, so callers can add to it without a Nothing check.
                    ''' </summary>
                    Property FinalSessList As List(Of NMPApp.ISessionWithStartEnd) = New List(Of NMPApp.ISessionWithStartEnd) Implements NMPApp.ISessionWithStartEnd.FinalSessList


                    ''' <summary>
                    ''' 0 when no session object was given; the value comes from _session, not from
                    ''' the records.
                    ''' </summary>
                    Overridable Property Session_ID As Long Implements NMPApp.ISessionWithStartEnd.Session_ID
                        Get
                            If _session Is Nothing Then
                                Return 0
                            End If
                            Return _session.Session_ID
                        End Get
                        Set(value As Long)

                        End Set
                    End Property


                    ''' <summary>
                    ''' First record's ResetNo. With no records the getter ends without a Return,
                    ''' and VB then yields the Long default, 0. Overridable, so TempAllsData2 can
                    ''' switch it to the last record.
                    ''' </summary>
                    Overridable Shadows Property ResetNo As Long Implements NMPApp.ISessionWithStartEnd.ResetNo
                        Get
                            If _lst.Count > 0 Then
                                Return _lst(0).ResetNo
                            End If
                        End Get
                        Set(value As Long)

                        End Set
                    End Property
                    ''' <summary>
                    ''' First record's MemberSession_ID, or 0 through the implicit default when the
                    ''' node has no records.
                    ''' </summary>
                    Shadows Property MemberSession_ID As Long Implements NMPApp.ISessionWithStartEnd.MemberSession_ID
                        Get
                            If _lst.Count > 0 Then
                                Return _lst(0).MemberSession_ID
                            End If
                        End Get
                        Set(value As Long)

                        End Set
                    End Property
                    ''' <summary>
                    ''' Last record's time. With no records the getter falls through and returns the
                    ''' Date default, 1/1/0001, not the 1/1/1900 that CardTimeFinish uses.
                    ''' </summary>
                    Shadows Property LastWGDUpdateTime As Date Implements NMPApp.ISessionWithStartEnd.LastWGDUpdateTime
                        Get
                            If _lst.Count > 0 Then
                                Return _lst.Last.UpdateTime
                            End If
                        End Get
                        Set(value As Date)

                        End Set
                    End Property

                    Property TimedOutLowCashable As Boolean Implements NMPApp.ISessionWithStartEnd.TimedOutLowCashable
                    ''' <summary>
                    ''' Checks this node's alerts, then each later node in turn, returning True at
                    ''' the first alert at or above sev. Called on FirstAd it scans the whole chain;
                    ''' called on a middle node it skips the earlier sessions.
                    ''' </summary>
                    Public Function Severityfound(sev As NMPApp.AlertdataReportSeverity) As Boolean
                        For Each ad In _lstad
                            If ad.Severity >= sev Then Return True
                        Next
                        If _nextsad IsNot Nothing Then
                            Return _nextsad.Severityfound(sev)
                        Else
                            Return False
                        End If
                    End Function
                    Friend ReadOnly Property Lstad As List(Of DAL.OBJ.AlertData)
                        Get
                            Return _lstad
                        End Get
                    End Property
                    ''' <summary>
                    ''' Adds the machine of each node's first record, from this node forward,
                    ''' skipping IDs already in lst; nodes without records add nothing. Two sessions
                    ''' on machine 7 and one on machine 9 yield [7, 9].
                    ''' </summary>
                    Public Sub AddToEGMList(lst As List(Of Integer))
                        If _lst.Count > 0 Then
                            If Not lst.Contains(_lst(0).EGM_ID) Then
                                lst.Add(_lst(0).EGM_ID)
                            End If
                        End If

                        If _nextsad IsNot Nothing Then
                            _nextsad.AddToEGMList(lst)
                        End If
                    End Sub
                    ''' <summary>
                    ''' Keeps the record list and the totals in step: each record is appended and
                    ''' then summed. First and last are later taken by list position, so the order
                    ''' records arrive in decides which counts as start and finish.
                    ''' </summary>
                    Public Sub AddWgd(wgd As DAL.OBJ.TempWGDataDirect)
                        _lst.Add(wgd)
                        AddToTotals(wgd)
                    End Sub


                    ''' <summary>
                    ''' Nothing when the node has no records, since the uninitialized local is
                    ''' returned as is.
                    ''' </summary>
                    Friend ReadOnly Property LastTempWGDataDirecta As DAL.OBJ.TempWGDataDirect
                        Get
                            Dim rv As DAL.OBJ.TempWGDataDirect
                            If _lst.Count > 0 Then rv = _lst.Last
                            Return rv
                        End Get
                    End Property

                    ''' <summary>
                    ''' Adds this node's span to ts and carries the running total on to the later
                    ''' node; ts is ByRef, so the caller's variable holds the sum.
                    ''' </summary>
                    Friend Overridable Sub AddTimeTotals(ByRef ts As TimeSpan)
                        ts = ts + tsatMachine
                        If _nextsad IsNot Nothing Then
                            _nextsad.AddTimeTotals(ts)
                        End If

                    End Sub

                    ''' <summary>
                    ''' Span from the first to the last record by list position; a single record or
                    ''' none gives zero.
                    ''' </summary>
                    Overridable ReadOnly Property tsatMachine As TimeSpan
                        Get
                            If _lst.Count > 0 Then
                                Return _lst.Last.UpdateTime - _lst(0).UpdateTime
                            Else
                                Return New TimeSpan
                            End If
                        End Get
                    End Property


                    ''' <summary>
                    '''Add the SessionID if its the first (earliest) or if are previous sessions
                    ''' </summary>
                    ''' <param name="str">string with comma delemited sessionid list</param>
                    ''' <remarks></remarks>
                    Public Sub AddToSessionIdstring(ByRef str As String)

                        ' The earliest node assigns rather than appends, so whatever str held is
                        ' replaced and the Long ID becomes text; later nodes append ",ID". Walking
                        ' IDs 41, 42, 43 from the first node gives "41,42,43", while starting at
                        ' the middle node with "" gives ",42,43". Every node visited needs a
                        ' session object, because _session is read without a check.
                        If _prevsessad Is Nothing Then
                            str = _session.Session_ID
                        Else
                            str &= "," & _session.Session_ID
                        End If

                        If _nextsad IsNot Nothing Then
                            _nextsad.AddToSessionIdstring(str)
                        End If

                    End Sub

                    ''' <summary>
                    ''' A Nothing list and an empty one both give 1/1/1900.
                    ''' </summary>
                    ReadOnly Property FirstUpdateTimeLst As Date
                        Get
                            If _lst Is Nothing Then
                                Return #1/1/1900#
                            End If
                            If _lst.Count > 0 Then
                                Return _lst(0).UpdateTime
                            End If
                            Return #1/1/1900#
                        End Get
                    End Property

                    ''' <summary>
                    ''' Machine of the first record, or 0 when the node has none; GetEgmList in
                    ''' TempAllsData2 resolves this value for each node.
                    ''' </summary>
                    ReadOnly Property EGM_ID As Integer

                        Get
                            If _lst.Count > 0 Then
                                Return _lst(0).EGM_ID
                            End If
                            Return 0
                        End Get
                    End Property
                    ''' <summary>
                    ''' Member info is available only when _session is a TSSLogic; any other
                    ''' ISession, or none, gives Nothing.
                    ''' </summary>
                    Overridable ReadOnly Property MD As NMPApp.IMemberInfo
                        Get
                            Dim tots = TryCast(_session, TSSLogic)
                            If tots Is Nothing Then Return Nothing Else Return tots.MD
                        End Get
                    End Property
                    ''' <summary>
                    ''' True when this node's session is a TempSesDirect with a nonzero
                    ''' MemberData_ID, the Long being read as a Boolean; otherwise earlier nodes are
                    ''' asked in turn. Only earlier sessions are searched, so a member recorded on a
                    ''' later node is not seen from an earlier one.
                    ''' </summary>
                    Overridable ReadOnly Property HasMemberData As Boolean
                        Get
                            Dim ttot = TryCast(_session, DAL.OBJ.TempSesDirect)
                            If ttot IsNot Nothing AndAlso ttot.MemberData_ID Then
                                Return True
                            ElseIf _prevsessad IsNot Nothing Then
                                Return _prevsessad.HasMemberData
                            Else
                                Return False
                            End If
                        End Get
                    End Property
                    ''' <summary>
                    ''' Recurses back through _prevsessad to the earliest node; returns Me when
                    ''' nothing earlier is linked, so it never returns Nothing.
                    ''' </summary>
                    ReadOnly Property FirstAd As TempSData2
                        Get
                            If _prevsessad Is Nothing Then
                                Return Me
                            Else
                                Return _prevsessad.FirstAd
                            End If
                        End Get
                    End Property
                    ''' <summary>
                    ''' Stricter than IsMultiSession: the earlier node must exist and hold at least
                    ''' one record, and this node must have a session object. An earlier session
                    ''' whose records came back empty therefore does not count.
                    ''' </summary>
                    ReadOnly Property HasPrevioussession As Boolean
                        Get
                            If _prevsessad IsNot Nothing AndAlso _session IsNot Nothing AndAlso _prevsessad._lst.Count > 0 Then

                                Return True
                            Else
                                Return False
                            End If
                        End Get
                    End Property
                    ''' <summary>
                    ''' Same forward collection as AddWGDToList, but typed as IWatchGroupData, the
                    ''' form Sesstotals passes to AddToTotals.
                    ''' </summary>
                    Public Function GetwgList(Optional lst As List(Of NMPApp.IWatchGroupData) = Nothing) As List(Of NMPApp.IWatchGroupData)

                        If lst Is Nothing Then lst = New List(Of NMPApp.IWatchGroupData)
                        For Each it In _lst
                            lst.Add(it)
                        Next
                        If _nextsad IsNot Nothing Then
                            Return _nextsad.GetwgList(lst)
                        Else
                            Return lst
                        End If
                    End Function


                    ''' <summary>
                    ''' Collects the Session_ID stored on each record, not the node's own session
                    ''' ID, from this node forward; duplicates remain, one per record.
                    ''' </summary>
                    Public Function GetSessionList(Optional lst As List(Of Long) = Nothing) As List(Of Long)
                        If lst Is Nothing Then lst = New List(Of Long)
                        For Each it In _lst
                            lst.Add(it.Session_ID)
                        Next
                        If _nextsad IsNot Nothing Then
                            Return _nextsad.GetSessionList(lst)
                        Else
                            Return lst
                        End If
                    End Function
                    Public Overrides Function ToString() As String
                        If _session Is Nothing Then
                            Return "_session was null"
                        Else
                            Return _session.ToString
                        End If
                    End Function

                    ''' <summary>
                    ''' index is the node's depth behind the current session, which
                    ''' BuildFromDatabase uses to stop; nextsad links this node to the later session
                    ''' that created it.
                    ''' </summary>
                    Public Sub New(session As NMPApp.ISession, index As Integer, Optional nextsad As TempSData2 = Nothing)
                        _session = session
                        _nextsad = nextsad
                        _Index = index
                    End Sub
                    ''' <summary>
                    ''' Public, so other nodes in the chain can read it directly, as
                    ''' PreviousSessionTicketsIn and HasPrevioussession do.
                    ''' </summary>
                    Public _lst As New List(Of DAL.OBJ.TempWGDataDirect)
                    Private WGDSV As DAL.Serv.TempWgdDataDirectSv = DAL.Serv.TempWgdDataDirectSv.Inst
                    Private TempSessSV As DAL.Serv.TempSesDirectSv = DAL.Serv.TempSesDirectSv.Inst
                    ''' <summary>
                    ''' Alerts for this node only; BuildFromDatabase fills it per session, and
                    ''' ContainsSeverity reloads it for the current node.
                    ''' </summary>
                    Protected _lstad As New List(Of DAL.OBJ.AlertData)


                    ''' <summary>
                    ''' Loads earlier sessions one at a time. Each new node is created with Me as
                    ''' its later neighbour and then builds its own predecessor, so the chain grows
                    ''' backward until a session has no PrevSession_ID, cannot be loaded, or the
                    ''' depth cap in BuildFromDatabase is reached. A node that already has a
                    ''' predecessor is left as it is, so a repeat call does not reload.
                    ''' </summary>
                    Sub BuildPrevious()

                        SI.LastAction = "After _TempSData2.BuildPrevious"

                        If _session IsNot Nothing AndAlso _session.PrevSession_ID > 0 Then
                            If _prevsessad Is Nothing Then
                                _prevsessad = BuildFromDatabase(_session.PrevSession_ID, _Index, Me)
                                If Not _prevsessad Is Nothing Then
                                    _prevsessad.BuildPrevious()
                                End If
                            End If

                        End If

                    End Sub

                    ''' <summary>
                    ''' Returns Nothing once index has reached 9, when no session is found, or when
                    ''' its ID is not positive. With the current node at index 0, successive calls
                    ''' create indexes 1 to 9, so at most nine earlier sessions join, ten nodes in
                    ''' all; the cap also stops the walk if PrevSession_ID links loop back. The new
                    ''' node gets its records through AddWgd and its alerts from the alert store.
                    ''' </summary>
                    Shared Function BuildFromDatabase(sessionId As Long, index As Integer, Optional nextsad As TempSData2 = Nothing) As TempSData2

                        Dim rv As TempSData2 = Nothing
                        If index < 9 Then
                            Dim session = DAL.Serv.TempSesDirectSv.Inst.ZGetOneBySession(sessionId)
                            ' A missing session, or one with an ID of 0 or below, ends the chain
                            ' at the node that asked for it.
                            If session Is Nothing OrElse session.Session_ID <= 0 Then Return Nothing
                            rv = New TempSData2(session, index + 1, nextsad)

                            With rv
                                Dim lst = DAL.Serv.TempWgdDataDirectSv.Inst.ZGetBySession(sessionId)

                                ' Totals are reset before summing so the new object holds only
                                ' this session's records and their values.
                                .Clear()
                                For Each wgd In lst
                                    .AddWgd(wgd)
                                Next

                                ' Alerts are loaded per session, so Severityfound can scan each
                                ' node's own list.
                                ._lstad = DAL.Serv.AlertDataSv.Inst.ZGgetBySession(sessionId)
                            End With
                        End If
                        Return rv
                    End Function

                End Class
            End Class
        End Class


    End Class

    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass

        Partial Public Class EGMHolder
            Partial Public Class SessionHandler
                Partial Public Class TempAllsessionData
                    Inherits TempSessionAd
                    Implements IAllSessionData, NMPApp.ISessionTotalsEX, NMPApp.PlaySafe.IWatchGroupListData


                    ''' <summary>
                    ''' The base constructor runs first. When getsession is True and the session ID
                    ''' is nonzero, it calls the overridden GetSession below, which loads this
                    ''' node's records and earlier sessions before _pm is assigned. That override
                    ''' loads no alerts, so _lstad stays empty until AddsessionTotals or Addsessad
                    ''' fills it. Pass getsession False for a bare object, as GetOneSessiontotal
                    ''' does.
                    ''' </summary>
                    Sub New(pm As PMSLogic, currentsession As DAL.OBJ.TempSesDirect, Optional getsession As Boolean = True)
                        MyBase.New(currentsession, getsession)
                        _pm = pm
                        ToString()
                        ToString()
                    End Sub
                    ''' <summary>
                    ''' A single session returns Me unchanged. With earlier sessions it builds a
                    ''' bare object that takes its totals from _pm rather than from the records and
                    ''' holds a new list of this node's records only, so the result has no chain.
                    ''' </summary>
                    Public Function GetOneSessiontotal() As IAllSessionData Implements IAllSessionData.GetOneSessiontotal
                        If _prevsessad Is Nothing Then
                            Return Me
                        Else
                            Dim tsat As New TempAllsessionData(_pm, _session, False)
                            tsat.AddToTotals(_pm)
                            tsat._lst = New List(Of DAL.OBJ.TempWGDataDirect)

                            For Each WatchGroupDataDirect In _lst
                                tsat._lst.Add(WatchGroupDataDirect)
                            Next
                            Return tsat
                        End If
                    End Function
                    ''' <summary>
                    ''' Every record of the chain, earliest session first, collected afresh on each
                    ''' read.
                    ''' </summary>
                    ReadOnly Property Lstall As List(Of DAL.OBJ.TempWGDataDirect)
                        Get
                            Return FirstAd.AddWGDToList()
                        End Get
                    End Property
                    ''' <summary>
                    ''' The live list of this node's records, not a copy; changes made through it
                    ''' change this node.
                    ''' </summary>
                    ReadOnly Property LSTme As List(Of DAL.OBJ.TempWGDataDirect)
                        Get
                            Return _lst
                        End Get
                    End Property

                    ''' <summary>
                    ''' Passes through to the base so IAllSessionData can bind to it; the base
                    ''' searches this node and then earlier sessions.
                    ''' </summary>
                    Public Overrides ReadOnly Property HasMemberData As Boolean Implements IAllSessionData.HasmemberData
                        Get

                            Return MyBase.HasMemberData
                        End Get
                    End Property

                    ''' <summary>
                    ''' Adds only this node's span and does not move on to _nextsad. TimeAtMachine
                    ''' starts at GetFirst, whose plain TempSessionAd nodes recurse forward and stop
                    ''' here, since the earlier nodes were created with this object as their later
                    ''' neighbour.
                    ''' </summary>
                    Friend Overrides Sub AddTimeTotals(ByRef ts As TimeSpan)
                        ts = ts + tsatMachine
                        Dim list = LSTme
                    End Sub

                    Private ReadOnly Property Last As DAL.OBJ.TempSesDirect
                        Get
                            Return _Last
                        End Get
                    End Property

                    ''' <summary>
                    ''' Same pattern as ResetNo, Session_ID and Cashable below: the value comes from
                    ''' this node's last record, and writes are ignored.
                    ''' </summary>
                    Property UpdateTime As Date Implements NMPApp.PlaySafe.IWatchGroupListData.UpdateTime
                        Get
                            Dim tm = LastTempWGDataDirecta
                            If tm IsNot Nothing Then
                                Return tm.UpdateTime
                            Else
                                Return #1/1/1900#
                            End If
                        End Get
                        Set(value As Date)

                        End Set
                    End Property
                    Property Message_ID As Long Implements NMPApp.PlaySafe.IWatchGroupListData.Message_ID
                    ''' <summary>
                    ''' The null-conditional yields Nothing when there is no last record, and If
                    ''' turns that into 0; Session_ID and Cashable follow the same pattern.
                    ''' </summary>
                    Property ResetNo As Long Implements NMPApp.PlaySafe.IWatchGroupListData.ResetNo
                        Get
                            Return If(LastTempWGDataDirecta?.ResetNo, 0)
                        End Get
                        Set(value As Long)

                        End Set
                    End Property
                    ''' <summary>
                    ''' One property answers both interfaces, so ISessionTotalsEX.Session_ID also
                    ''' comes from the last record rather than from _session; SessionId below reads
                    ''' _session.
                    ''' </summary>
                    Property Session_ID As Long Implements NMPApp.ISessionTotalsEX.Session_ID, NMPApp.PlaySafe.IWatchGroupListData.Session_ID
                        Get
                            Return If(LastTempWGDataDirecta?.Session_ID, 0)
                        End Get
                        Set(value As Long)

                        End Set
                    End Property
                    Property Cashable As Long Implements NMPApp.PlaySafe.IWatchGroupListData.Cashable
                        Get
                            Return If(LastTempWGDataDirecta?.Cashable, 0)
                        End Get
                        Set(value As Long)

                        End Set
                    End Property
                    ''' <summary>
                    ''' Span between this node's first and last records by position; zero with fewer
                    ''' than two records.
                    ''' </summary>
                    Public Overrides ReadOnly Property tsatMachine As TimeSpan
                        Get
                            If _lst.Count > 0 Then
                                Return _lst.Last.UpdateTime - _lst(0).UpdateTime
                            Else
                                Return New TimeSpan
                            End If
                        End Get
                    End Property

                    ''' <summary>
                    ''' Starts at the earliest node, so each session's span is added once; for a
                    ''' single session GetFirst is Me and only its own span counts. Gaps between
                    ''' sessions are not included.
                    ''' </summary>
                    ReadOnly Property TimeAtMachine As TimeSpan Implements NMPApp.PlaySafe.IWatchGroupListData.TimeAtMachine
                        Get
                            Dim ts As New TimeSpan
                            GetFirst.AddTimeTotals(ts)
                            Return ts

                        End Get

                    End Property
                    ''' <summary>
                    ''' Comma list of the chain's session IDs, built from the earliest node, so the
                    ''' first ID replaces the empty string and each later one is appended.
                    ''' </summary>
                    ReadOnly Property SessionIDs As String Implements NMPApp.PlaySafe.IWatchGroupListData.SessionIDs
                        Get
                            Dim ffa = GetFirst
                            Dim str As String = ""
                            ffa.AddToSessionIdstring(str)

                            Return str
                        End Get

                    End Property
                    ''' <summary>
                    ''' This node's last record only, with DATENOTSET as the empty marker.
                    ''' </summary>
                    ReadOnly Property LastUpdateTime As Date Implements NMPApp.PlaySafe.IWatchGroupListData.LastUpdateTime
                        Get
                            If _lst.Count > 0 Then
                                Return _lst.Last.UpdateTime
                            Else
                                Return CR.DateFMT.DATENOTSET
                            End If
                        End Get

                    End Property
                    ''' <summary>
                    ''' Overridden only to bind the base value to IWatchGroupListData.
                    ''' </summary>
                    Overrides ReadOnly Property LastWatchGroupData_ID As Long Implements NMPApp.PlaySafe.IWatchGroupListData.LastWatchGroupData_ID
                        Get
                            Return MyBase.LastWatchGroupData_ID
                        End Get
                    End Property
                    ''' <summary>
                    ''' GetFirst never returns Nothing, so the 1/1/1900 fallback comes from
                    ''' FirstUpdateTimeLst when the earliest node has no records.
                    ''' </summary>
                    ReadOnly Property FirstUpdateTime As Date Implements NMPApp.PlaySafe.IWatchGroupListData.FirstUpdateTime
                        Get
                            Dim fsd = GetFirst()
                            If fsd IsNot Nothing Then
                                Return fsd.FirstUpdateTimeLst
                            Else
                                Return #1/1/1900#
                            End If
                        End Get

                    End Property
                    ReadOnly Property PM As PMSLogic Implements IAllSessionData.PM
                        Get
                            Return _pm
                        End Get
                    End Property
                    ReadOnly Property SessionId As Long Implements IAllSessionData.SessionId
                        Get
                            If _session Is Nothing Then Return 0
                            Return _session.Session_ID
                        End Get
                    End Property

                    ''' <summary>
                    ''' Replaces the base loader: it fetches this node's records and builds earlier
                    ''' sessions, but it does not look up _session, which the constructor already
                    ''' set, and it loads no alerts. It runs from the base constructor, before _pm
                    ''' is assigned.
                    ''' </summary>
                    Protected Overrides Sub GetSession(sessionId As Long)


                        If sessionId <> 0 Then

                            _lst = DAL.Serv.TempWgdDataDirectSv.Inst.ZGetBySession(sessionId)
                            GetpreviousSessions()
                        End If

                    End Sub
                    ''' <summary>
                    ''' Searches only this object's _lstad. After AddsessionTotals with earlier
                    ''' sessions, that list holds the alerts of every node; otherwise it holds
                    ''' whatever Addsessad added.
                    ''' </summary>
                    Function ContainsSeverity(sev As NMPApp.AlertdataReportSeverity) As Boolean Implements IAllSessionData.ContainsSeverity
                        For Each ad In _lstad
                            If ad.Severity >= sev Then Return True
                        Next

                        Return False
                    End Function


                    ''' <summary>
                    ''' Distinct machine IDs over every record of this node, not of the chain;
                    ''' records on machines 3, 3 and 5 give [3, 5].
                    ''' </summary>
                    ReadOnly Property EgMList As List(Of Integer) Implements IAllSessionData.EgMList
                        Get
                            Dim rv As New List(Of Integer)
                            If _lst IsNot Nothing Then
                                For Each it In _lst
                                    If Not rv.Contains(it.EGM_ID) Then rv.Add(it.EGM_ID)
                                Next
                            End If

                            Return rv
                        End Get
                    End Property
                    ''' <summary>
                    ''' With earlier sessions, rebuilds the totals from every record of the chain,
                    ''' earliest first. It then removes the amounts FindLinkedfunds links between
                    ''' adjacent sessions from both TicketedFundsIn and FundsOut, so money that left
                    ''' one session by ticket and came back into the next counts neither as funds
                    ''' out nor as ticket-in. For example, FundsOut 5000 in the first session
                    ''' matched by TicketedFundsIn 5000 in the second lowers both chain totals by
                    ''' 5000. The alerts of all nodes then replace _lstad.
                    ''' </summary>
                    Friend Sub AddsessionTotals()
                        If _prevsessad IsNot Nothing Then
                            ' Clear runs before summing, so repeated calls on a chain give the
                            ' same totals.
                            Clear()
                            Dim tmss As TempSessionAd = _prevsessad.FirstAd
                            Dim lst = tmss.AddWGDToList()
                            For Each wgd In lst
                                AddToTotals(wgd)
                            Next
                            Dim totala As Double
                            ' totala is a Double while FundsOut and TicketedFundsIn are Long, so
                            ' each difference is converted back to Long.
                            FindLinkedfunds(totala)
                            TicketedFundsIn -= totala
                            FundsOut -= totala
                            ' Alerts are rebuilt as a new list, not appended, so entries added
                            ' earlier through Addsessad are dropped.
                            _lstad = tmss.AddAlertsToList()


                            ToString()
                        Else
                            ' A lone session takes its totals straight from _pm, adding them to
                            ' whatever this object already holds.
                            AddToTotals(_pm)
                        End If

                    End Sub


                    Overrides Function ToString() As String
                        Return "" & _
                                     "Cash_In = " & Cash_In & " ElectronicFundsIn = " & ElectronicFundsIn & " TicketedFundsIn = " & TicketedFundsIn _
                                         & " FundsOut = " & FundsOut & " Turnover = " & Turnover & " GameAndSAPWon = " & GameAndSAPWon _
                                         & " WinsMeter = " & WinsMeter & " GamesPlayed = " & GamesPlayed
                    End Function


                    ''' <summary>
                    ''' Set in the constructor body after the base has loaded the records, so code
                    ''' run from GetSession sees it as Nothing.
                    ''' </summary>
                    Private _pm As PMSLogic

                    ''' <summary>
                    ''' Counts this node and each earlier one by following _prevsessad. An earlier
                    ''' node counts even with no records, while IsMultiSession needs it to have
                    ''' records.
                    ''' </summary>
                    ReadOnly Property SessionCount As Integer Implements IAllSessionData.SessionCount
                        Get
                            Dim cnt As Integer = 1
                            Dim sd = _prevsessad
                            Do Until sd Is Nothing
                                cnt += 1
                                sd = sd._prevsessad
                            Loop
                            Return cnt
                        End Get
                    End Property

                    ''' <summary>
                    ''' A multi-session chain answers with this object, whose totals
                    ''' AddsessionTotals must already have built; a lone session answers with _pm
                    ''' itself. IsMultiSession decides, so an earlier node without records sends
                    ''' callers to _pm.
                    ''' </summary>
                    ReadOnly Property Sesstotals As NMPApp.ISessionTotalsEX Implements IAllSessionData.Sesstotals
                        Get
                            If IsMultiSession Then
                                Return Me
                            Else
                                Return _pm
                            End If
                        End Get
                    End Property


                    ''' <summary>
                    ''' Adds another SessionAd's totals and appends its alerts, so ContainsSeverity
                    ''' can see them; nothing is deduplicated, so adding the same SessionAd twice
                    ''' counts it twice.
                    ''' </summary>
                    Sub Addsessad(sa As SessionHandler.SessionAd)
                        AddToTotals(sa)
                        For Each ad In sa.Lstad
                            _lstad.Add(ad)
                        Next
                    End Sub


                    ''' <summary>
                    ''' Uses HasPrevioussession, so an earlier session counts only once it has
                    ''' records and this node has a session object.
                    ''' </summary>
                    ReadOnly Property IsMultiSession As Boolean Implements IAllSessionData.IsMultiSession
                        Get
                            Return HasPrevioussession
                        End Get
                    End Property
                    ''' <summary>
                    ''' to be compatible with sessiontotals into  report maybe remove
                    ''' </summary>
                    ''' <value></value>
                    ''' <returns></returns>
                    ''' <remarks></remarks>
                    ReadOnly Property TotalWinsDec As Double Implements NMPApp.ISessionTotalsEX.TotalWinsDec
                        Get
                            Return GameAndSAPWonDec + WinsMeterDec
                        End Get
                    End Property
                    ''' <summary>
                    ''' Same hundredths conversion as in AllSessionResults; after AddsessionTotals
                    ''' with earlier sessions, the value already excludes linked ticket amounts.
                    ''' </summary>
                    Property FundsOutDec As Double Implements NMPApp.ISessionTotalsEX.FundsOutDec
                        Get
                            Return FundsOut / 100
                        End Get
                        Set(value As Double)
                            FundsOut = value * 100
                        End Set
                    End Property
                    ''' <summary>
                    ''' Raw GameAndSAPWon only, without WinsMeter.
                    ''' </summary>
                    ReadOnly Property TotalWins As Long Implements NMPApp.ISessionTotalsEX.TotalWins
                        Get
                            Return GameAndSAPWon
                        End Get
                    End Property
                    ''' <summary>
                    ''' Once AddsessionTotals has run with earlier sessions, TicketedFundsIn here is
                    ''' the chain figure less the linked amounts.
                    ''' </summary>
                    ReadOnly Property AllFundsInDec As Double Implements NMPApp.ISessionTotalsEX.AllFundsInDec
                        Get
                            Return FundsinDec + (ElectronicFundsIn / 100) + (TicketedFundsIn / 100)
                        End Get
                    End Property
                    Property TurnoverDec As Double Implements NMPApp.ISessionTotalsEX.TurnoverDec
                        Get
                            Return Turnover / 100
                        End Get
                        Set(value As Double)
                            Turnover = value * 100
                        End Set
                    End Property
                    Property FundsinDec As Double Implements NMPApp.ISessionTotalsEX.FundsinDec
                        Get
                            Return Cash_In / 100
                        End Get
                        Set(value As Double)
                            Cash_In = value * 100
                        End Set
                    End Property
                    Property WinsMeterDec As Double Implements NMPApp.ISessionTotalsEX.WinsMeterDec
                        Get
                            Return WinsMeter / 100
                        End Get
                        Set(value As Double)
                            WinsMeter = value * 100
                        End Set
                    End Property
                    Property GameAndSAPWonDec As Double Implements NMPApp.ISessionTotalsEX.GameAndSAPWonDec
                        Get
                            Return GameAndSAPWon / 100
                        End Get
                        Set(value As Double)
                            GameAndSAPWon = value * 100
                        End Set
                    End Property
                    ''' <summary>
                    ''' Read from _pm without a Nothing check, so it needs _pm to be set; _pm stays
                    ''' Nothing until the constructor body runs.
                    ''' </summary>
                    ReadOnly Property CashOutReceivedOrDormant As Boolean Implements NMPApp.ISessionTotalsEX.CashOutReceivedOrDormant
                        Get
                            Return _pm.CashOutReceivedOrDormant
                        End Get
                    End Property

                    ''' <summary>
                    ''' Same ratio and -1 marker as AllSessionResults.TurnoverToFundsIn; a nonzero
                    ''' sum of either sign leads to the division.
                    ''' </summary>
                    ReadOnly Property TurnoverToFundsIn As Double Implements NMPApp.ISessionTotalsEX.TurnoverToFundsIn
                        Get
                            Dim sum = Cash_In + ElectronicFundsIn + TicketedFundsIn
                            If sum Then
                                Return Turnover / sum
                            Else
                                Return -1
                            End If
                        End Get
                    End Property
                    ReadOnly Property FundOutToInProximity As Double Implements NMPApp.ISessionTotalsEX.FundOutToInProximity
                        Get
                            ' Only Cash_In serves as the base; a Cash_In of zero or below gives
                            ' -1.
                            If Cash_In > 0 Then
                                Return Math.Abs(FundsOut - Cash_In) / Cash_In
                            Else
                                Return -1
                            End If
                        End Get
                    End Property

                    ''' <summary>
                    ''' Per-game stake in currency units, 0 when no games were played.
                    ''' </summary>
                    ReadOnly Property TurnoverToGPDec As Double Implements NMPApp.ISessionTotalsEX.TurnoverToGPDec

                        Get
                            Dim gp = GamesPlayed
                            If gp Then
                                Return TurnoverDec / gp
                            Else
                                Return 0
                            End If
                        End Get

                    End Property
                    ''' <summary>
                    ''' Private bridge for ISessionTotalsEX.IsMultisession; it reports
                    ''' HasPrevioussession and ignores writes.
                    ''' </summary>
                    Private Property IsMultisessionTotals As Boolean Implements NMPApp.ISessionTotalsEX.IsMultisession
                        Get
                            Return HasPrevioussession
                        End Get
                        Set(value As Boolean)
                        End Set
                    End Property

                    ''' <summary>
                    ''' Always 0, as are LastMeterData_ID and MatchedTicketsOutDec below.
                    ''' </summary>
                    ReadOnly Property NetCashOut As Long Implements NMPApp.PlaySafe.IWatchGroupListData.NetCashOut
                        Get

                            Return 0
                        End Get
                    End Property

                    Property LastMeterData_ID As Long Implements NMPApp.PlaySafe.IWatchGroupListData.LastMeterData_ID
                        Get
                            Return 0
                        End Get
                        Set(value As Long)
                        End Set
                    End Property
                    ReadOnly Property MatchedTicketsOutDec As Double Implements NMPApp.ISessionTotalsEX.MatchedTicketsOutDec
                        Get
                            Return 0
                        End Get
                    End Property

                    ''' <summary>
                    ''' Starts from GetFirst, the earliest session, and lists one ID
                    ''' per record.
                    ''' </summary>
                    Public Function SessionIdlist() As List(Of Long) Implements NMPApp.PlaySafe.IWatchGroupListData.SessionIdlist

                        Return GetFirst.GetSessIonIdList

                    End Function
                    ''' <summary>
                    ''' FundsOut as totalled; with earlier sessions AddsessionTotals has already taken
                    ''' the funds carried over by ticket off it.
                    ''' </summary>
                    ReadOnly Property NetFundsOut As Long Implements NMPApp.ISessionTotalsEX.NetFundsOut
                        Get
                            Return FundsOut
                        End Get
                    End Property
                    ''' <summary>
                    ''' The last positive TicketsOut of the records of the whole chain; 0 when none.
                    ''' </summary>
                    ReadOnly Property LastTicketedFundsOut As Long Implements NMPApp.ISessionTotalsEX.LastTicketedFundsOut
                        Get
                            Dim r As Long = 0
                            ' Lstall collects the whole chain on each read, earliest first, so the
                            ' result comes from the latest qualifying record of the latest session
                            ' that has one.
                            For Each wgd In Lstall
                                If wgd.TicketsOut > 0 Then r = wgd.TicketsOut
                            Next
                            Return r
                        End Get
                    End Property
                    ''' <summary>
                    ''' The tickets in that FindLinkedfunds matches to a funds-out of the session before.
                    ''' </summary>
                    ReadOnly Property PreviousSessionTicketsIn As Long Implements NMPApp.PlaySafe.IWatchGroupListData.PreviousSessionTicketsIn
                        Get
                            ' FindLinkedfunds starts at this node, so pairs are checked from this
                            ' session backward; CLng rounds the Double total to a Long.
                            Dim totala As Double
                            FindLinkedfunds(totala)
                            Return CLng(totala)
                        End Get
                    End Property
                    ''' <summary>
                    ''' One entry per session in the chain, earliest first; IDs the getter cannot
                    ''' resolve are skipped.
                    ''' </summary>
                    Public Function GetEgmList() As List(Of NMPApp.PlaySafe.IEGM) Implements NMPApp.PlaySafe.IWatchGroupListData.GetEgmList
                        Dim rv As New List(Of NMPApp.PlaySafe.IEGM)
                        Dim cur As TempSessionAd = FirstAd
                        Do Until cur Is Nothing
                            ' Uses the last record of each node, unlike TempAllsData2.GetEgmList,
                            ' which uses the first.
                            Dim wgd = cur.LastTempWGDataDirecta
                            If wgd IsNot Nothing Then
                                Dim egm = SI._EgmPkGetter.Getegm(wgd.EGM_ID)
                                If egm IsNot Nothing Then rv.Add(egm)
                            End If
                            cur = cur._nextsad
                        Loop
                        Return rv
                    End Function

                End Class


                ''' <summary>
                ''' Adds an alert list to SessionTotals; Lstad returns that same list instance, not
                ''' a copy.
                ''' </summary>
                Public Class TempSessionDataBase
                    Inherits SessionTotals

                    Protected _lstad As New List(Of DAL.OBJ.AlertData)
                    Friend ReadOnly Property Lstad As List(Of DAL.OBJ.AlertData)
                        Get
                            Return _lstad
                        End Get

                    End Property
                End Class
                Partial Public Class TempSessionAd


                    Inherits TempSessionDataBase
                    ''' <summary>
                    ''' Stores the session and, when getsession is True and the ID is nonzero, loads
                    ''' it through the overridable GetSession, so a derived override runs before the
                    ''' derived constructor body. A zero ID passes the session text to SI.LogAlways
                    ''' when SI is set, and a Nothing session skips loading entirely.
                    ''' </summary>
                    Public Sub New(isess As NMPApp.ISession, Optional getsession As Boolean = True)
                        _session = isess
                        If getsession AndAlso isess IsNot Nothing Then
                            If isess.Session_ID Then
                                Me.GetSession(isess.Session_ID)
                            Else
                                If Not SI Is Nothing Then
                                    SI.LogAlways("sessionId 0 of isess creating new tempSessionAd " & isess.ToString)
                                End If
                            End If
                        End If

                    End Sub

                    ''' <summary>
                    ''' Creates an earlier node for GetpreviousSessions, with nextsad as the later
                    ''' session. GetSession then finds this session by ID, because _session starts
                    ''' as Nothing. ID 0 only logs and leaves an empty node.
                    ''' </summary>
                    Public Sub New(sessionid As Long, nextsad As PMMachineInfoHandler.EGMHolder.SessionHandler.TempSessionAd)
                        _nextsad = nextsad


                        If sessionid = 0 Then
                            If Not SI Is Nothing Then
                                Dim str As String = " sessionId 0 of isess creating new tempSessionAd nextad:"
                                If Not nextsad Is Nothing Then
                                    str &= nextsad.ToString
                                End If
                                SI.LogAlways(str)
                            End If

                        Else
                            GetSession(sessionid)
                        End If

                    End Sub
                    ''' <summary>
                    ''' This node's records in list order; the first and last accessors work by
                    ''' position.
                    ''' </summary>
                    Protected _lst As New List(Of DAL.OBJ.TempWGDataDirect)
                    Private WGDSV As DAL.Serv.TempWgdDataDirectSv = DAL.Serv.TempWgdDataDirectSv.Inst
                    Private TempSessSV As DAL.Serv.TempSesDirectSv = DAL.Serv.TempSesDirectSv.Inst


                    ''' <summary>
                    ''' Nothing when there are no records.
                    ''' </summary>
                    Friend ReadOnly Property LastTempWGDataDirecta As DAL.OBJ.TempWGDataDirect
                        Get
                            Dim rv As DAL.OBJ.TempWGDataDirect
                            If _lst.Count > 0 Then rv = _lst.Last
                            Return rv
                        End Get
                    End Property

                    ''' <summary>
                    ''' Adds this node's span and continues to the later node through _nextsad; ts
                    ''' is ByRef, so the caller's variable holds the running sum.
                    ''' </summary>
                    Friend Overridable Sub AddTimeTotals(ByRef ts As TimeSpan)
                        ts = ts + tsatMachine
                        If _nextsad IsNot Nothing Then
                            _nextsad.AddTimeTotals(ts)
                        End If

                    End Sub

                    ''' <summary>
                    ''' Zero with fewer than two records.
                    ''' </summary>
                    Overridable ReadOnly Property tsatMachine As TimeSpan
                        Get
                            If _lst.Count > 0 Then
                                Return _lst.Last.UpdateTime - _lst(0).UpdateTime
                            Else
                                Return New TimeSpan
                            End If
                        End Get
                    End Property

                    ''' <summary>
                    '''Add the SessionID if its the first (earliest) or if are previous sessions
                    ''' </summary>
                    ''' <param name="str">string with comma delemited sessionid list</param>
                    ''' <remarks></remarks>
                    Public Sub AddToSessionIdstring(ByRef str As String)

                        ' The earliest node replaces str with its ID and later nodes append ",ID";
                        ' starting from the middle node of 41, 42, 43 with "" gives ",42,43".
                        ' Every node visited must have _session set.
                        If _prevsessad Is Nothing Then
                            str = _session.Session_ID
                        Else
                            str &= "," & _session.Session_ID
                        End If

                        If _nextsad IsNot Nothing Then
                            _nextsad.AddToSessionIdstring(str)
                        End If

                    End Sub


                    ''' <summary>
                    ''' 0 when the node has no records; TempAllsessionData overrides it only to bind
                    ''' an interface.
                    ''' </summary>
                    Overridable ReadOnly Property LastWatchGroupData_ID As Long
                        Get
                            If _lst.Count > 0 Then
                                Return _lst.Last.WatchGroupData_ID
                            Else
                                Return 0
                            End If

                        End Get
                    End Property

                    ''' <summary>
                    ''' A Nothing list, which the store could hand to TempAllsessionData.GetSession,
                    ''' and an empty list both give 1/1/1900.
                    ''' </summary>
                    ReadOnly Property FirstUpdateTimeLst As Date
                        Get
                            If _lst Is Nothing Then
                                Return #1/1/1900#
                            End If
                            If _lst.Count > 0 Then
                                Return _lst(0).UpdateTime
                            End If
                            Return #1/1/1900#
                        End Get
                    End Property
                    ''' <summary>
                    ''' The null-conditional gives Nothing when _session is not a TempSesDirect,
                    ''' which the If treats as False; a nonzero MemberData_ID gives True. Otherwise
                    ''' each earlier session is asked in turn, never a later one.
                    ''' </summary>
                    Overridable ReadOnly Property HasMemberData As Boolean
                        Get
                            If TryCast(_session, DAL.OBJ.TempSesDirect)?.MemberData_ID Then
                                Return True
                            ElseIf _prevsessad IsNot Nothing AndAlso _prevsessad.HasMemberData Then
                                Return True
                            Else
                                Return False
                            End If

                        End Get
                    End Property
                    ''' <summary>
                    ''' Earliest node of the chain, or Me when nothing earlier is linked.
                    ''' </summary>
                    ReadOnly Property FirstAd As PMMachineInfoHandler.EGMHolder.SessionHandler.TempSessionAd
                        Get
                            If _prevsessad Is Nothing Then
                                Return Me
                            Else
                                Return _prevsessad.FirstAd
                            End If
                        End Get
                    End Property
                    ''' <summary>
                    ''' The earliest session of the chain, as FirstAd; Me for a lone session.
                    ''' </summary>
                    Function GetFirst() As PMMachineInfoHandler.EGMHolder.SessionHandler.TempSessionAd
                        If _prevsessad Is Nothing Then
                            Return Me
                        Else
                            Return _prevsessad.FirstAd
                        End If

                    End Function
                    ''' <summary>
                    ''' Builds the earlier session with Me as its later neighbour; that node's
                    ''' constructor loads it and recurses, so one call builds the whole backward
                    ''' chain. Any nonzero PrevSession_ID counts, and unlike
                    ''' TempSData2.BuildFromDatabase there is no depth limit. An existing
                    ''' _prevsessad is replaced.
                    ''' </summary>
                    Sub GetpreviousSessions()
                        If Not _session Is Nothing AndAlso _session.PrevSession_ID Then
                            _prevsessad = New PMMachineInfoHandler.EGMHolder.SessionHandler.TempSessionAd(_session.PrevSession_ID, Me)

                        End If

                    End Sub
                    ''' <summary>
                    ''' Loads records, resolves the session by ID when none was given, loads alerts,
                    ''' then builds earlier sessions. The session must be resolved first, because
                    ''' GetpreviousSessions reads its PrevSession_ID; a missing session is passed to
                    ''' SI.LogAlways, and no earlier sessions are built.
                    ''' </summary>
                    Protected Overridable Sub GetSession(sessionid As Long)


                        If sessionid <> 0 Then

                            _lst = WGDSV.ZGetBySession(sessionid)
                            If _session Is Nothing Then
                                _session = TempSessSV.ZGetOneBySession(sessionid)
                                If _session Is Nothing Then
                                    If SI IsNot Nothing Then
                                        SI.LogAlways("cannot find sessionid " & sessionid)
                                    End If
                                End If
                            End If

                            _lstad = DAL.Serv.AlertDataSv.Inst.ZGgetBySession(sessionid)
                            GetpreviousSessions()
                        End If

                    End Sub
                    ''' <summary>
                    ''' Adds to fototal the Funds_Out of the first record in the previous session
                    ''' whose Funds_Out equals a positive TicketedFundsIn of this session, then repeats for
                    ''' each earlier pair. At most one amount is taken per pair of adjacent
                    ''' sessions.
                    ''' </summary>
                    Sub FindLinkedfunds(ByRef fototal As Double)


                        If Not _prevsessad Is Nothing Then
                            For Each wgd In _lst

                                ' The lookup runs before the > 0 test, so a zero ticket-in may
                                ' find a zero funds-out record, but the test then rejects it.
                                ' Ticket-ins 2000 and 5000 against an earlier funds-out of 5000:
                                ' 2000 finds nothing, 5000 adds 5000, and Exit For ends the loop.
                                Dim wgdo = _prevsessad.FindFundsout(wgd.TicketedFundsIn)
                                If wgd.TicketedFundsIn > 0 AndAlso Not wgdo Is Nothing Then
                                    fototal += wgdo.FundsOut
                                    Exit For
                                End If
                            Next
                            ' Recursion moves on to the earlier pair whether or not this pair
                            ' matched, so every adjacent pair back to the earliest is checked.
                            _prevsessad.FindLinkedfunds(fototal)
                        End If

                    End Sub


                    ''' <summary>
                    ''' First record of this node whose FundsOut exactly equals the amount, with the
                    ''' Long FundsOut compared as a Double; Nothing when none matches.
                    ''' </summary>
                    Private Function FindFundsout(ticketsin As Double) As DAL.OBJ.TempWGDataDirect
                        For Each wgd In _lst
                            If ticketsin = wgd.FundsOut Then Return wgd
                        Next
                        Return Nothing
                    End Function
                    ''' <summary>
                    ''' Appends this node's records and then every later node's to one list; from
                    ''' FirstAd that is the whole chain, earliest first.
                    ''' </summary>
                    Overridable Function AddWGDToList(Optional lst As List(Of DAL.OBJ.TempWGDataDirect) = Nothing) As List(Of DAL.OBJ.TempWGDataDirect)
                        If lst Is Nothing Then lst = New List(Of DAL.OBJ.TempWGDataDirect)

                        For Each ad In _lst
                            lst.Add(ad)
                        Next
                        If _nextsad IsNot Nothing Then
                            Return _nextsad.AddWGDToList(lst)
                        Else
                            Return lst
                        End If
                    End Function
                    ''' <summary>
                    ''' Same forward walk for alerts; AddsessionTotals calls it on the earliest node
                    ''' to gather every alert of the chain.
                    ''' </summary>
                    Function AddAlertsToList(Optional lst As List(Of DAL.OBJ.AlertData) = Nothing) As List(Of DAL.OBJ.AlertData)
                        If lst Is Nothing Then lst = New List(Of DAL.OBJ.AlertData)

                        For Each ad In _lstad
                            lst.Add(ad)
                        Next
                        If _nextsad IsNot Nothing Then
                            Return _nextsad.AddAlertsToList(lst)
                        Else
                            Return lst
                        End If
                    End Function

                    ''' <summary>
                    ''' True only when an earlier node exists with at least one record and this node
                    ''' has a session object; TempAllsessionData.IsMultiSession relies on it.
                    ''' </summary>
                    ReadOnly Property HasPrevioussession As Boolean
                        Get
                            If _prevsessad IsNot Nothing AndAlso _session IsNot Nothing AndAlso _prevsessad._lst.Count > 0 Then

                                Return True
                            Else
                                Return False
                            End If
                        End Get
                    End Property
                    ''' <summary>
                    ''' One Session_ID per record from this node forward, so an ID repeats once for
                    ''' each record of its session.
                    ''' </summary>
                    Public Function GetSessIonIdList(Optional lst As List(Of Long) = Nothing) As List(Of Long)
                        If lst Is Nothing Then lst = New List(Of Long)
                        For Each it In _lst
                            lst.Add(it.Session_ID)
                        Next
                        If _nextsad IsNot Nothing Then
                            Return _nextsad.GetSessIonIdList(lst)
                        Else
                            Return lst
                        End If
                    End Function
                    Public Overrides Function ToString() As String
                        If _session Is Nothing Then
                            Return "_session was null"
                        Else
                            Return _session.ToString
                        End If
                    End Function

                End Class
                ''' <summary>
                ''' Overrides the base totals as auto-properties, so each of the eight figures is
                ''' stored here as a Long in hundredths; the Dec properties and ratios in the
                ''' derived types read these values.
                ''' </summary>
                Public Class SessionTotals
                    Inherits LorbeZo.SessionTotals.SessionTotals


                    Overrides Property Cash_In As Long
                    Overrides Property ElectronicFundsIn As Long
                    Overrides Property TicketedFundsIn As Long
                    Overrides Property FundsOut As Long
                    Overrides Property Turnover As Long
                    Overrides Property GameAndSAPWon As Long
                    Overrides Property WinsMeter As Long
                    Overrides Property GamesPlayed As Long

                End Class
                ''' <summary>
                ''' Same alert-list base as TempSessionDataBase, used by SessionAd.
                ''' </summary>
                Public Class SessionDataBase
                    Inherits SessionTotals
                    Protected _lstad As New List(Of DAL.OBJ.AlertData)
                    Friend ReadOnly Property Lstad As List(Of DAL.OBJ.AlertData)
                        Get
                            Return _lstad
                        End Get

                    End Property
                End Class
                Partial Public Class SessionAd
                    Inherits SessionDataBase

                    ''' <summary>
                    ''' This session's records as WatchGroupDataDirect; SessionAd works on these
                    ''' rather than on the TempWGDataDirect records of the temp types.
                    ''' </summary>
                    Private _lstWGD As New List(Of DAL.OBJ.WatchGroupDataDirect)

                    ''' <summary>
                    ''' Earliest node, or Me when nothing earlier is linked.
                    ''' </summary>
                    ReadOnly Property FirstAd As SessionAd
                        Get
                            If _prevsessad Is Nothing Then
                                Return Me
                            Else
                                Return _prevsessad.FirstAd
                            End If
                        End Get
                    End Property

                    ''' <summary>
                    ''' Loads by session.PK when a session is given; a Nothing session leaves an
                    ''' empty node with no chain.
                    ''' </summary>
                    Public Sub New(session As ServiceFuncs.Overriders.ITSess)
                        _session = session
                        If Not session Is Nothing Then

                            GetSessionFromDB(session.PK)
                        End If

                    End Sub
                    ''' <summary>
                    ''' Earlier-session node created by GetpreviousSessions; _session starts as
                    ''' Nothing, so GetSessionFromDB looks it up by ID.
                    ''' </summary>
                    Public Sub New(sessionid As Long, nextsad As SessionAd)
                        _nextsad = nextsad
                        GetSessionFromDB(sessionid)

                    End Sub

                    ''' <summary>
                    ''' Acts on nonzero IDs only: loads records, fetches the session by primary key
                    ''' when none is held, loads alerts and builds earlier sessions. DirectCast
                    ''' throws when the fetched object is not an ITSess, and a missing session is
                    ''' passed to SI.LogAlways and ends the backward chain.
                    ''' </summary>
                    Protected Overridable Sub GetSessionFromDB(seissonId As Long)

                        If seissonId Then


                            _lstWGD = DAL.Serv.WGDSv.Inst.ZGetBySession(seissonId)
                            Dim cnt = _lstWGD.Count
                            If _session Is Nothing Then
                                _session = DirectCast(DAL.Serv.SessionSv.Inst.GetOneByPk(seissonId), Overriders.ITSess)
                                If _session Is Nothing Then
                                    If Not SI Is Nothing Then
                                        SI.LogAlways("session Primary key not found " & seissonId)
                                    End If
                                End If

                            End If

                            _lstad = DAL.Serv.AlertDataSv.Inst.ZGgetBySession(seissonId)
                            GetpreviousSessions()
                        End If

                    End Sub
                    Sub GetpreviousSessions()
                        ' A nonzero PrevSession_ID starts the backward build. Each new node takes
                        ' Me as its later neighbour and loads its own predecessor, with no depth
                        ' limit.
                        If Not _session Is Nothing AndAlso Not _session.PrevSession_ID = 0 Then
                            _prevsessad = New SessionAd(_session.PrevSession_ID, Me)

                        End If

                    End Sub
                    ''' <summary>
                    ''' Same linking rule as TempSessionAd.FindLinkedfunds: in each pair, the first
                    ''' positive TicketedFundsIn of this node that equals a FundsOut of the earlier
                    ''' node adds that amount, and then the earlier pair is checked.
                    ''' </summary>
                    Sub FindLinkedfunds(ByRef fototal As Double)


                        If Not _prevsessad Is Nothing Then
                            For Each wgd In _lstWGD

                                Dim wgdo = _prevsessad.FindFundsout(wgd.TicketedFundsIn)
                                If wgd.TicketedFundsIn > 0 AndAlso Not wgdo Is Nothing Then
                                    fototal += wgdo.FundsOut
                                    Exit For
                                End If
                            Next
                            _prevsessad.FindLinkedfunds(fototal)
                        End If

                    End Sub


                    ''' <summary>
                    ''' First record whose FundsOut exactly equals the amount, or Nothing when none
                    ''' does.
                    ''' </summary>
                    Private Function FindFundsout(ticketsin As Double) As DAL.OBJ.WatchGroupDataDirect
                        For Each wgd In _lstWGD
                            If ticketsin = wgd.FundsOut Then Return wgd
                        Next
                        Return Nothing
                    End Function
                    ''' <summary>
                    ''' Collects this node's records and every later node's into one list, in chain
                    ''' order.
                    ''' </summary>
                    Overridable Function AddWGDToList(Optional lst As List(Of DAL.OBJ.WatchGroupDataDirect) = Nothing) As List(Of DAL.OBJ.WatchGroupDataDirect)
                        If lst Is Nothing Then lst = New List(Of DAL.OBJ.WatchGroupDataDirect)
                        For Each ad In _lstWGD
                            lst.Add(ad)
                        Next
                        If _nextsad IsNot Nothing Then
                            Return _nextsad.AddWGDToList(lst)
                        Else
                            Return lst
                        End If
                    End Function
                    ''' <summary>
                    ''' Gathers alerts from this node forward into one new list unless one is passed
                    ''' in.
                    ''' </summary>
                    Function AddAlertsToList(Optional lst As List(Of DAL.OBJ.AlertData) = Nothing) As List(Of DAL.OBJ.AlertData)
                        If lst Is Nothing Then lst = New List(Of DAL.OBJ.AlertData)

                        For Each ad In _lstad
                            lst.Add(ad)
                        Next
                        If _nextsad IsNot Nothing Then
                            Return _nextsad.AddAlertsToList(lst)
                        Else
                            Return lst
                        End If
                    End Function

                    ''' <summary>
                    ''' Requires the earlier node to hold records and this node to have a session
                    ''' object.
                    ''' </summary>
                    ReadOnly Property HasPrevioussession As Boolean
                        Get
                            If _prevsessad IsNot Nothing AndAlso _session IsNot Nothing AndAlso _prevsessad._lstWGD.Count > 0 Then

                                Return True
                            Else
                                Return False
                            End If
                        End Get
                    End Property

                End Class

            End Class

        End Class
    End Class
End Class
