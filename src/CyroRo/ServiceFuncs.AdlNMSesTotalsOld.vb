' Gathers the meter records of one machine session group into running totals and serves them
' through the session-total, watch-group and fund-holder interfaces. A caller builds an
' AdlNMSesTotals with its primary machine, a shared lookup from which last-cash-in and ticket-out
' keys are read, and a temporary session object. The caller then assigns lstSessions and passes
' each meter record to Add in time order. Add files each record under its session ID, adds up the
' meters, keeps the latest identifying values, and builds the net cash-out and previous-session
' ticket totals. The remaining properties derive cash in, funds out, ratios and hundredths-based
' decimal amounts from those totals.
#Region "Imports"

Imports ASXLogic
Imports AMReportLogic
Imports CR
Imports CR.Logging
Imports CR.MSG.BatchHandling
Imports CR.MSG.H
Imports CR.ThreadClasses
Imports DAL
Imports DAL.OBJ
Imports DAL.LogicObjects.CashOut
Imports DAL.LogicObjects.Classes
Imports DAL.LogicObjects.Reports
Imports DAL.LogicObjects.SQL
Imports DAL.LogicObjects.SiteAdmin
Imports DAL.OBJ.Site
Imports RCD
Imports DAL.OBJ.Settings
Imports DAL.OBJ.Cashout
Imports DAL.Overriders
Imports DAL.RTC5Mail
Imports DAL.Serv
Imports DAL.TBLandFields

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.VisualBasic.DateAndTime
Imports NMPApp
Imports NMPWinSettings
Imports PMClimports
Imports PMCService
Imports SQLLib
Imports SQLLib.FastFilterClass
Imports SQLLib.Serv.Init
Imports SQLLib.WhereClause
Imports ZipLib
Imports CR.Extensions
Imports NMPApp.PlaySafe
Imports CyroRo.CBAmlFuncs
Imports CyroRo.DAL.LogicObjects.PL
Imports CyroRo.DAL.LogicObjects.Table.TableSettings
Imports NMPApp.DAL.OBJ.PJSN
Imports CyroRo.AMLS
Imports DAL.LogicObjects
Imports LorbeZo
Imports DAL.Core.enums
Imports DAl.SB.AllMachines
Imports NMPApp.DAL.Types
Imports DevReports
Imports NMPApp.DocDeliver
Imports CyroRo.TriadTestHarness
Imports NMPWinDialogs
Imports DevExpress.Pdf
Imports QV
Imports System.Data.SqlClient
Imports DAL.Core
Imports DAL.Core.Settings
Imports DAL.LogicObjects.SharedData
Imports CyroRo.TxRxHandler
Imports DAL.NTypes
Imports DAL.QA
Imports DAL.Serv.OBJ
Imports DAL.SB
Imports DAL.SB.AmlTest
Imports DAL.Core.AMLModels
Imports DAL.Core.GlobalSettings
Imports DevReports.Base
Imports NMPWinDialogs.PayoutProcess
Imports DAL.Core.ES
Imports DAL.Core.Comm
Imports System.ServiceProcess
Imports System.Net.Http
Imports System.Web
Imports CyroRo.DevReportsFunctions
Imports SB_LLBuilder
Imports NMPReports
Imports NMPApp.DAL.OBJ
Imports AMLReports
Imports NMPApp.DAL.OBJ.Cashout
Imports DAL.Serv.AMC
Imports CyroRo.CBAmlFuncs.AutoProcessAmlResult
Imports DRV
Imports DAL.Serv.OBJ.Serv
Imports DAL.Core.H_Converters
Imports CR.Win.Charting
Imports CyroRo.CBAmlFuncs.AutoProcessAmlResult.TopRules
Imports CyroRo.ServiceLogic.Logicobjects
Imports PSReportLogic
Imports PSReportLogic.LibraryFuncs.PS
Imports TComSettings
Imports CyroRo.ServiceLogic
Imports CyroRo.ServiceLogic.ProgLogic
Imports PSLogic
Imports PSApp
Imports CyroRo.ServiceLogic.Tables
Imports NMPApp.ProgSm
Imports ASXSecurityLogin
Imports CyroRo.DAL.LogicObjects
Imports NMPApp.ILG
Imports NMPApp.DAL.OBJ.ILGSess
Imports NMPApp.DAL.OBJ.AMLSess
Imports PMC_Mobile.CAMCommon
Imports NMPWinDialogs.AMLS_Settings
Imports CyroRo.DAL.LogicObjects.Classes
Imports DAL.Core.Kernel
Imports NetLink5
Imports UpgradeLogic
Imports UpgraderMethods
Imports UpgraderApp.Registration
Imports OmegaAPI

