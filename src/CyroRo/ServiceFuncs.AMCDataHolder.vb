' Adds logic to a meter-reading record (AMC, kept in the AACurrentMeterData table) that spreads,
' splits, links and reconciles its money meters. DataHolder turns dollar totals into cents and
' spreads them over equal readings. It passes a running cashable balance through SetCashable so
' that each session closes at zero. Ticket matching runs through CompareFundsInOrOut, which picks
' sorted GGLogic tickets whose amounts add up to a fund figure. AddGGInSaveTicketsIn and
' AddGGOutSaveTicketsout then record ticket keys in comma-separated strings, adjust and save
' ticket totals, and refresh member session totals. SplitMe cuts one reading into an earlier part
' and a remainder kept in CreatedAMC, and FindAdjustLongSessions stamps a long-session id on every
' reading of a linked chain of sessions.
Imports SQLLib
Imports DAL
Imports DAL.OBJ
Imports DAL.Serv
Imports SQLLib.ObjectBased
Imports CR.CSV
Imports LorbeZo

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread

    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass

        Partial Public Class EGMHolder

            Partial Public Class ADLHolder
                Partial Public Class AMC
                    Inherits AACurrentMeterData
                    Implements IComparable(Of AMC)
                    ''' <summary>
                    ''' Set by SplitMe to the remainder reading it builds; SplitMe returns whatever
                    ''' this holds, so a call that does not split hands back the earlier value,
                    ''' which stays Nothing unless set before.
                    ''' </summary>
                    Friend Property CreatedAMC As AMC
                    Partial Public Class DataHolder
                        ''' <summary>
                        ''' Parameterless constructor used by Getonebycount, which fills in the
                        ''' fields itself.
                        ''' </summary>
                        Public Sub New()

                        End Sub
                        ''' <summary>
                        ''' Inputs are dollar amounts and are stored as cents by multiplying by 100,
                        ''' except the game count gp, which is kept as given; for example dne 12.5
                        ''' becomes 1250.
                        ''' </summary>
                        Public Sub New(dne As Double, hpv As Double, gsap As Double, turn As Double, gp As Long, cable As Double)
                            Me.Debit_Non_Electronic = dne * 100.0#
                            Me.HandpayAndVoucher = hpv * 100.0#
                            Me.GamesPlayed = gp
                            Me.GameAndSAPWon = gsap * 100
                            Me.Turnover = turn * 100
                            Me.Cashable = cable * 100
                        End Sub
                        ''' <summary>
                        ''' Returns one equal share of the totals by dividing each meter by ncount,
                        ''' so Debit_Non_Electronic 600 with ncount 6 gives 100 per share; Cashable
                        ''' is not copied because SetCashable works it out per share.
                        ''' </summary>
                        Public Function Getonebycount(ncount As Integer) As DataHolder
                            Dim dh As New DataHolder
                            dh.Debit_Non_Electronic = Me.Debit_Non_Electronic / CDbl(ncount)
                            dh.HandpayAndVoucher = Me.HandpayAndVoucher / CDbl(ncount)
                            dh.GamesPlayed = Me.GamesPlayed / CDbl(ncount)
                            dh.GameAndSAPWon = Me.GameAndSAPWon / CDbl(ncount)
                            dh.Turnover = Me.Turnover / CDbl(ncount)
                            Return dh
                        End Function
                        ''' <summary>
                        ''' Works out this share's Cashable from the running balance passed ByRef
                        ''' and writes the result back, so calls in index order form a chain. scount
                        ''' is the number of shares per session (ncount 6 and sessioncount 2 give
                        ''' 3); when index+1 is a multiple of scount the share ends a session, so
                        ''' HandpayAndVoucher takes the whole balance that would remain and Cashable
                        ''' then comes to zero.
                        ''' </summary>
                        Public Sub SetCashable(ByRef lastcashable As Int64, ncount As Integer, index As Integer, sessioncount As Integer)
                            Dim scount = ncount / CDbl(sessioncount)
                            If (index + 1) Mod scount = 0 Then
                                ' Example with start balance 0 and shares of debit 100, wins 50,
                                ' turnover 100: index 0 gives 50, index 1 gives 100, and at index
                                ' 2 the handpay becomes 100+100+50-100 = 150, so the balance
                                ' formula below yields 0.
                                Me.HandpayAndVoucher = lastcashable + Me.Debit_Non_Electronic + Me.GameAndSAPWon - Me.Turnover
                                Me.Cashable = 0
                            End If
                            ' Usual balance rule: previous balance plus debit and wins, less
                            ' handpay/voucher and turnover.
                            Me.Cashable = lastcashable + Me.Debit_Non_Electronic + Me.GameAndSAPWon - Me.HandpayAndVoucher - Me.Turnover

                            ' Handing the new balance back through the ByRef argument is what
                            ' carries it into the next share's call.
                            lastcashable = Me.Cashable
                        End Sub

                        ''' <summary>
                        ''' Builds ncount readings from this holder's totals. Every share is the
                        ''' same Getonebycount result, and the balance starts at startcashable and
                        ''' goes through SetCashable in index order, because each share's Cashable
                        ''' depends on the share before it. Only then is each finished share wrapped
                        ''' in a new AMC.
                        ''' </summary>
                        Public Function GetAmclist(startcashable As Int64, ncount As Integer, sessioncount As Long) As List(Of AMC)
                            Dim dholders As New List(Of DataHolder)
                            Dim lastcashable = startcashable
                            Dim dh As DataHolder
                            For n = 0 To ncount - 1
                                dh = Getonebycount(ncount)
                                dh.SetCashable(lastcashable, ncount, n, sessioncount)
                                dholders.Add(dh)
                            Next
                            Dim amcs As New List(Of AMC)
                            For Each dh2 As DataHolder In dholders
                                amcs.Add(New AMC(dh2))
                            Next
                            Return amcs
                        End Function
                    End Class

                    ''' <summary>
                    ''' Links the session of this reading to the in-session given by almInSessionid,
                    ''' then stamps almInSessionid as the long-session id on each stored reading of
                    ''' all session ids the in-session reports. Nothing is done when either
                    ''' temporary session is not found, and the result is always -1, so callers
                    ''' cannot read success from it.
                    ''' </summary>
                    Public Function FindAdjustLongSessions(almInSessionid As Long) As Long

                        Dim emptSes = TempSesDirectSv.Inst.GetBySessionId(Of ADLTempSessionLogic)(Me.Session_ID)
                        Dim inSess = TempSesDirectSv.Inst.GetBySessionId(Of ADLTempSessionLogic)(almInSessionid)
                        ''i have the real in session
                        ''want the real outsession
                        If Not emptSes Is Nothing AndAlso Not inSess Is Nothing Then

                            ' The session is added to the in-session before GetAllSessionIds is
                            ' read below.
                            inSess.AddpreviousSessionsSave(emptSes)
                            SI.LogInDebug("outsessions session list " & inSess.GetAllssessions)

                            Dim sidlist = inSess.GetAllSessionIds()
                            Dim dict = AACurrentMeterData.DB.GetDataBysessionlist(Of AMC)(sidlist)
                            If Not dict Is Nothing Then
                                Dim almv As AMC = Nothing
                                Dim ssid = 0L
                                Dim sups = ""
                                ' Each reading is saved with the new long-session id. sups gathers
                                ' session ids for the log, adding one only when it differs from
                                ' the row before, so it starts with a comma and repeats a session
                                ' that comes back after another.
                                For Each almv In dict.Values
                                    almv.SaveLongsessionid(almInSessionid)
                                    If almv.Session_ID <> ssid Then
                                        sups = sups & "," & almv.Session_ID
                                    End If
                                    ssid = almv.Session_ID
                                Next
                                SI.LogInDebug("alm sessions updated " & sups)
                            Else
                                SI.LogInDebug("fail dictionary wherin GetDataBysessionlist ")

                            End If
                        End If
                        Return -1
                    End Function
                    Public Overrides ReadOnly Property GetTableName As String
                        Get
                            Return "AACurrentMeterData"
                        End Get
                    End Property

                    ''' <summary>
                    ''' Picks tickets that account for a fund amount. Values are sorted by their own
                    ''' ordering, and each ticket's TicketOutAmount, where present, is added to a
                    ''' running sum; tickets are kept while the sum stays at or under fundInOrOut.
                    ''' The scan stops once ComparelastPart, given argument 3, accepts the sum's
                    ''' digits against the target's. If it never does, the result is empty even when
                    ''' tickets were kept. Example, target 3000 and amounts 1000, 2500: the first is
                    ''' kept at sum 1000, the second takes the sum to 3500 and is counted but not
                    ''' kept.
                    ''' </summary>
                    Friend Shared Function CompareFundsInOrOut(dict As Dictionary(Of Object, ADLHolder.GGLogic), fundInOrOut As Long) As List(Of ADLHolder.GGLogic)
                        Dim glist As List(Of ADLHolder.GGLogic) = dict.Values.ToList
                        Dim gout As New List(Of ADLHolder.GGLogic)
                        glist.Sort()
                        Dim foundit = False
                        Dim foundsum As Int64 = 0
                        For Each gg In glist
                            If gg.TicketOutAmount.HasValue Then
                                foundsum = foundsum + gg.TicketOutAmount.Value
                                If foundsum <= fundInOrOut Then
                                    gout.Add(gg)
                                End If
                                If foundsum.ToString.ComparelastPart(fundInOrOut.ToString, 3) Then
                                    foundit = True
                                    Exit For
                                End If
                            End If
                        Next
                        If foundit Then
                            Return gout
                        End If
                        Return New List(Of GGLogic)
                    End Function
                    ''' <summary>
                    ''' Returns the handpay/voucher meter for a ticket search only when it is not a
                    ''' whole multiple of the ticket divisor (dollars turned into cents), otherwise
                    ''' -1; with a divisor of 20 dollars (2000 cents), 4550 is returned and 4000
                    ''' gives -1.
                    ''' </summary>
                    Public Function GetNonCashFundoutForsearch() As Int64
                        Dim lastpart As Int64 = Me.HandpayAndVoucher Mod (SI.SCF.TicketFundsInDivisorDollars * 100)
                        If lastpart <> 0 Then
                            Return Me.HandpayAndVoucher
                        End If
                        Return -1
                    End Function
                    ''' <summary>
                    ''' Same multiple test on the non-electronic debit meter, for searching funds
                    ''' in.
                    ''' </summary>
                    Public Function GetNonCashFundinForsearch() As Int64
                        Dim lastpart As Int64 = Me.Debit_Non_Electronic Mod (SI.SCF.TicketFundsInDivisorDollars * 100)
                        If lastpart <> 0 Then
                            Return Me.Debit_Non_Electronic
                        End If
                        Return -1
                    End Function

                    Public Function GetWgdList() As List(Of ReportObjects.WGD)
                        Dim wl As List(Of ReportObjects.WGD)

                        Return wl
                    End Function

                    ''' <summary>
                    ''' True when this reading's session is the same as the long session it belongs
                    ''' to.
                    ''' </summary>
                    Friend ReadOnly Property IsCurrent As Boolean
                        Get
                            Return Session_ID = LongSession_ID
                        End Get
                    End Property
                    ''' <summary>
                    ''' Records a ticket-out against this reading, returning False and changing
                    ''' nothing if its primary key is already in GGPks, so one ticket is not counted
                    ''' twice. Otherwise the key is added to the comma-separated list, its amount
                    ''' added to TicketsOut, both properties saved, and the member session's
                    ''' ticket-out total refreshed.
                    ''' </summary>
                    Friend Function AddGGOutSaveTicketsout(gg As GGLogic) As Boolean
                        Dim gpks As String = Me.GGPks
                        Dim glist = gpks.Getlonglist
                        Dim pk = gg.PrimaryKey
                        If glist.Contains(pk) Then

                            Return False
                        Else
                            If gpks.Length = 0 Then
                                gpks = pk
                            Else
                                gpks = gpks & "," & pk
                            End If
                            Me.GGPks = gpks
                            Me.TicketsOut = gg.TicketOutAmount + Me.TicketsOut
                            AACurrentMeterData.DB.SaveObjectTwoProperties(Me, Prop.GGPks, Prop.TicketsOut)
                            ' A number used as a condition is true for any nonzero value, so a
                            ' MemberSession_ID of 0 skips the member update.
                            If MemberSession_ID Then
                                ' The total is read back from the database after this reading's
                                ' new TicketsOut is saved; an error while reading or passing it on
                                ' is logged and does not change the True result.
                                Dim membdt = AACurrentMeterData.DB.GetMembersessionTotalTicketsOut(MemberSession_ID)
                                If membdt.Rows.Count > 0 Then
                                    Try
                                        Dim vals = membdt.Rows(0)("TicketsOut")


                                        TempMemberSessionSv.Inst.UpdateTicketsout(MemberSession_ID, CLng(vals))
                                        SI.LogAlways("UpdateTicketsout MemberSession_ID " & MemberSession_ID.ToString & " ticketedout " & vals)
                                    Catch ex As Exception
                                        SI.LogException("Error updating tickets out  for MemberSession_ID " & MemberSession_ID, ex)
                                    End Try
                                End If
                            End If
                            Return True
                        End If
                    End Function
                    Friend Function ContainsGGIn(gg As GGLogic) As Boolean
                        Dim glist = Me.GGPKsIn.Getlonglist
                        Dim pk = gg.PrimaryKey
                        Return glist.Contains(pk)
                    End Function
                    ''' <summary>
                    ''' Records a ticket-in: the ticket is kept in the in-memory list, made on first
                    ''' use, and its key added to GGPKsIn unless already there. There is no early
                    ''' return, so Cash_In and TicketedFundsIn are worked out again and saved on
                    ''' every call.
                    ''' </summary>
                    Friend Sub AddGGInSaveTicketsIn(gg As GGLogic)
                        If Me._GGinList Is Nothing Then
                            Me._GGinList = New List(Of TempGlobalGaming)
                        End If
                        Me._GGinList.Add(gg)
                        Dim pks = Me.GGPKsIn
                        Dim glist = pks.Getlonglist
                        Dim pk = gg.PrimaryKey
                        If glist.Contains(pk) = False Then
                            If pks.Length = 0 Then
                                pks = pk
                            Else
                                pks = pks & "," & pk
                            End If
                            Me.GGPKsIn = pks
                        End If
                        ' Cash_In is worked out before TicketedFundsIn grows, so it is the debit
                        ' left after all tickets including this one. Example: debit 5000, prior
                        ' ticketed 2000 and ticket 1000 give Cash_In 2000 and TicketedFundsIn
                        ' 3000; swapping the two lines would subtract this ticket twice.
                        Me.Cash_In = Debit_Non_Electronic - gg.TicketOutAmount - Me.TicketedFundsIn
                        Me.TicketedFundsIn = gg.TicketOutAmount + Me.TicketedFundsIn
                        AACurrentMeterData.DB.SaveObjectThreeProperties(Me, Prop.Cash_In, Prop.TicketedFundsIn, Prop.GGPKsIn)
                        If MemberSession_ID Then
                            Dim membdt = AACurrentMeterData.DB.GetMembersessionTotalTickets(MemberSession_ID)
                            If membdt.Rows.Count > 0 Then

                                Try
                                    Dim vals = membdt.Rows(0)("Cash_In")
                                    Dim tin = membdt.Rows(0)("TicketedFundsIn")


                                    ' The member session is updated only when the summed Cash_In
                                    ' is not negative; a negative total is just logged.
                                    If vals >= 0 Then
                                        TempMemberSessionSv.Inst.UpdateTicketsIn(MemberSession_ID, tin, vals)
                                        SI.LogAlways("UpdateTicketsIn MemberSession_ID " & MemberSession_ID & " cashin " & vals & " ticketedin " & tin)
                                    Else
                                        SI.LogAlways("UpdateTicketsIn MemberSession_ID " & MemberSession_ID & " cashin " & vals & " ticketedin " & tin & " not updated because cashin is negative")
                                    End If
                                Catch ex As Exception
                                    SI.LogException("Error updating tickets in for MemberSession_ID " & MemberSession_ID, ex)
                                End Try
                            End If
                        End If
                    End Sub
                    ''' <summary>
                    ''' Debit in not yet matched to tickets.
                    ''' </summary>
                    Public ReadOnly Property UnallocatedDebitIn As Int64
                        Get
                            Return Me.Debit_Non_Electronic - Me.TicketedFundsIn
                        End Get
                    End Property
                    ''' <summary>
                    ''' Handpay/voucher out not yet matched to tickets.
                    ''' </summary>
                    Public ReadOnly Property UnallocatedCreditOut As Int64
                        Get
                            Return Me.HandpayAndVoucher - Me.TicketsOut
                        End Get
                    End Property

                    ''' <summary>
                    ''' Builds a reading that carries only a ticket-in. Every play and credit meter
                    ''' is zero, and the ticket amount goes into both ElectronicFundsIn and
                    ''' TicketedFundsIn. The balance is the given cashable, and time, EGM, site and
                    ''' daily count are copied from this reading.
                    ''' </summary>
                    Private Function CreateTicketonlyalm(gg As TempGlobalGaming, cashable As Int64) As AMC
                        Dim alm As New AMC
                        alm.Credit_Cash = 0
                        alm.HandpayAndVoucher = 0
                        alm.Credit_Electronic = 0
                        alm.Turnover = 0
                        alm.GamesPlayed = 0
                        alm.Debit_Non_Electronic = 0
                        alm.GameAndSAPWon = 0
                        alm.Cashable = cashable
                        alm.ElectronicFundsIn = gg.TicketOutAmount
                        alm.TicketedFundsIn = gg.TicketOutAmount
                        alm.UpdateTime = Me.UpdateTime
                        alm.ReadTime = Me.ReadTime
                        alm.EGM_ID = Me.EGM_ID
                        alm.Site_ID = Me.Site_ID
                        alm.DailyCount = Me.DailyCount
                        Return alm
                    End Function

                    ''' <summary>
                    ''' Returns the larger of the expected poll interval plus one minute and the
                    ''' real gap since the previous update; with UpdateTimeInSeconds 300 the floor
                    ''' is 6 minutes, so a 4-minute gap returns 6 minutes and a 10-minute gap
                    ''' returns 10.
                    ''' </summary>
                    Friend Function Gettimediff(_scf As SiteConfigSetting) As TimeSpan
                        Dim sp As New TimeSpan((_scf.UpdateTimeInSeconds + 60) * TimeSpan.TicksPerSecond) ''+60 allows 1 minute error margin
                        Dim diff = Me.UpdateTime - Me.PreviousUpdateTime
                        If diff > sp Then
                            Return diff
                        End If
                        Return sp
                    End Function
                    ''' <summary>
                    ''' Saves the long-session id on this reading. When it has watch group data
                    ''' (nonzero WatchGroupData_ID), the same id is written to both the temporary
                    ''' and the stored watch group data records.
                    ''' </summary>
                    Public Sub SaveLongsessionid(Session_ID As Int64?)
                        Me.LongSession_ID = Session_ID
                        Me.SaveoneProperty(Prop.LongSession_ID)
                        If Me.WatchGroupData_ID Then
                            TempWgdDataDirectSv.Inst.UpdateLongsessionid(Me.WatchGroupData_ID, Session_ID)
                            WatchGroupDataSv.Inst.UpdateLongsessionid(Me.WatchGroupData_ID, Session_ID)
                        End If
                    End Sub
                    Public Sub Saveprevlongsessionid(lastlongsessionid As Int64?)
                        Me.PrevLongSession_ID = lastlongsessionid
                        Me.SaveoneProperty(Prop.PrevLongSession_ID)

                    End Sub
                    ''' <summary>
                    ''' Change in credit balance shown by the meters: wins and all funds in, less
                    ''' turnover, credits and handpay/voucher. SplitMe adds it to the last balance
                    ''' to get the first part's Cashable.
                    ''' </summary>
                    Public ReadOnly Property Netdiff As Int64
                        Get
                            Return Me.GameAndSAPWon + Me.ElectronicFundsIn + Me.Debit_Non_Electronic - Me.Turnover - Me.Credit_Electronic - Me.Credit_Cash - Me.HandpayAndVoucher
                        End Get
                    End Property

                    Public Sub SaveTicketedFundsIn(TicketedFundsIn As Int64?)

                        Me.TicketedFundsIn = TicketedFundsIn
                        Me.SaveoneProperty(Prop.TicketedFundsIn)
                    End Sub
                    ''' <summary>
                    ''' Net change with funds out taken as TotalFundsOut; SplitMe works it out
                    ''' before and after a split.
                    ''' </summary>
                    Private ReadOnly Property NetChange As Long
                        Get
                            Return Me.allfundsin - Me.TotalFundsOut - Me.Turnover + Me.GameAndSAPWon
                        End Get
                    End Property

                    Private ReadOnly Property allfundsin As Long
                        Get
                            Return Me.ElectronicFundsIn + Me.Debit_Non_Electronic
                        End Get
                    End Property

                    Private ReadOnly Property MachineId As String
                        Get
                            ' Falls back to an empty string when the reading has no parent EGM.
                            If Me.EGM_Parent IsNot Nothing Then
                                Return Me.EGM_Parent.MachineID
                            End If
                            Return ""
                        End Get
                    End Property
                    Public Overrides Function ToString() As String
                        Return "{ " & Me.UpdateTime.AusShortTime & " egmid " & EGM_ID & " mch " & MachineId & " LS " & Me.LongSession_ID & " sid " & Me.Session_ID & " cash " & Me.Cashable & " cc " & Me.Credit_Cash & " hpv " & Me.HandpayAndVoucher & " tu " & Me.Turnover & " gp " & Me.GamesPlayed & " dne " & Me.Debit_Non_Electronic & " de " & Me.ElectronicFundsIn & " ce " & Me.Credit_Electronic & " gsw " & Me.GameAndSAPWon & " tin " & Me.TicketedFundsIn.ToString & " tout " & Me.TicketsOut.ToString & "}"

                    End Function
                    Public ReadOnly Property Valuesdata As String
                        Get
                            Return "" & " cash " & Me.Cashable & " cc " & Me.Credit_Cash & " hpv " & Me.HandpayAndVoucher & " tu " & Me.Turnover & " gp " & Me.GamesPlayed & " dne " & Me.Debit_Non_Electronic & " de " & Me.ElectronicFundsIn & " ce " & Me.Credit_Electronic & " gsw " & Me.GameAndSAPWon & " ndiff " & Me.Netdiff
                        End Get
                    End Property
                    ''' <summary>
                    ''' Orders readings by primary key, ascending; equal keys compare as 0.
                    ''' </summary>
                    Public Function CompareTo(other As AMC) As Integer Implements IComparable(Of AMC).CompareTo
                        If Me.PrimaryKey > other.PrimaryKey Then
                            Return 1
                        End If
                        If Me.PrimaryKey = other.PrimaryKey Then
                            Return 0
                        End If
                        Return -1
                    End Function
                    ''' <summary>
                    ''' Returns a new reading holding this reading's meters minus those of firstamc,
                    ''' for the seven money meters only; Cashable, GamesPlayed, times and ids are
                    ''' not set here.
                    ''' </summary>
                    Private Function Subtract(firstamc As AMC) As AMC
                        Dim alm As New AMC
                        Dim amc As AMC = firstamc
                        alm.Credit_Electronic = Me.Credit_Electronic - amc.Credit_Electronic
                        alm.Credit_Cash = Me.Credit_Cash - amc.Credit_Cash
                        alm.HandpayAndVoucher = Me.HandpayAndVoucher - amc.HandpayAndVoucher 'Include the max win on handpays
                        alm.GameAndSAPWon = Me.GameAndSAPWon - amc.GameAndSAPWon
                        alm.Turnover = Me.Turnover - amc.Turnover
                        alm.ElectronicFundsIn = Me.ElectronicFundsIn - amc.ElectronicFundsIn
                        alm.Debit_Non_Electronic = Me.Debit_Non_Electronic - amc.Debit_Non_Electronic
                        amc = Nothing
                        Return alm
                    End Function

                    ''' <summary>
                    ''' Decides whether a reading can be split. It needs some funds in and some
                    ''' funds out. A win target must then not exceed the recorded wins, or for a
                    ''' loss, its size must not exceed the recorded turnover. A target of 0 takes
                    ''' the loss branch and passes when turnover is not negative.
                    ''' </summary>
                    Private Function ShouldSplit(de As Long, dne As Long, tfu As Long, winsneeded As Long) As Boolean

                        If ((de + dne > 0) And tfu > 0) Then 'only split if there were Funds in    
                            If winsneeded > 0 Then 'we won money
                                If (winsneeded <= Me.GameAndSAPWon) Then  'cannot generate more game and sap wins than we actually have
                                    Return True
                                End If
                            Else 'we lost money
                                If Math.Abs(winsneeded) <= Me.Turnover Then 'Cannot lose more money in the session than we lost in real time
                                    Return True
                                End If
                            End If
                        End If

                        Return False
                    End Function
                    ''' <summary>
                    ''' Splits a reading whose interval holds both funds in and funds out. This
                    ''' reading is rewritten as the earlier part, which reaches the funds out from
                    ''' lastcashable with no funds in. A new reading, almd, takes the remainder and
                    ''' the original final balance. Returns almd, or Nothing when there are no funds
                    ''' out or the balance is zero.
                    ''' </summary>
                    Public Function SplitMe(lastcashable As Int64, oldlmd As LastMeterdataLogic) As AMC
                        Dim newTicketfundsOut, winstoGenerate As Long
                        Dim oldNetChange = Me.NetChange
                        Dim realDifference = Me.Cashable - lastcashable
                        Dim tfName = TotalFundsOut
                        If tfName = 0 Then
                            Return Nothing 'Should not be happening
                        End If
                        If Me.Cashable = 0 Then ''There was no handpay ever
                            Return Nothing
                        End If
                        ' What the first part must win (positive) or lose (negative) to go from
                        ' lastcashable to the funds out. Example: lastcashable 1000 and
                        ' TotalFundsOut 3000 need 2000 of wins, so GameAndSAPWon must be at least
                        ' 2000; lastcashable 5000 gives -2000, met by turnover of at least 2000.
                        newTicketfundsOut = tfName - lastcashable
                        winstoGenerate = newTicketfundsOut
                        Dim dei = Me.ElectronicFundsIn
                        Dim dnei = Me.Debit_Non_Electronic
                        'NOT SURE HOW WE CAN HAVE A SPLIT IF THERE WAS A DEBIT IN
                        'If we have a debit in we will assume the games played balanced against the debit in. Therefore no debit in 
                        'is attributed to the handpay
                        If Me.ShouldSplit(dei, dnei, tfName, winstoGenerate) Then
                            ' alm2 is the first part: it keeps all credits, handpay/voucher and
                            ' FundsOut, gets only the made-up wins or turnover, and has no funds
                            ' in.
                            Dim alm2 As New AMC
                            alm2.Credit_Electronic = Me.Credit_Electronic
                            alm2.Credit_Cash = Me.Credit_Cash
                            alm2.HandpayAndVoucher = Me.HandpayAndVoucher 'Include the max win on handpays
                            alm2.Cashable = 0
                            alm2.FundsOut = Me.FundsOut
                            If winstoGenerate > 0 Then
                                alm2.GameAndSAPWon = winstoGenerate
                                alm2.Turnover = 0
                            Else
                                alm2.Turnover = -winstoGenerate
                                alm2.GameAndSAPWon = 0
                            End If
                            ' The remainder is this reading minus alm2, so it keeps all funds in
                            ' and the rest of the turnover and wins, while its credits and
                            ' handpay/voucher come to zero. It ends at the original Cashable and
                            ' time. PreviousUpdateTime is set before this reading's time moves, so
                            ' both are the original time.
                            Dim almd = Subtract(alm2)
                            almd.Site_ID = Me.Site_ID
                            almd.EGM_ID = Me.EGM_ID
                            almd.PreviousUpdateTime = Me.UpdateTime
                            almd.UpdateTime = Me.UpdateTime
                            almd.ReadTime = Me.ReadTime
                            almd.Cashable = Me.Cashable
                            almd.WasSplit = True
                            Me.CreatedAMC = almd
                            ' This reading now takes alm2's play meters with funds in cleared. Its
                            ' credit and handpay meters already equal alm2's, so its balance is
                            ' the last balance plus alm2.Netdiff.
                            Me.Turnover = alm2.Turnover
                            Me.GameAndSAPWon = alm2.GameAndSAPWon
                            Me.ElectronicFundsIn = 0
                            Me.Debit_Non_Electronic = 0
                            Me.Cashable = lastcashable + alm2.Netdiff
                            Me.WasSplit = True

                            ' The earlier part is placed halfway between the previous meter data
                            ' and the original time, e.g. 10:00 and 10:10 give 10:05; a zero or
                            ' negative gap pins it to the previous time.
                            Dim diff = Me.UpdateTime - oldlmd.UpdateTime
                            diff = TimeSpan.FromSeconds(diff.TotalSeconds / 2)
                            If diff.TotalSeconds > 0 Then
                                Me.UpdateTime = oldlmd.UpdateTime.Add(diff)
                            Else
                                Me.UpdateTime = oldlmd.UpdateTime
                            End If

                            Me.PreviousUpdateTime = oldlmd.UpdateTime
                            ''Verify netchanges are good
                            Dim newnc = Me.NetChange + almd.NetChange
                            Dim newcha = oldNetChange - newnc

                            Me.CreatedAMC = almd


                        End If
                        ' When no split takes place this returns the existing CreatedAMC
                        ' unchanged.
                        Return Me.CreatedAMC
                    End Function
                End Class
            End Class
        End Class
    End Class
End Class
