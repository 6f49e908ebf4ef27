' Meter-record logic for a single meter reading. AMC extends AACurrentMeterData with derived
' totals, card-matching tests and the code that pairs a funds-in record with a funds-out record
' through tickets. Matching runs through AddGGInSaveTicketsInNew or the SaveMatch methods. They
' set TicketedFundsIn, Cash_In, TicketsOut and the matched primary keys on one or both records,
' save only those properties, and push the same amounts to the watch-group and temp watch-group
' services. GetwgdSave turns the record into a TWGDLogic snapshot, saves it and writes the new
' WatchGroupData_ID back onto this record and onto alert and session rows. Updates that later
' target watch-group rows by WatchGroupData_ID depend on that id being set first.
Imports CR.ErrorReporting
Imports DAL
Imports CommonFuncs
Imports NMPDAL
Imports DAL.OBJ.general
Imports System.Net.Sockets
Imports CR.SocketHelpers
Imports SULogic
Imports SQLLib
Imports NMPApp.Misc
Imports YeaStarConnection
Imports TComm
Imports TComm.Standard
Imports CR.DatesAndTimes
Imports NMPApp.Pac
Imports AMReportLogic
Imports DAL.Serv
Imports DAL.OBJ
Imports Newtonsoft.Json

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions
    Implements SULogic.FileClient.IGrandParent
    Implements UpgraderApp.Registration.IRegGrandparent


    Partial Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass


        Partial Class EGMHolder

            Partial Class ADLHolder


                Partial Class AMC
                    Inherits DAL.OBJ.AACurrentMeterData
                    Implements IComparable(Of ADLHolder.AMC)

                    ''' <summary>
                    ''' Seconds added to UpdateTime by UpdateTimeMinus; defaults to 90 and can be
                    ''' changed through SetDelayTime.
                    ''' </summary>
                    Private _delayseconds As Integer = 90

                    ''' <summary>
                    ''' Holds the last TWGDLogic built by GetwgdSave or GetwgdSaveold, so callers
                    ''' can reach the snapshot tied to this record.
                    ''' </summary>
                    Public WGDCreated As Overriders.Temp.TWGDLogic


                    ''' <summary>
                    ''' Records a ticket (gg) as funding this record, optionally linking the
                    ''' funds-out record that issued it, and returns False without changing anything
                    ''' further when AddGGpksin rejects the gg.
                    ''' </summary>
                    Friend Function AddGGInSaveTicketsInNew(gg As ADLHolder.GGLogic, amcout As ADLHolder.AMC) As Boolean
                        If Not AddGGpksin(gg) Then
                            Return False
                        End If
                        If amcout IsNot Nothing Then
                            ' Adds amcout's key to MeterOutPKs, which GetAmcoutList later parses
                            ' back.
                            AddAMCpksOut(amcout)
                            MatchedFundsOut_ID = CType(amcout.PrimaryKey, Long)

                        End If
                        ' Cash_In must be worked out before TicketedFundsIn is increased, because
                        ' it subtracts the old total and the new ticket separately. With
                        ' Debit_Non_Electronic 500, a ticket of 100 and 200 already ticketed,
                        ' Cash_In is 500-100-200 = 200 and TicketedFundsIn becomes 300.
                        Cash_In = Debit_Non_Electronic - gg.TicketOutAmount - TicketedFundsIn
                        TicketedFundsIn = gg.TicketOutAmount + TicketedFundsIn
                        ' Only the five listed properties are passed to Db.SaveObjectwithProps, so
                        ' other changed fields on this object stay unsaved here.
                        Db.SaveObjectwithProps(Me, {DAL.OBJ.AACurrentMeterData.Prop.Cash_In, DAL.OBJ.AACurrentMeterData.Prop.TicketedFundsIn, DAL.OBJ.AACurrentMeterData.Prop.GGPKsIn, DAL.OBJ.AACurrentMeterData.Prop.MeterOutPKs, DAL.OBJ.AACurrentMeterData.Prop.MatchedFundsOut_ID})
                        UpdateTempMembersessionTicketsIn(Me.MemberSession_ID)
                        If amcout IsNot Nothing Then
                            ' Sends the new ticketed total and the remaining cash to the
                            ' watch-group rows of both this record and amcout; 0 stands in for the
                            ' out side when there is no amcout.
                            Serv.WatchGroupDataSv.Inst.UpdateTicketsinByPks(TicketedFundsIn, Debit_Non_Electronic - TicketedFundsIn, Me.WatchGroupData_ID, amcout.WatchGroupData_ID)
                        Else
                            Serv.WatchGroupDataSv.Inst.UpdateTicketsinByPks(TicketedFundsIn, Debit_Non_Electronic - TicketedFundsIn, Me.WatchGroupData_ID, 0)
                        End If

                        Return True
                    End Function


                    ''' <summary>
                    ''' Parses MeterOutPKs as a comma-separated list of longs and loads those AMC
                    ''' records keyed by primary key. An empty MeterOutPKs returns an empty
                    ''' dictionary without a lookup.
                    ''' </summary>
                    Public Function GetAmcoutList() As Dictionary(Of Object, AMC)
                        Dim dic As New Dictionary(Of Object, AMC)
                        Dim strA As String = Me.MeterOutPKs
                        If strA.Length > 0 Then
                            Dim ls = CR.CSV.Converter.Getlonglist(strA)
                            dic = Db.GetByPks(Of AMC)(ls)
                        End If
                        Return dic
                    End Function


                    ''' <summary>
                    ''' Copies the six meter values from a DataHolder; all other fields keep their
                    ''' defaults until set elsewhere.
                    ''' </summary>
                    Public Sub New(dh As DataHolder)
                        Debit_Non_Electronic = dh.Debit_Non_Electronic
                        HandpayAndVoucher = dh.HandpayAndVoucher
                        GamesPlayed = dh.GamesPlayed
                        GameAndSAPWon = dh.GameAndSAPWon
                        Turnover = dh.Turnover
                        Cashable = dh.Cashable
                    End Sub

                    ''' <summary>
                    ''' Copies member and session ids from the temp member session and saves just
                    ''' those two properties. The watch-group row is updated only when GetwgdSave
                    ''' has already given this record a WatchGroupData_ID.
                    ''' </summary>
                    Public Sub UpdateMemberidsSave(tms As AllTempMemberSessionhandler.TMSDirectLogic)
                        MemberSession_ID = tms.MemberSession_ID
                        MemberData_Id = tms.MemberData_ID_In
                        SaveParamProps(DAL.OBJ.AACurrentMeterData.Prop.MemberData_Id, DAL.OBJ.AACurrentMeterData.Prop.MemberSession_ID)
                        If WatchGroupData_ID <> 0 Then
                            Serv.WatchGroupDataSv.Inst.ZUpdateMemberIds(WatchGroupData_ID, MemberSession_ID, MemberData_Id)
                        End If
                    End Sub


                    ''' <summary>
                    ''' Builds a TWGDLogic from this record's meters, saves it and links the saved
                    ''' id back here. FundsOut is Credit_Electronic + HandpayAndVoucher +
                    ''' Credit_Cash, so 100 + 250 + 0 gives 250 + 100 = 350. The scg and site
                    ''' arguments are not read.
                    ''' </summary>
                    Public Function GetwgdSave(scg As OBJ.SiteConfigSetting, site As OBJ.Site) As Overriders.Temp.TWGDLogic

                        Dim wgd As New Overriders.Temp.TWGDLogic
                        With wgd
                            .AMC = Me
                            WGDCreated = wgd
                            .Cash_In = Debit_Non_Electronic - TicketedFundsIn
                            .TicketedFundsIn = TicketedFundsIn
                            .ElectronicFundsIn = ElectronicFundsIn
                            .FundsOut = Credit_Electronic + HandpayAndVoucher + Credit_Cash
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
                            .MemberData_ID = Me.MemberData_Id
                            .MemberSession_ID = Me.MemberSession_ID
                            .MeterData_ID = PrimaryKey
                            ' Ticket-in amounts go to the matched funds-out rows only when the
                            ' ticket was matched through a gg, which needs a non-empty GGPKsIn and
                            ' a non-zero MatchedFundsOut_ID. This happens before the snapshot is
                            ' saved.
                            If TicketedFundsIn > 0 AndAlso GGPKsIn <> "" AndAlso Me.MatchedFundsOut_ID <> 0 Then

                                Serv.TempWgdDataDirectSv.Inst.UpdateTicketsInForWGDin(TicketedFundsIn, Me.MatchedFundsOut_ID, PrimaryKey)
                                Serv.WatchGroupDataSv.Inst.UpdateTicketsandCashInForWGDin(TicketedFundsIn, Debit_Non_Electronic - TicketedFundsIn, Me.MatchedFundsOut_ID, PrimaryKey)
                            End If
                        End With
                        ' wgd.WatchGroupData_ID is read only after SaveMe, so the id written back
                        ' to this record and to the alert and session rows comes from the saved
                        ' snapshot.
                        wgd.SaveMe()
                        WGDCreated = wgd
                        WatchGroupData_ID = wgd.WatchGroupData_ID
                        ' TicketedFundsIn is saved together with the new WatchGroupData_ID.
                        SaveParamProps(DAL.OBJ.AACurrentMeterData.Prop.WatchGroupData_ID, DAL.OBJ.AACurrentMeterData.Prop.TicketedFundsIn)
                        Dim ss As Long = 0
                        ss = wgd.Session_ID
                        Dim sl As Long = wgd.LongSession_ID
                        Serv.AlertDataSv.Inst.UpdateLastWddataid(Me, wgd.WatchGroupData_ID)
                        PSDAL.Serv.PSAlertDataSv.Inst.UpdateLastWddataId(Me.PrimaryKey, wgd.WatchGroupData_ID)
                        Serv.TempMemSessDirectSv.Inst.UpdateFirstlastWGDID(Me.PrimaryKey, wgd.WatchGroupData_ID)
                        ' When this record already issued tickets matched to a funds-in record,
                        ' the ticket-out amount is pushed to both watch-group stores keyed by the
                        ' pair of meter ids.
                        If TicketsOut > 0 AndAlso MatchedMeterData_ID <> 0 Then
                            Serv.TempWgdDataDirectSv.Inst.UpdateTicketsOutforWGDout(TicketsOut, PrimaryKey, MatchedMeterData_ID)
                            Serv.WatchGroupDataSv.Inst.UpdateTicketsOutforWGDout(TicketsOut, PrimaryKey, MatchedMeterData_ID)
                        End If
                        Return wgd
                    End Function

                    ''' <summary>
                    ''' Builds and saves a watch-group snapshot like GetwgdSave, but takes a session
                    ''' argument and does not set MeterData_ID on the snapshot.
                    ''' </summary>
                    Public Function GetwgdSaveold(scg As OBJ.SiteConfigSetting, site As OBJ.Site, sess As ADLTempSessionLogic) As Overriders.Temp.TWGDLogic

                        Dim wgd As New Overriders.Temp.TWGDLogic
                        With wgd
                            .AMC = Me
                            WGDCreated = wgd
                            ' This value is replaced by Me.MemberData_Id a few lines below, so the
                            ' saved snapshot carries this record's member id.
                            .MemberData_ID = sess.MemberData_ID
                            .Cash_In = Debit_Non_Electronic - TicketedFundsIn
                            .TicketedFundsIn = TicketedFundsIn
                            .ElectronicFundsIn = ElectronicFundsIn
                            .FundsOut = Credit_Electronic + HandpayAndVoucher + Credit_Cash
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
                            .MemberData_ID = Me.MemberData_Id
                            .MemberSession_ID = Me.MemberSession_ID

                            ' Under the same gg-matched condition as GetwgdSave, this version
                            ' sends TicketsOut for the MatchedFundsOut_ID/PrimaryKey pair before
                            ' saving.
                            If TicketedFundsIn > 0 AndAlso GGPKsIn <> "" AndAlso Me.MatchedFundsOut_ID <> 0 Then

                                Serv.TempWgdDataDirectSv.Inst.UpdateTicketsOutforWGDout(Me.TicketsOut, Me.MatchedFundsOut_ID, Me.PrimaryKey)
                                Serv.WatchGroupDataSv.Inst.UpdateTicketsOutforWGDout(Me.TicketsOut, Me.MatchedFundsOut_ID, Me.PrimaryKey)
                            End If
                        End With
                        wgd.SaveMe()
                        WGDCreated = wgd
                        WatchGroupData_ID = wgd.WatchGroupData_ID
                        SaveParamProps(DAL.OBJ.AACurrentMeterData.Prop.WatchGroupData_ID, DAL.OBJ.AACurrentMeterData.Prop.TicketedFundsIn)
                        Dim ss As Long = 0
                        ss = wgd.Session_ID
                        Dim sl As Long = wgd.LongSession_ID
                        Serv.AlertDataSv.Inst.UpdateLastWddataid(Me, wgd.WatchGroupData_ID)
                        PSDAL.Serv.PSAlertDataSv.Inst.UpdateLastWddataId(Me.PrimaryKey, wgd.WatchGroupData_ID)
                        Serv.TempMemSessDirectSv.Inst.UpdateFirstlastWGDID(Me.PrimaryKey, wgd.WatchGroupData_ID)
                        ' After saving, when this record has tickets out matched to another meter
                        ' record, ticketed funds and the remaining cash are pushed for the pair of
                        ' PrimaryKey and MatchedMeterData_ID.
                        If TicketsOut > 0 AndAlso MatchedMeterData_ID <> 0 Then
                            Serv.TempWgdDataDirectSv.Inst.UpdateTicketsInForWGDin(TicketedFundsIn, PrimaryKey, Me.MatchedMeterData_ID)
                            Serv.WatchGroupDataSv.Inst.UpdateTicketsandCashInForWGDin(TicketedFundsIn, Debit_Non_Electronic - TicketedFundsIn, PrimaryKey, Me.MatchedMeterData_ID)
                        End If
                        Return wgd
                    End Function


                    ''' <summary>
                    ''' True when the three funds-out meters sum above zero, for example Credit_Cash
                    ''' 0, Credit_Electronic 0 and HandpayAndVoucher 20.
                    ''' </summary>
                    Public ReadOnly Property HasFundsout As Boolean
                        Get

                            Return Credit_Cash + Credit_Electronic + HandpayAndVoucher > 0
                        End Get
                    End Property

                    ''' <summary>
                    ''' Called on the funds-out record. It stamps the matched funds-in record with
                    ''' this key and the amount, then stamps this record with the funds-in key and
                    ''' TicketsOut. TicketedFundsIn is replaced rather than added to.
                    ''' </summary>
                    Public Sub SaveMatchForBothWhenIHaveTicketsOut(amcin As AMC, amount As Long)
                        ' Only runs when i have ticketsout. 
                        ' tickets out is the first leg match
                        amcin.MatchedFundsOut_ID = PrimaryKey
                        amcin.TicketedFundsIn = amount
                        ' With amcin's Debit_Non_Electronic of 500 and an amount of 200,
                        ' amcin.Cash_In becomes 300.
                        amcin.Cash_In = amcin.Debit_Non_Electronic - amount
                        Db.SaveObjectThreeProperties(amcin, DAL.OBJ.AACurrentMeterData.Prop.TicketedFundsIn,
                                                     DAL.OBJ.AACurrentMeterData.Prop.MatchedFundsOut_ID, DAL.OBJ.AACurrentMeterData.Prop.Cash_In)
                        Serv.WatchGroupDataSv.Inst.UpdateTicketsandCashInForWGDin(amount, amcin.Debit_Non_Electronic - amount, PrimaryKey, amcin.PrimaryKey)
                        MatchedMeterData_ID = amcin.PrimaryKey
                        TicketsOut = amount
                        Db.SaveObjectTwoProperties(Me, DAL.OBJ.AACurrentMeterData.Prop.TicketsOut, DAL.OBJ.AACurrentMeterData.Prop.MatchedMeterData_ID)
                        ' update wgds
                        Serv.TempWgdDataDirectSv.Inst.UpdateTicketsOutforWGDout(amount, PrimaryKey, amcin.PrimaryKey)
                        ' The ticket-out amount is written to both the temp and the permanent
                        ' watch-group stores for the same key pair.
                        Serv.WatchGroupDataSv.Inst.UpdateTicketsOutforWGDout(amount, PrimaryKey, amcin.PrimaryKey)

                    End Sub


                    ''' <summary>
                    ''' Mirror of SaveMatchForBothWhenIHaveTicketsOut, called on the funds-in
                    ''' record. It sets this record's ticketed amount and cash, then amcout's
                    ''' TicketsOut and MatchedMeterData_ID.
                    ''' </summary>
                    Public Sub SaveMatchForBothWhenIHaveTicketsIn(amcout As AMC, amount As Long)
                        ' this sets the ids for a match when i have tickets in but don't need to match that i have ggs. 
                        MatchedFundsOut_ID = amcout.PrimaryKey
                        Me.TicketedFundsIn = amount
                        Cash_In = Debit_Non_Electronic - amount

                        Db.SaveObjectThreeProperties(Me, DAL.OBJ.AACurrentMeterData.Prop.TicketedFundsIn,
                                                      DAL.OBJ.AACurrentMeterData.Prop.MatchedFundsOut_ID, DAL.OBJ.AACurrentMeterData.Prop.Cash_In)
                        ' The cash figure is recomputed from Debit_Non_Electronic - amount,
                        ' matching the Cash_In just set, so with 500 and 150 the value 350 goes
                        ' out.
                        Serv.WatchGroupDataSv.Inst.UpdateTicketsandCashInForWGDin(amount, Debit_Non_Electronic - amount, amcout.PrimaryKey, PrimaryKey)
                        amcout.MatchedMeterData_ID = PrimaryKey
                        amcout.TicketsOut = amount
                        Db.SaveObjectTwoProperties(amcout, DAL.OBJ.AACurrentMeterData.Prop.TicketsOut, DAL.OBJ.AACurrentMeterData.Prop.MatchedMeterData_ID)
                        ' update wgds
                        Serv.WatchGroupDataSv.Inst.UpdateTicketsOutforWGDout(amount, amcout.PrimaryKey, PrimaryKey)
                    End Sub

                    ''' <summary>
                    ''' Fills in MatchedFundsOut_ID from the gg's out meter id only when that id is
                    ''' non-zero, since a numeric condition is True for any non-zero value. It then
                    ''' resends the current ticketed and cash totals for both watch-group rows.
                    ''' </summary>
                    Friend Sub SaveMatchingWhenIhaveTicketsIn(ggin As ADLHolder.GGLogic, amcout As AMC)
                        If ggin.MeterData_IDOut Then
                            MatchedFundsOut_ID = ggin.MeterData_IDOut
                            SaveoneProperty(DAL.OBJ.AACurrentMeterData.Prop.MatchedFundsOut_ID)
                        End If
                        Serv.WatchGroupDataSv.Inst.UpdateTicketsinByPks(TicketedFundsIn, Debit_Non_Electronic - TicketedFundsIn, Me.WatchGroupData_ID, amcout.WatchGroupData_ID)
                    End Sub

                    ''' <summary>
                    ''' Funds-out counterpart: copies the gg's in meter id into MatchedMeterData_ID
                    ''' when it is non-zero, then resends TicketsOut for both watch-group rows.
                    ''' </summary>
                    Friend Sub SaveMatchingWhenIHaveTicketsout(ggin As ADLHolder.GGLogic, amcin As AMC)
                        If ggin.MeterData_IDIn Then
                            MatchedMeterData_ID = ggin.MeterData_IDIn
                            SaveoneProperty(DAL.OBJ.AACurrentMeterData.Prop.MatchedMeterData_ID)
                        End If
                        Serv.WatchGroupDataSv.Inst.UpdateTicketsoutByPKs(Me.TicketsOut, WatchGroupData_ID, amcin.WatchGroupData_ID)
                    End Sub

                    ''' <summary>
                    ''' Falls back to the Tickets_In meter when TicketedFundsIn is still 0; any
                    ''' non-zero TicketedFundsIn is returned as is.
                    ''' </summary>
                    Public Function GetticketedFundsIn() As Long
                        ' this was done for some really weird bug. 
                        Select Case TicketedFundsIn
                            Case 0
                                Return Tickets_In
                            Case Else
                                Return TicketedFundsIn
                        End Select

                    End Function

                    ''' <summary>
                    ''' Funds-out not yet taken up by matched tickets: HandpayAndVoucher 1000 with
                    ''' TicketsOut 400 leaves 600. The result goes negative if more is matched than
                    ''' was paid out.
                    ''' </summary>
                    Public ReadOnly Property UnallocatedFundsout As Long
                        Get
                            Return HandpayAndVoucher - TicketsOut
                        End Get
                    End Property


                    ''' <summary>
                    ''' Searches GGPks, not GGPKsIn, for the gg's primary key after parsing the
                    ''' comma-separated string into longs.
                    ''' </summary>
                    Friend Function ContainsGGout(gg As ADLHolder.GGLogic) As Boolean
                        Dim mylist As List(Of Long) = CR.CSV.Converter.Getlonglist(GGPks)
                        Return mylist.Contains(gg.PrimaryKey)
                    End Function

                    ''' <summary>
                    ''' If the gg is already counted in GGPks, its amount is already inside
                    ''' TicketsOut, so only a non-negative remainder is needed. Otherwise the
                    ''' remainder must cover the ticket: 600 unallocated against a 700 ticket
                    ''' returns False.
                    ''' </summary>
                    Public ReadOnly Property FundsOutokNotIncudinggg(gg As ADLHolder.GGLogic)
                        Get
                            Dim uf = HandpayAndVoucher - TicketsOut
                            If ContainsGGout(gg) Then
                                Return uf >= 0
                            Else
                                If uf >= gg.TicketOutAmount Then
                                    Return True
                                Else
                                    Return False
                                End If
                            End If
                        End Get
                    End Property

                    ''' <summary>
                    ''' The ts offset cancels out, so after the early return this is true once Now
                    ''' passes UpdateTime plus 60 seconds. A ticket-in time at or after UpdateTime
                    ''' allows a partial match at once. With a ticket-in 30 seconds before
                    ''' UpdateTime, it allows one only 60 seconds after UpdateTime.
                    ''' </summary>
                    Public Function AllowPartialMatchFromTcketInTime(tintime As DateTime) As Boolean
                        Dim ts As TimeSpan = Me.UpdateTime - tintime
                        If ts.Ticks <= 0 Then Return True
                        If Now > tintime.Add(ts).Add(TimeSpan.FromSeconds(60)) Then
                            Return True
                        Else
                            Return False
                        End If
                    End Function

                    ''' <summary>
                    ''' Backed by the property store under the GGPKsIn name. ContainsGGout reads
                    ''' GGPks instead, so the two lists are kept separately.
                    ''' </summary>
                    Public Overrides Property GGPKsIn As String
                        Get
                            Return CStr(GetPropertyvalue("", NameOf(Me.GGPKsIn)))
                        End Get
                        Set(value As String)
                            Setvalue(value, NameOf(Me.GGPKsIn))
                        End Set
                    End Property
                    ''' <summary>
                    ''' True only when the ticket amount equals the whole non-electronic funds-in,
                    ''' for example a 500 ticket against Debit_Non_Electronic 500.
                    ''' </summary>
                    Public ReadOnly Property IsExactFundsinMatch(gg As ADLHolder.GGLogic) As Boolean
                        Get
                            If gg.TicketOutAmount = Debit_Non_Electronic Then
                                Return True
                            Else
                                Return False
                            End If
                        End Get
                    End Property

                    ''' <summary>
                    ''' False when this record's long session is the same as its session, or when it
                    ''' shares a long session with amcin; true only when both differ.
                    ''' </summary>
                    Public ReadOnly Property BelongsToFutureDifferentLongSession(amcin As AMC) As Boolean
                        Get
                            If Me.LongSession_ID = Me.Session_ID Then Return False
                            If Me.LongSession_ID = amcin.LongSession_ID Then Return False
                            Return True
                        End Get
                    End Property

                    ''' <summary>
                    ''' Steps the cashable meter back over this record's activity: 1000 cashable,
                    ''' 200 won, 500 turnover, 300 in and 100 out give 1000-200+500-300+100 = 1100.
                    ''' </summary>
                    Public ReadOnly Property PreviouscashableCalc() As Long
                        Get
                            Return Cashable - GameAndSAPWon + Turnover - TotalFundsIn + TotalFundsOut

                        End Get
                    End Property

                    ''' <summary>
                    ''' Electronic-only amount for a fund check: FundIn gives ElectronicFundsIn and
                    ''' FundOut gives Credit_Electronic. Any other event type reaches the end and
                    ''' returns 0, the default for Long.
                    ''' </summary>
                    Public Function Getfundcheckamount(fundtype As NMPApp.Ebet.SelteToEventTypes) As Long
                        ' fundtype can be Fundin, non electronicin , fundout or non electrionic out 
                        If fundtype = NMPApp.Ebet.SelteToEventTypes.FundIn Then
                            Return ElectronicFundsIn
                        End If
                        If fundtype = NMPApp.Ebet.SelteToEventTypes.FundOut Then
                            Return Credit_Electronic
                        End If
                    End Function

                    Public Sub New()

                    End Sub
                    ''' <summary>
                    ''' Funds-out counted against a member under the registered matching type read
                    ''' from SI._reg. Jackpots uses HandpayAndVoucher, ticketCash uses it only when
                    ''' it looks like a ticket, cardless adds Credit_Electronic, and every other
                    ''' case returns 0.
                    ''' </summary>
                    Public Function GetmemberFundsOut(site As OBJ.Site) As Long
                        Select Case SI._reg.CardMatchingType
                            Case CardMatchingTypes.jackpots
                                Return HandpayAndVoucher
                            Case CardMatchingTypes.ticketCash
                                If IsProbablyTicketout(site) Then
                                    Return HandpayAndVoucher
                                End If
                            Case CardMatchingTypes.cardless
                                Return HandpayAndVoucher + Credit_Electronic
                            Case CardMatchingTypes.none

                        End Select
                        Return 0

                    End Function
                    ''' <summary>
                    ''' Decides whether funds-in needs a member check for the registered matching
                    ''' type. CardMatchingTypes.none is not listed, so it goes to Case Else and is
                    ''' true when either funds-in meter is positive.
                    ''' </summary>
                    Public Function CouldhavefundsinMemberRelated(site As OBJ.Site) As Boolean
                        ' everything over elec in should need to check for match 
                        Select Case SI._reg.CardMatchingType
                            Case CardMatchingTypes.pinpads
                                If ElectronicFundsIn > 0 Then
                                    Return True
                                End If
                            Case CardMatchingTypes.jackpots
                                If Debit_Non_Electronic > 0 Then
                                    Return True
                                End If
                            Case CardMatchingTypes.ticketCash
                                If IsProbablyTicketIn(site) Then
                                    Return True
                                End If
                            Case CardMatchingTypes.cardless
                                If Debit_Non_Electronic > 0 Then Return True
                                If ElectronicFundsIn > 0 Then Return True
                            Case Else
                                If Debit_Non_Electronic > 0 Then Return True
                                If ElectronicFundsIn > 0 Then Return True
                        End Select
                        Return False

                    End Function

                    ''' <summary>
                    ''' Returns whether any funds need card matching and sets the by-reference flags
                    ''' for the in or out side. Flags are only ever set to True, never cleared, so
                    ''' callers must start them False. Pinpads sets nothing and returns False.
                    ''' </summary>
                    Public Function HasfundsWhichCouldbeMemberRelated(site As OBJ.Site, ByRef btestCardin As Boolean, ByRef btestcardout As Boolean) As Boolean
                        ' everything over elec in should need to check for match. This basically sets the boolean flag, so we have to check for card match 
                        ' this basically says if we get a fundsin or fundout will we have to match/handle it. 
                        Dim bresult As Boolean
                        Select Case SI._reg.CardMatchingType
                            Case CardMatchingTypes.pinpads


                            Case CardMatchingTypes.jackpots
                                If Debit_Non_Electronic > 0 Then
                                    bresult = True
                                    btestCardin = True
                                End If
                                If HandpayAndVoucher > 0 Then
                                    btestcardout = True
                                    bresult = True
                                End If
                            Case CardMatchingTypes.ticketCash
                                If IsProbablyTicketIn(site) Then
                                    bresult = True
                                    btestCardin = True
                                End If
                                If IsProbablyTicketout(site) Then
                                    btestcardout = True
                                    bresult = True
                                End If

                            Case CardMatchingTypes.cardless
                                If Debit_Non_Electronic > 0 Then
                                    bresult = True
                                    btestCardin = True
                                End If
                                ' Under cardless, electronic funds-in raises btestCardin without
                                ' changing the return value.
                                If ElectronicFundsIn > 0 Then
                                    btestCardin = True
                                End If
                                If HandpayAndVoucher > 0 Then
                                    btestcardout = True
                                    bresult = True
                                End If
                                If Credit_Electronic > 0 Then
                                    btestcardout = True
                                    bresult = True
                                End If
                            Case CardMatchingTypes.none
                                Return False
                        End Select
                        Return bresult


                    End Function

                    ''' <summary>
                    ''' Counts Credit_Electronic only when it is above 0 and below 1000000;
                    ''' ElectronicFundsIn above 0 is enough on its own.
                    ''' </summary>
                    Public ReadOnly Property HasElectronic As Boolean
                        Get
                            If ElectronicFundsIn > 0 Then
                                Return True
                            Else
                                If Credit_Electronic > 0 And Credit_Electronic < 1000000 Then Return True

                            End If
                            Return False
                        End Get
                    End Property

                    ''' <summary>
                    ''' True when either electronic or non-electronic funds-in is positive.
                    ''' </summary>
                    Public ReadOnly Property Hasfundsin As Boolean
                        Get
                            If ElectronicFundsIn > 0 Then
                                Return True
                            Else
                                If Debit_Non_Electronic > 0 Then Return True

                            End If
                            Return False
                        End Get
                    End Property

                    ''' <summary>
                    ''' A record loaded from a reader is inserted only when it has no primary key
                    ''' value. Otherwise an insert happens only when forced.
                    ''' </summary>
                    Public Overrides ReadOnly Property ShouldInsert() As Boolean
                        Get

                            If _insertstat = SQLLib.ObjectBased.Bpobject.InsertStat.DBReader Then
                                Return Dr.GetPropertyValue(PropHolder.PrimaryKey, Nothing) Is Nothing
                            End If
                            Return _insertstat = SQLLib.ObjectBased.Bpobject.InsertStat.ForceInsert
                        End Get
                    End Property


                    ''' <summary>
                    ''' Primary key is read from and written to the column named by
                    ''' PropHolder.PrimaryKey, so setting it changes the underlying row value
                    ''' directly.
                    ''' </summary>
                    Public Overrides Property PrimaryKey() As Object
                        Get

                            Dim a As Object = Dr.GetPropertyValue(PropHolder.PrimaryKey, Nothing)
                            If a Is Nothing Then
                                a = Dr.GetPropertyValue(PropHolder.PrimaryKey, Nothing)
                            End If

                            Return a
                        End Get
                        Set(ByVal Value As Object)
                            Dr(PropHolder.PrimaryKey.DrColumnName) = Value
                        End Set
                    End Property

                    ''' <summary>
                    ''' Delegates to TicketCashResult with the non-electronic funds-in amount to
                    ''' judge whether that amount came from a ticket.
                    ''' </summary>
                    Public Function IsProbablyTicketIn(site As OBJ.Site) As Boolean
                        Return TicketCashResult.getresult(site, Debit_Non_Electronic).HasTicket
                    End Function
                    ''' <summary>
                    ''' Same test applied to HandpayAndVoucher for the funds-out side.
                    ''' </summary>
                    Public Function IsProbablyTicketout(site As OBJ.Site) As Boolean
                        Return TicketCashResult.getresult(site, HandpayAndVoucher).HasTicket
                    End Function
                    ''' <summary>
                    ''' The getter always derives Cash_In as Debit_Non_Electronic - TicketedFundsIn,
                    ''' whatever value was last set. Setting it only stores the value on the base
                    ''' property for saving.
                    ''' </summary>
                    Public Overrides Property Cash_In As Long
                        Get
                            Return Debit_Non_Electronic - TicketedFundsIn
                        End Get
                        Set(value As Long)
                            MyBase.Cash_In = value
                        End Set
                    End Property

                    ''' <summary>
                    ''' Sum of the three funds-out meters, also used by PreviouscashableCalc; it
                    ''' matches the FundsOut placed on watch-group snapshots.
                    ''' </summary>
                    Public ReadOnly Property TotalFundsOut() As Long
                        Get
                            Return HandpayAndVoucher + Credit_Cash + Credit_Electronic

                        End Get
                    End Property

                    ''' <summary>
                    ''' Overrides the default 90 seconds used by UpdateTimeMinus for this instance
                    ''' only.
                    ''' </summary>
                    Public Overridable Sub SetDelayTime(delayseconds As Integer)
                        _delayseconds = delayseconds
                    End Sub



                    ''' <summary>
                    ''' Returns UpdateTime moved forward by _delayseconds, so with the default it is
                    ''' UpdateTime plus 90 seconds; a negative delay moves it earlier.
                    ''' </summary>
                    Public Overrides ReadOnly Property UpdateTimeMinus As Date
                        Get
                            Dim ts As TimeSpan = TimeSpan.FromSeconds(_delayseconds)
                            Return UpdateTime.Add(ts)
                        End Get
                    End Property

                End Class

            End Class
        End Class

    End Class


End Class
