' Scores anti-money-laundering factors and builds per-site reporting summaries from session and
' site totals. A factor gets its threshold, weighting and optional limit when it is constructed.
' It then receives session totals through SetSessionTotals, which caches the factor's actual
' value. Alert checks, coefficients, weighted values and descriptions read that cached value or
' the stored totals, so the totals must be set first. The summary lists keep one summary per site
' in a ConcurrentDictionary keyed by site primary key, fill it through Setsites, and then accept
' records through AddFit or IncJackpotData, which drop data for sites that were never registered.
' Money arrives in cents and is divided by 100 into dollars, while the session and machine-group
' logic classes add linking, completeness and property-creation rules to data-layer types.
Imports DAL
Imports CR.Logging
Imports NMPApp
Imports System.Collections.Concurrent
Imports Newtonsoft.Json

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread

#Region "AML Setting"
    Partial Public Class AMLS
        Inherits OBJ.AMLSetting

        ''' <summary>
        ''' Class to contain totals and percentages sorted by type
        ''' </summary>
        ''' <remarks></remarks>
        Public Interface ITypesandValues

            ReadOnly Property HasFundWithdrawn As Boolean
            ReadOnly Property HasCashin As Boolean

            Function GetFactor(ByVal ft As FactorTypes) As Double
            Function PassedFundTests() As Boolean
            Function GetDescription() As String
            ReadOnly Property AMLS As OBJ.AMLSetting

        End Interface

        ''' <summary>
        ''' Container class for all possible threshold values for an AML factor type
        ''' </summary>
        ''' <remarks></remarks>
        Partial Public Class AMLREsults2
            Public Interface IThreshold
                ''' <summary>
                ''' Percentage threshold value in dollars for the currency being used 
                ''' </summary>
                ''' <value></value>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Property ThresHoldVal As Double 'defined on the settings screen for this session - always in dollars
                ''' <summary>
                ''' Weighting
                ''' </summary>
                ''' <value></value>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Property Weighting As Single
                ''' <summary>
                ''' Limit Session Threshold 
                ''' </summary>
                ''' <value></value>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Property Limit As Decimal 'if not set, all limits are set to -1 - these limits represent part of the coefficent calculation
                ''' <summary>
                ''' Type of factor 
                ''' </summary>
                ''' <value></value>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Property FTYpe As FactorTypes
            End Interface

            ''' <summary>
            ''' Container class which works out the coefficient ,Value and threshold 
            ''' </summary>
            ''' <remarks></remarks>
            Public Interface IFactor
                Inherits IThreshold
                Function GetWeightedValue() As Double
                ''' <summary>
                ''' Takes Object rather than IAMLSessionTotals, and FactorBase2 converts it when
                ''' assigning, so an argument that does not implement IAMLSessionTotals fails with
                ''' an InvalidCastException at that point.
                ''' </summary>
                Sub SetSessionTotals(ByVal sessionTotals As Object)
                ReadOnly Property Name As String
                Function GetDescription() As String
                Function GetLimitedCoefficientDescription() As String
                Function GetLimitedCoefficientstring() As String
                Function GetCoefficient() As Double
                ReadOnly Property IsNotInAlertBounds As Boolean
            End Interface

            ''' <summary>
            ''' Subclasses supply getActualVal, GetWeightedValue and GetDescription, while the base
            ''' supplies the threshold settings, the alert check, the exponential coefficient and
            ''' the dollar presentation properties, all working over the shared _PM totals.
            ''' </summary>
            Public MustInherit Class FactorBase2 'gets the actval value from the type of percentage
                Implements IFactor

                ''' <summary>
                ''' Session totals for the current calculation; Nothing until SetSessionTotals runs,
                ''' and every totals-based property and description dereferences it.
                ''' </summary>
                Protected _PM As IAMLSessionTotals

                ''' <summary>
                ''' Stores the totals and immediately caches the subclass's getActualVal result, so
                ''' a later call with new totals replaces both, but the cached value does not follow
                ''' later changes inside the same totals object.
                ''' </summary>
                Public Sub SetSessionTotals(sessionTotals As Object) Implements IFactor.SetSessionTotals
                    _PM = sessionTotals
                    _actval = getActualVal(_PM)
                End Sub 'set the actval for the inherited object
#Region "old"

                ''' <summary>
                ''' Returns the value cached by SetSessionTotals, which is 0 before that call; it is
                ''' overridable so a subclass can supply its value another way.
                ''' </summary>
                Protected Overridable ReadOnly Property Actualval As Double
                    Get
                        Return _actval
                    End Get
                End Property
                Private _actval As Double


#End Region

#Region "Common properties"
                ''' <summary>
                ''' Funds in values in dollars
                ''' </summary>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Protected ReadOnly Property FundsinDec As Double
                    Get
                        ' Adds electronic and non-electronic funds in, both in cents, and divides
                        ' by 100 to give dollars; for example 12,000 + 3,000 cents gives 150.0.
                        Return (_PM.ElectronicFundsIn + _PM.Debit_Non_Electronic) / 100

                    End Get
                End Property
                ''' <summary>
                ''' Bill environment of deposited notes
                ''' </summary>
                ''' <value></value>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Protected ReadOnly Property Cash_In As Int64
                    Get
                        ' Non-electronic debits minus tickets in, leaving the part not paid by
                        ' ticket; unlike the Dec properties, the result stays in cents.
                        Return _PM.Debit_Non_Electronic - _PM.TotalTicketsIn
                    End Get
                End Property

                ''' <summary>
                ''' Venue preferred 
                ''' </summary>
                ''' <value></value>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Protected ReadOnly Property NetFundsOut As Int64
                    Get
                        ' Subtracts cash transferred between sessions from gross funds out, so
                        ' carried-over cash is not counted as paid out in this session.
                        Return FundsOut - _PM.CashTransferedBeteweenSessions
                    End Get
                End Property
                ''' <summary>
                ''' Venue preferred 
                ''' </summary>
                ''' <value></value>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Protected ReadOnly Property FundsOut As Int64
                    Get
                        ' Gross funds out in cents: electronic credits, cash credits and handpays
                        ' with vouchers added together.
                        Return _PM.Credit_Electronic + _PM.Credit_Cash + _PM.HandpayAndVoucher
                    End Get
                End Property

