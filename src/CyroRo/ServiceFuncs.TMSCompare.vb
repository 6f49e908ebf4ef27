' Groups member-session records (TMSCompare, built on TempMemSessDirect) per EGM into linked lists
' and decides whether each meter row (AMC) should be folded into one of them through
' UpdateFromAMC. tmslistHolder keeps one list per EGM, and AddTMS chains every added session to
' the previous one through NextTMS, which also sets the back link. ListBuider fills a dictionary
' of holders keyed by EGM_ID from a flat session list, then loads recent meter rows for those EGMs
' and groups them into AMCList entries. Choosebest or GetClosest picks a session for a row,
' GetTimeStage places the row's time against that session, and AddOneAMC3 or AddOneAMC2 accept or
' reject it. Links are set when sessions are added, so sessions must be added in card-start order.
Imports DAL.OBJ
Imports DAL.Serv
Imports SQLLib
Imports SQLLib.Serv
Imports CR.Logging
Imports CR
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.ADLHolder.TMSCompare
Imports CR.DateFMT
Imports CR.EncryptConn
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler
Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread

    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass
        Partial Public Class EGMHolder
            Partial Public Class ADLHolder
                Partial Public Class tmslistHolder
                    ''' <summary>
                    ''' Sessions for one EGM, in the order AddTMS received them, which is the order
                    ''' Choosebest scans.
                    ''' </summary>
                    Private _lst As New List(Of TMSCompare)
                    Public Sub New()

                    End Sub
                    ''' <summary>
                    ''' The parent is handed to every session passed to AddTMS, so
                    ''' GetLastmeterdataId on those sessions can reach it.
                    ''' </summary>
                    Friend Sub New(ByVal parent As ADLHolder)
                        _parent = parent
                    End Sub
                    ''' <summary>
                    ''' Uses TMSCompare's IComparable implementation; it reorders _lst only, and the
                    ''' NextTMS/previous links made by AddTMS stay as they were.
                    ''' </summary>
                    Public Sub Sort()
                        _lst.Sort()
                    End Sub
                    ''' <summary>
                    ''' The current last entry gets the new session as its NextTMS, and that setter
                    ''' points the new session back at it. Adding A then B gives A.NextTMS = B and
                    ''' B's previous link = A.
                    ''' </summary>
                    Public Sub AddTMS(ByVal tms As TMSCompare)
                        If _lst.Count > 0 Then
                            _lst.Last.NextTMS = tms
                        End If
                        _lst.Add(tms)
                        tms.ADLHolderParent = _parent
                    End Sub
                    ''' <summary>
                    ''' Scans sessions in list order, pairing each with its successor, and returns
                    ''' the first one whose card start is at least one second before the row's
                    ''' update while the successor's is not. With starts 10:00 and 10:30: an update
                    ''' at 10:20 gives the first, 10:40 gives the second, and 9:50 gives Nothing.
                    ''' </summary>
                    Public Function Choosebest(ByVal amc As AMC, ByVal site As Site) As TMSCompare
                        Dim nextts As TMSCompare = Nothing


                        For i = 0 To _lst.Count - 1
                            ' The last session has no successor, so GetClosest only checks its own
                            ' start.
                            If i < _lst.Count - 1 Then
                                nextts = _lst(i + 1)
                            Else
                                nextts = Nothing
                            End If
                            Dim cts As TMSCompare = _lst(i).GetClosest(amc, nextts)
                            If cts IsNot Nothing Then
                                Return cts
                            End If
                        Next
                        Return Nothing
                    End Function

                    Friend Sub Clear()
                        _lst.Clear()
                    End Sub
                    Public Overrides Function ToString() As String
                        Return CStr(_lst.Count)
                    End Function
                    ''' <summary>
                    ''' Two-phase builder: AddTotmsHolder must run before AddTodict, because it
                    ''' fills lstegm, which limits AddTodict's meter query.
                    ''' </summary>
                    Private Class ListBuider
                        ''' <summary>
                        ''' EGM ids for which this builder created a new holder in dicttmsh.
                        ''' </summary>
                        Private lstegm As New List(Of Integer)
                        Private egmdict As EgmDictionary
                        Private _lst As List(Of TMSCompare)
                        Private lholder As tmslistHolder
                        ''' <summary>
                        ''' Only the session list and the EGM dictionary are kept from the
                        ''' arguments.
                        ''' </summary>
                        Public Sub New(ByVal startpos As Integer, ByVal lst As List(Of TMSCompare), ByVal egmdict As EgmDictionary)
                            Me.egmdict = egmdict
                            _lst = lst
                        End Sub
                        ''' <summary>
                        ''' Sessions whose EGM is not in egmdict are skipped. The first session for
                        ''' an EGM creates a holder whose parent is that EGM's ADL, and later ones
                        ''' are appended, so _lst order becomes the link order.
                        ''' </summary>
                        Public Sub AddTotmsHolder(ByVal dicttmsh As Dictionary(Of Integer, tmslistHolder))
                            For Each tmscomp As TMSCompare In _lst
                                Dim egmh As EGMHolder = egmdict.GetHolder(tmscomp.EGM_ID)
                                If egmh IsNot Nothing Then
                                    ' An EGM that already has a holder in dicttmsh from earlier is
                                    ' not added to lstegm, so this builder's AddTodict does not
                                    ' query it.
                                    If Not dicttmsh.ContainsKey(tmscomp.EGM_ID) Then
                                        dicttmsh.Add(tmscomp.EGM_ID, New tmslistHolder(egmh.ADL))
                                        lstegm.Add(tmscomp.EGM_ID)
                                    End If
                                    dicttmsh(tmscomp.EGM_ID).AddTMS(tmscomp)
                                End If
                            Next

                        End Sub
                        ''' <summary>
                        ''' Groups the loaded meter rows by EGM: the first row for an EGM creates an
                        ''' AMCList tied to its EGM holder and session holder, and later rows are
                        ''' appended with AddAmc. Rows whose EGM has no holder in either lookup are
                        ''' dropped.
                        ''' </summary>
                        Public Sub AddTodict(ByVal dict As Dictionary(Of Integer, TMSList.AMCList), ByVal dtnow As Date, ByVal dicttsh As Dictionary(Of Integer, tmslistHolder))
                            ' The window runs from 23 minutes before dtnow up to dtnow; for dtnow
                            ' 12:00 that is 11:37 to 12:00, for the EGMs in lstegm.
                            Dim amcs = AACurrentMeterData.DB.GetByDatesWithNoMemberdata(Of AMC)(dtnow.AddMinutes(-23), dtnow, lstegm)
                            For Each amc As AMC In amcs.Values
                                Dim egmh As EGMHolder = egmdict.GetHolder(amc.EGM_ID)
                                If egmh IsNot Nothing AndAlso dicttsh.ContainsKey(amc.EGM_ID) Then
                                    If Not dict.ContainsKey(amc.EGM_ID) Then
                                        dict.Add(amc.EGM_ID, New TMSList.AMCList(amc, egmh, dicttsh(amc.EGM_ID)))
                                    Else
                                        dict(amc.EGM_ID).AddAmc(amc)
                                    End If

                                End If
                            Next
                        End Sub

                        ''' <summary>
                        ''' Lists the EGM ids this builder added, as CSV.
                        ''' </summary>
                        Public Overrides Function ToString() As String
                            Return CR.CSV.Converter.Tocsvstring(lstegm)
                        End Function

                    End Class
                End Class
                Partial Public Class TMSCompare
                    Inherits TempMemSessDirect
                    Implements IComparable(Of TMSCompare)
                    ''' <summary>
                    ''' Forward and back links of the session chain; both are set only through the
                    ''' NextTMS setter.
                    ''' </summary>
                    Private _nextTMS As TMSCompare
                    Private _previousTMs As TMSCompare
                    Private _FailFirstFundInCount As Integer
                    ''' <summary>
                    ''' Set by tmslistHolder.AddTMS; read by GetLastmeterdataId.
                    ''' </summary>
                    Friend ADLHolderParent As ADLHolder
                    ''' <summary>
                    ''' #1/1/1900# is the not-set marker for card and update times. Before-start
                    ''' checks come first, then the result depends on whether a later session
                    ''' exists. Start 10:00:00 and update 9:58:00 gives MoreThanNinetySecsBefore,
                    ''' because 9:59:30 is before start. Update 9:59:00 gives NinetySecsBefore. With
                    ''' a next session and an unknown finish the result is AterStartBeforeEndTime,
                    ''' not AterStartOtherUnknown.
                    ''' </summary>
                    Friend Function GetTimeStage(ByVal amc As AMC, ByVal site As Site, ByVal nextts As TMSCompare) As TimeStage
                        Dim cardstart = Me.CardTimeStart
                        Dim updatetime = amc.UpdateTime
                        Dim cardfinished = Me.CardTimeFinish
                        ' An update exactly 90 seconds before start is not strictly earlier, so it
                        ' falls into NinetySecsBefore.
                        If updatetime.AddSeconds(90) < cardstart Then
                            Return TimeStage.MoreThanNinetySecsBefore
                        ElseIf updatetime < cardstart Then
                            Return TimeStage.NinetySecsBefore
                        End If
                        If nextts Is Nothing Then
                            If cardfinished = #1/1/1900# Then
                                Return TimeStage.AterStartOtherUnknown
                            End If
                            ' An update equal to the finish time counts as before the end.
                            If cardfinished < updatetime Then
                                Return TimeStage.AfterCardOut
                            End If
                            Return TimeStage.AterStartBeforeEndTime
                        End If
                        Dim nextstart = nextts.CardTimeStart
                        ' A row later than the next session's card start belongs past this
                        ' session, whatever this session's finish time is.
                        If nextstart < updatetime Then
                            Return TimeStage.AfterNextCardIn
                        End If
                        If cardfinished = #1/1/1900# Then
                            Return TimeStage.AterStartBeforeEndTime
                        End If
                        If updatetime > cardfinished Then
                            Return TimeStage.AfterCardOut
                        End If
                        Return TimeStage.AterStartBeforeEndTime
                    End Function
                    ''' <summary>
                    ''' Backfills meter rows returned for this EGM between the last update time and
                    ''' the row's key. A row is accepted when it lies within
                    ''' MinTimeGapWhenCardOutMinutes of the previously accepted one, starting from
                    ''' LastWGDUpdateTime. With a gap of 5 and last update 10:00, rows at 10:03,
                    ''' 10:07 and 10:20 give 10:03 and 10:07 accepted and 10:20 skipped. bfound is
                    ''' only ever set True here, never cleared.
                    ''' </summary>
                    Private Sub FindandUpdatmissingamcs(ByVal amc As AMC, ByVal site As Site, ByRef bfound As Boolean)
                        Dim lst = AACurrentMeterData.DB.GetBetweenatEgmWhereMsIdisZero(Of AMC)(amc.EGM_ID, Me.LastWGDUpdateTime, amc.PrimaryKey)
                        If lst.Values.Count = 0 Then
                            Return
                        End If

                        Dim prevtime = Me.LastWGDUpdateTime
                        ' The loop reuses the amc parameter as its control variable, so after the
                        ' loop amc is the last row in lst, and that row's time is what the log
                        ' reports.
                        For Each amc In lst.Values
                            ' A skipped row does not move prevtime, so later rows are still
                            ' measured from the last accepted one.
                            If amc.UpdateTime < prevtime.AddMinutes(SI.MinTimeGapWhenCardOutMinutes) Then
                                UpdateFromAMC(amc, site)
                                prevtime = amc.UpdateTime
                                bfound = True
                            End If
                        Next
                        If bfound Then
                            Dim s = "Machine id " & Me.MachineId
                            s &= " found missing amcs not included before " & amc.UpdateTimeString & " after  " & Me.LastWGDUpdateTime.AusLongDate
                            s &= " count = " & lst.Count
                            SI.LogAlways(s)
                        End If
                    End Sub
                    ''' <summary>
                    ''' True means the row is handled, either folded into this session or already
                    ''' carrying a session id. False means it is rejected. bshouldreload is raised
                    ''' by the backfill helpers when they find extra rows.
                    ''' </summary>
                    Friend Function AddOneAMC3(ByVal stage As TimeStage, ByVal amc As AMC, ByVal site As Site, ByRef bshouldreload As Boolean) As Boolean
                        ' The integer id is converted to Boolean, so any nonzero id counts as
                        ' already assigned.
                        If amc.MemberSession_ID Then
                            Return True
                        End If
                        Dim Updatetime = amc.UpdateTime
                        Select Case stage
                            Case TimeStage.NinetySecsBefore
                                ' A session that has never been updated takes a pre-start row only
                                ' if the row could hold member-related funds in. An already
                                ' updated session takes it outright.
                                If Me.LastWGDUpdateTime = #1/1/1900# Then
                                    If amc.CouldhavefundsinMemberRelated(site) Then
                                        UpdateFromAMC(amc, site)
                                        Return True
                                    End If
                                    Return False
                                End If
                                UpdateFromAMC(amc, site)
                                Return True
                            Case TimeStage.AterStartBeforeEndTime
                                ' For an already updated session, gap rows are backfilled first.
                                ' The row is then accepted only within
                                ' MinTimeGapWhenCardOutMinutes of the last update; otherwise Exit
                                ' Select leads to False.
                                If Me.LastWGDUpdateTime <> #1/1/1900# Then

                                    FindandUpdatmissingamcs(amc, site, bshouldreload)

                                    If Updatetime < Me.LastWGDUpdateTime.AddMinutes(SI.MinTimeGapWhenCardOutMinutes) Then
                                        UpdateFromAMC(amc, site)
                                        Return True
                                    End If
                                    Exit Select
                                End If
                                ' First update of the session: rows before card start are picked
                                ' up by BeforeStartFinder, then this row is applied.
                                Dim befrstartfinder As New BeforeStartFinder(Me)
                                befrstartfinder.FindandUpdatebeforeCardStart(amc, site, bshouldreload)
                                UpdateFromAMC(amc, site)
                                Return True
                            Case TimeStage.AterStartOtherUnknown

                                ' When the first-time backfill finds rows, True is returned
                                ' without applying this row, and the caller sees bshouldreload.
                                If Me.LastWGDUpdateTime = #1/1/1900# Then
                                    Dim befrstartfinder As New BeforeStartFinder(Me)
                                    befrstartfinder.FindandUpdatebeforeCardStart(amc, site, bshouldreload)
                                    If bshouldreload Then
                                        Return True
                                    End If
                                End If

                                If Not Me.HasLowCashableOrfundsoutTimeout(Updatetime) Then
                                    UpdateFromAMC(amc, site)
                                    Return True
                                End If
                                Dim dtnow = SI.GetDate
                                ' Once past the low-cash gap the row is refused. Within it, the
                                ' row waits until CardNotOutAcceptDelayMins have passed since its
                                ' update. With a delay of 10 and an update at 10:00, the result is
                                ' False at 10:05 and accepted at 10:11.
                                If Updatetime > Me.LastWGDUpdateTime.AddMinutes(SI.MinTimeGapAfterLowCashMinutes) Then
                                    Return False
                                End If
                                If dtnow > Updatetime.AddMinutes(SI.CardNotOutAcceptDelayMins) Then
                                    SI.LogAlways("found transactions after low cashable time out " & amc.ToString & " " & Me.ToString)
                                    UpdateFromAMC(amc, site)
                                    Return True
                                End If
                                Return False
                            Case TimeStage.AfterCardOut
                                ' After card out, rows are refused if the session already has
                                ' member funds out, no cashable, a timeout, or the row falls
                                ' beyond the low-cash gap.
                                If Me.LastMemberFundsOut > 0 Then
                                    Return False
                                End If
                                If Me.LastCashable = 0 Then
                                    Return False
                                End If
                                If HasLowCashableOrfundsoutTimeout(Updatetime) Then
                                    Return False
                                End If
                                If Updatetime > Me.LastWGDUpdateTime.AddMinutes(SI.MinTimeGapAfterLowCashMinutes) Then
                                    Return False
                                End If
                                ' The funds-in check runs only while the flag is False. The first
                                ' possible funds-in with cashable under 500 sets and persists the
                                ' flag and rejects the row.
                                If Not HasFundsinAfterCardOut Then
                                    If amc.CouldhavefundsinMemberRelated(site) Then
                                        If Me.LastCashable < 500 Then
                                            HasFundsinAfterCardOut = True
                                            SI.LogAlways("found funds in after card out stop adding to session " & Me.ToString)
                                            Return False
                                        End If
                                    End If
                                End If



                                UpdateFromAMC(amc, site)
                                Return True
                            Case TimeStage.AfterNextCardIn
                                ' Taken only if the next session has never been updated and this
                                ' one still has cashable over 500. The row must also show funds
                                ' out without funds in and fall within 60 seconds after this
                                ' card's finish. For example, finish 10:00:00 and update 10:00:45
                                ' is accepted.
                                If _nextTMS IsNot Nothing Then
                                    If _nextTMS.LastWGDUpdateTime = #1/1/1900# Then
                                        If LastCashable > 500 Then
                                            If amc.HasFundsout AndAlso Not amc.Hasfundsin Then
                                                If Me.CardTimeFinish.AddSeconds(60) > Updatetime Then
                                                    SI.LogAlways("found Fundsout after next card in updateing amc " & amc.ToString & " tms " & Me.ToString)
                                                    UpdateFromAMC(amc, site)
                                                    Return True
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                        End Select
                        Return False
                    End Function
                    Public Overrides Function ToString() As String
                        Return (MyBase.MemberName & "egm id " & EGM_ID & " Machine " & MachineId & " MemberId " & MemberId & " ") & CardTimeStart.AusShortTime & " last cashable " & LastCashable & " start " & CardTimeStart.AusShortTime & " end " & CardTimeFinish.AusShortTime & " LastMemFundsOut " & LastMemberFundsOut & " LastWUTime " & LastWGDUpdateTime.AusShortTime
                    End Function
                    ''' <summary>
                    ''' Runs only for a row with cashable and a session that has never been updated.
                    ''' Earlier funds-in rows that AMCList finds before card start are applied in
                    ''' list order, then the row itself, and True is returned.
                    ''' </summary>
                    Private Function SearchforfirstFundsin(ByVal amc As AMC, ByVal site As Site, ByVal AMCList As TMSList.AMCList) As Boolean
                        If amc.Cashable > 0 And LastWGDUpdateTime = #1/1/1900# Then
                            Dim lst = AMCList.FindFirstFundsin(amc, site, CardTimeStart)
                            If lst.Count > 0 Then
                                For Each amc1 In lst
                                    UpdateFromAMC(amc1, site)
                                Next

                                SI.LogInDebug("found first funds in before card start " & lst(0).ToString)
                                UpdateFromAMC(amc, site)
                                Return True
                            End If
                        End If
                        Return False
                    End Function
                    ''' <summary>
                    ''' True when the finish and last update times are set and within 60 seconds of
                    ''' each other in either direction, and the session shows member funds out or
                    ''' zero cashable. For example, finish 10:00:00 and last update 10:00:40 is a
                    ''' 40-second difference.
                    ''' </summary>
                    Private Function HasFundsoutatlastupdateTime(ByVal cdfinishtime As Date) As Boolean
                        If cdfinishtime = #1/1/1900# Then
                            Return False
                        End If

                        If Math.Abs((cdfinishtime - LastWGDUpdateTime).TotalSeconds) < 60 AndAlso LastWGDUpdateTime <> #1/1/1900# Then
                            If Me.LastMemberFundsOut > 0 Then
                                Return True
                            End If
                            If Me.LastCashable = 0 Then
                                Return True
                            End If
                        End If
                        Return False
                    End Function
                    ''' <summary>
                    ''' Alternative acceptance path that uses the EGM's AMCList. It first splits on
                    ''' whether the row is at or before card finish, or the finish is unknown,
                    ''' versus after the finish. Every call is logged.
                    ''' </summary>
                    Friend Function AddOneAMC2(ByVal amc As AMC, ByVal site As Site, ByVal AMCList As TMSList.AMCList) As Boolean
                        Dim egmid = amc.EGM_ID
                        Dim cardfintime = Me.CardTimeFinish
                        Dim updtime = amc.UpdateTime

                        tmslistHolder.log("AddOneAMC2 " & Me.ToString)


                        If cardfintime = #1/1/1900# Or updtime <= cardfintime Then
                            If HasFundsoutatlastupdateTime(cardfintime) Then
                                SI.LogInDebug("HasFundsoutatlastupdateTime return false" & Me.ToString)
                                Return False
                            End If
                            ' And evaluates both sides, so CouldhavefundsinMemberRelated runs even
                            ' when HasFundsInOrGamesPlayed is True.
                            If amc.CouldhavefundsinMemberRelated(site) And HasFundsInOrGamesPlayed = False Then
                                UpdateFromAMC(amc, site)
                                Return True
                            End If

                            ' With a timeout, the row is dropped if the finish is unknown or the
                            ' row cannot carry funds in; otherwise it continues to the fallbacks.
                            If HasLowCashableOrfundsoutTimeout(updtime) Then
                                If cardfintime = #1/1/1900# Then
                                    Return False
                                End If
                                If Not amc.CouldhavefundsinMemberRelated(site) Then
                                    Return False
                                End If
                            End If
                            If SearchforfirstFundsin(amc, site, AMCList) Then
                                Return True
                            Else
                                ' Fallback order: a previous active session for the same member,
                                ' then a session already updated, then for cashable over 300 with
                                ' no previous active session, a session id looked up from meter
                                ' data for this row's key and EGM. That session must have cashable
                                ' and the same member.
                                If LastActivesessionSameMember Then
                                    UpdateFromAMC(amc, site)
                                    Return True
                                End If
                                If LastWGDUpdateTime <> #1/1/1900# Then
                                    UpdateFromAMC(amc, site)
                                    Return True
                                End If
                                If amc.Cashable > 300 Then
                                    If GetLastActiveSession Is Nothing Then
                                        Dim oldtms = AACurrentMeterData.DB.GetLastmeterdateMemsessionID(amc.PrimaryKey, amc.EGM_ID)
                                        If oldtms > 0 Then
                                            Dim oldsession = TempMemberSessionSv.Inst.GetOneByPk(oldtms)
                                            If oldsession IsNot Nothing AndAlso oldsession.LastCashable > 0 Then
                                                SI.LogInDebug("found old session " & oldsession.ToString)
                                                If oldsession.MemberId = Me.MemberId Then
                                                    UpdateFromAMC(amc, site)
                                                    Return True
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                ' A row that matched nothing gets MemberSession_ID 1, saved as a
                                ' single property. Being nonzero, AddOneAMC3's first check treats
                                ' it as handled, and this method still returns False.
                                amc.MemberSession_ID = 1
                                amc.SaveoneProperty(AACurrentMeterData.Prop.MemberSession_ID)

                            End If
                        Else
                            ' After the finish, the same early rejects as AfterCardOut apply, with
                            ' no gap or funds-in check before acceptance.
                            If Me.LastMemberFundsOut > 0 Then
                                Return False
                            End If
                            If Me.LastCashable = 0 Then
                                Return False
                            End If
                            If HasLowCashableOrfundsoutTimeout(updtime) Then
                                Return False
                            End If

                            UpdateFromAMC(amc, site)
                            Return True
                        End If
                        Return False
                    End Function
                    ''' <summary>
                    ''' Falls back in order to last update, card finish, card start, then the
                    ''' not-set date. The first test uses DateFMT.DATENOTSET and the rest use the
                    ''' literal.
                    ''' </summary>
                    Friend ReadOnly Property LastdateifUpdated As Date
                        Get
                            If Not LastWGDUpdateTime = DateFMT.DATENOTSET Then
                                Return LastWGDUpdateTime
                            End If
                            If CardTimeFinish <> #1/1/1900# Then
                                Return CardTimeFinish
                            End If
                            If CardTimeStart <> #1/1/1900# Then
                                Return CardTimeStart
                            End If
                            Return #1/1/1900#
                        End Get
                    End Property
                    ''' <summary>
                    ''' Shares TimedOutLowCashable with LowcashableOverride, so setting either
                    ''' changes both. Each set persists that one property at once.
                    ''' </summary>
                    Public Property HasFundsinAfterCardOut As Boolean
                        Get
                            Return TimedOutLowCashable
                        End Get
                        Set(value As Boolean)
                            TimedOutLowCashable = value
                            SaveObjectOneprop(TempMemSessDirect.Prop.TimedOutLowCashable)
                        End Set
                    End Property
                    ''' <summary>
                    ''' Without a parent holder this returns Nothing, which is 0 for Long.
                    ''' </summary>
                    Public Function GetLastmeterdataId() As Long
                        If ADLHolderParent IsNot Nothing Then

                            Return ADLHolderParent._lasmeterdataIdChecked
                        End If
                        Return Nothing
                    End Function

                    ''' <summary>
                    ''' The card start must be at least one second before the update. For a start of
                    ''' 10:00:00, an update at 10:00:00 gives 9:59:59, which is before the start, so
                    ''' Nothing is returned.
                    ''' </summary>
                    Public Function GetClosest(ByVal amc As AMC, ByVal nexttms As TMSCompare) As TMSCompare
                        If Me.CardTimeStart <= amc.UpdateTime.AddSeconds(-1) Then
                            If nexttms IsNot Nothing Then
                                If nexttms.CardTimeStart <= amc.UpdateTime.AddSeconds(-1) Then
                                    Return Nothing
                                End If
                            End If
                            Return Me

                        End If
                        Return Nothing
                    End Function
                    ''' <summary>
                    ''' Recursion moves forward while the start qualifies and stops at the first
                    ''' session that does not; that session returns its previous link. Chain starts
                    ''' 10:00, 10:30, 11:00 with an update at 10:40 give the 10:30 session. If the
                    ''' first session visited does not qualify, its previous session is returned
                    ''' without checks.
                    ''' </summary>
                    Public Function GetClosest(ByVal amc As AMC, ByVal site As Site) As TMSCompare
                        Dim updatedif = 1
                        If Me.CardTimeStart <= amc.UpdateTime.AddSeconds(-updatedif) Then
                            If _nextTMS IsNot Nothing Then
                                Return _nextTMS.GetClosest(amc, site)
                            End If
                            Return Me
                        Else
                            If _previousTMs IsNot Nothing Then
                                Return _previousTMs
                            End If
                        End If
                        Return Nothing
                    End Function

                    ''' <summary>
                    ''' The new session is pointed back at this one; a replaced next session keeps
                    ''' its old back link.
                    ''' </summary>
                    Public Property NextTMS As TMSCompare
                        Get
                            Return _nextTMS
                        End Get
                        Set(value As TMSCompare)
                            If value IsNot Nothing Then
                                value._previousTMs = Me
                            End If
                            _nextTMS = value
                        End Set
                    End Property
                    ''' <summary>
                    ''' Walks back to the nearest earlier session that has a last update time, or
                    ''' Nothing if the chain has none.
                    ''' </summary>
                    Public ReadOnly Property GetLastActiveSession As TMSCompare
                        Get
                            If _previousTMs IsNot Nothing Then
                                If _previousTMs.LastWGDUpdateTime <> #1/1/1900# Then
                                    Return _previousTMs
                                Else
                                    Return _previousTMs.GetLastActiveSession
                                End If

                            End If
                            Return Nothing
                        End Get
                    End Property
                    Public ReadOnly Property LastActivesessionSameMember As Boolean
                        Get
                            Dim prevtcompare = Me.GetLastActiveSession
                            If prevtcompare IsNot Nothing Then
                                If prevtcompare.MemberId = Me.MemberId Then
                                    Return True
                                End If
                            End If
                            Return False
                        End Get
                    End Property
                    Public Property LowcashableOverride As Boolean
                        Get
                            Return TimedOutLowCashable
                        End Get
                        Set(value As Boolean)
                            TimedOutLowCashable = value
                            SaveObjectOneprop(TempMemSessDirect.Prop.TimedOutLowCashable)
                        End Set
                    End Property
                    ''' <summary>
                    ''' Returns the base data type rather than TMSCompare.
                    ''' </summary>
                    Public Overrides ReadOnly Property GetTypeLookup As System.Type
                        Get
                            Return GetType(DAL.OBJ.TempMemSessDirect)
                        End Get
                    End Property
                    ''' <summary>
                    ''' False once the update reaches the next session's start. Otherwise True when
                    ''' the finish is unknown or the update is under 20 seconds past it: finish
                    ''' 10:00:00 gives True at 10:00:19 and False at 10:00:20.
                    ''' </summary>
                    Private ReadOnly Property WasbeforeFinish(ByVal updatetime As Date, ByVal crdfinishtime As Date) As Boolean
                        Get
                            If _nextTMS Is Nothing = False Then
                                If updatetime >= _nextTMS.CardTimeStart Then
                                    Return False
                                End If
                            End If
                            If crdfinishtime = #1/1/1900# Then
                                Return True
                            End If
                            If crdfinishtime.AddSeconds(20) > updatetime Then
                                Return True
                            End If
                            Return False
                        End Get
                    End Property
                    ''' <summary>
                    ''' Absolute seconds between this card start and the update; WasNearCardStart
                    ''' compares it across neighbours.
                    ''' </summary>
                    Private ReadOnly Property getTimedif(ByVal updatetime As Date) As Double
                        Get
                            Return Math.Abs((Me.CardTimeStart - updatetime).TotalSeconds)
                        End Get
                    End Property
                    ''' <summary>
                    ''' The window runs from 20 seconds before to 5 minutes after card start, both
                    ''' ends exclusive. When a next session exists, the update must also be strictly
                    ''' closer to this start: start 10:00, next 10:03 and update 10:02 compare 120
                    ''' against 60 seconds, so the result is False.
                    ''' </summary>
                    Private ReadOnly Property WasNearCardStart(ByVal updatetime As Date) As Boolean
                        Get
                            Dim cardstart = Me.CardTimeStart
                            If _nextTMS Is Nothing Then
                                If updatetime <= cardstart.AddSeconds(-20) Then
                                    Return False
                                End If
                                If updatetime >= cardstart.AddSeconds(5 * 60) Then
                                    Return False
                                End If
                                Return True
                            End If
                            If updatetime > cardstart.AddSeconds(-20) Then
                                If updatetime < cardstart.AddSeconds(5 * 60) Then
                                    If getTimedif(updatetime) < _nextTMS.getTimedif(updatetime) Then
                                        Return True
                                    End If
                                End If
                            End If


                            Return False
                        End Get
                    End Property

                End Class
            End Class


        End Class
    End Class
End Class
