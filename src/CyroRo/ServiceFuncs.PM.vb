' Aggregates watch-group rows into per-session totals and keeps meter snapshot records (AMC) in
' step with those rows. TotalsWGDAmlSesstion sorts the rows by update time and sums their
' counters. While doing so it tracks payout that was not ticketed and counts it against cash
' inserted in later sessions. AMC builds and saves a watch-group row from its own meters, then
' writes the new ID back to itself and to the alert and member-session services. It also offers
' helpers that pick one snapshot from many, and it reallocates inserted funds from cash to tickets
' before persisting the changed columns.
Imports System.Data.SqlClient
Imports DAL
Imports SQLLib
Imports SQLLib.Serv.Init
Imports SULogic
Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements IWinServFunctions, FileClient.IGrandParent, UpgraderApp.Registration.IRegGrandparent

    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass
        Partial Public Class EGMHolder
            Partial Public Class ADLHolder

                Partial Public Class AllsessionHolder
                    Partial Public Class TotalsWGDAmlSesstion

                        Implements NMPApp.IAMLSessionTotals

                        ''' <summary>
                        ''' Reads the last element of _lstamc, which AddFromlst sorted ascending by
                        ''' UpdateTime, so this is the newest row's LongSession_ID; returns 0 when
                        ''' the list is empty.
                        ''' </summary>
                        Public ReadOnly Property LongSession_ID As Long
                            Get
                                If _lstamc.Count > 0 Then
                                    Return CType(_lstamc.Last, DAL.OBJ.WatchGroupDataDirect).LongSession_ID
                                End If
                                Return 0
                            End Get
                        End Property

                        ''' <summary>
                        ''' Sorts the caller's list in place and keeps a reference to it, then walks
                        ''' the rows oldest first. For example, session 5 with FundsOut 500 and
                        ''' TicketsOut 200 leaves 300 unallocated. Session 6 with Cash_In 100 then
                        ''' adds 100 to CashTransferedBeteweenSessions and leaves 200. Session 7
                        ''' with Cash_In 250 adds the remaining 200.
                        ''' </summary>
                        Public Sub AddFromlst(ByVal lst As List(Of LorbeZo.ReportObjects.WGD))
                            ' Every element must be a WatchGroupDataDirect or the casts throw.
                            ' Time order is what lets carry-over flow only forward and what makes
                            ' LongSession_ID the newest.
                            lst.Sort(Function(a, b) (CType(a, DAL.OBJ.WatchGroupDataDirect)).UpdateTime.CompareTo(CType(b, DAL.OBJ.WatchGroupDataDirect).UpdateTime))
                            _lstamc = lst
                            Dim wgdc As LorbeZo.ReportObjects.WGD = Nothing
                            For Each wgd In lst
                                Dim nbm As Long = CType(wgd, DAL.OBJ.WatchGroupDataDirect).FundsOut - CType(wgd, DAL.OBJ.WatchGroupDataDirect).TicketsOut
                                ' wgdc is the same object as the list item, so the unallocated
                                ' amount is written onto that row. A newer row with excess
                                ' replaces the previous carrier, and the previous carrier's
                                ' remainder is no longer consumed.
                                If nbm > 0 Then
                                    wgdc = wgd
                                    wgdc.UnallocatedCashOutFornextSession = CType(wgd, DAL.OBJ.WatchGroupDataDirect).FundsOut - CType(wgd, DAL.OBJ.WatchGroupDataDirect).TicketsOut
                                End If

                                ' Builds the distinct session IDs in first-seen order.
                                If Not _lstSession.Contains(wgd.Session_ID) Then _lstSession.Add(wgd.Session_ID)

                                ' The strict Session_ID comparison stops a row from absorbing its
                                ' own excess. It also stops later rows of the same session from
                                ' absorbing it.
                                If (CType(wgd, DAL.OBJ.WatchGroupDataDirect).Cash_In > 0 AndAlso Not wgdc Is Nothing AndAlso wgdc.Session_ID < wgd.Session_ID AndAlso wgdc.UnallocatedCashOutFornextSession > 0) Then
                                    ' The same Math.Min value is added to the transfer total and
                                    ' then subtracted from the carrier, so the carried amount
                                    ' never goes below zero.
                                    CashTransferedBeteweenSessions += Math.Min(wgdc.UnallocatedCashOutFornextSession, CType(wgd, DAL.OBJ.WatchGroupDataDirect).Cash_In)
                                    wgdc.UnallocatedCashOutFornextSession -= Math.Min(wgdc.UnallocatedCashOutFornextSession, CType(wgd, DAL.OBJ.WatchGroupDataDirect).Cash_In)
                                End If

                                ' Keeps only the TicketsOut of the newest row that has any, not a
                                ' running sum.
                                If CType(wgd, DAL.OBJ.WatchGroupDataDirect).TicketsOut > 0 Then
                                    LastTicketedFundsOut = CType(wgd, DAL.OBJ.WatchGroupDataDirect).TicketsOut
                                End If

                                ' Every row reaches the totals, whether or not it took part in a
                                ' carry-over.
                                AddToTotals(wgd)
                            Next
                        End Sub

                        ''' <summary>
                        ''' Adds one row's counters to the running totals. Debit_Non_Electronic
                        ''' receives Cash_In plus TicketedFundsIn. TotalTicketsIn and
                        ''' TicketedFundsIn both receive the same ticket amount. Credit_Cash and
                        ''' Credit_Electronic are not touched here.
                        ''' </summary>
                        Public Sub AddToTotals(ByVal WGD As LorbeZo.ReportObjects.WGD)
                            ElectronicFundsIn += CType(WGD, DAL.OBJ.WatchGroupDataDirect).ElectronicFundsIn
                            Cash_In += CType(WGD, DAL.OBJ.WatchGroupDataDirect).Cash_In
                            Debit_Non_Electronic += CType(WGD, DAL.OBJ.WatchGroupDataDirect).Cash_In + WGD.TicketedFundsIn
                            HandpayAndVoucher += CType(WGD, DAL.OBJ.WatchGroupDataDirect).FundsOut
                            TotalGamesandSAPWon += CType(WGD, DAL.OBJ.WatchGroupDataDirect).GameAndSAPWon
                            TicketedFundsOut += CType(WGD, DAL.OBJ.WatchGroupDataDirect).TicketsOut
                            TotalTicketsIn += WGD.TicketedFundsIn
                            TicketedFundsIn += WGD.TicketedFundsIn
                            TotalTurnover += CType(WGD, DAL.OBJ.WatchGroupDataDirect).Turnover
                            TotalGamesPlayed += CType(WGD, DAL.OBJ.WatchGroupDataDirect).GamesPlayed
                        End Sub

                        ''' <summary>
                        ''' Of the three terms, only HandpayAndVoucher is fed by AddToTotals.
                        ''' </summary>
                        Private ReadOnly Property TotalFundsOut As Long
                            Get
                                Return Credit_Cash + Credit_Electronic + HandpayAndVoucher
                            End Get
                        End Property

                        ''' <summary>
                        ''' Single-line summary for logs; the Debit_Electronic label shows
                        ''' ElectronicFundsIn.
                        ''' </summary>
                        Public Overrides Function ToString() As String
                            Return "Debit_Electronic " & ElectronicFundsIn &
                                " Debit_Non_Electronic " & Debit_Non_Electronic &
                                " Credit electronic " & Credit_Electronic &
                                " HandpayAndVoucher " & HandpayAndVoucher &
                                " TicketedfundsIn " & TicketedFundsIn &
                                "  TotalFundsOut  " & TotalFundsOut &
                                "  TicketedfundsOut  " & TicketedFundsOut &
                                "  TotalCashTransferedBeteweenSessions  " & Me.CashTransferedBeteweenSessions
                        End Function
                    End Class
                End Class

                Partial Public Class AMC
                    Inherits DAL.OBJ.AACurrentMeterData
                    Implements IComparable(Of AMC)

                    Friend WasFoundFromMeterdatinID As Boolean
                    Public UnallocatedCashOutFornextSession As Long


                    Public OverrideFundsInCheck As Boolean

                    ''' <summary>
                    ''' Splits Debit_Non_Electronic into cash and tickets: with 1000 and ticketsin
                    ''' 300, Cash_In is 700 and TicketedFundsIn is 300. FundsOut sums the three
                    ''' credit meters. The new row's WatchGroupData_ID is read only after SaveMe,
                    ''' and it is then pushed into this record's column and three service updates.
                    ''' </summary>
                    Public Function GetwgdSavenew(ByVal ticketsin As Long) As Overriders.Temp.TWGDLogic
                        Dim ret As New Overriders.Temp.TWGDLogic With {.AMC = Me}
                        With ret
                            ' Sets the base-type fields through the TempWGDataDirect view of the
                            ' same object.
                            With CType(ret, DAL.OBJ.TempWGDataDirect)
                                .Cash_In = Debit_Non_Electronic - ticketsin
                                .TicketedFundsIn = ticketsin
                                .ElectronicFundsIn = ElectronicFundsIn
                                .FundsOut = (Credit_Electronic + HandpayAndVoucher + Credit_Cash)
                                .GamesPlayed = GamesPlayed
                                .GameAndSAPWon = GameAndSAPWon
                                .Turnover = Turnover
                                .EGM_ID = EGM_ID
                                .UpdateTime = UpdateTime
                                .Cashable = Cashable
                                .Session_ID = Session_ID
                                .LongSession_ID = LongSession_ID


                                .TicketsOut = TicketsOut
                                .ResetNo = ResetNo
                                .MemberData_ID = MemberData_Id
                                .MemberSession_ID = MemberSession_ID
                            End With
                            ' Links the new row to this snapshot; PrimaryKey must convert to Long,
                            ' so this record must already be saved.
                            ret.MeterData_ID = CType(Me.PrimaryKey, Long)
                            ret.SaveMe()

                            WGDCreated = ret
                            WatchGroupData_ID = ret.WatchGroupData_ID
                            ' Persists only the WatchGroupData_ID column of this snapshot.
                            SaveParamProps(DAL.OBJ.AACurrentMeterData.Prop.WatchGroupData_ID)

                            DAL.Serv.AlertDataSv.Inst.UpdateLastWddataid(Me, ret.WatchGroupData_ID)
                            PSDAL.Serv.PSAlertDataSv.Inst.UpdateLastWddataId(CType(Me.PrimaryKey, Long), ret.WatchGroupData_ID)


                            DAL.Serv.TempMemSessDirectSv.Inst.UpdateFirstlastWGDID(CType(Me.PrimaryKey, Long), ret.WatchGroupData_ID)
                            Return ret

                        End With

                    End Function

                    ''' <summary>
                    ''' Returns Nothing for a Nothing or empty dictionary and the single value when
                    ''' there is one. Otherwise it folds the values and keeps the one whose
                    ''' UpdateTime is nearest tickettime. For a ticket at 12:00:10 with snapshots at
                    ''' 12:00:00, 12:00:08 and 12:00:30, the differences are 10s, 2s and 20s, so
                    ''' 12:00:08 wins.
                    ''' </summary>
                    Public Shared Function GetClosestbyTime(ByVal dicta As Dictionary(Of Object, AMC), ByVal tickettime As Date) As AMC

                        If dicta Is Nothing Then Return Nothing
                        Dim closest As AMC = Nothing
                        If dicta.Count = 1 Then
                            closest = dicta.Values.First
                        ElseIf dicta.Count > 1 Then
                            Dim lastamc As AMC = Nothing
                            For Each a In dicta.Values
                                ' On the first pass lastamc is Nothing, so the first value is
                                ' taken as is.
                                closest = a.GetClosestbyTime(lastamc, tickettime)
                                lastamc = closest
                            Next
                        End If
                        Return closest
                    End Function

                    Public Function GetClosestbyTime(ByVal amcother As AMC, ByVal tickettime As Date) As AMC
                        If amcother Is Nothing Then Return Me
                        ' Strict less-than keeps amcother on a tie, so the value met earlier in
                        ' the fold wins.
                        If Math.Abs((Me.UpdateTime - tickettime).TotalMilliseconds) < Math.Abs((amcother.UpdateTime - tickettime).TotalMilliseconds) Then Return Me
                        Return amcother
                    End Function

                    ''' <summary>
                    ''' Folds the list with IsClosest against this instance's UpdateTime; an empty
                    ''' list gives Nothing, and ties keep the earlier item.
                    ''' </summary>
                    Public Function Findclosest(Of t As AMC)(ByVal lst As List(Of t)) As t
                        Dim ret As t = Nothing
                        Dim lastamc As t = Nothing
                        For Each a In lst
                            ret = IsClosest(lastamc, a)
                            lastamc = ret
                        Next
                        Return ret

                    End Function

                    ''' <summary>
                    ''' Compares absolute second differences from Me.UpdateTime.
                    ''' </summary>
                    Public Function IsClosest(ByVal lastamc As AMC, ByVal currentamc As AMC) As AMC
                        If lastamc Is Nothing Then Return currentamc
                        Dim dtc As Date = Me.UpdateTime
                        Dim ts1 As Double = Math.Abs((dtc - lastamc.UpdateTime).TotalSeconds)
                        Dim ts2 As Double = Math.Abs((dtc - currentamc.UpdateTime).TotalSeconds)
                        If ts2 < ts1 Then Return currentamc
                        Return lastamc
                    End Function
                    ''' <summary>
                    ''' Uses signed differences from Me.ElectronicFundsIn, so the candidate with the
                    ''' larger HandpayAndVoucher always wins. With 500 and candidates at 400 and
                    ''' 450, the differences are 100 and 50, so 450 wins; a candidate at 700
                    ''' (difference -200) would also win.
                    ''' </summary>
                    Public Function IsClosestHP(ByVal lastamc As AMC, ByVal currentamc As AMC) As AMC
                        If lastamc Is Nothing Then Return currentamc
                        Dim he As Long = Me.ElectronicFundsIn

                        Dim nbm As Long = he - lastamc.HandpayAndVoucher
                        Dim nbm2 As Long = he - currentamc.HandpayAndVoucher

                        If nbm2 < nbm Then Return currentamc
                        Return lastamc
                    End Function
                    ''' <summary>
                    ''' lastamc advances to each item rather than to the winner. The result is
                    ''' therefore whichever of the final two items IsClosestHP prefers, or the only
                    ''' item when there is one.
                    ''' </summary>
                    Public Function FindClosestdne(Of t As AMC)(ByVal lst As List(Of t)) As t
                        Dim ret As t = Nothing
                        Dim lastamc As t = Nothing
                        For Each a In lst
                            ret = IsClosestHP(lastamc, a)
                            lastamc = a
                        Next
                        Return ret
                    End Function
                    ''' <summary>
                    ''' Because IsClosestHP always prefers the higher HandpayAndVoucher, this
                    ''' returns the first item with the largest HandpayAndVoucher; an empty list
                    ''' gives Nothing.
                    ''' </summary>
                    Public Function FindClosestHP(Of t As AMC)(ByVal lst As List(Of t)) As t
                        Dim ret As t = Nothing
                        Dim lastamc As t = Nothing
                        For Each a In lst
                            ret = IsClosestHP(lastamc, a)
                            lastamc = ret
                        Next
                        Return ret
                    End Function
                    ''' <summary>
                    ''' he cancels out of the comparison, so the candidate with the smaller
                    ''' Debit_Non_Electronic wins, and ties keep lastamc.
                    ''' </summary>
                    Public Function IsClosestdne(ByVal lastamc As AMC, ByVal currentamc As AMC) As AMC
                        If lastamc Is Nothing Then Return currentamc
                        Dim he As Long = Me.HandpayAndVoucher

                        Dim nbm As Long = lastamc.Debit_Non_Electronic - he
                        Dim nbm2 As Long = currentamc.Debit_Non_Electronic - he

                        If nbm2 < nbm Then Return currentamc
                        Return lastamc
                    End Function
                    ''' <summary>
                    ''' Me.Debit_Non_Electronic is common to both differences, so the candidate with
                    ''' the larger Credit_Electronic wins.
                    ''' </summary>
                    Public Function IsClosestCE(ByVal lastamc As AMC, ByVal currentamc As AMC) As AMC
                        If lastamc Is Nothing Then Return currentamc
                        Dim nbm As Long = Me.Debit_Non_Electronic - lastamc.Credit_Electronic
                        Dim nbm2 As Long = Me.Debit_Non_Electronic - currentamc.Credit_Electronic
                        If nbm2 < nbm Then Return currentamc
                        Return lastamc
                    End Function

                    ''' <summary>
                    ''' Returns the first item with the largest Credit_Electronic, or Nothing for an
                    ''' empty list.
                    ''' </summary>
                    Public Function FindClosestce(Of t As AMC)(ByVal lst As List(Of t)) As t
                        Dim ret As t = Nothing
                        Dim lastamc As t = Nothing
                        For Each a In lst
                            ret = IsClosestCE(lastamc, a)
                            lastamc = ret
                        Next
                        Return ret
                    End Function
                    ''' <summary>
                    ''' _insertIncludesPk is cleared before SaveMe. This record is saved before
                    ''' GetwgdSavenew, which needs PrimaryKey for MeterData_ID and the service
                    ''' updates. The ticket/cash split comes from TicketCashResult for the site and
                    ''' Debit_Non_Electronic.
                    ''' </summary>
                    Public Function SaveFromSession(ByVal lastSession As ADLTempSessionLogic, ByVal resetno As Long, ByVal site As DAL.OBJ.Site) As Overriders.Temp.TWGDLogic
                        _insertIncludesPk = False

                        ' Both session fields take lastSession.Session_ID; with no session they
                        ' keep their current values.
                        If Not lastSession Is Nothing Then Session_ID = lastSession.Session_ID : LongSession_ID = lastSession.Session_ID
                        Me.ResetNo = resetno
                        Dim tcr = TicketCashResult.getresult(site, Debit_Non_Electronic)
                        Tickets_In = tcr.Tickets
                        SaveMe()
                        Return GetwgdSavenew(tcr.Tickets)
                    End Function

                    ''' <summary>
                    ''' Appends the key to the comma-separated GGPKsIn unless it is already listed:
                    ''' "12,15" plus 20 becomes "12,15,20", and an empty string becomes "20". It
                    ''' returns False on a duplicate and only sets the property without saving.
                    ''' </summary>
                    Private Function AddGGpksin(ByVal gg As GGLogic) As Boolean
                        Dim st As String = GGPKsIn
                        If Not CR.CSV.Converter.Getlonglist(st).Contains(CType(gg.PrimaryKey, Long)) Then
                            If st.Length = 0 Then
                                st = gg.PrimaryKey
                            Else
                                st &= "," & gg.PrimaryKey
                            End If
                            GGPKsIn = st
                        Else
                            Return False
                        End If
                        Return True
                    End Function

                    ''' <summary>
                    ''' Same append-if-absent rule for MeterOutPKs, without reporting duplicates.
                    ''' </summary>
                    Private Sub AddAMCpksOut(ByVal amcout As AMC)
                        Dim st As String = MeterOutPKs
                        If Not CR.CSV.Converter.Getlonglist(st).Contains(CType(amcout.PrimaryKey, Long)) Then
                            If st.Length = 0 Then
                                st = amcout.PrimaryKey
                            Else
                                st &= "," & amcout.PrimaryKey
                            End If
                            MeterOutPKs = st
                        End If
                    End Sub

                    ''' <summary>
                    ''' A zero ID is ignored. Totals come from the first returned row and are passed
                    ''' through as raw Object values. Failures inside the Try are logged and
                    ''' swallowed, but the query itself runs outside it.
                    ''' </summary>
                    Friend Shared Sub UpdateTempMembersessionTicketsIn(ByVal MemSessID As Long)
                        If MemSessID = 0 Then Exit Sub
                        Dim dt As DataTable = DB.GetMembersessionTotalTickets(MemSessID)

                        If dt.Rows.Count > 0 Then
                            Try
                                Dim cash_in As Object = dt.Rows(0)("Cash_In")
                                Dim ticketedin As Object = dt.Rows(0)("TicketedFundsIn")
                                DAL.Serv.TempMemberSessionSv.Inst.UpdateTicketsIn(MemSessID, ticketedin, cash_in)
                                ServiceFuncs.SI.LogAlways("UpdateTicketsIn MemberSession_ID " & MemSessID & " cashin " & cash_in & " ticketedin " & ticketedin)
                            Catch ex As Exception
                                ServiceFuncs.SI.LogException("Error updating tickets in for MemberSession_ID " & MemSessID, ex)
                            End Try
                        End If
                    End Sub

                    ReadOnly Property FundsOutokNew(ByVal gg As GGLogic)
                        Get
                            ' True when handpay and voucher payout covers the ticketed payout,
                            ' including when they are equal.
                            If (HandpayAndVoucher - TicketsOut >= 0) Then Return True Else Return False
                        End Get
                    End Property


                    ''' <summary>
                    ''' Duplicates are checked against the key list parsed once on entry, so a key
                    ''' repeated within lstgg is appended each time. It always returns True.
                    ''' </summary>
                    Private Function AddGGpksinFromlst(ByVal lstgg As List(Of GGLogic)) As Boolean
                        Dim st As String = GGPKsIn
                        Dim gglist = CR.CSV.Converter.Getlonglist(st)
                        For Each gg In lstgg
                            If Not gglist.Contains(CType(gg.PrimaryKey, Long)) Then
                                If st.Length = 0 Then
                                    st = gg.PrimaryKey
                                Else
                                    st &= "," & gg.PrimaryKey
                                End If
                                GGPKsIn = st
                            End If
                        Next
                        Return True
                    End Function

                    ''' <summary>
                    ''' Moves TicketAmount from cash to tickets and persists the change, then
                    ''' refreshes the member-session totals and watch-group row and stamps each GG
                    ''' record with this snapshot's key.
                    ''' </summary>
                    Friend Function AddMultGGInamountSaveTicketsIn(ByVal gglist As List(Of GGLogic), ByVal TicketAmount As Long) As Boolean
                        AddGGpksinFromlst(gglist)
                        ' Cash_In must be computed before TicketedFundsIn grows, or the old
                        ' tickets would be subtracted twice. With Debit_Non_Electronic 1000,
                        ' TicketedFundsIn 200 and TicketAmount 300, Cash_In becomes 500 and
                        ' TicketedFundsIn becomes 500.
                        Cash_In = Me.Debit_Non_Electronic - TicketAmount - Me.TicketedFundsIn
                        TicketedFundsIn = TicketAmount + Me.TicketedFundsIn

                        DB.SaveObjectwithProps(Me, {DAL.OBJ.AACurrentMeterData.Prop.Cash_In, DAL.OBJ.AACurrentMeterData.Prop.TicketedFundsIn, DAL.OBJ.AACurrentMeterData.Prop.GGPKsIn})
                        ' Runs after the save so the database query sees the new ticket totals.
                        UpdateTempMembersessionTicketsIn(Me.MemberSession_ID)
                        'update wgd
                        DAL.Serv.WatchGroupDataSv.Inst.UpdateTicketsinByPks(Me.TicketedFundsIn, Me.Cash_In, Me.WatchGroupData_ID, 0)
                        For Each gg In gglist
                            gg.MeterData_IDIn = PrimaryKey
                            gg.SaveoneProperty(OBJ.TempGlobalGaming.Prop.MeterData_IDIn)
                        Next
                        Return True
                    End Function

                    ''' <summary>
                    ''' Appends multipkstring to GGPKsIn without any duplicate check and applies the
                    ''' same cash-to-ticket arithmetic. It also saves MeterOutPKs and
                    ''' MatchedFundsOut_ID as they currently stand.
                    ''' </summary>
                    Friend Function AddMultiTicketAmounts(ByVal joinedamount As Long, ByVal multipkstring As String) As Boolean
                        If Me.GGPKsIn = "" Then
                            Me.GGPKsIn &= multipkstring
                        Else

                            Me.GGPKsIn &= "," & multipkstring
                        End If

                        Cash_In = Me.Debit_Non_Electronic - joinedamount - Me.TicketedFundsIn
                        TicketedFundsIn = joinedamount + Me.TicketedFundsIn
                        DB.SaveObjectwithProps(Me, {DAL.OBJ.AACurrentMeterData.Prop.Cash_In, DAL.OBJ.AACurrentMeterData.Prop.TicketedFundsIn, DAL.OBJ.AACurrentMeterData.Prop.GGPKsIn, OBJ.AACurrentMeterData.Prop.MeterOutPKs, OBJ.AACurrentMeterData.Prop.MatchedFundsOut_ID})
                        UpdateTempMembersessionTicketsIn(MemberSession_ID)
                        ' Debit_Non_Electronic minus the new TicketedFundsIn equals the Cash_In
                        ' just computed, so the watch-group row gets the same split as this
                        ' snapshot.
                        DAL.Serv.WatchGroupDataSv.Inst.UpdateTicketsinByPks(TicketedFundsIn, Me.Debit_Non_Electronic - TicketedFundsIn, WatchGroupData_ID, 0)
                        Return True
                    End Function

                End Class
            End Class
        End Class
    End Class
End Class
