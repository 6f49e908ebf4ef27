' Holds per-meter figures and splits a funds-in amount into cash or tickets. DataHolder groups six
' meter totals and prints them, TicketCashResult carries a cash and ticket pair and computes its
' change against a meter row, and TicketCashResult.getresult and TicketCashGetter.getresult
' classify an amount by the same rule.
Option Explicit On
Option Strict On

Imports NMPApp.PlaySafe

Partial Public Class ServiceFuncs : Inherits CR.ThreadClasses.SafeThread

    Partial Class PMMachineInfoHandler : Inherits CR.Logging.LoggingClass
        Partial Class EGMHolder
            Partial Class ADLHolder

                Partial Class AMC : Inherits DAL.OBJ.AACurrentMeterData : Implements IComparable(Of AMC)

                    Partial Class DataHolder
                        ''' <summary>
                        ''' Plain meter totals; ToString prints each one after its name.
                        ''' </summary>
                        Public Debit_Non_Electronic As Long
                        Public HandpayAndVoucher As Long
                        Public GameAndSAPWon As Long
                        Public Turnover As Long
                        Public GamesPlayed As Long
                        Public Cashable As Long

                        Public Overrides Function ToString() As String
                            Return "Debit_Non_Electronic " & Debit_Non_Electronic & " HandpayAndVoucher " & HandpayAndVoucher & " GameAndSAPWon " & GameAndSAPWon & " Turnover " & Turnover & " GamesPlayed " & GamesPlayed & " Cashable " & Cashable
                        End Function
                    End Class

                    Public Class TicketCashResult
                        Public cash As Long
                        Public Tickets As Long

                        ''' <summary>
                        ''' Returns the row's TicketedFundsIn and UnallocatedDebitIn minus this
                        ''' result's values; for example, Tickets 2000 against TicketedFundsIn 5000
                        ''' gives Tickets 3000.
                        ''' </summary>
                        Public Function GetPmDelta(adl As AMC) As TicketCashResult
                            Return New TicketCashResult With {.Tickets = adl.TicketedFundsIn - Me.Tickets, .cash = adl.UnallocatedDebitIn - Me.cash}
                        End Function

                        Public ReadOnly Property HasTicket As Boolean
                            Get
                                Return (Tickets > 0)
                            End Get
                        End Property

                        ''' <summary>
                        ''' If the site counts non-electronic funds in as cash, the whole amount is
                        ''' cash. Otherwise an amount that is not a multiple of
                        ''' TicketFundsInDivisorDollars times 100 counts as tickets, and a multiple
                        ''' counts as cash. With a divisor of 10 the modulus is 1000, so 2550
                        ''' becomes Tickets 2550 and 3000 becomes cash 3000. Only one field is set
                        ''' and the other stays 0.
                        ''' </summary>
                        Public Shared Function getresult(site As DAL.OBJ.Site, fundamount As Long) As TicketCashResult
                            Dim result As New TicketCashResult
                            Dim c As Long = CLng(fundamount Mod (SI.SCF.TicketFundsInDivisorDollars * 100))

                            If site.NonElectronicFundsInAreCash Then
                                result.cash = fundamount
                            Else
                                If c <> 0 Then
                                    result.Tickets = fundamount
                                Else
                                    result.cash = fundamount
                                End If
                            End If
                            Return result
                        End Function
                    End Class

                    Public Class TicketCashGetter
                        ''' <summary>
                        ''' Same rule as TicketCashResult.getresult, giving identical results for
                        ''' the same site and amount.
                        ''' </summary>
                        Public Shared Function getresult(site As DAL.OBJ.Site, fundamount As Long) As TicketCashResult
                            Dim result As New TicketCashResult
                            Dim c As Long = CLng(fundamount Mod (SI.SCF.TicketFundsInDivisorDollars * 100))

                            If site.NonElectronicFundsInAreCash Then
                                result.cash = fundamount
                            Else
                                If c <> 0 Then
                                    result.Tickets = fundamount
                                Else
                                    result.cash = fundamount
                                End If
                            End If
                            Return result
                        End Function
                    End Class

                End Class

            End Class
        End Class
    End Class

End Class