#End Region

#Region "Presentation"

                ''' <summary>
                ''' Average turnover per game in dollars, computed as turnover in cents divided by
                ''' games times 100; for example 50,000 cents over 250 games gives 50,000 / 25,000 =
                ''' 2.0. With no games it returns 0 rather than dividing by zero.
                ''' </summary>
                Public ReadOnly Property TurnoverToGPDec As Double
                    Get
                        Dim retVal As Double

                        Dim totalgp As Int64 = (_PM.TotalGamesPlayed * 100)
                        If totalgp <> 0 Then
                            retVal = _PM.TotalTurnover / totalgp

                        Else
                            retVal = 0
                        End If
                        Return retVal

                    End Get
                End Property
                ''' <summary>
                ''' TotalWinsDec, TurnoverDec and AllFundsInDec convert cent totals to dollars when
                ''' read and apply no rounding.
                ''' </summary>
                Public ReadOnly Property TotalWinsDec As Double
                    Get
                        Return _PM.TotalGamesandSAPWon / 100
                    End Get
                End Property
                Public ReadOnly Property TurnoverDec As Double
                    Get
                        Return _PM.TotalTurnover / 100
                    End Get
                End Property
                Public ReadOnly Property AllFundsInDec As Double
                    Get
                        Return (_PM.ElectronicFundsIn + _PM.Debit_Non_Electronic) / 100
                    End Get
                End Property


#End Region

                ''' <summary>
                ''' Only stores the settings; the factor holds no totals until SetSessionTotals is
                ''' called, and a limit left at its default is kept as -1.
                ''' </summary>
                Public Sub New(ByVal ft As ServiceFuncs.FactorTypes, ByVal threshHold As Double, ByVal weighting As Single, Optional limit As Decimal = -1)
                    Me.ThresHoldVal = threshHold
                    Me.Weighting = weighting
                    Me.Limit = limit
                    Me.FTYpe = ft
                End Sub

                ''' <summary>
                ''' Percentage threshold value in dollars for the currency being used 
                ''' </summary>
                ''' <value></value>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Public Property ThresHoldVal As Double Implements IThreshold.ThresHoldVal

                ''' <summary>
                ''' Weighting
                ''' </summary>
                ''' <value></value>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Public Property Weighting As Single Implements IThreshold.Weighting

                ''' <summary>
                ''' Limit Session Threshold 
                ''' </summary>
                ''' <value></value>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Public Property Limit As Decimal Implements IThreshold.Limit 'if not set, all limits are set to -1 - these limits represent part of the coefficent calculation
                Public Property FTYpe As FactorTypes Implements IThreshold.FTYpe
                ''' <summary>
                ''' Display name taken from the factor type's enum name with underscores turned into
                ''' spaces, so a member named A_B shows as "A B".
                ''' </summary>
                Public ReadOnly Property Name As String Implements IFactor.Name
                    Get
                        Return FTYpe.ToString.Replace("_", " ")
                    End Get
                End Property

                ''' <summary>
                ''' Checks if the - df values is less than threshold
                ''' </summary>
                ''' <value></value>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Public Overridable ReadOnly Property IsNotInAlertBounds As Boolean Implements IFactor.IsNotInAlertBounds
                    Get
                        ' Only an actual value strictly below the threshold counts as outside
                        ' alert bounds; a value equal to the threshold reads as in bounds.
                        Return Actualval < ThresHoldVal
                    End Get
                End Property
                ''' <summary>
                ''' Main coefficient calculation 
                ''' </summary>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Public Overridable Function GetCoefficient() As Double Implements IFactor.GetCoefficient
                    ' Feeds the distance above the threshold into the exponential curve; for
                    ' example limit 100, actual 150 and threshold 100 give a difference of 50, and
                    ' 100 − 100 × Exp(−0.5) ≈ 39.35. A value at the threshold gives 0, and a value
                    ' below it gives a negative coefficient.
                    Return GetlimitedValue(Limit, Actualval - ThresHoldVal)
                End Function

                ''' <summary>
                ''' Actual calc function 
                ''' </summary>
                ''' <param name="limit"></param>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Protected Function GetlimitedValue(ByVal limit As Integer, ByVal actval As Int64) As Double
                    ' Both arguments are converted to whole numbers on entry, so a Decimal limit
                    ' or a fractional difference is rounded before use. The result rises from 0 at
                    ' actval 0 toward limit as actval grows; for example limit 10 and actval 5
                    ' give Exp(−0.5) ≈ 0.607, so 10 − 6.07 ≈ 3.93.
                    Dim expval As Double = Math.Exp((-actval) / limit)
                    Return limit - (limit * expval)
                End Function


                ''' <summary>
                ''' f3 and f2 format with three and two decimals respectively, with group separators
                ''' from the current culture, so 1234.5 becomes "1,234.500" under f3 where commas
                ''' group digits.
                ''' </summary>
                Protected Function f3(ByVal val As Double) As String
                    Return Format(val, "n3")
                End Function

                Protected Function f2(ByVal val As Double) As String
                    Return Format(val, "n2")
                End Function

                ''' <summary>
                ''' Description for the coeefficent calculation
                ''' </summary>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Public Overridable Function GetLimitedCoefficientstring() As String Implements IFactor.GetLimitedCoefficientstring
                    ' Builds display text from Limit and the cached actual value; for example
                    ' Limit 10 and Actualval 2.5 give "10- Exp(-2.5/10)".
                    Return Me.Limit & "- Exp(-" & Actualval & "/" & Limit & ")"
                End Function
                Public Overridable Function GetLimitedCoefficientDescription() As String Implements IFactor.GetLimitedCoefficientDescription
                    ' The base supplies no coefficient description, so a subclass must override
                    ' this for any text to appear.
                    Return ""
                End Function


                ''' <summary>
                ''' Turnover-to-funds-in ratio computed live from the stored totals; because both
                ''' sides are in cents the ratio has no units, so 20,000 over 10,000 gives 2.0, and
                ''' -1 marks zero funds in.
                ''' </summary>
                Public ReadOnly Property TurnoverToFundsIn As Double
                    Get
                        Dim retVal As Double
                        Dim allfundsin As Int64 = _PM.ElectronicFundsIn + _PM.Debit_Non_Electronic
                        If allfundsin <> 0 Then
                            retVal = _PM.TotalTurnover / allfundsin
                        Else
                            retVal = -1
                        End If
                        Return retVal

                    End Get

                End Property

                Public Overrides Function ToString() As String
                    ' Reports the cached actual value and the threshold only, not the underlying
                    ' totals.
                    Return "ActualVal " & Actualval & " Threshold " & ThresHoldVal
                End Function

                ''' <summary>
                ''' Main calculate value - the weighted df value is put into a table for persistence 
                ''' </summary>
                ''' <returns></returns>
                ''' <remarks></remarks>
                Public MustOverride Function GetWeightedValue() As Double Implements IFactor.GetWeightedValue

                ''' <summary>
                ''' Called by SetSessionTotals with the same totals object; each subclass chooses
                ''' which ratio or amount is compared with the threshold.
                ''' </summary>
                Public MustOverride Function getActualVal(PM As IAMLSessionTotals) As Double ' Get the relevant value for the inherited factor

                Public MustOverride Function GetDescription() As String Implements IFactor.GetDescription

            End Class
            ''' <summary>
            ''' A factor whose actual value is turnover over all funds in; it scores only when that
            ''' ratio falls below the threshold, giving a linear weighted shortfall, and its
            ''' exponential coefficient is always 0.
            ''' </summary>
            Public Class TurnoverFI
                Inherits FactorBase2
                Public Sub New(threshHold As Double, weighting As Single, Optional limit As Decimal = -1)
                    ' Fixes the factor type to TurnFi, so callers pass only threshold, weighting
                    ' and limit.
                    MyBase.New(ServiceFuncs.FactorTypes.TurnFi, threshHold, weighting, limit)
                End Sub
                Public Overrides ReadOnly Property IsNotInAlertBounds As Boolean
                    Get
                        If Me.Actualval < Me.ThresHoldVal Then
                            Return True
                        Else
                            Return False
                        End If

                    End Get
                End Property
                Public Overrides Function GetDescription() As String

                    Dim retVal As String
                    retVal = ""
                    ' Funds in are checked before the ratio because getActualVal returns -1 when
                    ' funds in are zero, and that would otherwise look like a ratio below any
                    ' positive threshold.
                    If AllFundsInDec <> 0 Then
                        If ThresHoldVal > Actualval Then
                            retVal &= "(Threshold - Turnover/All FundsIn) * Weighting "

                        Else
                            retVal &= "Turnover/All FundsIn >= Threshold"
                        End If
                    Else
                        retVal &= "All Funds In & = 0"
                    End If

                    Return retVal
                End Function
                Public Overrides Function GetLimitedCoefficientDescription() As String
                    Return ""
                End Function
                Public Overrides Function GetLimitedCoefficientstring() As String
                    Return ""
                End Function
                Public Overrides Function GetCoefficient() As Double

                    ' Always 0, so this factor contributes nothing through the exponential
                    ' coefficient and scores only through GetWeightedValue.
                    Return 0
                End Function
                Public Overrides Function GetWeightedValue() As Double
                    ' Weighted shortfall below the threshold: threshold 3 with turnover 20,000 and
                    ' funds in 10,000 cents gives an actual value of 2.0, and a weighting of 1.5
                    ' yields (3 − 2) × 1.5 = 1.5. At or above the threshold, or with no funds in,
                    ' it returns 0.
                    If AllFundsInDec <> 0 Then
                        If ThresHoldVal > Actualval Then
                            Return (ThresHoldVal - Actualval) * Weighting

                        Else
                            Return 0
                        End If
                    Else
                        Return 0
                    End If
                End Function


                Public Overrides Function ToString() As String
                    Dim sval As String = Me.GetType.Name & " "
                    If AllFundsInDec <> 0 Then
                        If ThresHoldVal > Actualval Then
                            ' Shows turnover and funds in as dollars rather than the cached ratio;
                            ' with the figures above this gives "TurnoverFI (3.000 -
                            ' 200.00/100.00) * 1.500".
                            sval &= "(" & Format(ThresHoldVal, "n3") & " - " & f2(TurnoverDec) & "/" & f2(AllFundsInDec) & ") * " & Format(Me.Weighting, "n3")
                            Return sval
                        Else
                            sval &= f2(TurnoverDec) & "/" & f2(AllFundsInDec) & ">=" & f3(ThresHoldVal)
                        End If
                    Else
                        sval &= "All Funds In & = 0"
                    End If

                    Return sval
                End Function

                Public Overrides Function getActualVal(PM As IAMLSessionTotals) As Double 'get actvalue
                    ' Both sides are in cents, so the units cancel; zero funds in returns -1 as a
                    ' sentinel instead of dividing by zero.
                    Dim allfundsin As Int64 = PM.ElectronicFundsIn + PM.Debit_Non_Electronic
                    If allfundsin <> 0 Then
                        Return PM.TotalTurnover / allfundsin
                    Else : Return -1
                    End If
                End Function


            End Class

        End Class

    End Class
#End Region

    Partial Public Class Overriders

#Region "Fund Movement"
        ''' <summary>
        ''' Daily fund movement totals in dollars for one site, covering the day that ends at
        ''' EndDate, plus the site's large-link jackpot hits; FundSummaryList creates one per site
        ''' and feeds it records one at a time.
        ''' </summary>
        Public Class FITSummary
            ''' <summary>
            ''' Site this summary belongs to; the parameterless constructor leaves it Nothing, and
            ''' SiteName and Venueid read it directly.
            ''' </summary>
            Private _st As OBJ.Site
            Private _Turnover As Double
            ''' <summary>
            ''' Excluded from JSON output by JsonIgnore, unlike the public site name and venue id.
            ''' </summary>
            <JsonIgnore()> Friend ReadOnly Property Site_Id As Integer
                Get
                    Return _st?.PrimaryKey
                End Get
            End Property
            Public ReadOnly Property SiteName As String
                Get
                    Return _st.SiteName
                End Get
            End Property
            Public ReadOnly Property Venueid As String
                Get
                    Return _st.VenueId
                End Get
            End Property
            Private _CashIn As Double
            ''' <summary>
            ''' Getters round to two places, and AddFit's += reads through them, so each addition
            ''' starts from the already-rounded running total.
            ''' </summary>
            Public Property CashIn As Double
                Get
                    Return Math.Round(_CashIn, 2)
                End Get
                Set(ByVal value As Double)
                    _CashIn = value
                End Set
            End Property
            Public Property Turnover As Double
                Get
                    Return Math.Round(_Turnover, 2)
                End Get
                Set(ByVal value As Double)
                    _Turnover = value
                End Set
            End Property
            ''' <summary>
            ''' 1900-01-01 serves as the unset date until the site constructor fills both dates.
            ''' </summary>
            Private _StartDate As New Date(1900, 1, 1)
            Public Property StartDate As Date
                Get
                    Return _StartDate
                End Get
                Set(ByVal value As Date)
                    _StartDate = value
                End Set
            End Property
            Private _EndDate As New Date(1900, 1, 1)
            Public Property EndDate As Date
                Get
                    Return _EndDate
                End Get
                Set(ByVal value As Date)
                    _EndDate = value
                End Set
            End Property

            Private _GamesPlayed As Int64
            Public Property GamesPlayed As Long
                Get
                    Return _GamesPlayed
                End Get
                Set(ByVal value As Long)
                    _GamesPlayed = value
                End Set
            End Property
            Private _FundsOut As Double
            Public Property FundsOut As Double
                Get
                    Return Math.Round(_FundsOut, 2)
                End Get
                Set(ByVal value As Double)
                    _FundsOut = value
                End Set
            End Property
            Private _TotalWins As Double
            Public Property TotalWins As Double
                Get
                    Return Math.Round(_TotalWins, 2)
                End Get
                Set(ByVal value As Double)
                    _TotalWins = value
                End Set
            End Property
            Private _TicketedFundsIn As Double

            Public Property TicketedFundsIn As Double
                Get
                    Return Math.Round(_TicketedFundsIn, 2)
                End Get
                Set(ByVal value As Double)
                    _TicketedFundsIn = value
                End Set
            End Property
            Private _ElectronicFundsIn As Double

            Public Property ElectronicFundsIn As Double
                Get
                    Return Math.Round(_ElectronicFundsIn, 2)
                End Get
                Set(ByVal value As Double)
                    _ElectronicFundsIn = value
                End Set
            End Property
            Private _JackpotValues As Double
            Public Property JackpotValues As Double
                Get
                    Return Math.Round(_JackpotValues, 2)
                End Get
                Set(ByVal value As Double)
                    _JackpotValues = value
                End Set
            End Property
            Private _JackpotHits As Long
            Public Property JackpotHits As Long
                Get
                    Return _JackpotHits
                End Get
                Set(ByVal value As Long)
                    _JackpotHits = value
                End Set
            End Property
            ''' <summary>
            ''' Adds one FundsInTurnoverLGC record. Money fields arrive in cents and are turned into
            ''' dollars rounded to two places before adding, so a TotalFundsIn of 12,345 adds 123.45
            ''' to CashIn. Game and jackpot hit counts are added as plain counts.
            ''' </summary>
            Friend Sub AddFit(fit As PMMachineInfoHandler.TotalFundKeeper5.FundsInTurnoverLGC)
                CashIn += Math.Round(fit.TotalFundsIn / 100, 2)
                TicketedFundsIn += Math.Round(fit.TicketedFundsIn / 100, 2)
                Turnover += Math.Round(fit.TotalTurnover / 100, 2)
                GamesPlayed += Math.Round(fit.TotalGamesPlayed, 2)
                FundsOut += Math.Round(fit.TotalCashOut / 100, 2)
                TotalWins += Math.Round(fit.TotalWins / 100, 2)
                JackpotValues += Math.Round((fit.TotalJackpots / 100), 2)
                JackpotHits += Math.Round(fit.TotalJackpotHits, 2)
            End Sub
            ''' <summary>
            ''' Created along with each summary, so SetThreshold and AddJackpotData can use it
            ''' without a null check.
            ''' </summary>
            Private _LargeLinkJackpotTotal As New Overriders.FITSummary.LLinkJackpotTotal
            Public Property LargeLinkJackpotTotal As LLinkJackpotTotal
                Get
                    Return _LargeLinkJackpotTotal
                End Get
                Set(value As LLinkJackpotTotal)
                    _LargeLinkJackpotTotal = value
                End Set
            End Property
            ''' <summary>
            ''' Large-link jackpot hits for one site. Each hit is kept as its own LargeLinkJackpot
            ''' entry, and the hit and value totals are summed from the list on every read. The
            ''' JsonProperty Order values fix the serialized field order as type, threshold, hit
            ''' count, total, then the list.
            ''' </summary>
            Public Class LLinkJackpotTotal
                <JsonPropertyAttribute(Order:=0)>
                Public ReadOnly Property MachinesType As String
                    Get
                        ' Constant label built from the enum name, which always reads "LargeLink
                        ' Machine".
                        Return MachineTypes.LargeLink_Machine.ToString.Replace("_", " ")
                    End Get
                End Property
                Private _Threshhold As Double
                <JsonPropertyAttribute(Order:=1)>
                Public Property Threshhold As Double
                    Get
                        Return _Threshhold
                    End Get
                    Set(value As Double)
                        _Threshhold = value
                    End Set
                End Property
                <JsonPropertyAttribute(Order:=2)>
                Public ReadOnly Property HitCountTotal As Long
                    Get
                        Dim retval As Long
                        For Each i In JackpotList
                            retval += i.HitCount
                        Next
                        Return retval
                    End Get
                End Property
                <JsonPropertyAttribute(Order:=3)>
                Public ReadOnly Property JackpotTotal As Double

                    Get
                        Dim retVal As Double
                        For Each i In JackpotList
                            retVal += i.Jackpot
                        Next
                        ' Sums the per-hit dollar values and rounds only the final total to two
                        ' places.
                        Return Math.Round(retVal, 2)
                    End Get
                End Property
                <JsonPropertyAttribute(Order:=4)>
                Public Property JackpotList As List(Of LargeLinkJackpot)

                Public Sub New()
                    ' The default threshold of 5000 applies until a threshold is set; the list
                    ' starts empty, so both totals read 0.
                    Me.Threshhold = 5000
                    JackpotList = New List(Of LargeLinkJackpot)
                End Sub
                Public Class LargeLinkJackpot
                    Public ReadOnly Property MachineType As String
                        Get
                            ' _egm is set only by the constructor, and both MachineType and GMID
                            ' read it directly.
                            Return _egm.MachineType.ToString.Replace("_", " ")
                        End Get
                    End Property
                    Private _egm As OBJ.EGM
                    Public ReadOnly Property GMID As String
                        Get
                            Return _egm.egmElectronicId

                        End Get
                    End Property
                    Private _HitCount As Long
                    Public Property HitCount As Long
                        Get
                            Return _HitCount
                        End Get
                        Set(value As Long)
                            _HitCount = value
                        End Set
                    End Property
                    Private _Jackpot As Double
                    Public Property Jackpot As Double
                        Get
                            Return _Jackpot
                        End Get
                        Set(value As Double)
                            _Jackpot = value
                        End Set
                    End Property
                    Private _UpdateTime As New Date(1900, 1, 1)
                    Public Property UpdateTime As Date
                        Get
                            Return _UpdateTime
                        End Get
                        Set(value As Date)
                            _UpdateTime = value
                        End Set
                    End Property
                    ''' <summary>
                    ''' Jinc is in cents and is stored as dollars to two places, so 123,456 becomes
                    ''' 1,234.56; hitIncrement is stored as this entry's hit count.
                    ''' </summary>
                    Public Sub New(Jinc As Int64, hitIncrement As Int64, egm As OBJ.EGM, updateTime As Date)
                        _egm = egm
                        Me.UpdateTime = updateTime
                        Me.HitCount = hitIncrement
                        Me.Jackpot = Math.Round(Jinc / 100, 2)
                    End Sub
                End Class
                ''' <summary>
                ''' Every call appends a new entry, so repeated hits from the same machine stay
                ''' separate rather than being merged.
                ''' </summary>
                Public Sub AddToTotaL(Jackpotinc As Int64, hitIncrement As Int64, egm As OBJ.EGM, updateTime As Date)
                    JackpotList.Add(New LargeLinkJackpot(Jackpotinc, hitIncrement, egm, updateTime))
                End Sub
            End Class

            Public Sub New()
            End Sub

            Public Sub New(ByVal st As OBJ.Site, endDate As Date)
                _st = st
                ' Covers the single day before endDate by setting StartDate 24 hours earlier.
                StartDate = endDate.AddDays(-1)
                Me.EndDate = endDate
            End Sub
            Public Sub SetThreshold(threshhold As Double)
                LargeLinkJackpotTotal.Threshhold = threshhold
            End Sub
            Public Sub AddJackpotData(tj As OBJ.TempJackpot)
                ' Math.Round rounds JackpotDec to a whole number, with ties going to even, before
                ' LargeLinkJackpot divides it by 100; the machine is reached through the jackpot
                ' level's parent EGM.
                LargeLinkJackpotTotal.AddToTotaL(Math.Round(tj.JackpotDec), tj.HitIncrement, tj.EGMJackpotLevel_Parent.EGM_Parent, tj.UpdateTime)

            End Sub

        End Class
        ''' <summary>
        ''' Daily fund movement report holding one FITSummary per site, keyed by site primary key in
        ''' a ConcurrentDictionary.
        ''' </summary>
        Public Class FundSummaryList


            Private _Name As String = "Daily Fund Movement Summary"

            Public ReadOnly Property Name As String
                Get
                    Return _Name
                End Get
            End Property

            ''' <summary>
            ''' Builds a new list from the dictionary's current values on every read; the summaries
            ''' inside are the shared objects, and their order follows the dictionary.
            ''' </summary>
            Public ReadOnly Property Sites As List(Of FITSummary)
                Get
                    Dim siteList As New List(Of FITSummary)
                    For Each i In _dict.Values
                        siteList.Add(i)
                    Next
                    Return siteList

                End Get
            End Property
            ''' <summary>
            ''' Creates a summary ending at endDate for each site. TryAdd leaves any site already
            ''' present untouched, so calling again does not reset existing totals. A threshold set
            ''' earlier is applied to each new summary.
            ''' </summary>
            Sub Setsites(dict As ConcurrentDictionary(Of Integer, OBJ.Site), endDate As Date)
                For Each i In dict.Values
                    Dim fs As New FITSummary(i, endDate)
                    If _threshold.HasValue Then fs.SetThreshold(_threshold.Value)
                    Me._dict.TryAdd(i.PrimaryKey, fs)
                Next

            End Sub
            Friend Sub AddFit(siteid As Integer, fit As PMMachineInfoHandler.TotalFundKeeper5.FundsInTurnoverLGC)
                ' Records for sites that Setsites never registered are silently dropped.
                If _dict.ContainsKey(siteid) = True Then
                    _dict(siteid).AddFit(fit)
                End If
            End Sub
            ''' <summary>
            ''' Accessed before any other setup function or even before sites have been download
            ''' </summary>
            ''' <param name="threshhold"></param>
            ''' <remarks></remarks>
            Public Sub SetThreshold(threshhold As Double)
                ' Summaries already in the dictionary get the value now. Summaries added
                ' later by Setsites get the stored value when they are created.
                _threshold = threshhold
                For Each i In _dict.Values
                    i.SetThreshold(threshhold)
                Next

            End Sub
            Public Sub IncJackpotData(tj As OBJ.TempJackpot)
                ' Jackpots for unregistered sites are ignored in the same way as fund records.
                If _dict.ContainsKey(tj.Site_ID) = True Then
                    _dict(tj.Site_ID).AddJackpotData(tj)
                End If
            End Sub
            Private _dict As New ConcurrentDictionary(Of Integer, FITSummary)
            ''' <summary>
            ''' Nothing means no threshold has been set yet, so new summaries keep the 5000 default.
            ''' </summary>
            Private _threshold As Double? = Nothing


        End Class

        ''' <summary>
        ''' Turnover for one site over one reporting window. Turnover sums five-minute increments,
        ''' while DailyAccumulation sums each record's total turnover; both are held in cents and
        ''' shown in dollars.
        ''' </summary>
        Public Class TurnoverSummary

            Private _st As OBJ.Site
            Private _Turnover As Double
            <JsonIgnore()> Friend ReadOnly Property Site_Id As Integer
                Get
                    Return _st?.PrimaryKey
                End Get
            End Property
            Public ReadOnly Property SiteName As String
                Get
                    Return _st.SiteName
                End Get
            End Property
            Public ReadOnly Property Venueid As String
                Get
                    Return _st.VenueId
                End Get
            End Property
            Public ReadOnly Property Turnover As Double
                Get
                    ' Divides by 100 when read, so 250,075 cents shows as 2,500.75.
                    Return Math.Round(_Turnover / 100, 2)
                End Get
            End Property
            Private _StartTime As New Date(1900, 1, 1)
            Public Property StartTime As Date
                Get
                    Return _StartTime
                End Get
                Set(ByVal value As Date)
                    _StartTime = value
                End Set
            End Property
            Private _EndTime As New Date(1900, 1, 1)
            Public Property EndTime As Date
                Get
                    Return _EndTime
                End Get
                Set(ByVal value As Date)
                    _EndTime = value
                End Set
            End Property
            Private _DailyAccumulation As Int64
            Public ReadOnly Property DailyAccumulation As Double
                Get
                    Return Math.Round(_DailyAccumulation / 100, 2)
                End Get
            End Property
            Friend Sub AddFit(fit As PMMachineInfoHandler.TotalFundKeeper5.FundsInTurnoverLGC)
                ' The raw cent value is added to the Int64 field with no rounding.
                _DailyAccumulation += fit.TotalTurnover
                ' Rounds the increment to two places while it is still in cents, before the
                ' getter's division by 100.
                _Turnover += Math.Round(fit.FiveMinuteTurnoverInc, 2)
            End Sub

            Public Sub New()
            End Sub

            Public Sub New(ByVal st As OBJ.Site, startTime As Date, endtime As Date)
                _st = st
                Me.StartTime = startTime
                Me.EndTime = endtime
            End Sub

            Public Overrides Function ToString() As String
                Dim retstr As String = "Site: " & SiteName
                ' C2 uses the current culture's currency symbol, and the times show as 24-hour
                ' HH:mm:ss without the date.
                retstr &= " da: " & DailyAccumulation.ToString("C2") & " Tr: " & Turnover.ToString("C2")
                retstr &= " Start Time: " & StartTime.ToString("HH:mm:ss") & " End Time: " & EndTime.ToString("HH:mm:ss")
                Return retstr
            End Function
        End Class
        ''' <summary>
        ''' Regular turnover report holding one TurnoverSummary per site, keyed by site primary key
        ''' in a ConcurrentDictionary.
        ''' </summary>
        Public Class TurnoverSummaryList

            Private _dict As New ConcurrentDictionary(Of Integer, TurnoverSummary)

            Sub Setsites(dict As ConcurrentDictionary(Of Integer, OBJ.Site), startTime As Date, endtime As Date)
                'site details have been downloaded at this point
                For Each st In dict.Values
                    ' TryAdd keeps the first summary for each site, so a repeat call does not
                    ' change the window of an existing summary.
                    _dict.TryAdd(st.PrimaryKey, New TurnoverSummary(st, startTime, endtime))
                Next
            End Sub
            Private _Name As String = "Regular Turnover Summary"

            Public ReadOnly Property Name As String
                Get
                    Return _Name
                End Get
            End Property
            ''' <summary>
            ''' Returns a new list of the shared summaries on every read, in dictionary order.
            ''' </summary>
            Public ReadOnly Property Sites As List(Of TurnoverSummary)
                Get
                    Dim siteList As New List(Of TurnoverSummary)
                    For Each i In _dict.Values
                        siteList.Add(i)
                    Next
                    Return siteList

                End Get
            End Property
            Friend Sub AddFit(siteid As Integer, fit As PMMachineInfoHandler.TotalFundKeeper5.FundsInTurnoverLGC)
                ' Records for sites that were never registered are dropped.
                If _dict.ContainsKey(siteid) = True Then
                    _dict(siteid).AddFit(fit)
                End If
            End Sub

            Public Overrides Function ToString() As String
                Dim retstr As String = "Turnover Summary List" & vbCrLf
                For Each i In _dict.Values
                    retstr &= i.ToString & vbCrLf
                Next
                Return retstr
            End Function
        End Class
