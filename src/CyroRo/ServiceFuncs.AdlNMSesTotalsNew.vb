' Combines per-session meter records (AMC) for one machine into running totals, which are exposed
' through several NMPApp interfaces, and selects which sessions belong together.
' DictBySessionAfterBreaks groups records by session ID as they are added. Unless asked for
' everything, it returns only the sessions that come after the most recent gap of at least the
' non-member break time. AdlNMSesTotalsNew takes a dictionary of that same shape and keeps a
' reference to it for time, ID and last-record lookups. Its constructor sums every record's meters
' into its own properties, and the ratio, dollar and log properties are derived from those sums.
Imports System.Data.SqlClient
Imports CR.Data.SQLClient
Imports CR.Data.SQLClient.Linq.Obj
Imports DAL
Imports DAL.OBJ
Imports DAL.Serv
Imports DAL.SQLLINQ
Imports CR.DatesAndTimes
Imports NMPApp
Imports NMPApp.PlaySafe
Imports CyroRo.SecondaryEvent
Imports NMPDAL.DAL.OBJ
Imports DAL.SimpleObjects
Imports CR.MoreLinq
Imports NMPDAL.DAL.Serv
Imports CR.ADOX.ADO
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.ADLHolder.AllsessionHolder.AdlNMSesTotalsNew
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread

    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass

        Partial Public Class EGMHolder

            Partial Public Class ADLHolder
                Partial Public Class AllsessionHolder
                    Partial Public Class AdlNMSesTotalsNew
                        Implements NMPApp.ISessionTotalsEX, NMPApp.IFundHolder, NMPApp.PlaySafe.IWatchGroupListData
                        Implements NMPApp.IMessage_ID, NMPApp.IMoney, NMPApp.ICreditedMoney, NMPApp.ITotalsLogSource
                        ''' <summary>
                        ''' Sum of each record's TotalTicketsIn, in cents, built up by AddAMC;
                        ''' Cash_In and TotalTicketsIn read it back.
                        ''' </summary>
                        Public Property TicketedFundsIn As Long Implements NMPApp.IWatchGroupData.TicketedFundsIn
                        Public Property Turnover As Long Implements NMPApp.IWatchGroupData.Turnover
                        Public Property GameAndSAPWon As Long Implements NMPApp.IWatchGroupData.GameAndSAPWon
                        Public Property WinsMeter As Long Implements NMPApp.IWatchGroupData.WinsMeter
                        ''' <summary>
                        ''' Summed across all records in AddAMC; TurnoverToGPDec divides by it only
                        ''' when it is above zero.
                        ''' </summary>
                        Public Property GamesPlayed As Long Implements NMPApp.IWatchGroupData.GamesPlayed
                        ''' <summary>
                        ''' Ends as the PrimaryKey of the last record the constructor visits,
                        ''' because AddAMC overwrites it for every record.
                        ''' </summary>
                        Public Property LastMeterData_ID As Long Implements NMPApp.PlaySafe.IWatchGroupListData.LastMeterData_ID
                        ''' <summary>
                        ''' Replaced by the caller's dictionary in the constructor, so it shares
                        ''' that instance: adding to the caller's lists later changes the time and
                        ''' ID properties here, but not the sums already taken.
                        ''' </summary>
                        Private _dict As Dictionary(Of Long, List(Of AMC)) = New Dictionary(Of Long, List(Of AMC))
                        ''' <summary>
                        ''' Takes the UpdateTime of the first record in the first session list, as
                        ''' the dictionary enumerates them, so it assumes each list is in time
                        ''' order; with no sessions it returns 1 Jan 1900 as a placeholder date.
                        ''' </summary>
                        Public ReadOnly Property FirstUpdateTime As Date Implements IWatchGroupListData.FirstUpdateTime
                            Get
                                If _dict.Count = 0 Then
                                    Return New Date(1900, 1, 1)
                                Else
                                    Return _dict.Values.First.First.UpdateTime
                                End If
                            End Get
                        End Property

                        ''' <summary>
                        ''' Reads the last record of the last session list, and it has no empty
                        ''' check, so it needs at least one session.
                        ''' </summary>
                        Public ReadOnly Property LastWatchGroupData_ID As Long Implements IWatchGroupListData.LastWatchGroupData_ID
                            Get
                                Return _dict.Values.Last.Last.WatchGroupData_ID
                            End Get
                        End Property

                        ''' <summary>
                        ''' Appends each record's Session_ID and a comma, so a session with several
                        ''' records repeats its ID; for example, session 5 with two records and
                        ''' session 7 with one give "5,5,7" once the trailing comma is trimmed, and
                        ''' no records give an empty string.
                        ''' </summary>
                        Public ReadOnly Property SessionIDs As String Implements IWatchGroupListData.SessionIDs
                            Get
                                Dim ret = ""
                                For Each ls In _dict.Values
                                    For Each amc In ls
                                        ret = $"{ret}{amc.Session_ID},"
                                    Next
                                Next
                                If ret.Length > 0 Then
                                    ret = ret.Substring(0, ret.Length - 1)
                                End If
                                Return ret
                            End Get
                        End Property

                        Public ReadOnly Property LastUpdateTime As Date Implements IWatchGroupListData.LastUpdateTime
                            Get
                                If _dict.Count = 0 Then
                                    Return New Date(1900, 1, 1)
                                Else
                                    Return _dict.Values.Last.Last.UpdateTime
                                End If
                            End Get
                        End Property

                        ''' <summary>
                        ''' Adds up each session's span from its first to its last record, leaving
                        ''' out the gaps between sessions; sessions of 10:00–10:20 and 10:50–11:05
                        ''' give 35 minutes, not 65.
                        ''' </summary>
                        Public ReadOnly Property TimeAtMachine As TimeSpan Implements IWatchGroupListData.TimeAtMachine
                            Get
                                Dim ret = TimeSpan.Zero
                                For Each ls In _dict.Values
                                    ret += ls.Last.UpdateTime - ls.First.UpdateTime
                                Next
                                Return ret


                            End Get
                        End Property

                        ''' <summary>
                        ''' Turns the cent total from FundsOut into dollars; 2550 cents gives 25.5.
                        ''' </summary>
                        Public ReadOnly Property FundOutDec As Double Implements IFundHolder.FundOutDec
                            Get
                                Return FundsOut / 100
                            End Get
                        End Property

                        ''' <summary>
                        ''' Dollar view of the cent meter; setting 12.34 stores 1234 in
                        ''' GameAndSAPWon, and the Double is converted to Long on assignment.
                        ''' </summary>
                        Public Property GameAndSAPWonDec As Double Implements NMPApp.ISessionTotals.GameAndSAPWonDec
                            Get
                                Return GameAndSAPWon / 100
                            End Get
                            Set(value As Double)
                                GameAndSAPWon = value * 100
                            End Set
                        End Property

                        Public ReadOnly Property NetCashOut As Long Implements NMPApp.PlaySafe.IWatchGroupListData.NetCashOut
                            Get

                            End Get
                        End Property

                        Public ReadOnly Property PreviousSessionTicketsIn As Long Implements NMPApp.PlaySafe.IWatchGroupListData.PreviousSessionTicketsIn
                            Get

                            End Get
                        End Property

                        ''' <summary>
                        ''' Same record as LastUpdateTime, the last entry of the last session,
                        ''' reached through the KeyValuePair; writes are discarded.
                        ''' </summary>
                        Public Property UpdateTime As Date Implements NMPApp.IWGDExtra.UpdateTime
                            Get
                                If _dict.Count = 0 Then
                                    Return New Date(1900, 1, 1)
                                Else
                                    Return _dict.Last.Value.Last.UpdateTime
                                End If
                            End Get
                            Set(value As Date)

                            End Set
                        End Property

                        ''' <summary>
                        ''' Always reports 0 and ignores writes, so no message ID is carried by
                        ''' these totals.
                        ''' </summary>
                        Public Property Message_ID As Long Implements IMessage_ID.Message_ID, NMPApp.IWGDExtra.Message_ID
                            Get
                                Return 0
                            End Get
                            Set(value As Long)

                            End Set
                        End Property

                        ''' <summary>
                        ''' Taken from the last record rather than summed, unlike the meters that
                        ''' AddAMC accumulates; 0 when there are no sessions.
                        ''' </summary>
                        Public Property ResetNo As Long Implements IMessage_ID.ResetNo, NMPApp.IWGDExtra.ResetNo
                            Get
                                If _dict.Count = 0 Then
                                    Return 0
                                Else
                                    Return _dict.Last.Value.Last.ResetNo
                                End If
                            End Get
                            Set(value As Long)

                            End Set
                        End Property

                        ''' <summary>
                        ''' Also a point reading from the last record, not a sum; Valuesdata prints
                        ''' it as "cash".
                        ''' </summary>
                        Public Property Cashable As Long Implements IMoney.Cashable, NMPApp.IWGDExtra.Cashable
                            Get
                                If _dict.Count = 0 Then
                                    Return 0
                                Else
                                    Return _dict.Last.Value.Last.Cashable
                                End If
                            End Get
                            Set(value As Long)

                            End Set
                        End Property

                        ''' <summary>
                        ''' Funds in are electronic plus non-electronic debits, both in cents, so
                        ''' the ratio has no unit; a turnover of 50000 against 10000 + 0 in gives
                        ''' 5.0, and the guard returns 0 instead of dividing by zero.
                        ''' </summary>
                        Public ReadOnly Property TurnoverToFundsIn As Double Implements NMPApp.ISessionTotalsEX.TurnoverToFundsIn
                            Get
                                Dim FundsIn = Debit_Electronic + Debit_Non_Electronic
                                If FundsIn > 0 Then
                                    Return Turnover / FundsIn
                                Else
                                    Return 0
                                End If

                            End Get
                        End Property

                        ''' <summary>
                        ''' Turnover in cents over games times 100 gives the average bet in dollars;
                        ''' 50000 cents over 250 games is 50000 / 25000 = 2.0.
                        ''' </summary>
                        Public ReadOnly Property TurnoverToGPDec As Double Implements NMPApp.ISessionTotalsEX.TurnoverToGPDec
                            Get
                                If GamesPlayed > 0 Then
                                    Return Turnover / (GamesPlayed * 100)
                                Else
                                    Return 0
                                End If

                            End Get
                        End Property


                        ''' <summary>
                        ''' TicketsOut in cents shown as dollars, and it also serves as the
                        ''' credited-money figure.
                        ''' </summary>
                        Public ReadOnly Property MatchedTicketsOutDec As Double Implements NMPApp.ICreditedMoney.CreditedMoneyDec, NMPApp.ISessionTotals.MatchedTicketsOutDec

                            Get
                                Return TicketsOut / 100
                            End Get

                        End Property

                        ''' <summary>
                        ''' Non-electronic debits minus ticket inserts, which leaves cash fed in, in
                        ''' dollars for the totals log; 12000 − 2000 cents gives 100, and the
                        ''' quotient is converted back to Long on return.
                        ''' </summary>
                        Public Property Cash_In As Long Implements ITotalsLogSource.Cash_In
                            Get
                                Return (Debit_Non_Electronic - TicketedFundsIn) / 100
                            End Get
                            Set(value As Long)

                            End Set
                        End Property
                        ' IWatchGroupData.Cash_In is in cents like its other meters: PSLogic's PSAlertBuilder (CheckfundsIn, GetNetFundsIn) and OutputConnectionHandler2 read it so.
                        Private Property Cash_InCents As Long Implements NMPApp.IWatchGroupData.Cash_In
                            Get
                                ' Same difference as Cash_In, but kept in cents for the
                                ' watch-group interface.
                                Return Debit_Non_Electronic - TicketedFundsIn
                            End Get
                            Set(value As Long)
                            End Set
                        End Property

                        ''' <summary>
                        ''' Alias of Debit_Electronic, which AddAMC fills from each record's
                        ''' ElectronicFundsIn.
                        ''' </summary>
                        Public Property ElectronicFundsIn As Long Implements ITotalsLogSource.ElectronicFundsIn, NMPApp.IWatchGroupData.ElectronicFundsIn
                            Get
                                Return Debit_Electronic
                            End Get
                            Set(value As Long)

                            End Set
                        End Property

                        ''' <summary>
                        ''' Every way money leaves the machine, in cents: cash credits, electronic
                        ''' credits and handpays or vouchers.
                        ''' </summary>
                        Public Property FundsOut As Long Implements ITotalsLogSource.FundsOut, NMPApp.IWatchGroupData.FundsOut
                            Get
                                Return Credit_Cash + Credit_Electronic + HandpayAndVoucher
                            End Get
                            Set(value As Long)

                            End Set
                        End Property

                        Public ReadOnly Property TotalTicketsIn As Long
                            Get
                                Return TicketedFundsIn

                            End Get

                        End Property
                        ''' <summary>
                        ''' One entry per key of the session dictionary, in its enumeration order;
                        ''' unlike SessionIDs, repeated records do not repeat the ID.
                        ''' </summary>
                        Public Function SessionIdlist() As List(Of Long) Implements NMPApp.PlaySafe.IWatchGroupListData.SessionIdlist
                            Dim ls As New List(Of Long)
                            For Each key In _dict.Keys
                                ls.Add(key)
                            Next
                            Return ls

                        End Function

                        Public ReadOnly Property LongSession_ID As Long
                            Get
                                Return _LongSession_ID
                            End Get
                        End Property

                        ''' <summary>
                        ''' Meter sums in cents, each one accumulated from the matching record field
                        ''' in AddAMC.
                        ''' </summary>
                        Public Property Debit_Non_Electronic As Long
                        Public Property Debit_Electronic As Long
                        Public Property HandpayAndVoucher As Long
                        Public Property Credit_Cash As Long
                        Public Property Credit_Electronic As Long
                        Public Property TicketsOut As Long
                        ''' <summary>
                        ''' Set from each record in turn, so it holds the LongSession_ID of the last
                        ''' record visited.
                        ''' </summary>
                        Private _LongSession_ID As Long
                        ''' <summary>
                        ''' Keeps the last positive member ID seen; 0 means no member record was
                        ''' found.
                        ''' </summary>
                        Private _MemberData_Id As Long
                        ''' <summary>
                        ''' Unlike ResetNo, this has no empty check, so it needs at least one
                        ''' session with a record.
                        ''' </summary>
                        Public ReadOnly Property LastResetNo As Long
                            Get
                                Return _dict.Values.Last.Last.ResetNo
                            End Get
                        End Property
                        Public ReadOnly Property LastReadTime As Date
                            Get
                                Return _dict.Values.Last.Last.ReadTime
                            End Get
                        End Property

                        ''' <summary>
                        ''' Uses the machine given to the constructor when there is one; otherwise
                        ''' it calls GetEgmList on every read, since the result is not stored, and
                        ''' returns its last entry, or Nothing for an empty list.
                        ''' </summary>
                        Public ReadOnly Property EGM As EGM
                            Get
                                If _egm Is Nothing Then
                                    Dim lst = GetEgmList()
                                    If lst.Count > 0 Then
                                        Return lst.Last

                                    Else
                                        Return Nothing

                                    End If
                                Else
                                    Return _egm
                                End If

                            End Get
                        End Property
                        ''' <summary>
                        ''' Each record in each list goes through AddAMC in enumeration order, so
                        ''' the sums cover every record and the single-value fields end with the
                        ''' last record's values. The machine is kept only when one is passed.
                        ''' </summary>
                        Public Sub New(dict As Dictionary(Of Long, List(Of AMC)), Optional EGM As EGM = Nothing)
                            _dict = dict
                            For Each ls In dict.Values
                                For Each amc In ls
                                    AddAMC(amc)
                                Next

                            Next

                            If EGM IsNot Nothing Then
                                _egm = EGM
                            End If
                        End Sub

                        ''' <summary>
                        ''' Adds one record's meters to the running sums and overwrites the
                        ''' per-record IDs; note that Debit_Electronic is fed from the record's
                        ''' ElectronicFundsIn.
                        ''' </summary>
                        Private Sub AddAMC(amc As AMC)
                            Session_ID = amc.Session_ID

                            TicketedFundsIn += amc.TotalTicketsIn
                            Turnover += amc.Turnover
                            GamesPlayed += amc.GamesPlayed
                            Debit_Non_Electronic += amc.Debit_Non_Electronic
                            Debit_Electronic += amc.ElectronicFundsIn
                            HandpayAndVoucher += amc.HandpayAndVoucher
                            Credit_Cash += amc.Credit_Cash
                            Credit_Electronic += amc.Credit_Electronic
                            GameAndSAPWon += amc.GameAndSAPWon
                            TicketsOut += amc.TicketsOut
                            _LongSession_ID = amc.LongSession_ID
                            LastMeterData_ID = amc.PrimaryKey
                            ' A record with no member ID does not clear one found earlier, so any
                            ' member seen in these sessions stays attached.
                            If amc.MemberData_Id > 0 Then
                                _MemberData_Id = amc.MemberData_Id
                            End If

                        End Sub
                        Public ReadOnly Property HasMemberData As Boolean
                            Get
                                Return _MemberData_Id > 0
                            End Get
                        End Property
                        ''' <summary>
                        ''' Loads the member once through TempMemDataDirectSv and caches it in
                        ''' _IMemberInfo, so later reads skip the lookup; with no member ID it
                        ''' returns Nothing.
                        ''' </summary>
                        Public ReadOnly Property MD As NMPApp.IMemberInfo
                            Get
                                If _MemberData_Id <> 0 Then
                                    If _IMemberInfo Is Nothing Then

                                        _IMemberInfo = TempMemDataDirectSv.Inst.GetByMemdataid(Of ServiceFuncs.Overriders.Temp.TMemberInfo)(_MemberData_Id)

                                    End If
                                    Return _IMemberInfo
                                Else
                                    Return Nothing

                                End If
                            End Get
                        End Property

                        ''' <summary>
                        ''' Builds one brace-wrapped log entry: the reason, the rating, an optional
                        ''' created marker, the machine and the last update time, then the meter
                        ''' values over four lines. It ends with two newlines so that entries stay
                        ''' apart when appended.
                        ''' </summary>
                        Public Function Gettotallog(creation As String, bilgacreated As Boolean, totalrating As Double)

                            Dim ret = ""

                            ret &= "{"
                            ret &= $"reason :{creation}"
                            ret &= $" rating {totalrating}"
                            If bilgacreated Then ret &= $" Ilga Created "
                            ' Each use of EGM can call GetEgmList again when no machine was given
                            ' to the constructor.
                            If EGM IsNot Nothing Then
                                ret &= $" Machine :{EGM.MachineID}"
                            End If
                            ret &= $" Update Time :{LastUpdateTime.AusShortTime}" & vbNewLine
                            ' Cash_In is already in dollars here, while the other meters below are
                            ' raw cents.
                            ret &= $" Cash_In : {Cash_In}"

                            ret &= $" FundsOut : {FundsOut}"
                            ret &= $" TicketedFundsIn : {TicketedFundsIn}" & vbNewLine
                            ret &= $" Debit_Non_Electronic : {Debit_Non_Electronic}"
                            ret &= $" Debit_Electronic : {Debit_Electronic}"
                            ret &= $" HandpayAndVoucher : {HandpayAndVoucher}" & vbNewLine
                            ret &= $" Credit_Cash : {Credit_Cash}"
                            ret &= $" Credit_Electronic : {Credit_Electronic}"
                            ret &= $" Turnover : {Turnover}" & vbNewLine
                            ret &= $" GameAndSAPWon : {GameAndSAPWon}"
                            ret &= $" Ticketsout : {TicketsOut}"
                            ret &= $" GamesPlayed : {GamesPlayed}"
                            ret &= $" SessionIDs : {SessionIDs}"
                            ret &= $" LongSesionId: {LongSession_ID}"
                            ret &= "}"
                            ret &= vbNewLine & vbNewLine
                            Return ret
                        End Function

                        ''' <summary>
                        ''' Machine ID, when known, followed by the compact meter line from
                        ''' Valuesdata.
                        ''' </summary>
                        Public Overrides Function ToString() As String
                            Dim ret = ""
                            If EGM IsNot Nothing Then
                                ret &= $" mch :{EGM.MachineID}"


                            End If
                            ret = ret & " " & Valuesdata
                            Return ret
                        End Function
                        ''' <summary>
                        ''' Tab-led line of short labels, each printed beside the meter it stands
                        ''' for, all in raw cents; Cashable is the last record's reading, not a sum.
                        ''' </summary>
                        Public ReadOnly Property Valuesdata As String


                            Get
                                Dim ret = ""
                                ret = ret & vbTab
                                ret = ret & $" cash {Cashable}"
                                ret = ret & $" cc {Credit_Cash}"
                                ret = ret & $" hpv {HandpayAndVoucher}"
                                ret = ret & $" tu {Turnover}"
                                ret = ret & $" gp {GamesPlayed}"
                                ret = ret & $" dne {Debit_Non_Electronic}"
                                ret = ret & $" de {Debit_Electronic}"
                                ret = ret & $" ce {Credit_Electronic}"
                                ret = ret & $" gsw {GameAndSAPWon}"
                                ret = ret & $" nfu {NetFundsOut}"
                                Return ret

                            End Get
                        End Property


                    End Class
                    ''' <summary>
                    ''' Collects records per session, then trims to the sessions after the last long
                    ''' idle gap.
                    ''' </summary>
                    Public Class DictBySessionAfterBreaks
                        ''' <summary>
                        ''' Break length in minutes: 30 unless the constructor finds a positive
                        ''' configured value.
                        ''' </summary>
                        Private _NonMemberBreaktime As Integer = 30

                        Private _dict As Dictionary(Of Long, List(Of AMC)) = New Dictionary(Of Long, List(Of AMC))
                        Public Sub New()

                            ' Every positive entry overwrites the previous one, so the last
                            ' positive value wins; for example {0, 20, 45, 0} gives 45, and an
                            ' empty or all-zero list keeps 30.
                            Dim lst = PSAAlertBuilder.NonMemberBreaktimes
                            If lst.Count > 0 Then
                                For Each i In lst
                                    If i > 0 Then
                                        _NonMemberBreaktime = i
                                    End If

                                Next
                            End If
                        End Sub
                        ''' <summary>
                        ''' The list is created and the record appended in the same call, so no
                        ''' stored list is ever empty, which GetSessssionDicts relies on when it
                        ''' reads i(0).
                        ''' </summary>
                        Public Sub Add(sessionid As Long, amc As AMC)
                            If Not _dict.ContainsKey(sessionid) Then
                                _dict.Add(sessionid, New List(Of AMC))
                            End If
                            _dict(sessionid).Add(amc)
                        End Sub
                        ''' <summary>
                        ''' With isonesession set, it returns the internal dictionary itself, not a
                        ''' copy. Otherwise it walks the sessions in enumeration order and starts
                        ''' over after each break. The break test treats each list's first and last
                        ''' entries as start and end, which holds only if records were added in time
                        ''' order.
                        ''' </summary>
                        Public Function GetSessssionDicts(Optional isonesession As Boolean = False) As Dictionary(Of Long, List(Of AMC))
                            If isonesession Then
                                Return _dict
                            Else
                                Dim lastlist As List(Of AMC) = Nothing
                                Dim ret As New Dictionary(Of Long, List(Of AMC))
                                For Each i In _dict.Values
                                    If lastlist IsNot Nothing Then
                                        ' A break is a gap of at least the break time between the
                                        ' end of the previous session and the start of this one; a
                                        ' gap of exactly 30 minutes counts.
                                        If lastlist.Last.UpdateTime.AddMinutes(_NonMemberBreaktime) <= i(0).UpdateTime Then


                                            ' Drops everything gathered so far, so only the
                                            ' sessions after the latest break survive. If A ends
                                            ' at 10:00, B starts at 10:40 and C starts 10 minutes
                                            ' after B ends, the result is {B, C}.
                                            ret.Clear()
                                        End If
                                        ' Keyed by the first record's Session_ID rather than by
                                        ' the key passed to Add.
                                        ret.Add(i(0).Session_ID, i)
                                    Else
                                        ret.Add(i(0).Session_ID, i)
                                    End If
                                    lastlist = i

                                Next
                                Return ret
                            End If
                        End Function
                    End Class
                    Partial Public Class AllSesTotals
                        ''' <summary>
                        ''' Both fields are public and stay Nothing until assigned.
                        ''' </summary>
                        Public [Single] As AdlNMSesTotalsNew

                        Public MultiOrSingle As AdlNMSesTotalsNew





                    End Class
                End Class
            End Class
        End Class

    End Class

End Class
