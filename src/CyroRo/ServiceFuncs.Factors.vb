' Defines weighted scoring factors that measure a session's totals against configured thresholds.
' Each factor turns the totals into one actual value, compares that value with its threshold, and
' returns a weighted contribution plus text showing the formula and its numbers. There are two
' parallel sets of factors. Those nested in FactorBase3 read the AML-prefixed members of
' IAMLSessionTotals2, and those placed directly in AMLREsults2 extend FactorBase2 and read
' IAMLSessionTotals. For the FactorBase3 set, SetSessionTotals stores the totals and caches the
' actual value through each subclass's getActualVal, and the bound check, weighting and
' description members then read that state. FundsOutFactor takes its ratio threshold, weighting
' and limiting constant from a shared AMLS settings object rather than from its own fields.
Imports System.Net.Mail
Imports System.Net.Http
Imports System.Xml.Serialization
Imports SQLLib
Imports TComm.TCDevice
Imports DAL.DBAccess
Imports DAL
Imports DAL.UserAccess
Imports CR.ReportGeneration.clsReportBase
Imports CR.ReportGeneration
Imports CR.XMLsandZips
Imports DAL.NMSprocs
Imports System.ServiceProcess
Imports System.Data.SqlClient
Imports DAL.TableBase
Imports CR.Zipper
Imports CR.ThreadClasses
Imports SQLLib.SQLServ
Imports SQLLib.Serv.Init
Imports CR
Imports NMPApp
Partial Public Class ServiceFuncs
    Inherits SafeThread
    Implements IWinServFunctions, SULogic.FileClient.IGrandParent, UpgraderApp.Registration.IRegGrandparent

    Partial Public Class AMLS
        Inherits DAL.OBJ.AMLSetting
        Partial Public Class AMLREsults2
            Implements ITypesandValues

            Partial Public MustInherit Class FactorBase3
                Implements IFactor

                ''' <summary>
                ''' Base summary showing only the actual value and the threshold. Every factor
                ''' nested below overrides it with a fuller formula trace.
                ''' </summary>
                Public Overrides Function ToString() As String
                    Return "ActualVal " & Actualval & " Threshold " & ThresHoldVal
                End Function

                ''' <summary>
                ''' Loads the factor's data by storing the totals in _PM, which several overrides
                ''' read directly, and then caching the actual value through the subclass's
                ''' getActualVal. It has to run before any weighting, bound check, description or
                ''' trace is requested. Calling it again replaces both the stored totals and the
                ''' cached value. The parameter is typed Object, so the argument must convert to the
                ''' type of the _PM field.
                ''' </summary>
                Public Sub SetSessionTotals(sessionTotals As Object) Implements IFactor.SetSessionTotals
                    _PM = sessionTotals
                    ' The value is computed once here rather than on every read. Later changes
                    ' inside the same totals object are not reflected in _actval until this method
                    ' runs again.
                    _actval = getActualVal(_PM)
                End Sub

                ''' <summary>
                ''' Scores a low average stake per game. The actual value is turnover per game
                ''' played, scaled down by 100, and the factor contributes only when that average
                ''' falls below the threshold, in proportion to the shortfall.
                ''' </summary>
                Public Class AveragebetFactor
                    Inherits AMLREsults2.FactorBase3

                    ''' <summary>
                    ''' Passes the AveBet type to the base. The limit defaults to -1, and none of
                    ''' this class's overrides read it.
                    ''' </summary>
                    Public Sub New(threshHold As Double, weighting As Single, Optional limit As Decimal = -1D)
                        MyBase.New(ServiceFuncs.FactorTypes.AveBet, threshHold, weighting, limit)
                    End Sub
                    ''' <summary>
                    ''' True when the average bet is below the threshold, which is the same case in
                    ''' which GetWeightedValue can return a positive amount.
                    ''' </summary>
                    Public Overrides ReadOnly Property IsNotInAlertBounds As Boolean
                        Get
                            Return Actualval < ThresHoldVal
                        End Get
                    End Property
                    Public Overrides Function GetDescription() As String
                        Dim description As String = ""
                        ' Turnover recorded with no games would make the average meaningless, so
                        ' this case gets its own text. With both zero games and zero turnover,
                        ' getActualVal gives 0 and the normal branches below run.
                        If _PM.AMLGamesPlayed = 0 AndAlso _PM.AMLTurnover <> 0 Then
                            Return "GamesPlayed & = 0 TurnoverDec <> 0"
                        End If
                        ' At exactly the threshold this text takes the Else branch, whereas
                        ' GetWeightedValue returns 0 at equality because it tests ThresHoldVal >
                        ' Actualval.
                        If Actualval > ThresHoldVal Then
                            description &= "Turnover/GamesPlayed >= Threshold"
                        Else
                            description &= "(Threshold - Turnover/GamesPlayed ) * Weighting"
                        End If
                        Return description
                    End Function

                    Public Overrides Function GetWeightedValue() As Double
                        ' Without this guard, the 0 that getActualVal returns for zero games would
                        ' count as the largest possible shortfall and score ThresHoldVal *
                        ' Weighting. For example, a threshold of 20 and a weighting of 0.4 would
                        ' score 8 for a session with no games.
                        If _PM.AMLGamesPlayed = 0 AndAlso _PM.AMLTurnover <> 0 Then
                            Return 0
                        Else

                            ' Example: threshold 20, average 12.5 and weighting 0.4 give (20 -
                            ' 12.5) * 0.4 = 3.0. Any average at or above 20 scores 0, so the
                            ' result is never negative.
                            If ThresHoldVal > Actualval Then
                                Return (ThresHoldVal - Actualval) * Weighting
                            Else
                                Return 0
                            End If
                        End If
                    End Function

                    Public Overrides Function ToString() As String
                        Dim descr As String = Me.GetType().Name & " "
                        ' Uses the same zero-games guard as GetWeightedValue, so the trace matches
                        ' the score that was returned.
                        If _PM.AMLGamesPlayed = 0 AndAlso _PM.AMLTurnover <> 0 Then
                            descr &= _PM.AMLGamesPlayed & "= 0 " & TurnoverDec & "<> 0"
                            Return descr
                        End If

                        If ThresHoldVal > Actualval Then
                            ' Shows the turnover and the game count the average is built from, so
                            ' a reader can redo the division instead of seeing only the cached
                            ' average.
                            descr &= "(" & f3(ThresHoldVal) & " - " & f2(TurnoverDec) & "/" & _PM.AMLGamesPlayed & ") * " & Format(Weighting, "n3")
                        Else
                            descr &= f3(Actualval) & ">=" & f3(ThresHoldVal)
                        End If

                        Return descr
                    End Function

                    Public Overrides Function getActualVal(PM As IAMLSessionTotals2) As Double
                        ' Multiplying the game count by 100 folds the divide-by-100 scaling into
                        ' the denominator. Example: turnover 5000 over 10 games gives x = 1000 and
                        ' an average of 5.0. Zero games returns 0 instead of dividing by zero.
                        Dim x = PM.AMLGamesPlayed * 100
                        If x <> 0 Then
                            Return PM.AMLTurnover / x
                        Else
                            Return 0
                        End If
                    End Function
                End Class

                ''' <summary>
                ''' Scores funds paid in above a threshold. The excess over the threshold is fed to
                ''' the base's GetlimitedValue together with the limit, following the curve that
                ''' GetLimitedCoefficientDescription spells out, and the coefficient is then
                ''' multiplied by the weighting.
                ''' </summary>
                Public Class FundInFactor
                    Inherits AMLREsults2.FactorBase3
                    Public Sub New(threshHold As Double, weighting As Single, Optional limit As Decimal = -1D)
                        MyBase.New(ServiceFuncs.FactorTypes.FundsIn, threshHold, weighting, limit)
                    End Sub
                    Public Overrides ReadOnly Property IsNotInAlertBounds As Boolean
                        Get
                            Return Actualval < ThresHoldVal
                        End Get
                    End Property
                    Public Overrides Function GetDescription() As String
                        Dim description As String = ""
                        Dim actVal As Double = Actualval
                        ' Select Case tests its cases in order, so 0 is caught first even when the
                        ' threshold is negative. Case 0 and Case Else produce the same text, so
                        ' only an actual value above the threshold is described as scoring.
                        Select Case actVal
                            Case 0
                                description &= "FundsIn <=Threshold"
                            Case Is > ThresHoldVal
                                description &= "FundsInCoefficient * Weighting"
                            Case Else
                                description &= "FundsIn <=Threshold"
                        End Select
                        Return description
                    End Function
                    Public Overrides Function GetLimitedCoefficientDescription() As String
                        Return "LimitConstant - Exp(-(FundsIn - Threshold) / LimitConstant))"
                    End Function
                    ''' <summary>
                    ''' Fills the formula from GetLimitedCoefficientDescription with the current
                    ''' limit, actual value and threshold. Limit is a Decimal, hence the conversion
                    ''' to Double for formatting. Assigning to the function name builds the return
                    ''' value in two steps.
                    ''' </summary>
                    Public Overrides Function GetLimitedCoefficientstring() As String
                        Dim actVal As Double = Actualval
                        GetLimitedCoefficientstring = f2(Convert.ToDouble(Limit)) & "- Exp(-(" & f2(actVal)
                        GetLimitedCoefficientstring &= "-" & f2(ThresHoldVal) & ")/" & f2(Convert.ToDouble(Limit)) & "))"
                    End Function

                    Public Overrides Function GetCoefficient() As Double
                        ' The limit is passed as an Integer and the excess as a Long, and both
                        ' conversions round to the nearest whole number with ties going to even.
                        ' An excess of 250.5 is passed as 250 and 251.5 as 252. With the default
                        ' limit the base receives -1.
                        Return GetlimitedValue(Convert.ToInt32(Limit), CLng(Actualval - ThresHoldVal))
                    End Function
                    Public Overrides Function GetWeightedValue() As Double
                        Dim coeff As Double = GetCoefficient()
                        Dim actVal As Double = Actualval
                        ' The coefficient is already computed before this test, even when it goes
                        ' unused. The actual value must be nonzero and strictly above the
                        ' threshold: with threshold 1000, an actual of 1500 scores coefficient *
                        ' Weighting, while an actual of exactly 1000 scores 0.
                        If actVal <> 0 AndAlso actVal > ThresHoldVal Then
                            Return coeff * Weighting
                        Else
                            Return 0
                        End If
                    End Function

                    Public Overrides Function ToString() As String
                        Dim descr As String = Me.GetType().Name & " "
                        Dim Coeff As Double, actVal As Double
                        Coeff = GetCoefficient()
                        actVal = Actualval

                        ' Branches on FundsinDec rather than on the cached actual value. When
                        ' FundsinDec is zero the trace shows only the plain comparison.
                        If FundsinDec <> 0 Then
                            Select Case actVal
                                Case Is > ThresHoldVal
                                    descr &= "= limited funds in " & f3(Coeff) & " * " & Format(Weighting, "n3")
                                Case Else
                                    descr &= f3(actVal) & "<=" & f3(ThresHoldVal)
                            End Select
                        Else
                            descr &= f3(actVal) & "<=" & f3(ThresHoldVal)
                        End If
                        Return descr
                    End Function

                    ''' <summary>
                    ''' Divides AMLCash_In by 100, so a raw 150000 becomes 1500 in the scale that is
                    ''' compared with the threshold.
                    ''' </summary>
                    Public Overrides Function getActualVal(PM As IAMLSessionTotals2) As Double
                        Return PM.AMLCash_In / 100
                    End Function
                End Class

                ''' <summary>
                ''' Scores sessions whose net funds out land close to the cash put in. The actual
                ''' value is the relative gap |out - in| / in, and a gap below the threshold raises
                ''' the score. -1 marks a session with no cash in.
                ''' </summary>
                Public Class FundInOutProximityFactor
                    Inherits AMLREsults2.FactorBase3

                    Public Sub New(thresholdval As Double, weighting As Single)

                        ' Passes -1 as the limit. None of this factor's overrides use a limited
                        ' coefficient.
                        MyBase.New(ServiceFuncs.FactorTypes.FundInOutProximity, thresholdval, weighting, -1)
                    End Sub

                    Public Overrides ReadOnly Property IsNotInAlertBounds As Boolean
                        Get
                            Dim test As Boolean
                            ' -1 is the sentinel that getActualVal returns when there is no cash
                            ' in, and it counts as outside alert, as does any gap at or above the
                            ' threshold. Only a real gap below the threshold gives False.
                            If Actualval <> -1 Then
                                If Actualval < ThresHoldVal Then
                                    test = False
                                Else
                                    test = True

                                End If
                            Else
                                test = True
                            End If
                            Return test
                        End Get
                    End Property
                    Public Overrides Function GetDescription() As String
                        Dim Description As String = Me.GetType().Name
                        ' Tests Cash_In directly, which is the same condition getActualVal uses to
                        ' decide between a ratio and the -1 sentinel.
                        If Cash_In > 0 Then
                            If IsNotInAlertBounds Then
                                Description &= " Math.Abs(FundsOut -FundsIn)/FundsIn > Threshold"
                            Else
                                Description &= "(Threshold - "
                                Description &= "( Math.Abs(FundsOut - FundsIn )/FundsIn )) * Weighting"
                            End If



                        Else
                            Description &= "Funds in 0"
                        End If
                        Return Description
                    End Function

                    ''' <summary>
                    ''' Net funds out in the divided-by-100 scale, used only by the trace. It
                    ''' applies the same ticket exclusion as getActualVal, so the displayed numbers
                    ''' match the ratio that was scored.
                    ''' </summary>
                    Private ReadOnly Property NetFundsoutDec As Double
                        Get
                            Dim NetFundsOut As Long = MyBase.NetFundsOut
                            'Subtract TicketOut - To get a better Fundsout - that cannot be 
                            'gamed by people playing and cashing out to get a higher probability
                            If ExcludeTicketsOutToEGM Then
                                ' Reads _PM, so SetSessionTotals must already have run.
                                NetFundsOut -= _PM.AMLLastTicketedFundsOut
                            End If
                            Return NetFundsOut / 100
                        End Get

                    End Property

                    Public Overrides Function ToString() As String
                        Dim descr As String = Me.GetType().Name & " "
                        If Cash_In > 0 Then
                            ' Both amounts are divided by 100 only for display. The ratio does not
                            ' change, because both sides share the same scale.
                            Dim nFA = NetFundsoutDec, cis = Cash_In / 100
                            If IsNotInAlertBounds Then
                                descr &= " Math.Abs(" & f2(nFA) & "-" & f2(cis) & ")/" & f2(cis) & " > " & f2(ThresHoldVal)
                            Else
                                descr &= "(" & f2(ThresHoldVal) & " - "
                                descr &= "( Math.Abs(" & f2(nFA) & "-" & f2(cis) & ")/" & f2(cis) & ")) * " & f3(Weighting)
                            End If



                        Else
                            descr &= "Cash_In 0"
                        End If
                        Return descr
                    End Function

                    ''' <summary>
                    ''' Example: threshold 0.1, gap 0.05 and weighting 2 give (0.1 - 0.05) * 2 =
                    ''' 0.1. The result is not clamped, so a gap wider than the threshold gives a
                    ''' negative value. The -1 sentinel scores 0.
                    ''' </summary>
                    Public Overrides Function GetWeightedValue() As Double
                        If Actualval <> -1 Then
                            Return (ThresHoldVal - Actualval) * Weighting
                        Else
                            Return 0
                        End If

                    End Function

                    ''' <summary>
                    ''' Works on raw totals without dividing by 100, because the result is a ratio.
                    ''' The cash in and net funds out come from base members; the pm argument
                    ''' supplies only the ticketed amount that may be subtracted.
                    ''' </summary>
                    Public Overrides Function getActualVal(pm As IAMLSessionTotals2) As Double
                        Dim cashIn As Long = Cash_In
                        If cashIn > 0 Then
                            Dim NetFundsOut As Long = MyBase.NetFundsOut 'Subtract TicketOut - To get a better Fundsout - that cannot be 
                            'gamed by people playing and cashing out to get a higher probability
                            If ExcludeTicketsOutToEGM Then
                                NetFundsOut -= pm.AMLLastTicketedFundsOut
                            End If
                            ' Math.Abs makes the gap symmetric: with cash in of 10000, paying out
                            ' 9500 or 10500 both give 0.05. The / operator on two Longs yields a
                            ' Double, so the fraction is kept.
                            Return Math.Abs(NetFundsOut - cashIn) / cashIn
                        Else
                            Return -1
                        End If


                    End Function

                End Class

                ''' <summary>
                ''' Scores funds taken out unless wins account for them. When game wins reach the
                ''' configured share of funds out, the factor contributes nothing. The ratio
                ''' threshold, weighting and limiting constant all come from the AMLS settings
                ''' passed in, not from the threshold and weighting given to the base.
                ''' </summary>
                Public Class FundsOutFactor
                    Inherits AMLREsults2.FactorBase3
                    ''' <summary>
                    ''' Shared settings object, which can be swapped later through the Amls
                    ''' property. Every scoring and text method below reads it, so it must be set.
                    ''' </summary>
                    Private _amls As AMLS

                    Public Sub New(threshHold As Double, weighting As Single, amls As AMLS, Optional limit As Decimal = -1D)
                        MyBase.New(ServiceFuncs.FactorTypes.FundsOut, threshHold, weighting, limit)
                        _amls = amls
                    End Sub
                    Public Overrides ReadOnly Property IsNotInAlertBounds As Boolean
                        Get
                            ' TotalWinsDec is stored in a Long, so any fractional part is rounded
                            ' away before the ratio is taken.
                            Dim TotalWins As Long = TotalWinsDec
                            Dim actVal As Double = Actualval

                            ' Returns False (in alert) when there are funds out and either no wins
                            ' or wins below WinsToCashOutPercentThreshold of the funds out.
                            ' Example: funds out 2000, wins 500 and a setting of 0.5 give 0.25 <
                            ' 0.5, so the result is False. No funds out, or wins covering enough
                            ' of them, returns True.
                            If actVal > 0 Then
                                If TotalWins > 0 Then
                                    If TotalWins / actVal < Amls.WinsToCashOutPercentThreshold Then
                                        Return False
                                    End If
                                Else
                                    Return False
                                End If
                            End If
                            Return True
                        End Get
                    End Property
                    Public Property Amls As AMLS
                        Get
                            Return _amls
                        End Get
                        Set(value As AMLS)
                            _amls = value
                        End Set
                    End Property
                    ''' <summary>
                    ''' Follows the same three cases as IsNotInAlertBounds, scoring coeff *
                    ''' Amls.CashOutWeighting exactly when that property is False and 0 otherwise.
                    ''' Example: funds out 2000 and wins 1500 with a setting of 0.5 give 0.75 &gt;=
                    ''' 0.5, so the score is 0. The Weighting passed to the constructor is not used
                    ''' here.
                    ''' </summary>
                    Public Overrides Function GetWeightedValue() As Double
                        Dim TotalWins As Long = TotalWinsDec
                        ' The coefficient is computed up front, even on the paths that return 0.
                        Dim coeff As Double = GetCoefficient()
                        Dim actVal As Double = Actualval
                        If actVal > 0 Then
                            If TotalWins > 0 Then
                                If TotalWins / actVal >= Amls.WinsToCashOutPercentThreshold Then
                                    Return 0

                                Else
                                    Return coeff * Amls.CashOutWeighting

                                End If
                            Else
                                Return coeff * Amls.CashOutWeighting

                            End If


                        Else
                            Return 0
                        End If
                    End Function

                    Public Overrides Function ToString() As String
                        Dim descr As String = Me.GetType().Name & " "
                        Dim TotalWins As Long = TotalWinsDec
                        Dim Coeff As Double, actVal As Double
                        Coeff = GetCoefficient()
                        actVal = Actualval
                        ' Produces one of three trace shapes: the coefficient product when wins
                        ' fall short of the ratio, the wins ratio when wins excuse the funds out,
                        ' or the bare coefficient product when there are no wins or no funds out.
                        If actVal > 0 Then

                            If TotalWins > 0 Then
                                If TotalWins / actVal < Amls.WinsToCashOutPercentThreshold Then

                                    descr &= "= limited funds out " & f3(Coeff) & " * " & Format(Amls.CashOutWeighting, "n3")

                                Else

                                    descr &= f2(TotalWinsDec) & " / " & f2(actVal)
                                    descr &= " = " & f2(TotalWins) / f2(actVal)
                                    descr &= " > " & f2(Amls.WinsToCashOutPercentThreshold)
                                End If
                            Else
                                descr &= Coeff & " * " & Format(Amls.CashOutWeighting, "n3")

                            End If

                        Else
                            descr &= Coeff & " * " & Format(Amls.CashOutWeighting, "n3")

                        End If



                        Return descr
                    End Function
                    Public Overrides Function GetDescription() As String
                        Dim description As String = ""
                        Dim TotalWins As Long = TotalWinsDec
                        ' Tests FundsOut rather than the cached Actualval, so the branch choice
                        ' does not depend on the ticket exclusion that getActualVal applies.
                        If FundsOut > 0 Then
                            If TotalWins > 0 Then
                                If TotalWins / Actualval < Amls.WinsToCashOutPercentThreshold Then
                                    description &= "FundsOutCoefficient * Weighting"
                                Else
                                    description &= " GameAndSAPWon / FundsOut"
                                    description &= " > Threshold"
                                End If
                            Else
                                description &= "FundsOutCoefficient * Weighting"

                            End If
                        Else
                            description &= "FundsOutCoefficient * Weighting"
                        End If
                        Return description


                    End Function
                    Public Overrides Function GetLimitedCoefficientstring() As String
                        ' Unlike the funds-in formula, this one has no threshold term: the whole
                        ' funds-out value is set against the limiting constant from the settings.
                        Return f2(Amls.FundsOutLimitingConstant) & "- Exp(-" & f2(Actualval) & "/" & f2(Amls.FundsOutLimitingConstant) & ")"
                    End Function
                    Public Overrides Function GetLimitedCoefficientDescription() As String
                        Return "LimitConstant - Exp(-FundsOut / LimitConstant)"
                    End Function
                    Public Overrides Function GetCoefficient() As Double
                        ' Passes the full funds-out amount and the settings'
                        ' FundsOutLimitingConstant to the base's GetlimitedValue. The limit given
                        ' to the constructor is not read here.
                        Return GetlimitedValue(Amls.FundsOutLimitingConstant, Actualval)
                    End Function

                    ''' <summary>
                    ''' Returns funds out in the divided-by-100 scale. When tickets are excluded,
                    ''' the last ticketed amount is subtracted before scaling, so 50000 net out with
                    ''' 20000 ticketed gives 300.
                    ''' </summary>
                    Public Overrides Function getActualVal(PM As IAMLSessionTotals2) As Double
                        'Subtract TicketOut - To get a better Fundsout - that cannot be 
                        'gamed by people playing and cashing out to get a higher probability
                        If ExcludeTicketsOutToEGM Then
                            Return (NetFundsOut - PM.AMLLastTicketedFundsOut) / 100
                        Else
                            Return NetFundsOut / 100
                        End If
                    End Function


                End Class

                ''' <summary>
                ''' Treats few games as raising the score and many games as lowering it. The
                ''' contribution is the threshold minus the games played, times the weighting, so it
                ''' turns negative above the threshold.
                ''' </summary>
                Public Class GamesPlayedFactor
                    Inherits AMLREsults2.FactorBase3
                    Public Sub New(thresholdval As Double, weighting As Single)
                        MyBase.New(ServiceFuncs.FactorTypes.GamesPlayed, thresholdval, weighting, -1)
                    End Sub
                    Public Overrides Function ToString() As String
                        Dim descr As String = Me.GetType().Name & " "
                        ' Writes the minus sign into the text in front of the weighting, matching
                        ' the * -1 in GetWeightedValue.
                        descr &= "(" & f2(Actualval) & " - " & f2(ThresHoldVal) & ") * -" & Format(Weighting, "n3")
                        Return descr
                    End Function
                    Public Overrides Function GetDescription() As String
                        Return "" & "(GamesPlayed  - Threshold) * - Weighting"
                    End Function
                    Public Overrides Function GetWeightedValue() As Double
                        ' Example: with threshold 50 and weighting 0.5, 20 games give -((20 - 50)
                        ' * 0.5) = 15 and 80 games give -15. No bound is applied, so the value
                        ' keeps falling as the game count rises.
                        Return ((Actualval - ThresHoldVal) * Weighting) * -1
                    End Function

                    Public Overrides Function getActualVal(PM As IAMLSessionTotals2) As Double
                        Return PM.AMLGamesPlayed
                    End Function
                    ''' <summary>
                    ''' Adds no rule of its own and returns the base class's bound check unchanged.
                    ''' </summary>
                    Public Overrides ReadOnly Property IsNotInAlertBounds() As Boolean
                        Get
                            Return MyBase.IsNotInAlertBounds
                        End Get
                    End Property
                End Class

                ''' <summary>
                ''' Scores how little is played through relative to all money put in. The actual
                ''' value is turnover divided by cash, electronic and ticketed funds in combined,
                ''' and a ratio below the threshold scores the shortfall times the weighting. This
                ''' factor uses no limited coefficient.
                ''' </summary>
                Public Class TurnoverFI
                    Inherits AMLREsults2.FactorBase3


                    Public Sub New(threshHold As Double, weighting As Single, Optional limit As Decimal = -1D)
                        MyBase.New(ServiceFuncs.FactorTypes.TurnFi, threshHold, weighting, limit)
                    End Sub

                    Public Overrides ReadOnly Property IsNotInAlertBounds As Boolean
                        Get
                            ' True below the threshold, which is the case in which
                            ' GetWeightedValue scores a positive amount. Equality returns False.
                            If Actualval < ThresHoldVal Then
                                Return True

                            Else
                                Return False
                            End If
                        End Get
                    End Property
                    Public Overrides Function GetDescription() As String
                        ' With no funds in, the text reports that case instead of a formula,
                        ' matching the zero score in GetWeightedValue.
                        If AllFundsInDec = 0 Then

                            Return "All Funds In & = 0"
                        End If
                        Dim description As String = ""

                        If ThresHoldVal > Actualval Then
                            description &= "(Threshold - Turnover/All FundsIn) * Weighting "
                        Else
                            description &= "Turnover/All FundsIn >= Threshold"
                        End If

                        Return description
                    End Function

                    Public Overrides Function GetLimitedCoefficientstring() As String
                        Return String.Empty
                    End Function

                    Public Overrides Function GetLimitedCoefficientDescription() As String

                        Return String.Empty
                    End Function

                    ''' <summary>
                    ''' Returns 0, and both limited-coefficient strings are empty, because this
                    ''' score is a linear shortfall rather than a limited coefficient.
                    ''' </summary>
                    Public Overrides Function GetCoefficient() As Double
                        Return 0
                    End Function

                    Public Overrides Function GetWeightedValue() As Double
                        ' With no funds in, getActualVal returns -1, which lies below any
                        ' non-negative threshold. This early return keeps that sentinel from
                        ' scoring (threshold + 1) * weighting.
                        If AllFundsInDec = 0 Then
                            Return 0
                        End If

                        ' Example: turnover 30000 on 10000 funds in gives a ratio of 3.0, and a
                        ' threshold of 5 with weighting 0.2 scores (5 - 3) * 0.2 = 0.4.
                        If ThresHoldVal > Actualval Then
                            Return (ThresHoldVal - Actualval) * Weighting
                        Else
                            Return 0
                        End If

                    End Function

                    Public Overrides Function ToString() As String
                        Dim descr As String = Me.GetType().Name & " "

                        If AllFundsInDec <> 0 Then

                            If ThresHoldVal > Actualval Then
                                descr &= "(" & Format(ThresHoldVal, "n3") & " - " & f2(TurnoverDec) & "/" & f2(AllFundsInDec) & ") * " & Format(Weighting, "n3")
                            Else
                                descr &= f2(TurnoverDec) & "/" & f2(AllFundsInDec) & ">=" & f3(ThresHoldVal)
                            End If
                        Else
                            descr &= "All Funds In & = 0"
                        End If
                        Return descr
                    End Function

                    Public Overrides Function getActualVal(pm As IAMLSessionTotals2) As Double
                        ' The three funds-in sources are summed in raw units. Turnover is raw too,
                        ' so the ratio needs no division by 100. A combined total of zero returns
                        ' -1 as a sentinel.
                        Dim allin As Long = pm.AMLCash_In + pm.AMLElectronicFundsIn + pm.AMLTicketedFundsIn
                        If allin <> 0 Then
                            Return pm.AMLTurnover / allin
                        Else
                            Return -1
                        End If
                    End Function
                End Class

            End Class

            ''' <summary>
            ''' Applies the same proximity rule as the class of the same name under FactorBase3, but
            ''' it is built on FactorBase2 and reads IAMLSessionTotals, where the ticketed amount is
            ''' LastTicketedFundsOut.
            ''' </summary>
            Public Class FundInOutProximityFactor
                Inherits FactorBase2

                Public Sub New(thresholdval As Double, weighting As Single)
                    MyBase.New(ServiceFuncs.FactorTypes.FundInOutProximity, thresholdval, weighting, -1)
                End Sub

                Public Overrides ReadOnly Property IsNotInAlertBounds As Boolean
                    Get
                        Dim test As Boolean
                        ' -1 means no cash in and counts as outside alert. Only a gap strictly
                        ' below the threshold returns False.
                        If Actualval <> -1 Then
                            If Actualval < ThresHoldVal Then
                                test = False
                            Else
                                test = True
                            End If
                        Else
                            test = True
                        End If
                        Return test
                    End Get
                End Property
                Public Overrides Function GetDescription() As String
                    Dim Description As String = Me.GetType().Name
                    ' Branches on Cash_In, the same condition under which getActualVal returns a
                    ' ratio rather than -1.
                    If Cash_In > 0 Then
                        If IsNotInAlertBounds Then
                            Description &= " Math.Abs(FundsOut -FundsIn)/FundsIn > Threshold"
                        Else
                            Description &= "(Threshold - "
                            Description &= "( Math.Abs(FundsOut - FundsIn )/FundsIn )) * Weighting"
                        End If
                    Else
                        Description &= "Funds in 0"
                    End If
                    Return Description
                End Function

                ''' <summary>
                ''' Reads _PM.LastTicketedFundsOut, so session totals must already be loaded before
                ''' ToString or any other caller uses this property.
                ''' </summary>
                Private ReadOnly Property NetFundsoutDec As Double
                    Get
                        Dim netOut As Long = NetFundsOut
                        'Subtract TicketOut - To get a better Fundsout - that cannot be 
                        'gamed by people playing and cashing out to get a higher probability
                        If ExcludeTicketsOutToEGM Then
                            netOut -= _PM.LastTicketedFundsOut
                        End If
                        Return netOut / 100
                    End Get
                End Property

                Public Overrides Function ToString() As String
                    Dim descr As String = Me.GetType().Name & " "
                    If Cash_In > 0 Then
                        ' Both amounts are scaled by 100 for display only; the ratio printed is
                        ' unaffected.
                        Dim nFA = NetFundsoutDec, cis = Cash_In / 100
                        If IsNotInAlertBounds Then
                            descr &= " Math.Abs(" & f2(nFA) & "-" & f2(cis) & ")/" & f2(cis) & " > " & f2(ThresHoldVal)
                        Else
                            descr &= "(" & f2(ThresHoldVal) & " - "
                            descr &= "( Math.Abs(" & f2(nFA) & "-" & f2(cis) & ")/" & f2(cis) & ")) * " & f3(Weighting)
                        End If
                    Else
                        descr &= "Cash_In 0"
                    End If
                    Return descr
                End Function

                ''' <summary>
                ''' Unclamped: threshold 0.1, gap 0.3 and weighting 1 give -0.2. The -1 sentinel
                ''' scores 0.
                ''' </summary>
                Public Overrides Function GetWeightedValue() As Double
                    If Actualval <> -1 Then
                        Return (ThresHoldVal - Actualval) * Weighting
                    Else
                        Return 0
                    End If
                End Function

                ''' <summary>
                ''' Example: cash in 20000 and net out 26000 give |26000 - 20000| / 20000 = 0.3. The
                ''' PM argument supplies only the ticketed amount subtracted when
                ''' ExcludeTicketsOutToEGM is set.
                ''' </summary>
                Public Overrides Function getActualVal(PM As IAMLSessionTotals) As Double
                    Dim cashIn As Long = Cash_In
                    If cashIn > 0 Then
                        Dim netOut As Long = NetFundsOut
                        If ExcludeTicketsOutToEGM Then
                            netOut -= PM.LastTicketedFundsOut
                        End If
                        Return Math.Abs(netOut - cashIn) / cashIn
                    Else
                        Return -1
                    End If
                End Function

            End Class

            ''' <summary>
            ''' Applies the average-bet rule to IAMLSessionTotals, using TotalGamesPlayed and
            ''' TotalTurnover in place of the AML-prefixed members.
            ''' </summary>
            Public Class AveragebetFactor
                Inherits FactorBase2

                Public Sub New(threshHold As Double, weighting As Single, Optional limit As Decimal = -1D)
                    MyBase.New(ServiceFuncs.FactorTypes.AveBet, threshHold, weighting, limit)
                End Sub
                Public Overrides ReadOnly Property IsNotInAlertBounds As Boolean
                    Get
                        Return Actualval < ThresHoldVal
                    End Get
                End Property
                Public Overrides Function GetDescription() As String
                    Dim description As String = ""
                    ' Games at zero with turnover nonzero gets its own text, matching the zero
                    ' score in GetWeightedValue.
                    If _PM.TotalGamesPlayed = 0 AndAlso _PM.TotalTurnover <> 0 Then
                        Return "GamesPlayed & = 0 TurnoverDec <> 0"
                    End If
                    If Actualval > ThresHoldVal Then
                        description &= "Turnover/GamesPlayed >= Threshold"
                    Else
                        description &= "(Threshold - Turnover/GamesPlayed ) * Weighting"
                    End If
                    Return description
                End Function

                Public Overrides Function GetWeightedValue() As Double
                    ' Keeps the 0 that getActualVal returns for zero games from being scored as
                    ' the largest possible shortfall, ThresHoldVal * Weighting.
                    If _PM.TotalGamesPlayed = 0 AndAlso _PM.TotalTurnover <> 0 Then
                        Return 0
                    Else
                        ' Scores only a strict shortfall: threshold 10 and average 7.5 with
                        ' weighting 1 give 2.5, while an average of 10 or more gives 0.
                        If ThresHoldVal > Actualval Then
                            Return (ThresHoldVal - Actualval) * Weighting
                        Else
                            Return 0
                        End If
                    End If
                End Function

                Public Overrides Function ToString() As String
                    Dim descr As String = Me.GetType().Name & " "
                    If _PM.TotalGamesPlayed = 0 AndAlso _PM.TotalTurnover <> 0 Then
                        descr &= _PM.TotalGamesPlayed & "= 0 " & TurnoverDec & "<> 0"
                        Return descr
                    End If

                    If ThresHoldVal > Actualval Then
                        descr &= "(" & f3(ThresHoldVal) & " - " & f2(TurnoverDec) & "/" & _PM.TotalGamesPlayed & ") * " & Format(Weighting, "n3")
                    Else
                        descr &= f3(Actualval) & ">=" & f3(ThresHoldVal)
                    End If

                    Return descr
                End Function

                Public Overrides Function getActualVal(PM As IAMLSessionTotals) As Double
                    ' Example: TotalTurnover 12000 over 40 games gives x = 4000 and an average of
                    ' 3.0. Zero games returns 0.
                    Dim x = PM.TotalGamesPlayed * 100
                    If x <> 0 Then
                        Return PM.TotalTurnover / x
                    Else
                        Return 0
                    End If
                End Function
            End Class

            ''' <summary>
            ''' Applies the funds-in rule to IAMLSessionTotals. It differs from its FactorBase3
            ''' counterpart only in how getActualVal derives the funds in.
            ''' </summary>
            Public Class FundInFactor
                Inherits FactorBase2
                Public Sub New(threshHold As Double, weighting As Single, Optional limit As Decimal = -1D)
                    MyBase.New(ServiceFuncs.FactorTypes.FundsIn, threshHold, weighting, limit)
                End Sub
                Public Overrides ReadOnly Property IsNotInAlertBounds As Boolean
                    Get
                        Return Actualval < ThresHoldVal
                    End Get
                End Property
                Public Overrides Function GetDescription() As String
                    Dim description As String = ""
                    Dim actVal As Double = Actualval
                    ' Case 0 is tested first and gives the same text as Case Else, so only values
                    ' above the threshold are described as scoring.
                    Select Case actVal
                        Case 0
                            description &= "FundsIn <=Threshold"
                        Case Is > ThresHoldVal
                            description &= "FundsInCoefficient * Weighting"
                        Case Else
                            description &= "FundsIn <=Threshold"
                    End Select
                    Return description
                End Function
                Public Overrides Function GetLimitedCoefficientDescription() As String
                    Return "LimitConstant - Exp(-(FundsIn - Threshold) / LimitConstant))"
                End Function
                Public Overrides Function GetLimitedCoefficientstring() As String
                    Dim actVal As Double = Actualval
                    GetLimitedCoefficientstring = f2(Convert.ToDouble(Limit)) & "- Exp(-(" & f2(actVal)
                    GetLimitedCoefficientstring &= "-" & f2(ThresHoldVal) & ")/" & f2(Convert.ToDouble(Limit)) & "))"
                End Function

                Public Overrides Function GetCoefficient() As Double
                    ' Both conversions round to the nearest whole number with ties going to even.
                    ' The default limit of -1 reaches GetlimitedValue as -1.
                    Return GetlimitedValue(Convert.ToInt32(Limit), CLng(Actualval - ThresHoldVal))
                End Function
                Public Overrides Function GetWeightedValue() As Double
                    Dim coeff As Double = GetCoefficient()
                    Dim actVal As Double = Actualval
                    ' Requires a nonzero actual value strictly above the threshold. The
                    ' coefficient is computed beforehand either way.
                    If actVal <> 0 AndAlso actVal > ThresHoldVal Then
                        Return coeff * Weighting
                    Else
                        Return 0
                    End If
                End Function

                Public Overrides Function ToString() As String
                    Dim descr As String = Me.GetType().Name & " "
                    Dim Coeff As Double, actVal As Double
                    Coeff = GetCoefficient()
                    actVal = Actualval

                    If FundsinDec <> 0 Then
                        Select Case actVal
                            Case Is > ThresHoldVal
                                descr &= "= limited funds in " & f3(Coeff) & " * " & Format(Weighting, "n3")
                            Case Else
                                descr &= f3(actVal) & "<=" & f3(ThresHoldVal)
                        End Select
                    Else
                        descr &= f3(actVal) & "<=" & f3(ThresHoldVal)
                    End If
                    Return descr
                End Function

                Public Overrides Function getActualVal(PM As IAMLSessionTotals) As Double
                    ' Subtracts tickets in from non-electronic debits before scaling, so 80000
                    ' debits with 30000 tickets in give 500. If tickets in exceed the debits the
                    ' value is negative, and GetWeightedValue then scores 0 for any non-negative
                    ' threshold.
                    Return (PM.Debit_Non_Electronic - PM.TotalTicketsIn) / 100
                End Function
            End Class

            ''' <summary>
            ''' Applies the same wins-excuse rule as its FactorBase3 counterpart, reading
            ''' IAMLSessionTotals. The ratio threshold, weighting and limiting constant again come
            ''' from the AMLS settings.
            ''' </summary>
            Public Class FundsOutFactor
                Inherits FactorBase2
                Private _amls As AMLS

                Public Sub New(threshHold As Double, weighting As Single, amls As AMLS, Optional limit As Decimal = -1D)
                    MyBase.New(ServiceFuncs.FactorTypes.FundsOut, threshHold, weighting, limit)
                    _amls = amls
                End Sub
                Public Overrides ReadOnly Property IsNotInAlertBounds As Boolean
                    Get
                        ' Rounded into a Long before the ratio against funds out is taken.
                        Dim TotalWins As Long = TotalWinsDec
                        Dim actVal As Double = Actualval

                        ' In alert (False) when there are funds out and either no wins or a wins
                        ' share below the setting. Example: funds out 4000 and wins 1000 against a
                        ' setting of 0.3 give 0.25, so False.
                        If actVal > 0 Then
                            If TotalWins > 0 Then
                                If TotalWins / actVal < Amls.WinsToCashOutPercentThreshold Then
                                    Return False
                                End If
                            Else
                                Return False
                            End If
                        End If
                        Return True
                    End Get
                End Property
                Public Property Amls As AMLS
                    Get
                        Return _amls
                    End Get
                    Set(value As AMLS)
                        _amls = value
                    End Set
                End Property
                Public Overrides Function GetWeightedValue() As Double
                    Dim TotalWins As Long = TotalWinsDec
                    Dim coeff As Double = GetCoefficient()
                    Dim actVal As Double = Actualval
                    ' Scores coeff * Amls.CashOutWeighting in exactly the cases where
                    ' IsNotInAlertBounds is False, and 0 otherwise.
                    If actVal > 0 Then
                        If TotalWins > 0 Then
                            If TotalWins / actVal >= Amls.WinsToCashOutPercentThreshold Then
                                Return 0
                            Else
                                Return coeff * Amls.CashOutWeighting
                            End If
                        Else
                            Return coeff * Amls.CashOutWeighting
                        End If
                    Else
                        Return 0
                    End If
                End Function

                Public Overrides Function ToString() As String
                    Dim descr As String = Me.GetType().Name & " "
                    Dim TotalWins As Long = TotalWinsDec
                    Dim Coeff As Double, actVal As Double
                    Coeff = GetCoefficient()
                    actVal = Actualval
                    ' Traces the same three branches as GetWeightedValue. The no-wins and
                    ' no-funds-out branches both print the bare coefficient product.
                    If actVal > 0 Then
                        If TotalWins > 0 Then
                            If TotalWins / actVal < Amls.WinsToCashOutPercentThreshold Then
                                descr &= "= limited funds out " & f3(Coeff) & " * " & Format(Amls.CashOutWeighting, "n3")
                            Else
                                descr &= f2(TotalWinsDec) & " / " & f2(actVal)
                                descr &= " = " & f2(TotalWins) / f2(actVal)
                                descr &= " > " & f2(Amls.WinsToCashOutPercentThreshold)
                            End If
                        Else
                            descr &= Coeff & " * " & Format(Amls.CashOutWeighting, "n3")
                        End If
                    Else
                        descr &= Coeff & " * " & Format(Amls.CashOutWeighting, "n3")
                    End If
                    Return descr
                End Function
                Public Overrides Function GetDescription() As String
                    Dim description As String = ""
                    Dim TotalWins As Long = TotalWinsDec
                    ' Tests FundsOut rather than the cached Actualval, so the ticket exclusion in
                    ' getActualVal does not affect which branch is chosen.
                    If FundsOut > 0 Then
                        If TotalWins > 0 Then
                            If TotalWins / Actualval < Amls.WinsToCashOutPercentThreshold Then
                                description &= "FundsOutCoefficient * Weighting"
                            Else
                                description &= " GameAndSAPWon / FundsOut"
                                description &= " > Threshold"
                            End If
                        Else
                            description &= "FundsOutCoefficient * Weighting"
                        End If
                    Else
                        description &= "FundsOutCoefficient * Weighting"
                    End If
                    Return description
                End Function
                Public Overrides Function GetLimitedCoefficientstring() As String
                    Return f2(Amls.FundsOutLimitingConstant) & "- Exp(-" & f2(Actualval) & "/" & f2(Amls.FundsOutLimitingConstant) & ")"
                End Function
                Public Overrides Function GetLimitedCoefficientDescription() As String
                    Return "LimitConstant - Exp(-FundsOut / LimitConstant)"
                End Function
                Public Overrides Function GetCoefficient() As Double
                    ' Feeds the whole funds-out value, not an excess over a threshold, to
                    ' GetlimitedValue with the settings' limiting constant.
                    Return GetlimitedValue(Amls.FundsOutLimitingConstant, Actualval)
                End Function

                Public Overrides Function getActualVal(PM As IAMLSessionTotals) As Double
                    'Subtract TicketOut - To get a better Fundsout - that cannot be 
                    'gamed by people playing and cashing out to get a higher probability
                    If ExcludeTicketsOutToEGM Then
                        ' Uses LastTicketedFundsOut from IAMLSessionTotals. Example: net out 60000
                        ' less 10000 ticketed gives 500 after scaling.
                        Return (NetFundsOut - PM.LastTicketedFundsOut) / 100
                    Else
                        Return NetFundsOut / 100
                    End If
                End Function

            End Class

            ''' <summary>
            ''' Applies the games-played rule to IAMLSessionTotals: threshold minus games, times the
            ''' weighting, with no lower bound.
            ''' </summary>
            Public Class GamesPlayedFactor
                Inherits FactorBase2
                Public Sub New(thresholdval As Double, weighting As Single)
                    MyBase.New(ServiceFuncs.FactorTypes.GamesPlayed, thresholdval, weighting, -1)
                End Sub
                Public Overrides Function ToString() As String
                    Dim descr As String = Me.GetType().Name & " "
                    descr &= "(" & f2(Actualval) & " - " & f2(ThresHoldVal) & ") * -" & Format(Weighting, "n3")
                    Return descr
                End Function
                Public Overrides Function GetDescription() As String
                    Return "" & "(GamesPlayed  - Threshold) * - Weighting"
                End Function
                Public Overrides Function GetWeightedValue() As Double
                    ' Example: threshold 100 and weighting 0.2 give 10 for 50 games and -10 for
                    ' 150 games.
                    Return ((Actualval - ThresHoldVal) * Weighting) * -1
                End Function

                Public Overrides Function getActualVal(PM As IAMLSessionTotals) As Double
                    ' TotalGamesPlayed is used as is, with no scaling.
                    Return PM.TotalGamesPlayed
                End Function
                ''' <summary>
                ''' Adds no rule of its own and returns the base class's bound check unchanged.
                ''' </summary>
                Public Overrides ReadOnly Property IsNotInAlertBounds() As Boolean
                    Get
                        Return MyBase.IsNotInAlertBounds
                    End Get
                End Property
            End Class

        End Class
    End Class
End Class
