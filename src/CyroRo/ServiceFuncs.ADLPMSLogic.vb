' Keeps a machine's running meter totals, its play status and its chain of temporary play
' sessions, and shapes incoming meter messages and jackpot output records. ADLPMSLogic loads
' absolute totals from a reset snapshot with Initvalues or Initvaluesnew, grows them with
' Incrementvalues or AdjustTicketcash, and saves only the named properties after each change.
' ADLTempSessionLogic links sessions: CreateNewSessionSave stamps the previous session's
' FirstNextUpdate with the new start and carries its LastUpdate forward, and member-data ids move
' from a temporary slot to a permanent one. MaxDataBase holds common message fields, with date
' text and CSV output in fixed formats. EgmJackpotUpdater walks its dictionary of jackpot values
' to build jackpot and PsoData output records.
Imports CR.CSV.Converter
Imports CR.Logging
Imports CR.Logging.CoreLogging
Imports CR.ThreadClasses
Imports DAL
Imports DAL.DB
Imports DAL.OBJ
Imports DAL.Serv
Imports DAL.VAL
Imports Newtonsoft.Json
Imports NMPApp
Imports NMPApp.ADL
Imports NMPApp.CommEngineClasses
Imports NMPApp.EGM
Imports NMPApp.Output
Imports CyroRo.ServiceFuncs
Imports SQLLib
Imports SQLLib.Serv
Imports SQLLib.Serv.Init
Imports SULogic.FileClient
Imports UpgraderApp.EXEInterface
Imports UpgraderApp.Registration
Imports YeaStarConnection
Partial Public Class ServiceFuncs
    Inherits SafeThread
    Implements IWinServFunctions
    Implements IGrandParent
    Implements IRegGrandparent
    Partial Public Class PMMachineInfoHandler
        Inherits LoggingClass
        Partial Public Class EGMHolder
            Partial Public Class ADLHolder
                Partial Public Class ADLPMSLogic
                    Inherits PMSLogic
                    ''' <summary>
                    ''' Adds a ticket/cash split onto the running totals. The save list names
                    ''' FundsIn for the Cash_In value, as the other total-saving methods do, and
                    ''' allvaluesstring labels Cash_In as fundsIn. Example: Cash_In 100 and a delta
                    ''' cash of 20 leave 120.
                    ''' </summary>
                    Public Sub AdjustTicketcash(pmdelelta As AMC.TicketCashResult)
                        Cash_In += pmdelelta.cash
                        TicketedFundsIn += pmdelelta.Tickets
                        SaveObjectwithprops({DAL.OBJ.PMMachineInfo.Prop.TicketedFundsIn, DAL.OBJ.PMMachineInfo.Prop.FundsIn})
                    End Sub

                    ''' <summary>
                    ''' Zeroes the counters and saves them in one call. Cashable, Status and
                    ''' ResetStatus are not touched, so a machine keeps its state while its totals
                    ''' restart.
                    ''' </summary>
                    Public Sub Setalltozero()
                        ResetCount = 0
                        Cash_In = 0
                        FundsOut = 0
                        GamesPlayed = 0
                        GameAndSAPWon = 0
                        Turnover = 0
                        TicketedFundsIn = 0
                        ElectronicFundsIn = 0
                        With DAL.OBJ.PMMachineInfo.Prop
                            SaveObjectwithprops({.ResetCount, .FundsIn, .FundsOut, .GamesPlayed, .GameAndSAPWon, .Turnover, .TicketedFundsIn, .ElectronicFundsIn})
                        End With
                    End Sub

                    ''' <summary>
                    ''' Loads absolute totals from a ResetDiffs snapshot rather than adding to them.
                    ''' It differs from Initvalues only in its input type and in taking
                    ''' ElectronicFundsIn from Debit_Electronic. When adl is Nothing, only
                    ''' ResetCount changes and nothing is saved.
                    ''' </summary>
                    Public Sub Initvaluesnew(adl As LastValuesHolder.ResetDiffs, scf As SiteConfigSetting, site As Site)
                        ResetCount = 0
                        If Not adl Is Nothing Then
                            Dim trans = adl.Debit_Non_Electronic
                            Dim before = DAL.OBJ.PMMachineInfo.Prop.FundsIn
                            ' TicketCashResult.getresult splits non-electronic debits into cash
                            ' and tickets for the site; the two parts feed Cash_In and
                            ' TicketedFundsIn.
                            Dim tc = AMC.TicketCashResult.getresult(site, adl.Debit_Non_Electronic)
                            Cash_In = tc.cash
                            TicketedFundsIn = tc.Tickets
                            ElectronicFundsIn = adl.Debit_Electronic
                            ' Funds out combine three credit sources. Example: electronic 50, cash
                            ' 30, and handpay and voucher 20 give 100.
                            FundsOut = adl.Credit_Electronic + adl.Credit_Cash + adl.HandpayAndVoucher
                            GameAndSAPWon = adl.GameAndSAPWon
                            GamesPlayed = adl.GamesPlayed
                            Turnover = adl.Turnover
                            Cashable = adl.Cashable
                            ' The parent EGM's updatedTime is set and saved only when a parent
                            ' exists, before the machine totals are written.
                            If Not EGM_Parent Is Nothing Then
                                EGM_Parent.updatedTime = adl.UpdateTime
                                EGM_Parent.SaveObjectOneprop(DAL.OBJ.EGM.Prop.updatedTime)
                            End If
                            ' Only the listed properties are written; Status is not among them,
                            ' unlike in Incrementvalues.
                            With DAL.OBJ.PMMachineInfo.Prop
                                SaveObjectwithprops({.GameAndSAPWon, .GamesPlayed, .Turnover, .Cashable, .ElectronicFundsIn, .FundsOut, .FundsIn, .TicketedFundsIn})
                            End With
                        End If
                    End Sub

                    ''' <summary>
                    ''' Same steps as Initvaluesnew, but reads an AMC record whose ElectronicFundsIn
                    ''' is copied directly.
                    ''' </summary>
                    Public Sub Initvalues(adl As AMC, scf As SiteConfigSetting, site As Site)
                        ResetCount = 0
                        If Not adl Is Nothing Then
                            Dim trans = adl.Debit_Non_Electronic
                            Dim before = DAL.OBJ.PMMachineInfo.Prop.FundsIn
                            Dim tc = AMC.TicketCashResult.getresult(site, adl.Debit_Non_Electronic)
                            Cash_In = tc.cash
                            TicketedFundsIn = tc.Tickets
                            ElectronicFundsIn = adl.ElectronicFundsIn
                            FundsOut = adl.Credit_Electronic + adl.Credit_Cash + adl.HandpayAndVoucher
                            GameAndSAPWon = adl.GameAndSAPWon
                            GamesPlayed = adl.GamesPlayed
                            Turnover = adl.Turnover
                            Cashable = adl.Cashable
                            If Not EGM_Parent Is Nothing Then
                                EGM_Parent.updatedTime = adl.UpdateTime
                                EGM_Parent.SaveObjectOneprop(DAL.OBJ.EGM.Prop.updatedTime)
                            End If
                            With DAL.OBJ.PMMachineInfo.Prop
                                SaveObjectwithprops({.GameAndSAPWon, .GamesPlayed, .Turnover, .Cashable, .ElectronicFundsIn, .FundsOut, .FundsIn, .TicketedFundsIn})
                            End With
                        End If
                    End Sub

                    ''' <summary>
                    ''' Adds one AMC delta onto the totals. Callers may pass a precomputed
                    ''' ticket/cash split; when tc is Nothing it is derived here from
                    ''' Debit_Non_Electronic, so adl must not be Nothing.
                    ''' </summary>
                    Public Sub Incrementvalues(adl As AMC, scf As SiteConfigSetting, site As Site, tc As AMC.TicketCashResult)
                        If tc Is Nothing Then
                            tc = AMC.TicketCashResult.getresult(site, adl.Debit_Non_Electronic)
                        End If
                        Cash_In += tc.cash
                        Dim tickets = tc.Tickets
                        TicketedFundsIn += tc.Tickets
                        ElectronicFundsIn += adl.ElectronicFundsIn
                        FundsOut += adl.Credit_Electronic + adl.Credit_Cash + adl.HandpayAndVoucher
                        GameAndSAPWon += adl.GameAndSAPWon
                        GamesPlayed += adl.GamesPlayed
                        Turnover += adl.Turnover
                        ' Cashable is replaced, not added, so it holds the latest value while the
                        ' other fields accumulate. Example: GamesPlayed 40 plus a delta of 3 gives
                        ' 43, while Cashable simply becomes adl.Cashable.
                        Cashable = adl.Cashable
                        With DAL.OBJ.PMMachineInfo.Prop
                            ' Status is saved here too, although this method does not change it,
                            ' so a status set earlier in memory is written along with the totals.
                            SaveObjectwithprops({.GameAndSAPWon, .GamesPlayed, .Turnover, .Status, .Cashable, .ElectronicFundsIn, .FundsOut, .FundsIn, .TicketedFundsIn})
                        End With
                    End Sub

                    ''' <summary>
                    ''' Tells the base class which data object type backs this logic.
                    ''' </summary>
                    Public Overrides ReadOnly Property GetTypeLookup As Type
                        Get
                            Return GetType(PMMachineInfo)
                        End Get
                    End Property

                    ''' <summary>
                    ''' Writes only Status, leaving ResetStatus and the totals as stored.
                    ''' </summary>
                    Public Sub SetstatusSave(statsus As NMPApp.MachineStatus)
                        Status = statsus
                        SaveOneProperty(DAL.OBJ.PMMachineInfo.Prop.Status)
                    End Sub

                    ''' <summary>
                    ''' Status and ResetStatus are set together and saved in one call.
                    ''' </summary>
                    Public Sub SetTodormantResetandSave()
                        Status = NMPApp.MachineStatus.Dormant
                        ResetStatus = NMPApp.ResetStatus.Reset
                        SaveObjectParams({DAL.OBJ.PMMachineInfo.Prop.Status, DAL.OBJ.PMMachineInfo.Prop.ResetStatus})
                    End Sub

                    ''' <summary>
                    ''' Opposite pairing to SetTodormantResetandSave: Playing with ResetStatus No,
                    ''' also saved in one call.
                    ''' </summary>
                    Public Sub SetToPlayingandSave()
                        Status = NMPApp.MachineStatus.Playing
                        ResetStatus = NMPApp.ResetStatus.No
                        SaveObjectParams({DAL.OBJ.PMMachineInfo.Prop.Status, DAL.OBJ.PMMachineInfo.Prop.ResetStatus})
                    End Sub

                    ''' <summary>
                    ''' Log text comparing Balance and Cashable. Example: balance 500 and cashable
                    ''' 300 show diff 200.
                    ''' </summary>
                    Public ReadOnly Property Balancestring As String
                        Get
                            Return egmElectronicId & " balance " & Balance & " cashable " & Cashable & " diff " & (Balance - Cashable).ToString
                        End Get
                    End Property

                    ''' <summary>
                    ''' Builds a one-line log of the totals; GamesPlayed is not included.
                    ''' </summary>
                    Public Function allvaluesstring() As String
                        Dim s As String
                        s = " fundsIn " & Cash_In
                        s &= " TicketedFundsIn " & TicketedFundsIn
                        s &= " ElectronicFundsIn " & ElectronicFundsIn
                        s &= " FundsOut " & FundsOut
                        s &= " GameAndSAPWon " & GameAndSAPWon
                        s &= " Turnover " & Turnover
                        s &= " cashable " & Cashable
                        s &= " balance " & Balance
                        Return s
                    End Function
                End Class
                ''' <summary>
                ''' Temporary session record for one machine, linked to its predecessor, carrying
                ''' member-data ids and a dormancy time.
                ''' </summary>
                Public Class ADLTempSessionLogic
                    Inherits Overriders.Temp.TSessDirLogic
                    ''' <summary>
                    ''' In-memory flag exposed by SessionfindsComplete; nothing in this class saves
                    ''' it.
                    ''' </summary>
                    Private _SessionfindsComplete As Boolean
                    Public Sub New()
                        MyBase.New()
                    End Sub

                    ''' <summary>
                    ''' Passes this session and its EGM_ID to both member-data services, with the
                    ''' same argument 20 used in CreateNewSessionSave.
                    ''' </summary>
                    Public Sub UpdatetMemberDataSessionids()
                        MemberDataDirectSv.Inst.UpdateSessionId(Me, EGM_ID, 20)
                        TempMemDatasSv.Inst.UpdateSessionId(Me, EGM_ID, 20)
                    End Sub

                    ''' <summary>
                    ''' When FirstNextUpdate holds the sentinel default date, the midpoint is taken
                    ''' between LastUpdate and dtnow. Once CreateNewSessionSave has stamped it with
                    ''' a successor's start, the midpoint is taken between LastUpdate and that
                    ''' start.
                    ''' </summary>
                    Public Function GetLastMidPointFromCurrent(dtnow As Date) As Date
                        Dim fnu As Date = FirstNextUpdate
                        If fnu = #1/1/1900# Then
                            GetLastMidPointFromCurrent = DateExtensions.GetMidPoint(LastUpdate, dtnow)
                        Else
                            GetLastMidPointFromCurrent = DateExtensions.GetMidPoint(LastUpdate, fnu)
                        End If
                    End Function

                    ''' <summary>
                    ''' Parses the comma-separated text from GetAllssessions with Getlonglist.
                    ''' </summary>
                    Public Function GetAllSessionIds() As List(Of Long)
                        Return Getlonglist(GetAllssessions)
                    End Function

                    ''' <summary>
                    ''' Puts the current Session_ID first, then any saved previous ids. Example:
                    ''' Session_ID 42 with PreviousSessions "17, 30" gives "42, 17, 30"; with empty
                    ''' PreviousSessions it gives "42".
                    ''' </summary>
                    Public Function GetAllssessions() As String
                        Dim s As String = Session_ID.ToString
                        Dim ses = PreviousSessions
                        If ses <> "" Then
                            s &= ", " & ses
                        End If
                        Return s
                    End Function

                    ''' <summary>
                    ''' The outgoing session's full id list is copied in only when PreviousSessions
                    ''' is empty and does not already contain the outgoing Session_ID as text; in
                    ''' every other case the value is left as it was. It is saved either way.
                    ''' </summary>
                    Public Sub AddpreviousSessionsSave(outsess As ADLTempSessionLogic)
                        Dim s = PreviousSessions
                        If Not s.Contains(outsess.Session_ID) Then
                            If s = "" Then
                                s &= outsess.GetAllssessions
                            End If
                        End If
                        PreviousSessions = s
                        SaveOneProperty(TempSesDirect.Prop.PreviousSessions)
                    End Sub

                    ''' <summary>
                    ''' Starts a new session and closes the previous one. The previous session gets
                    ''' FirstNextUpdate equal to the new start and is saved before its older links
                    ''' are pruned, and its LastUpdate is copied into LastPrevUpdate before the new
                    ''' session is saved.
                    ''' </summary>
                    Public Shared Function CreateNewSessionSave(Firstupdatetime As Date, egmid As Integer, lassession As ADLTempSessionLogic, resetno As Long) As ADLTempSessionLogic
                        Dim tsess As New ADLTempSessionLogic
                        tsess.Prevsess = lassession
                        tsess.FirstUpdate = Firstupdatetime
                        ' With no previous session, the new one starts without predecessor data
                        ' and no other session is updated.
                        If Not lassession Is Nothing Then
                            lassession.FirstNextUpdate = Firstupdatetime
                            lassession.SaveObjectOneprop(TempSesDirect.Prop.FirstNextUpdate)
                            lassession.DeleteoldPrevious(lassession, SI.GetDate)
                            tsess.LastPrevUpdate = lassession.LastUpdate
                            TempMemDatasSv.Inst.UpdateSessionId(lassession, egmid, 20)
                        End If
                        ' A new session begins with LastUpdate equal to FirstUpdate; its
                        ' FirstNextUpdate is not set here.
                        tsess.LastUpdate = Firstupdatetime
                        tsess.EGM_ID = egmid
                        tsess.ResetNo = resetno
                        tsess.SaveMe()
                        Return tsess
                    End Function

                    ''' <summary>
                    ''' Returns the AMC rows stored for this Session_ID and the given machine, keyed
                    ''' as the data layer supplies them.
                    ''' </summary>
                    Public Function GetCurrents(egmid As Integer) As Generic.Dictionary(Of Object, ADLHolder.AMC)
                        Return OBJ.AACurrentMeterData.DB.GetDataBysession(Of ADLHolder.AMC)(Session_ID, egmid)
                    End Function

                    Public Property SessionfindsComplete As Boolean
                        Get
                            Return _SessionfindsComplete
                        End Get
                        Set(value As Boolean)
                            _SessionfindsComplete = value
                        End Set
                    End Property

                    ''' <summary>
                    ''' Records a pending member-data id, which MakeMemberDataIdPermanent later
                    ''' promotes.
                    ''' </summary>
                    Friend Sub SetTempMemberDataIn(memberdataid As Long)
                        TempMemberData_ID = memberdataid
                        SaveOneProperty(TempSesDirect.Prop.TempMemberData_ID)
                    End Sub

                    ''' <summary>
                    ''' set member data id to temp and then clear the temp make point permanent
                    ''' </summary>
                    ''' 
                    Friend Sub MakeMemberDataIdPermanent()
                        ' Zero means nothing is pending, so no save happens.
                        If Me.TempMemberData_ID = 0 Then Exit Sub
                        MemberData_ID = TempMemberData_ID
                        TempMemberData_ID = 0
                        ' Both properties are saved in one call after the id moves across.
                        Srv.SaveObjectTwoProperties(Me, TempSesDirect.Prop.TempMemberData_ID, TempSesDirect.Prop.MemberData_ID)
                    End Sub

                    ''' <summary>
                    ''' Only the first dormancy time is kept: once DormancyTime differs from the
                    ''' sentinel default date, later calls do nothing.
                    ''' </summary>
                    Public Sub SaveDormancyTime(dt As Date)
                        If Me.DormancyTime = #1/1/1900# Then
                            DormancyTime = dt
                            SaveOneProperty(TempSesDirect.Prop.DormancyTime)
                        End If
                    End Sub
                End Class
                ''' <summary>
                ''' Update-time window that ends at the venue's latest AML update time.
                ''' </summary>
                Public Class MaxMinTimes
                    Public Property FirstUpdateTime As Date
                    Public Property MaxUpdateTime As Date

                    Sub New()
                        MaxUpdateTime = SI._VenueSettings.GetLatestTimeforAMLUpdate
                        ' The window starts 690 seconds, or 11.5 minutes, before the latest time.
                        ' Example: a latest time of 10:30:00 gives a first time of 10:18:30.
                        FirstUpdateTime = MaxUpdateTime.AddSeconds(-690)
                    End Sub

                    Public Overrides Function toString() As String
                        Return "between " & FirstUpdateTime.AusShortTime & " and " & MaxUpdateTime.AusShortTime
                    End Function
                End Class
            End Class
            Public Class JsonObjects
                ''' <summary>
                ''' Common fields of incoming messages, implementing ICsvMessage so they can be
                ''' dated, identified and written as CSV.
                ''' </summary>
                Public Class MaxDataBase
                    Implements ICsvMessage

                    Public Const DC As String = "DesiredConfig"
                    Public Const METERMSG As String = "MeterReading"
                    Public Const JG As String = "JackpotGroupMeterReading"
                    Private _Name As String
                    Public Property MsgTypeName As String Implements ICsvMessage.MsgTypeName
                        Get
                            Return _Name
                        End Get
                        Set(value As String)
                            _Name = value
                        End Set
                    End Property
                    Public Property Message_ID As Long Implements ICsvMessage.Message_ID
                    Public Property MessageGroup_ID As Long
                    Public Property ReadTime As String
                    Public Property VenueId As String = "" Implements ICsvMessage.VenueId
                    ''' <summary>
                    ''' Newtonsoft uses the PropertyName text as a literal JSON key, so this maps a
                    ''' key spelled with a dot, not a nested object.
                    ''' </summary>
                    <JsonProperty(PropertyName:="from.scId")>
                    Public Property scId As String
                    Public Property interfaceId As String Implements ICsvMessage.interfaceId
                    Public Property egmElectronicId As String Implements ICsvMessage.egmElectronicId

                    <JsonProperty(PropertyName:="from.updatedTime")>
                    Public Property UpdateTimeString As String
                    Public Property EgmPk As Integer Implements NMPApp.ICsvMessage.EgmPk
                    ''' <summary>
                    ''' Parses UpdateTimeString in the exact day-first format with milliseconds. On
                    ''' failure, including Nothing, TryParseExact writes Date.MinValue into dump, so
                    ''' that value is returned.
                    ''' </summary>
                    Public Property updatedTime As Date Implements NMPApp.ICsvMessage.updatedTime
                        Get
                            Dim dump As Date = #1/1/1900#
                            Date.TryParseExact(UpdateTimeString, "dd/MM/yyyy HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, dump)

                            Return dump
                        End Get
                        Set(value As Date)
                            ' Writes the value back in the same format, so a get after a set
                            ' returns the time to the millisecond.
                            Me.UpdateTimeString = value.ToString("dd/MM/yyyy HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture)
                        End Set
                    End Property

                    ''' <summary>
                    ''' Always deserialises into the base type. Any exception is logged when a
                    ''' logger is given, and Nothing is returned.
                    ''' </summary>
                    Public Overloads Shared Function Deserialise(jsonstring As String, logger As LoggingClass) As MaxDataBase
                        Try
                            Return JsonConvert.DeserializeObject(Of MaxDataBase)(jsonstring)
                        Catch ex As Exception
                            If Not logger Is Nothing Then
                                logger.LogException("Deserialise jackpotdata", ex)
                            End If
                        End Try
                        Return Nothing
                    End Function

                    ''' <summary>
                    ''' Copies the header fields into a new instance of a derived type t. Site_D,
                    ''' Unique_ID and the read-only properties are not copied.
                    ''' </summary>
                    Protected Overridable Function cloneme(Of t As {MaxDataBase, New})() As t
                        Dim mdn As New t()
                        mdn.MsgTypeName = MsgTypeName
                        mdn.Message_ID = Message_ID
                        mdn.MessageGroup_ID = MessageGroup_ID
                        mdn.ReadTime = ReadTime
                        mdn.VenueId = VenueId
                        mdn.scId = scId
                        mdn.interfaceId = interfaceId
                        mdn.egmElectronicId = egmElectronicId
                        mdn.UpdateTimeString = UpdateTimeString
                        mdn.EgmPk = EgmPk
                        Return mdn
                    End Function

                    ''' <summary>
                    ''' Same parsing and formatting rules as updatedTime, applied to ReadTime.
                    ''' </summary>
                    Public Property ReadTimeDate As Date Implements NMPApp.ICsvMessage.ReadTimeDate
                        Get
                            Dim dump As Date = #1/1/1900#
                            Date.TryParseExact(ReadTime, "dd/MM/yyyy HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, dump)

                            Return dump
                        End Get
                        Set(value As Date)
                            Me.ReadTime = value.ToString("dd/MM/yyyy HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture)
                        End Set
                    End Property

                    Public Property Site_D As Long
                    Public Property Unique_ID As Long
                    Public ReadOnly Property SerialNumber As String
                    Public ReadOnly Property GameName As String
                    Public ReadOnly Property ApprovalSpecId As String

                    ''' <summary>
                    ''' Joins seven fields in a fixed order, each followed by a comma, so the line
                    ''' ends with a comma.
                    ''' </summary>
                    Function GetCsv() As String
                        Dim s As String = Unique_ID.ToString & ","
                        s &= Message_ID.ToString & ","
                        s &= Site_D.ToString & ","
                        s &= egmElectronicId.ToString & ","
                        s &= SerialNumber.ToString & ","
                        s &= GameName.ToString & ","
                        s &= ApprovalSpecId.ToString & ","
                        Return s
                    End Function
                End Class

            End Class
            Partial Public Class EgmJackpotUpdater
                ''' <summary>
                ''' Holder that owns this updater; its parent chain reaches the output handler and
                ''' the total fund keeper.
                ''' </summary>
                Private _parent As EGMHolder

                ''' <summary>
                ''' Runs a test jackpot on the first entry of _dict only, because the loop exits
                ''' after one pass. The entry is put into test state before jackpots are gathered,
                ''' each jackpot found increments the fund keeper and is queued for output, and
                ''' RestettoTest runs afterwards. With an empty dictionary, serr is set and nothing
                ''' else happens.
                ''' </summary>
                Public Function CreateTestJackpot(updatetime As Date, amt As Long, ByRef serr As String)
                    If _dict.Count = 0 Then
                        serr = "No ejls in dictionary"
                    End If
                    For Each ejl In _dict.Values
                        Dim outputHandler = _parent._parent._parent._OutputHandler2
                        ejl.CreateTest(amt)
                        Dim jglist = GetjackpotList(updatetime)
                        For Each jp In jglist
                            SI.LogInDebug("jackpots found " & jp.Jackpot.ToString & " incrementing")
                            _parent._parent._TotalFundKeeper5.IncJackpot(_parent.egm, updatetime, jp.Jackpot.RawJackpot, CInt(jp.Jackpot.HitIncrement))
                            SI.LogInDebug("adding to output handler que " & jp.Jackpot.ToString)
                            outputHandler.AddOutPut(jp)
                        Next
                        ejl.RestettoTest(amt)
                        Exit For
                    Next
                End Function

                ''' <summary>
                ''' Asks each entry for a jackpot at updatetime; only entries that return one are
                ''' included, in dictionary order.
                ''' </summary>
                Public Function GetjackpotList(updatetime As Date) As List(Of OutputConnectionHandler2.JpData)
                    Dim lst As New List(Of OutputConnectionHandler2.JpData)
                    For Each lastvals In _dict.Values
                        Dim jp = lastvals.GetJackpot(_parent.egm, updatetime)
                        If Not jp Is Nothing Then
                            ' Attaches the member from the first temporary member session found
                            ' for this time and machine; without one, the member fields are left
                            ' unset.
                            Dim retrieve = TempMemSessDirectSv.Inst.Get1stsession(Of TempMemSessDirect)(updatetime, _parent.egm)
                            If Not retrieve Is Nothing Then
                                jp.MemberName = retrieve.MemberName
                                jp.MemberId = retrieve.MemberId
                            End If
                            lst.Add(New OutputConnectionHandler2.JpData(jp))
                        End If
                    Next
                    Return lst
                End Function

                ''' <summary>
                ''' Only Increment and Complete types produce records; any other type in lst is
                ''' skipped. Records are grouped by type in lst order, then in dictionary order, and
                ''' a type listed twice is processed twice.
                ''' </summary>
                Public Function GetPsoList(lst As List(Of JackpotMessageTypes), updatetime As Date) As List(Of OutputConnectionHandler2.Outputdata)
                    Dim plist As New List(Of OutputConnectionHandler2.Outputdata)
                    For Each messageType In lst
                        Select Case messageType
                            Case JackpotMessageTypes.Increment, JackpotMessageTypes.Complete
                                For Each lastvals In _dict.Values
                                    ' Entries without an increment are skipped before any data is
                                    ' requested, and a Nothing result is dropped.
                                    If lastvals.HasIncrement Then
                                        Dim psoinc = lastvals.GetPsodata(_parent.egm, updatetime, messageType)
                                        If Not psoinc Is Nothing Then
                                            plist.Add(New OutputConnectionHandler2.PsoData(psoinc, messageType, _parent.egm, lastvals.Ejl))
                                        End If
                                    End If
                                Next
                        End Select
                    Next
                    Return plist
                End Function

            End Class
        End Class
    End Class


End Class