#End Region

#Region "Large Link Specific"

        ''' <summary>
        ''' Extends the data-layer machine group so that its parent site is created as
        ''' REgmPkGetter.SiteLogic, while GetTypeLookup still reports the base OBJ.MachineGroup
        ''' type.
        ''' </summary>
        Public Class MachineGroupLogic
            Inherits OBJ.MachineGroup

            Public Overrides ReadOnly Property GetTypeLookup As Type
                Get
                    Return GetType(OBJ.MachineGroup)

                End Get
            End Property
            Public Overrides Function CreatePropertyObject(spropname As String, stype As System.Type) As Object
                ' Only the Site_Parent property name is substituted; every other name goes to the
                ' base factory unchanged.
                Select Case spropname
                    Case OBJ.MachineGroup.Prop.Site_Parent
                        Return New REgmPkGetter.SiteLogic
                    Case Else
                        Return MyBase.CreatePropertyObject(spropname, stype)
                End Select
            End Function


        End Class

#End Region

#Region "EGM"

#Region "EGM Session"
        Partial Public Class Temp
            Partial Public Class TSessDirLogic
                Inherits TSSLogic

                Public Function IsBeforeCardIn(ByVal ci As PMMachineInfoHandler.EGMHolder.NewSessHolder.NMSCardInout) As Boolean
                    ' True when the limit that GetUpperLimit returns for DataNotSupplied is
                    ' earlier than the card-in time; an equal time returns False.
                    If GetUpperLimit(NotifyTypes.DataNotSupplied, False) < ci.CardInDatePlus Then
                        Return True
                    Else
                        Return False
                    End If
                End Function

                Public Sub RemoveFromParent()
                    ' Only the next session's back link changes: it now points to this session's
                    ' previous session.
                    If NextSess IsNot Nothing Then
                        NextSess.Prevsess = Prevsess
                    End If
                End Sub
                Public ReadOnly Property IsComplete As Boolean
                    Get
                        ' The session counts as complete once FirstNextUpdate has moved off the
                        ' 1900-01-01 unset date.
                        Return FirstNextUpdate <> New Date(1900, 1, 1)
                    End Get
                End Property

                ''' <summary>
                ''' Nothing until InitAllData has been called.
                ''' </summary>
                Friend ReadOnly Property AllData As TempAllsData2
                    Get
                        Return _TempSData2
                    End Get
                End Property
                ''' <summary>
                ''' Builds a new TempAllsData2 from this session and the given PMSLogic, replacing
                ''' any earlier one.
                ''' </summary>
                Public Sub InitAllData(ByVal pm As PMSLogic)
                    _TempSData2 = New TempAllsData2(Me, pm)
                End Sub

                Public Sub New()

                End Sub
            End Class

        End Class

#End Region
#End Region

    End Class

End Class