Imports NMPapp.Cardless.ClientsInterfaces
Imports pjcu
Imports TComm
Imports DAL.Schedule
Imports NetLink5.MsgSync
Imports NMPApp.Comp
Imports CyroRo.DAL.LogicObjects.VIP.Segmenation
Imports DrcrpLogic
Imports Newtonsoft.Json
Imports DAL.Core.Communication
Imports DAL.Core.DevReports
Imports DAL.Core.EzeBase
Imports DAL.eziDebit
Imports NMPApp.DAL.OBJ.YieldStar
Imports NMPApp.DAL.OBJ.Revenue
Imports YeaStarConnection
Imports Microsoft.Win32.TaskScheduler
Imports DevExpress.XtraRich
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.Export
Imports SULogic
Imports DAL.Core.SU
Imports NetLink5.FileSync

#End Region

#Region " ServiceFuncs"

Partial Public Class ServiceFuncs
    Inherits SafeThread
    Implements SULogic.FileClient.IGrandParent

#Region "Class PMMachineInfoHandler"
    Partial Public Class PMMachineInfoHandler
        Inherits LoggingClass


#Region "Class EGMHolder"
        Partial Public Class EGMHolder
#Region "Class ADLHolder"
            Partial Public Class ADLHolder
#Region "Class AllsessionHolder"
                Partial Public Class AllsessionHolder

#Region "Class AdlNMSesTotals"
                    Partial Public Class AdlNMSesTotals
                        Implements IWatchGroupListData, ISessionTotalsEX, IFundHolder
                        ''' <summary>
                        ''' Machines seen in this group. The constructor's machine is always first,
                        ''' and Add appends any other machine a record names, each at most once.
                        ''' </summary>
                        Dim _lstegm As New List(Of IEGM)
                        ''' <summary>
                        ''' Meter records bucketed by Session_ID, each list in the order Add
                        ''' received them. Several getters treat the last record of the last list as
                        ''' the most recent reading.
                        ''' </summary>
                        Dim _dict As New Dictionary(Of Long, List(Of AMC))
                        ''' <summary>
                        ''' Session IDs for this group; the last entry counts as the current
                        ''' session. It starts empty, so lstSessions must be given at least one ID
                        ''' before Add runs.
                        ''' </summary>
                        Dim _lstSessions As New List(Of Long)
                        ''' <summary>
                        ''' Member info cached by MD after its first successful lookup.
                        ''' </summary>
                        Dim _IMemberInfo As IMemberInfo
                        ''' <summary>
                        ''' Sum of TicketsOut over records that carry a MatchedFundsOut_ID.
                        ''' FundsOutDec and MatchedTicketsOutDec subtract it or report it.
                        ''' </summary>
                        Dim _MatchedTicketsOut As Long
                        ''' <summary>
                        ''' Starts as True and is read only through CashOutReceivedOrDormant.
                        ''' </summary>
                        Dim _CashOutReceivedOrDormant As Boolean = True

