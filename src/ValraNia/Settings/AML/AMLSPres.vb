' Presents the outcome of an AML rating for display. It is a settings object that inherits AMLS,
' holds one AMLREsults2 and one RatingSeverity, and exposes their factors, coefficients, strings
' and total rating as read-only properties. Setresult stores both objects and raises a change
' notification. Every property then reads through to them again on each access, so nothing is
' cached here, and Setresult must run before any property is read.
Imports CyroRo.ServiceFuncs
Imports CyroRo.ServiceFuncs.AMLS.AMLREsults2

Namespace Settings.AML
Public Class AMLSPres
    Inherits AMLS

    ''' <summary>
    ''' Source of every factor, coefficient and string below. It stays Nothing until Setresult runs,
    ''' so any getter that reads it before then fails with a NullReferenceException.
    ''' </summary>
    Private _amlr As AMLREsults2
    ''' <summary>
    ''' Supplies TotalAmlRating and is passed to GetResultstring for TotalResultString.
    ''' </summary>
    Private _rs As RatingSeverity

    Public Sub Setresult(Result As AMLREsults2, rs As RatingSeverity)
        _amlr = Result
        _rs = rs
        ' Raises a notification for TurnoverFundsInFactorString alone. Listeners bound to other
        ' properties receive nothing from this call and must re-read those properties themselves.
        OnValueChanged(NameOf(TurnoverFundsInFactorString))
    End Sub

    ''' <summary>
    ''' Reports DAL.OBJ.AMLSetting as this setting's lookup type, overriding the AMLS member.
    ''' </summary>
    Public Overrides ReadOnly Property GetTypeLookup As System.Type
        Get
            Return GetType(DAL.OBJ.AMLSetting)
        End Get
    End Property

    ''' <summary>
    ''' The five ...FactorString properties forward text that AMLREsults2 has already formatted.
    ''' None has an As clause, so each is typed Object.
    ''' </summary>
    Public ReadOnly Property TurnoverFundsInFactorString
        Get
            Return _amlr.TurnoverFundsInFactorString
        End Get
    End Property

    Public ReadOnly Property FundsInFactorString
        Get
            Return _amlr.FundsInFactorString
        End Get
    End Property

    Public ReadOnly Property FundsOutFactorString
        Get
            Return _amlr.FundsOutFactorString
        End Get
    End Property

    Public ReadOnly Property GamesPlayedFactorString
        Get
            Return _amlr.GamesPlayedFactorString
        End Get
    End Property

    Public ReadOnly Property AverageBetFactorString
        Get
            Return _amlr.AverageBetFactorString
        End Get
    End Property

    ''' <summary>
    ''' Numeric counterparts of the strings above. Each is looked up by its FactorTypes value
    ''' through GetFactor on every read.
    ''' </summary>
    Public ReadOnly Property TurnoverFundsInFactorResult As Double
        Get
            Return _amlr.GetFactor(FactorTypes.TurnFi)
        End Get
    End Property

    Public ReadOnly Property FundsInFactorResult As Double
        Get
            Return _amlr.GetFactor(FactorTypes.FundsIn)
        End Get
    End Property

    Public ReadOnly Property FundsOutFactorResult As Double
        Get
            Return _amlr.GetFactor(FactorTypes.FundsOut)
        End Get
    End Property

    Public ReadOnly Property GamesPlayedFactorResult As Double
        Get
            Return _amlr.GetFactor(FactorTypes.GamesPlayed)
        End Get
    End Property

    Public ReadOnly Property AverageBetFactorResult As Double
        Get
            Return _amlr.GetFactor(FactorTypes.AveBet)
        End Get
    End Property

    Public ReadOnly Property TotalAmlRating As Double
        Get
            Return _rs.TotalRating
        End Get
    End Property

    ''' <summary>
    ''' Coefficients come from the factor object that GetFactorbase returns, not from GetFactor. The
    ''' ...CoefficientString variants call GetLimitedCoefficientstring, so their text is not
    ''' produced from this Double.
    ''' </summary>
    Public ReadOnly Property FundsInCoefficient As Double
        Get
            Return _amlr.GetFactorbase(FactorTypes.FundsIn).GetCoefficient
        End Get
    End Property

    Public ReadOnly Property FundsOutCoefficient As Double
        Get
            Return _amlr.GetFactorbase(FactorTypes.FundsOut).GetCoefficient
        End Get
    End Property

    Public ReadOnly Property FundsOutCoefficientString As String
        Get
            Return _amlr.GetFactorbase(FactorTypes.FundsOut).GetLimitedCoefficientstring
        End Get
    End Property

    Public ReadOnly Property FundsInCoefficientString As String
        Get
            Return _amlr.GetFactorbase(FactorTypes.FundsIn).GetLimitedCoefficientstring
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other ...FactorResult properties, the proximity value is the factor object's
    ''' GetWeightedValue rather than a GetFactor lookup.
    ''' </summary>
    Public ReadOnly Property FundsInOutProximityFactorResult As Double
        Get
            Return _amlr.GetFactorbase(FactorTypes.FundInOutProximity).GetWeightedValue
        End Get
    End Property

    Public ReadOnly Property FundsInOutProximityString As String
        Get
            Return _amlr.GetFactorbase(FactorTypes.FundInOutProximity).ToString
        End Get
    End Property

    ''' <summary>
    ''' Needs both stored objects, because the result formats itself using the severity passed in.
    ''' </summary>
    Public ReadOnly Property TotalResultString As String
        Get
            Return _amlr.GetResultstring(_rs)
        End Get
    End Property

    Public ReadOnly Property TotalResultDescription As String
        Get
            Return _amlr.GetDescription()
        End Get
    End Property

End Class
End Namespace
