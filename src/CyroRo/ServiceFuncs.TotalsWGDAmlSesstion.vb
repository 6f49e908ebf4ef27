' Totals holders for AML sessions: they sum per-record meter amounts across one or more sessions
' and expose them as whole hundredths and as Dec views divided by 100. In TotalsIamlsession,
' AddFromlst sorts the records by UpdateTime, keeps that list as _lstamc, collects distinct
' session ids into _lstSession, carries non-ticket cash-out forward against later sessions'
' cash-in, and passes each record to AddToTotals. The Last* properties read the final list entry
' and return defaults until records exist. gettotallog and ToString format the raw totals as text.
Imports System.Data.SqlClient
Imports System.DirectoryServices.ActiveDirectory
Imports LorbeZo
Imports MivaLio
Imports CommsLTS
Imports CR
Imports CR.CSV
Imports CR.DB
Imports CR.EX
Imports CR.Logging
Imports DAL.OBJ
Imports DevExpress.CodeParser
Imports Newtonsoft.Json.Linq
Imports NMP.Templates
Imports NMP.Variables
Imports NMPApp
Imports NMPCommon
Imports NMPDAL
Imports POSDAL
Imports SQLLib
Imports MeterDisplay = LorbeZo.MeterDisplay
Imports Flood = DAL.OBJ.Flood
Imports System.ComponentModel
Imports SULogic.FileClient


Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread


    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass

        Partial Public Class EGMHolder
            Partial Public Class ADLHolder

                Partial Public Class AllsessionHolder


                    Partial Public Class TotalsIamlsession
                        Implements IAMLSessionTotals

                        ''' <summary>
                        ''' After AddFromlst this is the record with the latest UpdateTime. An empty
                        ''' list returns Nothing, which for a Long is 0, so 0 also means "no data".
                        ''' </summary>
                        Public ReadOnly Property LastMeterData_ID As Long
                            Get
                                If _lstamc.Count > 0 Then
                                    Return _lstamc.Last.PrimaryKey
                                End If
                                Return Nothing
                            End Get
                        End Property
                        ''' <summary>
                        ''' Follows the same rule: last record's value, or 0 when the list is empty.
                        ''' </summary>
                        Public ReadOnly Property LastWatchGroupData_ID As Long
                            Get
                                If _lstamc.Count > 0 Then
                                    Return _lstamc.Last.WatchGroupData_ID
                                End If
                                Return Nothing
                            End Get
                        End Property
                        ''' <summary>
                        ''' Returns 0 when the list is empty, so an empty holder cannot be told
                        ''' apart from a reset number of 0.
                        ''' </summary>
                        Public ReadOnly Property LastResetNo As Long
                            Get
                                If _lstamc.Count > 0 Then
                                    Return _lstamc.Last.ResetNo
                                End If
                                Return Nothing
                            End Get
                        End Property

                        ''' <summary>
                        ''' Sum of the three credit components in hundredths, e.g. Credit_Cash 1000
                        ''' + Credit_Electronic 200 + HandpayAndVoucher 300 gives 1500.
                        ''' </summary>
                        Public ReadOnly Property FundsOut As Long
                            Get
                                Return Credit_Cash + Credit_Electronic + HandpayAndVoucher
                            End Get
                        End Property
                        ''' <summary>
                        ''' Nothing for a Boolean is False, so an empty list reads the same as a
                        ''' last record with no funds out.
                        ''' </summary>
                        Public ReadOnly Property LastAmcWasfundsout As Boolean
                            Get
                                If _lstamc.Count > 0 Then
                                    Return _lstamc.Last.TotalFundsOut > 0
                                End If
                                Return Nothing
                            End Get
                        End Property
                        ''' <summary>
                        ''' Scans every record for the latest UpdateTime rather than trusting list
                        ''' order. The starting value doubles as the empty result, so records dated
                        ''' at or before it also yield that fixed early date.
                        ''' </summary>
                        Public ReadOnly Property LastUpdateTime As Date
                            Get
                                If _lstamc.Count > 0 Then
                                    Dim tm As New Date(1900, 1, 1)
                                    For Each a In _lstamc
                                        If tm < a.UpdateTime Then
                                            tm = a.UpdateTime
                                        End If
                                    Next
                                    Return tm
                                End If
                                Return New Date(1900, 1, 1)
                            End Get
                        End Property

                        Public ReadOnly Property HasValues As Boolean
                            Get
                                Return _lstamc.Count > 0
                            End Get
                        End Property

                        ''' <summary>
                        ''' Passes the distinct session id list, in first-seen order, to
                        ''' Converter.Tocsvstring.
                        ''' </summary>
                        Friend ReadOnly Property Sesssionpks As String
                            Get
                                Return Converter.Tocsvstring(_lstSession)
                            End Get
                        End Property

                        ''' <summary>
                        ''' The last id appended, which is the session whose first record came
                        ''' latest by UpdateTime. It need not be the highest id. Returns 0 when no
                        ''' sessions were added.
                        ''' </summary>
                        Public ReadOnly Property Session_ID As Long
                            Get
                                If _lstSession.Count > 0 Then
                                    Return _lstSession.Last
                                End If
                                Return Nothing
                            End Get
                        End Property

                        ''' <summary>
                        ''' Taken from the record with the latest UpdateTime, so it need not be the
                        ''' latest ReadTime in the list.
                        ''' </summary>
                        Public ReadOnly Property lastReadTime As Date
                            Get
                                If _lstamc.Count > 0 Then
                                    Return _lstamc.Last.ReadTime
                                End If
                                Return New Date(1900, 1, 1)
                            End Get
                        End Property

                        ''' <summary>
                        ''' The value comes from the last record in the list, not from any
                        ''' aggregation; 0 when empty.
                        ''' </summary>
                        Public ReadOnly Property LongSession_ID As Long
                            Get
                                If _lstamc.Count > 0 Then
                                    Return _lstamc.Last.LongSession_ID
                                End If
                                Return Nothing
                            End Get

                        End Property


                        ''' <summary>
                        ''' Mutates state: totals are added to existing values and never reset, and
                        ''' session ids are appended without clearing. A second call therefore adds
                        ''' on top of the first while replacing _lstamc.
                        ''' </summary>
                        Public Sub AddFromlst(lst As List(Of AMC))

                            ' Sorts the caller's list in place, oldest first. The carry-forward
                            ' below relies on cash-out records being visited before later cash-in
                            ' records.
                            lst.Sort(Function(a, b) a.UpdateTime.CompareTo(b.UpdateTime))


                            ' Keeps the same list object, not a copy, so later changes the caller
                            ' makes to it show through the Last* properties.
                            Me._lstamc = lst

                            ' Most recent record, in time order, that paid out funds not covered
                            ' by tickets; it is the source of any carry-forward.
                            Dim lstmc As AMC = Nothing

                            For Each a In lst

                                ' Example: TotalFundsOut 5000 and TicketsOut 2000 make this record
                                ' the source, with 3000 left to match against later cash-in. The
                                ' remainder is overwritten whenever the same record object is
                                ' reused.
                                If (a.TotalFundsOut - a.TicketsOut) > 0 Then

                                    lstmc = a
                                    lstmc.UnallocatedCashOutFornextSession = a.TotalFundsOut - a.TicketsOut
                                End If

                                ' Linear lookup keeps ids distinct and in first-seen order, which
                                ' Session_ID and IsMultiSession depend on.
                                If Not _lstSession.Contains(a.Session_ID) Then
                                    _lstSession.Add(a.Session_ID)
                                End If

                                ' Only cash-in from a later session id than the source counts.
                                ' Because lstmc is updated first, a record cannot transfer against
                                ' itself. Trace: remainder 3000, then session 6 Cash_In 1000 moves
                                ' 1000 (2000 left), then session 7 Cash_In 2500 moves 2000 (0
                                ' left), totalling 3000.
                                If a.Cash_In > 0 AndAlso lstmc IsNot Nothing AndAlso lstmc.Session_ID < a.Session_ID AndAlso lstmc.UnallocatedCashOutFornextSession > 0 Then
                                    Dim transferred = Math.Min(lstmc.UnallocatedCashOutFornextSession, a.Cash_In)
                                    CashTransferedBeteweenSessions += transferred
                                    lstmc.UnallocatedCashOutFornextSession -= transferred

                                End If
                                ' Ends up holding the ticket amount of the last record, in time
                                ' order, that had any ticketed funds out.
                                If a.TicketsOut > 0 Then
                                    LastTicketedFundsOut = a.TicketsOut
                                End If
                                ' Totals are accumulated after the carry-forward check, so record
                                ' order does not change the sums, only the transfer amount.
                                AddToTotals(a)
                            Next
                        End Sub

                        ''' <summary>
                        ''' Plain accumulation of one record's amounts into the running totals.
                        ''' Called on its own, it does not touch _lstamc or _lstSession, so
                        ''' HasValues and the Last* properties will not reflect that record.
                        ''' </summary>
                        Public Sub AddToTotals(amc As AMC)

                            ElectronicFundsIn += amc.ElectronicFundsIn
                            Debit_Non_Electronic += amc.Debit_Non_Electronic
                            HandpayAndVoucher += amc.HandpayAndVoucher
                            Credit_Cash += amc.Credit_Cash
                            Credit_Electronic += amc.Credit_Electronic
                            TotalGamesandSAPWon += amc.GameAndSAPWon
                            TicketedFundsOut += amc.TicketsOut
                            Dim ticketsin = amc.Tickets_In 'paytickets
                            TotalTicketsIn += amc.TotalTicketsIn
                            TicketedFundsIn += amc.TicketedFundsIn
                            TotalTurnover += amc.Turnover
                            TotalGamesPlayed += amc.GamesPlayed

                        End Sub

                        ''' <summary>
                        ''' Same sum as FundsOut; kept private for ToString.
                        ''' </summary>
                        Private ReadOnly Property TotalFundsOut As Long
                            Get


                                Return Credit_Cash + Credit_Electronic + HandpayAndVoucher


                            End Get
                        End Property
                        ''' <summary>
                        ''' Prints raw hundredth values, not the Dec views. ElectronicFundsIn is
                        ''' labelled Debit_Electronic here.
                        ''' </summary>
                        Public Overrides Function ToString() As String
                            Return "Debit_Electronic " & ElectronicFundsIn & " " & "Debit_Non_Electronic " & Debit_Non_Electronic & " Credit electronic " & Credit_Electronic & " HandpayAndVoucher " & HandpayAndVoucher & " TicketedfundsIn " & TicketedFundsIn & "  TotalFundsOut  " & TotalFundsOut & "  TicketedfundsOut  " & TicketedFundsOut & "  TotalCashTransferedBeteweenSessions  " & CashTransferedBeteweenSessions
                        End Function
                    End Class

                    Partial Public Class TotalsWGDAmlSesstion
                        Implements IAMLSessionTotals

                        ''' <summary>
                        ''' All amount properties in this class hold whole hundredths; the matching
                        ''' Dec properties divide by 100 for display.
                        ''' </summary>
                        Public Property ElectronicFundsIn As Long Implements IAMLSessionTotals.ElectronicFundsIn
                        Public Property Debit_Non_Electronic As Long Implements IAMLSessionTotals.Debit_Non_Electronic
                        Public Property HandpayAndVoucher As Long Implements IAMLSessionTotals.HandpayAndVoucher
                        Public Property Credit_Cash As Long Implements IAMLSessionTotals.Credit_Cash
                        Public Property Credit_Electronic As Long Implements IAMLSessionTotals.Credit_Electronic
                        ''' <summary>
                        ''' The setter multiplies by 100, and the implicit Double-to-Long conversion
                        ''' rounds half to even, e.g. 0.125 becomes 12.5 and is stored as 12.
                        ''' </summary>
                        Public Property TurnoverDec As Double
                            Get
                                Return TotalTurnover / 100
                            End Get
                            Set(value As Double)
                                TotalTurnover = value * 100
                            End Set
                        End Property
                        ''' <summary>
                        ''' Backing value for TurnoverDec and AverageBet.
                        ''' </summary>
                        Public Property TotalTurnover As Long Implements IAMLSessionTotals.TotalTurnover
                        Public Property TotalGamesandSAPWon As Long Implements IAMLSessionTotals.TotalGamesandSAPWon

                        ''' <summary>
                        ''' Same hundredths conversion and rounding as TurnoverDec.
                        ''' </summary>
                        Public Property GameAndSAPWonDec As Double
                            Get
                                Return TotalGamesandSAPWon / 100
                            End Get
                            Set(value As Double)
                                TotalGamesandSAPWon = value * 100
                            End Set
                        End Property
                        Public Property TotalGamesPlayed As Long Implements IAMLSessionTotals.TotalGamesPlayed
                        Public Property TicketedFundsOut As Long Implements IAMLSessionTotals.TicketedFundsOut
                        ''' <summary>
                        ''' Writing this replaces TicketedFundsOut, which also shifts
                        ''' FundsOutNotToEGMDec.
                        ''' </summary>
                        Public Property TicketedfundsOutDec As Double
                            Get
                                Return TicketedFundsOut / 100
                            End Get
                            Set(value As Double)
                                TicketedFundsOut = value * 100
                            End Set
                        End Property
                        ''' <summary>
                        ''' Total cash-out from earlier sessions that was matched against cash-in of
                        ''' later sessions.
                        ''' </summary>
                        Public Property CashTransferedBeteweenSessions As Long Implements IAMLSessionTotals.CashTransferedBeteweenSessions

                        ''' <summary>
                        ''' Holds the ticket amount of a single record, not a sum.
                        ''' </summary>
                        Public Property LastTicketedFundsOut As Long Implements IAMLSessionTotals.LastTicketedFundsOut

                        Public Property TotalTicketsIn As Long Implements IAMLSessionTotals.TotalTicketsIn
                        Public Property TicketedFundsIn As Long Implements IAMLSessionTotals.TicketedFundsIn
                        ''' <summary>
                        ''' Distinct session ids, in the order they were first met.
                        ''' </summary>
                        Private _lstSession As New List(Of Long)
                        ''' <summary>
                        ''' Meter records for this holder; the Last* properties read its final
                        ''' entry, so their meaning depends on the list's order.
                        ''' </summary>
                        Private _lstamc As New List(Of LorbeZo.ReportObjects.WGD)

                        ''' <summary>
                        ''' The getter reports funds out minus ticketed funds out. The setter writes
                        ''' the whole figure into HandpayAndVoucher, e.g. 50.0 with TicketedFundsOut
                        ''' 2000 stores 5000 + 2000 = 7000.
                        ''' </summary>
                        Public Property FundsOutNotToEGMDec As Double
                            Get
                                Return (TotalFundsOut - TicketedFundsOut) / 100
                            End Get
                            Set(value As Double)
                                HandpayAndVoucher = (value * 100) + TicketedFundsOut
                            End Set
                        End Property

                        ''' <summary>
                        ''' Hundredths view of the carry-forward total, with the same setter
                        ''' rounding as the other Dec properties.
                        ''' </summary>
                        Public Property TotalCashTransferedBeteweenSessionsDec As Double
                            Get
                                Return CashTransferedBeteweenSessions / 100
                            End Get
                            Set(value As Double)
                                CashTransferedBeteweenSessions = value * 100
                            End Set
                        End Property
                        ''' <summary>
                        ''' Turnover per game in display units, e.g. TotalTurnover 5000 over 25
                        ''' games gives 50.0 / 25 = 2.0. Zero games returns 0 instead of dividing by
                        ''' zero.
                        ''' </summary>
                        Public ReadOnly Property AverageBet As Double
                            Get
                                If TotalGamesPlayed > 0 Then
                                    Return TurnoverDec / TotalGamesPlayed
                                End If
                                Return 0
                            End Get
                        End Property
                        ''' <summary>
                        ''' Changing this also changes Cash_In, which is derived from
                        ''' TicketedFundsIn.
                        ''' </summary>
                        Public Property TicketedfundsInDec As Double
                            Get
                                Return TicketedFundsIn / 100
                            End Get
                            Set(value As Double)
                                TicketedFundsIn = value * 100
                            End Set
                        End Property
                        ''' <summary>
                        ''' Reads the derived Cash_In, so the value follows Debit_Non_Electronic and
                        ''' TicketedFundsIn.
                        ''' </summary>
                        Public Property CashInDec As Double
                            Get
                                Return Cash_In / 100
                            End Get
                            Set(value As Double)

                            End Set
                        End Property
                        ''' <summary>
                        ''' Cash put in without tickets: Debit_Non_Electronic minus TicketedFundsIn,
                        ''' e.g. 10000 - 3000 gives 7000, shown by CashInDec as 70. It is negative
                        ''' when ticketed funds exceed the debit.
                        ''' </summary>
                        Private Property Cash_In As Long
                            Get
                                Return Debit_Non_Electronic - TicketedFundsIn
                            End Get
                            Set(value As Long)

                            End Set
                        End Property
                        ''' <summary>
                        ''' Display view of the last record's ticket amount.
                        ''' </summary>
                        Public ReadOnly Property LastTicketedfundsoutDec As Double
                            Get
                                Return LastTicketedFundsOut / 100
                            End Get
                        End Property
                        Public ReadOnly Property Credit_ElectronicDec As Double
                            Get
                                Return Credit_Electronic / 100
                            End Get
                        End Property
                        Public ReadOnly Property Credit_CashDec As Double
                            Get
                                Return Credit_Cash / 100
                            End Get
                        End Property
                        Public ReadOnly Property HandpayAndVoucherDec As Double
                            Get
                                Return HandpayAndVoucher / 100
                            End Get
                        End Property


                        ''' <summary>
                        ''' Reports ElectronicFundsIn under its debit-side name.
                        ''' </summary>
                        Public ReadOnly Property Debit_ElectronicDec As Double
                            Get
                                Return ElectronicFundsIn / 100
                            End Get
                        End Property

                        Public ReadOnly Property Debit_Non_ElectronicDec As Double
                            Get
                                Return Debit_Non_Electronic / 100
                            End Get
                        End Property


                        ''' <summary>
                        ''' Builds a brace-wrapped, multi-line text block for logging. It prints raw
                        ''' hundredth values and adds "Ilga Created" only when bilgacreated is True.
                        ''' Machine id and session ids come from alls, and an empty holder shows 0
                        ''' for the Last* values.
                        ''' </summary>
                        Public Function gettotallog(creation As String, bilgacreated As Boolean, totalrating As Double, alls As EGMHolder.ADLHolder.AllsessionHolder.AllSesTotals) As String
                            Dim s = ""
                            s += "{"
                            s += $"reason :{creation}"
                            s += $" rating {totalrating}"
                            If bilgacreated Then
                                s += " Ilga Created "
                            End If
                            s += $" Machine :{alls.MultiOrSingle.EGM.MachineID}"
                            ' Uses LastUpdateTime, which is the fixed early date when the holder
                            ' is empty.
                            s += $" Update Time :{LastUpdateTime.AusShortTime}{vbCrLf}"
                            s += $" Cash_In : {Cash_In}"
                            s += $" FundsOut : {FundsOut}"
                            s += $" TicketedFundsIn : {TicketedFundsIn}{vbCrLf}"

                            s += $" Debit_Non_Electronic : {Debit_Non_Electronic}"
                            s += $" Debit_Electronic : {ElectronicFundsIn}"
                            s += $" HandpayAndVoucher : {HandpayAndVoucher}{vbCrLf}"

                            s += $" Credit_Cash : {Credit_Cash}"
                            s += $" Credit_Electronic : {Credit_Electronic}"
                            s += $" Turnover : {TotalTurnover}{vbCrLf}"


                            s += $" GameAndSAPWon : {TotalGamesandSAPWon}"
                            s += $" Ticketsout : {TicketedFundsOut}"
                            s += $" GamesPlayed : {TotalGamesPlayed}"
                            ' The session ids printed are taken from alls, not from this holder's
                            ' _lstSession.
                            s += $" SessionIDs : {alls.MultiOrSingle.SessionIDs}{vbCrLf}"
                            s += $" LongSesionId: {LongSession_ID}"
                            s += $" CashTransferedBeteweenSessions {CashTransferedBeteweenSessions}"
                            s += $" LastTicketedFundsOut {LastTicketedFundsOut}"
                            s += "}"
                            ' The trailing blank line separates consecutive entries when several
                            ' logs are joined.
                            s += vbCrLf & vbCrLf
                            Return s

                        End Function

#Region "amc"

                        ''' <summary>
                        ''' True only when records from two or more distinct session ids were
                        ''' collected.
                        ''' </summary>
                        Public ReadOnly Property IsMultiSession As Boolean
                            Get
                                Return _lstSession.Count > 1
                            End Get

                        End Property

                        ''' <summary>
                        ''' Last list entry's machine id, or 0 when there are no records.
                        ''' </summary>
                        Public ReadOnly Property LastEGM_ID As Long
                            Get
                                If _lstamc.Count > 0 Then
                                    Return _lstamc.Last.EGM_ID
                                End If
                                Return Nothing
                            End Get
                        End Property
                        Public ReadOnly Property LastMeterData_ID As Long
                            Get
                                If _lstamc.Count > 0 Then
                                    Return _lstamc.Last.PrimaryKey
                                End If
                                Return Nothing
                            End Get

                        End Property
                        Public ReadOnly Property LastWatchGroupData_ID As Long
                            Get
                                If _lstamc.Count > 0 Then
                                    Return _lstamc.Last.WatchGroupData_ID
                                End If
                                Return Nothing
                            End Get

                        End Property

                        Public ReadOnly Property LastResetNo As Long
                            Get
                                If _lstamc.Count > 0 Then
                                    Return _lstamc.Last.ResetNo
                                End If
                                Return Nothing
                            End Get

                        End Property
                        ''' <summary>
                        ''' Sum of the three credit components in hundredths, matching the sum in
                        ''' TotalsIamlsession.
                        ''' </summary>
                        Public ReadOnly Property FundsOut As Long
                            Get
                                Return Credit_Cash + Credit_Electronic + HandpayAndVoucher
                            End Get

                        End Property
                        ''' <summary>
                        ''' This class checks the last record's Funds_Out, whereas TotalsIamlsession
                        ''' checks TotalFundsOut. An empty list gives False.
                        ''' </summary>
                        Public ReadOnly Property LastAmcWasfundsout As Boolean
                            Get
                                If _lstamc.Count > 0 Then
                                    Return _lstamc.Last.Funds_Out > 0
                                End If
                                Return Nothing
                            End Get

                        End Property
                        ''' <summary>
                        ''' Scans all records, so the result does not depend on list order, unlike
                        ''' the Last* properties. Returns the fixed early date when empty.
                        ''' </summary>
                        Public ReadOnly Property LastUpdateTime As Date
                            Get
                                If _lstamc.Count > 0 Then
                                    Dim tm As New Date(1900, 1, 1)
                                    For Each a In _lstamc
                                        If tm < a.UpdateTime Then
                                            tm = a.UpdateTime
                                        End If
                                    Next
                                    Return tm
                                End If
                                Return New Date(1900, 1, 1)
                            End Get

                        End Property

                        Public ReadOnly Property HasValues As Boolean
                            Get
                                Return _lstamc.Count > 0
                            End Get
                        End Property

                        ''' <summary>
                        ''' Distinct session ids joined through Converter.Tocsvstring, in first-seen
                        ''' order.
                        ''' </summary>
                        Friend ReadOnly Property Sesssionpks As String
                            Get
                                Return Converter.Tocsvstring(_lstSession)
                            End Get
                        End Property

                        ''' <summary>
                        ''' The most recently appended session id, or 0 when none were added.
                        ''' </summary>
                        Public ReadOnly Property Session_ID As Long
                            Get
                                If _lstSession.Count > 0 Then
                                    Return _lstSession.Last
                                End If
                                Return Nothing
                            End Get

                        End Property


#End Region

                    End Class
                End Class

            End Class

        End Class
    End Class
End Class