#Region " Interfaces"

                        ''' <summary>
                        ''' Highest meter record primary key passed to Add so far; Add raises it
                        ''' with Math.Max and never lowers it.
                        ''' </summary>
                        Public Property LastMeterData_ID() As Long Implements IWatchGroupListData.LastMeterData_ID

                        ''' <summary>
                        ''' Seeds the machine list with the primary machine and keeps the shared
                        ''' lookup and session that Add and Sessionid read later.
                        ''' </summary>
                        Friend Sub New(egm As OBJ.EGM, dict As DictShortLong, Sess As ADLTempSessionLogic)
                            Me.EGM = egm
                            _lstegm.Add(egm)
                            Me.Dict = dict
                            ' Add reads LastCashIn and AllTicketOutPks from this object for every
                            ' record, so it has to be set before any Add call.
                            _InfoFromall = dict.GettallIno
                            _sess = Sess
                            Dim MemberData_ID = _sess.MemberData_ID
                        End Sub

                        ''' <summary>
                        ''' TicketsOut of the last record in the last session list the dictionary
                        ''' enumerates, or 0 when no record has been added. FundOutToInProximity can
                        ''' subtract it.
                        ''' </summary>
                        Public ReadOnly Property LastTicketedFundsOut As Long Implements ISessionTotalsEX.LastTicketedFundsOut
                            Get
                                If _dict.Count > 0 Then
                                    Dim Last = _dict.Values.Last.Last
                                    Return Last.TicketsOut
                                End If
                                Return 0
                            End Get
                        End Property
                        ''' <summary>
                        ''' Folds one meter record into the totals. Counters such as GamesPlayed,
                        ''' Turnover and the credit and debit meters are summed. Identifying values
                        ''' such as EGM_ID, Site_ID, ResetNo, LongSession_ID, LastReadTime,
                        ''' LastUpdateTime and Cashable are overwritten by the newest record.
                        ''' Records should come in time order, because "first" and "last" values are
                        ''' taken from arrival order.
                        ''' </summary>
                        Public Sub Add(amc As AMC)
                            ' Opens a new bucket the first time a session ID appears, so records
                            ' from several sessions stay apart in one holder.
                            If _dict.ContainsKey(amc.Session_ID) = False Then
                                _dict.Add(amc.Session_ID, New List(Of AMC))
                            End If
                            _dict(amc.Session_ID).Add(amc)
                            ' Math.Max keeps the highest key even if records arrive out of key
                            ' order.
                            LastMeterData_ID = Math.Max(LastMeterData_ID, amc.PrimaryKey)
                            ' Nothing on a Long is 0, so a record with no member keeps the member
                            ' ID from an earlier record.
                            If amc.MemberData_Id <> Nothing Then
                                _MemberData_Id = amc.MemberData_Id
                            End If
                            ' A zero ID means no record has set it yet, so only the first record
                            ' with a non-zero watch group ID fixes this value.
                            If FirstWatchGroupData_ID = Nothing Then
                                FirstWatchGroupData_ID = amc.WatchGroupData_ID
                            End If
                            ' While records exist, the getter returns the watch group ID of the
                            ' last record in the last bucket. For this call that is normally the
                            ' record just added.
                            LastWatchGroupData_ID = Math.Max(amc.WatchGroupData_ID, LastWatchGroupData_ID)

                            ' Always taken from the newest record, with no comparison, so a
                            ' late-arriving older record moves these values back.
                            LastReadTime = amc.ReadTime
                            EGM_ID = amc.EGM_ID
                            ' A record from a machine other than the primary one is resolved
                            ' through the machine lookup. It joins GetEgmList only if the lookup
                            ' finds it and it is not already listed.
                            If amc.EGM_ID <> EGM.PrimaryKey Then
                                Dim otheregm = SI._EgmPkGetter.Getegm(amc.EGM_ID)
                                If otheregm IsNot Nothing Then
                                    If _lstegm.Contains(otheregm) = False Then
                                        _lstegm.Add(otheregm)
                                    End If
                                End If

                            End If
                            Site_ID = amc.Site_ID
                            ' Running totals in hundredths. The Dec properties below divide them
                            ' by 100, so 12345 becomes 123.45.
                            TicketedFundsIn += amc.TicketedFundsIn
                            LongSession_ID = amc.LongSession_ID
                            ResetNo = amc.ResetNo

                            ' Add overwrites nothing in these sums; each record's meter deltas are
                            ' added on.
                            GamesPlayed += amc.GamesPlayed
                            Debit_Non_Electronic += amc.Debit_Non_Electronic
                            Debit_Electronic += amc.Debit_Electronic
                            HandpayAndVoucher += amc.HandpayAndVoucher
                            Credit_Cash += amc.Credit_Cash
                            Credit_Electronic += amc.Credit_Electronic
                            Turnover += amc.Turnover
                            GameAndSAPWon += amc.GameAndSAPWon
                            LastUpdateTime = amc.UpdateTime
                            ' The 1900-01-01 default marks "not yet set", so only the first record
                            ' sets FirstUpdateTime, and TimeAtMachine measures from that point.
                            If FirstUpdateTime = #1900-01-01# Then
                                FirstUpdateTime = amc.UpdateTime
                            End If
                            ' Only tickets paired with a matching funds-out record go into the
                            ' matched total. Ticketsout below counts every ticket.
                            If amc.MatchedFundsOut_ID <> Nothing Then
                                _MatchedTicketsOut += amc.TicketsOut
                            End If
                            Ticketsout += amc.TicketsOut
                            ' Net cash out is counted only for records of the current (last)
                            ' session, and only up to the last cash-in time. Lists.Last throws on
                            ' an empty list, which is why lstSessions must be filled first.
                            If amc.Session_ID = lstSessions.Last Then
                                Dim lastcashIn = _InfoFromall.LastCashIn
                                If lastcashIn IsNot Nothing Then
                                    If amc.UpdateTime <= lastcashIn.UpdateTime Then
                                        ' Cash paid out beyond tickets printed. With
                                        ' HandpayAndVoucher 500, Credit_Cash 2000 and TicketsOut
                                        ' 1500, 1000 is added. With TicketsOut 3000 the value is
                                        ' -500 and nothing is added, so _NetCashOut never falls.
                                        Dim val = amc.HandpayAndVoucher + amc.Credit_Cash - amc.TicketsOut
                                        If val > 0 Then
                                            _NetCashOut += val
                                        End If
                                    End If
                                End If
                            End If
                            ' A ticket inserted here counts as carried from an earlier session
                            ' when it has a matched meter record, a non-zero amount, and that
                            ' matched key is one of the known ticket-out keys.
                            If amc.MatchedMeterData_ID <> Nothing AndAlso amc.TicketedFundsIn <> Nothing AndAlso _InfoFromall.AllTicketOutPks.Contains(amc.MatchedMeterData_ID) Then
                                _PreviousSessionTicketsIn += amc.TicketedFundsIn
                            End If
                            ' Takes the newest record's value, so it is not summed.
                            Cashable = amc.Cashable
                        End Sub

                        ''' <summary>
                        ''' Matched ticket total in decimal units; 2550 gives 25.5.
                        ''' </summary>
                        Public ReadOnly Property MatchedTicketsOutDec As Double Implements ISessionTotalsEX.MatchedTicketsOutDec
                            Get
                                Return _MatchedTicketsOut / 100
                            End Get
                        End Property

                        ''' <summary>
                        ''' Running total built by Add from tickets whose source ticket-out key is
                        ''' in the shared lookup.
                        ''' </summary>
                        Dim _PreviousSessionTicketsIn As Long
                        Public ReadOnly Property PreviousSessionTicketsIn As Long Implements ISessionTotalsEX.PreviousSessionTicketsIn
                            Get
                                Return _PreviousSessionTicketsIn
                            End Get
                        End Property

                        ''' <summary>
                        ''' Running total built by Add from positive cash-minus-tickets amounts in
                        ''' the current session. NetFundsOut and FundOutToInProximity use it.
                        ''' </summary>
                        Dim _NetCashOut As Long
                        Public ReadOnly Property NetCashOut As Long Implements ISessionTotalsEX.NetCashOut
                            Get
                                Return _NetCashOut
                            End Get
                        End Property

                        ''' <summary>
                        ''' Comes from the session object given to the constructor. Session_ID below
                        ''' reads the last entry of lstSessions instead, so the two can differ.
                        ''' </summary>
                        Public ReadOnly Property Sessionid As Long Implements IFundHolder.Sessionid
                            Get
                                Return _sess?.Session_ID
                            End Get
                        End Property

                        ''' <summary>
                        ''' True once any added record has carried a positive member ID.
                        ''' </summary>
                        Public ReadOnly Property HasMemberData As Boolean Implements IFundHolder.HasMemberData
                            Get
                                Return (_MemberData_Id > 0)
                            End Get
                        End Property
                        Dim _MemberData_Id As Int64
                        Dim _LastResetNo As Long
                        ''' <summary>
                        ''' Loads member info on first use and caches it. It returns Nothing while
                        ''' no member ID has been seen.
                        ''' </summary>
                        Public ReadOnly Property MD As IMemberInfo Implements IFundHolder.MD
                            Get
                                If _MemberData_Id <> Nothing Then
                                    ' Only a Nothing cache triggers a lookup. A failed lookup is
                                    ' retried on the next call, but once a result is cached it is
                                    ' kept even if a later Add brings a different member ID.
                                    If _IMemberInfo Is Nothing Then
                                        _IMemberInfo = TempMemDataDirectSv.Inst.GetByMemdataid(Of Overriders.Temp.TMemberInfo)(_MemberData_Id)
                                    End If
                                    Return _IMemberInfo
                                End If
                                Return Nothing
                            End Get
                        End Property

                        ''' <summary>
                        ''' Holds the reset number of the newest record, because Add overwrites it
                        ''' each time.
                        ''' </summary>
                        Public Property ResetNo As Long Implements ISessionTotalsEX.ResetNo
                            Get

                                Return _LastResetNo
                            End Get
                            Set(value As Long)
                                _LastResetNo = value
                            End Set
                        End Property
                        Dim _LastReadTime As Date
                        ''' <summary>
                        ''' Read time of the newest record passed to Add.
                        ''' </summary>
                        Public Property LastReadTime As Date
                            Get

                                Return _LastReadTime
                            End Get
                            Set(value As Date)
                                _LastReadTime = value
                            End Set
                        End Property
                        ''' <summary>
                        ''' The current session is the last ID in lstSessions, or 0 when the list is
                        ''' missing or empty. The setter discards its value.
                        ''' </summary>
                        Public Property Session_ID As Long Implements IFundHolder.Session_ID
                            Get
                                If lstSessions IsNot Nothing Then

                                    If lstSessions.Count > 0 Then
                                        Return lstSessions.Last
                                    End If
                                End If
                                Return 0
                            End Get
                            Set(value As Long)

                            End Set
                        End Property

                        Dim _FirstWatchGroupData_ID As Long
                        ''' <summary>
                        ''' Fixed by the first record with a non-zero watch group ID, unless set
                        ''' directly.
                        ''' </summary>
                        Public Property FirstWatchGroupData_ID As Long Implements IWatchGroupListData.FirstWatchGroupData_ID
                            Get
                                Return _FirstWatchGroupData_ID
                            End Get
                            Set(value As Long)
                                _FirstWatchGroupData_ID = value
                            End Set
                        End Property
                        Dim _LastWatchGroupData_ID As Long

                        ''' <summary>
                        ''' The setter's value is reported only while no record exists. Once the
                        ''' dictionary holds records, each read replaces the stored value with the
                        ''' last record's watch group ID.
                        ''' </summary>
                        Public Property LastWatchGroupData_ID As Long Implements IWatchGroupListData.LastWatchGroupData_ID
                            Set(value As Long)
                                _LastWatchGroupData_ID = value
                            End Set
                            Get
                                ' Recomputing from the stored records makes the newest record's ID
                                ' win over any value written through the setter.
                                If _dict.Count > 0 Then
                                    Dim Last = _dict.Values.Last.Last
                                    _LastWatchGroupData_ID = Last.WatchGroupData_ID
                                    Return Last.WatchGroupData_ID
                                Else

                                    Return _LastWatchGroupData_ID
                                End If

                            End Get

                        End Property
                        Dim _TicketedFundsIn As Long
                        ''' <summary>
                        ''' Sum of ticket amounts inserted. Cash_In subtracts it from
                        ''' Debit_Non_Electronic to separate cash from tickets.
                        ''' </summary>
                        Public Property TicketedFundsIn As Long Implements ISessionTotalsEX.TicketedFundsIn
                            Get

                                Return _TicketedFundsIn
                            End Get
                            Set(value As Long)

                                _TicketedFundsIn = value
                            End Set
                        End Property
                        Dim _LongSession_ID As Long
                        ''' <summary>
                        ''' Long session ID of the newest record.
                        ''' </summary>
                        Public Property LongSession_ID As Long
                            Get
                                Return _LongSession_ID
                            End Get
                            Set(value As Long)
                                _LongSession_ID = value
                            End Set
                        End Property
                        Dim _Ticketsout As Long
                        ''' <summary>
                        ''' Sum of TicketsOut over all records, matched or not.
                        ''' </summary>
                        Public Property Ticketsout As Long Implements ISessionTotalsEX.Ticketsout
                            Get
                                Return _Ticketsout
                            End Get
                            Set(value As Long)
                                _Ticketsout = value
                            End Set
                        End Property

                        ''' <summary>
                        ''' The session ID list Add checks against; the caller must set it before
                        ''' the first Add.
                        ''' </summary>
                        Friend Property lstSessions As List(Of Long)
                            Set(value As List(Of Long))
                                _lstSessions = value
                            End Set
                            Get
                                Return _lstSessions
                            End Get
                        End Property

                        ''' <summary>
                        ''' Returns the live list, so a caller that changes it changes this holder's
                        ''' machine list too.
                        ''' </summary>
                        Public Function GetEgmList() As List(Of IEGM)
                            Return _lstegm
                        End Function

                        ''' <summary>
                        ''' Returns the same list object as lstSessions, not a copy.
                        ''' </summary>
                        Friend Function SessionIdlist() As List(Of Long)
                            Return _lstSessions
                        End Function
                        ''' <summary>
                        ''' Explicit interface member that forwards to the Friend SessionIdlist so
                        ''' the interface sees the same list.
                        ''' </summary>
                        Private Function _SessionIdlist() As List(Of Long) Implements IWatchGroupListData.SessionIdlist
                            Return SessionIdlist()
                        End Function

                        ''' <summary>
                        ''' Comma-separated session IDs in list order, for example 101, 102, 105
                        ''' gives "101,102,105". An empty list gives an empty string.
                        ''' </summary>
                        Public ReadOnly Property SessionIDs As String Implements ISessionTotalsEX.SessionIDs, IWatchGroupListData.SessionIDs
                            Get
                                Dim str As String = ""
                                For Each item In _lstSessions
                                    If str = "" Then
                                        str = item.ToString
                                    Else
                                        str += "," & item.ToString
                                    End If
                                Next
                                Return str
                            End Get
                        End Property
                        ''' <summary>
                        ''' Builds a multi-line log entry in braces. It holds the caller's reason
                        ''' and rating, an optional marker when the flag is set, the machine, the
                        ''' newest update time, and every total.
                        ''' </summary>
                        Public Function gettotallog(creation As String, bilgacreated As Boolean, totalrating As Double)
                            Dim result As String = ""
                            result += "{"
                            result += "reason :" & creation
                            result += " rating " & totalrating

                            If bilgacreated Then
                                result += " Ilga Created "
                            End If
                            result += " Machine :" & EGM.MachineID
                            result += " Update Time :" & LastUpdateTime.AusShortTime & vbNewLine
                            result += " Cash_In : " & Cash_In
                            result += " FundsOut : " & FundsOut
                            result += " TicketedFundsIn : " & TicketedFundsIn & vbNewLine
                            result += " Debit_Non_Electronic : " & Debit_Non_Electronic
                            result += " Debit_Electronic : " & Debit_Electronic
                            result += " HandpayAndVoucher : " & HandpayAndVoucher & vbNewLine
                            result += " Credit_Cash : " & Credit_Cash
                            result += " Credit_Electronic : " & Credit_Electronic
                            result += " Turnover : " & Turnover & vbNewLine
                            result += " GameAndSAPWon : " & GameAndSAPWon
                            result += " Ticketsout : " & Ticketsout
                            result += " GamesPlayed : " & GamesPlayed
                            result += " SessionIDs : " & SessionIDs
                            result += " LongSesionId: " & LongSession_ID

                            result += "}"
                            result += vbNewLine & vbNewLine
                            Return result
                        End Function
                        ''' <summary>
                        ''' One-line summary of the main totals and session IDs for logging and
                        ''' debugging.
                        ''' </summary>
                        Public Overrides Function ToString() As String
                            Dim result As String = ""
                            result &= "Cash_In = " & Cash_In
                            result &= " Debit_Non_Electronic = " & Debit_Non_Electronic
                            result &= " Debit_Electronic = " & Debit_Electronic
                            result &= " TicketedFundsIn = " & TicketedFundsIn
                            result &= " FundsOut = " & FundsOut
                            result &= " Turnover = " & Turnover
                            result &= " GameAndSAPWon = " & GameAndSAPWon
                            result &= " Ticketsout = " & Ticketsout
                            result &= " GamesPlayed = " & GamesPlayed
                            result &= " SessionIDs = " & SessionIDs

                            Return result
                        End Function
                        ''' <summary>
                        ''' Cashable value of the newest record only.
                        ''' </summary>
                        Public Property Cashable As Long Implements ISessionTotalsEX.Cashable
                        Public Overridable Property GamesPlayed As Long Implements ISessionTotalsEX.GamesPlayed
                        Public Overridable Property Debit_Non_Electronic As Long Implements ISessionTotalsEX.Debit_Non_Electronic
                        Public Overridable Property Debit_Electronic As Long Implements ISessionTotalsEX.Debit_Electronic
                        Public Overridable Property HandpayAndVoucher As Long Implements ISessionTotalsEX.HandpayAndVoucher
                        Public Overridable Property Credit_Cash As Long Implements ISessionTotalsEX.Credit_Cash
                        Public Overridable Property Credit_Electronic As Long Implements ISessionTotalsEX.Credit_Electronic
                        Public Overridable Property Turnover As Long Implements ISessionTotalsEX.Turnover
                        Public Overridable Property GameAndSAPWon As Long Implements ISessionTotalsEX.GameAndSAPWon
                        ''' <summary>
                        ''' 1900-01-01 marks "no record yet". Add checks for it to set the first
                        ''' update time once, and TimeAtMachine relies on it.
                        ''' </summary>
                        Public Overridable Property FirstUpdateTime As Date = #1900-01-01# Implements ISessionTotalsEX.FirstUpdateTime
                        Public Overridable Property LastUpdateTime As Date = #1900-01-01# Implements ISessionTotalsEX.LastUpdateTime, IWGDExtra.UpdateTime
                        ''' <summary>
                        ''' Span from the first to the newest update time. It is zero when no
                        ''' records have been added, because both still hold the 1900-01-01 default.
                        ''' </summary>
                        Public ReadOnly Property TimeAtMachine As TimeSpan Implements ISessionTotalsEX.TimeAtMachine
                            Get
                                Return LastUpdateTime - FirstUpdateTime
                            End Get
                        End Property
                        Public Overridable Property EGM_ID As Integer Implements ISessionTotalsEX.EGM_ID
                        Public Overridable Property Site_ID As Integer Implements ISessionTotalsEX.Site_ID
                        ''' <summary>
                        ''' True when the group spans more than one session ID. The setter discards
                        ''' its value.
                        ''' </summary>
                        Public Property IsMultisession As Boolean Implements ISessionTotalsEX.IsMultisession
                            Get
                                Return (_lstSessions.Count > 1)
                            End Get
                            Set(value As Boolean)

                            End Set
                        End Property

                        ''' <summary>
                        ''' Exposes the flag field, which starts as True.
                        ''' </summary>
                        Public ReadOnly Property CashOutReceivedOrDormant As Boolean Implements ISessionTotalsEX.CashOutReceivedOrDormant
                            Get
                                Return _CashOutReceivedOrDormant
                            End Get
                        End Property

                        ''' <summary>
                        ''' Win meter total in decimal units.
                        ''' </summary>
                        Public ReadOnly Property TotalWinsDec As Double Implements ISessionTotalsEX.TotalWinsDec
                            Get
                                Return GameAndSAPWon / 100
                            End Get
                        End Property

                        Public ReadOnly Property TotalWins As Long Implements ISessionTotalsEX.TotalWins
                            Get
                                Return GameAndSAPWon
                            End Get
                        End Property

                        ''' <summary>
                        ''' Turnover in decimal units; the setter discards its value.
                        ''' </summary>
                        Public Property TurnoverDec As Double Implements ISessionTotalsEX.TurnoverDec
                            Get
                                Return Turnover / 100
                            End Get
                            Set(value As Double)
                            End Set
                        End Property
                        ''' <summary>
                        ''' Always reports 0; this holder tracks no separate wins meter.
                        ''' </summary>
                        Public Property WinsMeterDec As Double Implements ISessionTotalsEX.WinsMeterDec
                            Get
                                Return 0
                            End Get
                            Set
                            End Set
                        End Property

                        ''' <summary>
                        ''' Same value as TotalWinsDec; the setter discards its value.
                        ''' </summary>
                        Public Property GameAndSAPWonDec As Double Implements ISessionTotalsEX.GameAndSAPWonDec
                            Get
                                Return GameAndSAPWon / 100
                            End Get
                            Set
                            End Set
                        End Property
                        ''' <summary>
                        ''' Average decimal turnover per game. Turnover 25000 with 100 games gives
                        ''' 250 / 100 = 2.5. Zero games returns 0 and avoids dividing by zero.
                        ''' </summary>
                        Public ReadOnly Property TurnoverToGPDec As Double Implements ISessionTotalsEX.TurnoverToGPDec
                            Get
                                Select Case GamesPlayed
                                    Case 0
                                        Return 0
                                    Case Else
                                        Return TurnoverDec / GamesPlayed
                                End Select
                            End Get
                        End Property
                        ''' <summary>
                        ''' Electronic funds in are just the Debit_Electronic total; the setter
                        ''' discards its value.
                        ''' </summary>
                        Public Property ElectronicFundsIn As Long Implements ISessionTotalsEX.ElectronicFundsIn
                            Get
                                Return Debit_Electronic
                            End Get
                            Set(value As Long)

                            End Set
                        End Property

                        ''' <summary>
                        ''' Always reports 0, matching WinsMeterDec.
                        ''' </summary>
                        Public Property WinsMeter As Long Implements ISessionTotalsEX.WinsMeter
                            Get
                                Return 0
                            End Get
                            Set(value As Long)

                            End Set
                        End Property
                        ''' <summary>
                        ''' Gross funds out in decimal units, with matched tickets not subtracted.
                        ''' Compare FundsOutDec.
                        ''' </summary>
                        Public ReadOnly Property FundOutDec As Double Implements ISessionTotalsEX.FundOutDec
                            Get
                                Return (Credit_Cash + Credit_Electronic + HandpayAndVoucher) / 100
                            End Get

                        End Property

                        ''' <summary>
                        ''' Always reports 0; no message is tied to these totals.
                        ''' </summary>
                        Public Property Message_ID As Long Implements ISessionTotalsEX.Message_ID
                            Get
                                Return Nothing
                            End Get
                            Set(value As Long)

                            End Set
                        End Property
                        ''' <summary>
                        ''' Cash inserted is non-electronic debit less ticketed funds in. 10000
                        ''' debit with 3000 in tickets gives 7000. The result goes negative when
                        ''' ticket inserts exceed the debit meter.
                        ''' </summary>
                        Public Property Cash_In As Long Implements IFundHolder.Cash_In
                            Get
                                Return (Debit_Non_Electronic - TicketedFundsIn)
                            End Get
                            Set(Value As Long)

                            End Set
                        End Property
                        ''' <summary>
                        ''' CLng rounds half to even, so this gives whole units: 7050 becomes 70,
                        ''' 7150 becomes 72, and 7049 becomes 70.
                        ''' </summary>
                        Public ReadOnly Property Cash_InDec As Long
                            Get
                                Return CLng(Cash_In / 100)
                            End Get

                        End Property
                        ''' <summary>
                        ''' Returns the whole-unit value of Cash_InDec as a Double, so fractional
                        ''' amounts are lost. The setter discards its value.
                        ''' </summary>
                        Public Property FundsinDec As Double Implements ISessionTotalsEX.FundsinDec
                            Get
                                Return Cash_InDec
                            End Get
                            Set(value As Double)

                            End Set
                        End Property
                        ''' <summary>
                        ''' Funds out in decimal units less matched tickets. Credits of 5000 plus
                        ''' handpay of 1000 with 2000 matched gives 40.
                        ''' </summary>
                        Public Property FundsOutDec As Double Implements ISessionTotalsEX.FundsOutDec
                            Get
                                Return (Credit_Electronic + Credit_Cash + HandpayAndVoucher - _MatchedTicketsOut) / 100
                            End Get
                            Set(value As Double)
                            End Set
                        End Property
                        ''' <summary>
                        ''' All debit meters, electronic and non-electronic, in decimal units.
                        ''' </summary>
                        Public ReadOnly Property AllFundsInDec As Double Implements ISessionTotalsEX.AllFundsInDec
                            Get
                                Return (Debit_Electronic + Debit_Non_Electronic) / 100
                            End Get
                        End Property
                        ''' <summary>
                        ''' Turnover per unit of funds in. Turnover 30000 on 10000 in gives 3. It
                        ''' returns -1 when no funds went in, so callers must treat -1 as "not
                        ''' applicable".
                        ''' </summary>
                        Public ReadOnly Property TurnoverToFundsIn As Double Implements ISessionTotalsEX.TurnoverToFundsIn
                            Get
                                If Debit_Electronic + Debit_Non_Electronic <> 0 Then
                                    Return Turnover / (Debit_Electronic + Debit_Non_Electronic)
                                Else
                                    Return -1
                                End If
                            End Get
                        End Property

                        ''' <summary>
                        ''' Relative gap between net cash out and cash in; 0 means the amount out
                        ''' equals the amount in. Cash in 10000 against net out 9500 gives 500 /
                        ''' 10000 = 0.05. It returns -1 when cash in is zero or negative.
                        ''' </summary>
                        Public ReadOnly Property FundOutToInProximity As Double Implements ISessionTotalsEX.FundOutToInProximity
                            Get
                                Dim CutIn = Cash_In
                                If CutIn > 0 Then
                                    Dim CutOut = NetFundsOut
                                    ' When the setting is on, the last ticket printed is taken off
                                    ' the cash-out side before the gap is measured.
                                    If AMLS.AMLREsults2.ExcludeTicketsOutToEGM Then
                                        CutOut -= LastTicketedFundsOut
                                    End If
                                    ' Math.Abs makes overpaying and underpaying by the same amount
                                    ' give the same result.
                                    Return Math.Abs(CutOut - CutIn) / CutIn
                                Else
                                    Return -1
                                End If

                            End Get
                        End Property
                        ''' <summary>
                        ''' Gross funds out in hundredths, with matched tickets not subtracted; the
                        ''' setter discards its value.
                        ''' </summary>
                        Public Property FundsOut As Long Implements ISessionTotalsEX.FundsOut

                            Get
                                Return (Credit_Electronic + Credit_Cash + HandpayAndVoucher)
                            End Get
                            Set(value As Long)
                            End Set
                        End Property
                        ''' <summary>
                        ''' The net cash total Add builds from the current session's records up to
                        ''' the last cash-in, not FundsOut.
                        ''' </summary>
                        Public ReadOnly Property NetFundsOut As Long Implements ISessionTotalsEX.NetFundsOut
                            Get
                                Return _NetCashOut
                            End Get

                        End Property
#End Region  ' Interfaces
                    End Class
#End Region  ' AdlNMSesTotals
                End Class
#End Region  ' AllsessionHolder

            End Class
#End Region  ' ADLHolder

        End Class
#End Region  ' EGMHolder

    End Class
#End Region  ' PMMachineInfoHandler
End Class

#End Region  ' ServiceFuncs
