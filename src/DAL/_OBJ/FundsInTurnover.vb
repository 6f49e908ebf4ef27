' Holds one funds-in and turnover record for a site and machine group on a given date, stored in
' the FundsInTurnovers table through FundsInTurnoverSv. Money amounts are integers that the Dec
' properties divide by 100 for display. Records can be merged with Add. The shared GetAverages
' computes ratios of summed totals across a list rather than averaging each record's ratio. The
' nested lProp names the persisted columns, and allfProp extends it with the computed display
' properties.
Imports SQLLib.Attributes
Imports NMPApp
Imports CR
Imports DAL.Emeters

Namespace OBJ

<Serializable()> _
Public Class FundsInTurnover
    Inherits SQLLib.SqlObject
    Implements IComparable(Of FundsInTurnover)
#Region "Shared"
    ''' <summary>
    ''' A single shared service instance handles every save, so the save methods below only pass
    ''' this object and property names to it.
    ''' </summary>
    Public Shared ReadOnly Property MyServ As DAL.Serv.FundsInTurnoverSv
        Get
            Return Serv.FundsInTurnoverSv.Inst
        End Get
    End Property

    ''' <summary>
    ''' Saves only the named properties. Use lProp field values so the names match the persisted
    ''' columns.
    ''' </summary>
    Public Sub SaveObjectWithPropertyList(lsprop As IEnumerable(Of String))
        MyServ.SaveObjectWithPropertyList(Me, lsprop)
    End Sub

    Public Sub SaveObjectTwoProperties(spop1 As String, sprop2 As String)
        MyServ.SaveObjectTwoProperties(Me, spop1, sprop2)
    End Sub

    Public Sub SaveObjectOneProperty(spop1 As String)
        MyServ.SaveObjectOneProperty(Me, spop1)
    End Sub

    Public Sub Saveme()
        MyServ.SaveObject(Me)
    End Sub

    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

#End Region
    ''' <summary>
    ''' The jackpot totals are persisted and shown through JackPotsDec, but Add does not add them
    ''' up.
    ''' </summary>
    Private _TotalJackpotHits As Long
    Private _TotalJackpots As Long
    '*********need to override which object it relates to in descendent object
    Private _Site_Parent As Site
    Private _MachineGroup_Parent As MachineGroup
    Private _ElectronicFundsIn As Long
    Private _TicketedFundsIn As Long
    Private _TotalWins As Long
    Private _TotalCashOut As Long
    Private _FundsInCount As Long
    Private _TotalGamesPlayed As Long
    Private _MachineType As MachineTypes = MachineTypes.Slot

    Property TotalJackpotHits() As Long
        Get
            Return _TotalJackpotHits
        End Get
        Set(ByVal value As Long)
            _TotalJackpotHits = value
        End Set
    End Property


    Property TotalJackpots() As Long
        Get
            Return _TotalJackpots
        End Get
        Set(ByVal value As Long)
            _TotalJackpots = value
        End Set
    End Property

    Property Site_Parent() As Site

        Get
            Return _Site_Parent
        End Get
        Set(ByVal Value As Site)
            _Site_Parent = Value
        End Set
    End Property

    ''' <summary>
    ''' The machine type is taken from the group when one is assigned. Assigning Nothing leaves the
    ''' current machine type as it was.
    ''' </summary>
    Property MachineGroup_Parent() As MachineGroup

        Get
            Return _MachineGroup_Parent
        End Get
        Set(ByVal Value As MachineGroup)
            ' Copying the type before storing the parent keeps MachineType the same as the group's
            ' for any non-null group.
            If Value IsNot Nothing Then
                MachineType = Value.MachineType
            End If
            _MachineGroup_Parent = Value
        End Set
    End Property

    Property ElectronicFundsIn() As Long
        Get
            Return _ElectronicFundsIn
        End Get
        Set(ByVal value As Long)
            _ElectronicFundsIn = value
        End Set
    End Property

    Property TicketedFundsIn() As Long
        Get
            Return _TicketedFundsIn
        End Get
        Set(ByVal value As Long)
            _TicketedFundsIn = value
        End Set
    End Property

    Property TotalWins() As Long
        Get
            Return _TotalWins
        End Get
        Set(ByVal value As Long)
            _TotalWins = value
        End Set
    End Property

    Property TotalCashOut() As Long
        Get
            Return _TotalCashOut
        End Get
        Set(ByVal value As Long)
            _TotalCashOut = value
        End Set
    End Property

    Property FundsInCount() As Long
        Get
            Return _FundsInCount
        End Get
        Set(ByVal value As Long)
            _FundsInCount = value
        End Set
    End Property

    Property TotalGamesPlayed() As Long
        Get
            Return _TotalGamesPlayed
        End Get
        Set(ByVal value As Long)
            _TotalGamesPlayed = value
        End Set
    End Property

    Property MachineType() As MachineTypes
        Get
            Return _MachineType
        End Get
        Set(ByVal value As MachineTypes)
            _MachineType = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as Double so Add and the Dec properties work in floating point. The Long property
    ''' converts on each access, rounding any fraction.
    ''' </summary>
    Protected _TotalFundsIn As Double = 0
    Overridable Property TotalFundsIn() As Long
        Get
            Return _TotalFundsIn
        End Get
        Set(ByVal Value As Long)
            _TotalFundsIn = Value
        End Set
    End Property

    Protected _TotalTurnover As Double
    Overridable Property TotalTurnover() As Long
        Get
            Return _TotalTurnover
        End Get
        Set(ByVal Value As Long)
            _TotalTurnover = Value
        End Set
    End Property

    ''' <summary>
    ''' DATENOTSET marks a record whose date was never loaded. UseForCalc depends on it.
    ''' </summary>
    Protected _FundsInDate As Date = CR.DateFMT.DATENOTSET
    Overridable Property FundsInDate() As Date
        Get
            Return _FundsInDate
        End Get
        Set(ByVal Value As Date)
            _FundsInDate = Value
        End Set
    End Property

    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "FundsInTurnovers"
        End Get
    End Property


    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "FundsInTurnover_ID"
        End Get
    End Property

    ''' <summary>
    ''' Picks which record to use: this one only when its date is set and falls on the same calendar
    ''' day as ft's, ignoring time. Otherwise it returns ft, including when this record's date is
    ''' unset.
    ''' </summary>
    Public Function UseForCalc(ByVal ft As FundsInTurnover) As FundsInTurnover
        If FundsInDate = CR.DateFMT.DATENOTSET Then
            Return ft
        ElseIf FundsInDate.Date = ft.FundsInDate.Date Then
            Return Me
        Else
            Return ft
        End If
    End Function

    Public Function CompareTo(ByVal other As FundsInTurnover) As Integer Implements System.IComparable(Of FundsInTurnover).CompareTo
        ' Orders by primary key, so sorting a list puts records in key order.
        If PrimaryKey > other.PrimaryKey Then
            Return 1
        ElseIf PrimaryKey = other.PrimaryKey Then
            Return 0
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Sums before dividing, so large records weigh more. For example, records with turnover and
    ''' funds-in of 3000 and 1000, and of 0 and 0, give 3000/1000 = 3.0, not an average of
    ''' per-record ratios. A zero total returns 0 instead of dividing.
    ''' </summary>
    Private Shared Function GetAverageTurnToFundsIn(_lst As List(Of FundsInTurnover)) As Double
        Dim totalFundsIn As Long
        Dim totalTurnover As Long
        For Each fit In _lst
            totalFundsIn += fit.TotalFundsIn
            totalTurnover += fit.TotalTurnover
        Next
        If totalFundsIn > 0 Then
            Return CDbl(totalTurnover) / totalFundsIn
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Turnover per game across the list. With 5000 turnover over 20 games the result is 250, still
    ''' unscaled. Averages.AverageBetsizeDec divides it by 100.
    ''' </summary>
    Private Shared Function GetAverageBetSize(_lst As List(Of FundsInTurnover)) As Double
        Dim totcount As Long
        Dim totalTurnover As Long
        For Each fit In _lst
            totcount += fit.TotalGamesPlayed
            totalTurnover += fit.TotalTurnover
        Next
        If totcount > 0 Then
            Return CDbl(totalTurnover) / totcount
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Funds-in per funds-in event, summed over the list. A zero count returns 0.
    ''' </summary>
    Private Shared Function GetAverageFundsIn(_lst As List(Of FundsInTurnover)) As Double
        Dim totalFundsIn As Long
        Dim totcount As Long
        For Each fit In _lst
            totalFundsIn += fit.TotalFundsIn
            totcount += fit.FundsInCount
        Next
        If totcount > 0 Then
            Return CDbl(totalFundsIn) / totcount
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Cash-out as a fraction of wins. Averages shows it as a percentage string, so 850 out over
    ''' 1000 won gives 0.85.
    ''' </summary>
    Private Shared Function GetAverageCashOuttoWin(_lst As List(Of FundsInTurnover)) As Double
        Dim totwin As Long
        Dim totalCashOut As Long
        For Each fit In _lst
            totwin += fit.TotalWins
            totalCashOut += fit.TotalCashOut
        Next
        If totwin > 0 Then
            Return CDbl(totalCashOut) / totwin
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Runs each ratio over the same list. An empty list gives 0 for every average.
    ''' </summary>
    Public Shared Function GetAverages(lst As List(Of FundsInTurnover)) As Averages
        Return New Averages With {
            .AverageTurnOverToFundsIn = GetAverageTurnToFundsIn(lst),
            .AverageBetSize = GetAverageBetSize(lst),
            .AverageFundsIn = GetAverageFundsIn(lst),
            .AverageCashOutToWins = GetAverageCashOuttoWin(lst)
        }
    End Function

    Public Class Averages
        Public Property AverageTurnOverToFundsIn As Double
        Public Property AverageBetSize As Double
        Public Property AverageFundsIn As Double
        Public Property AverageCashOutToWins As Double
        Public ReadOnly Property AverageCashOutToWinsString As String
            Get
                ' Percent format with three decimals turns 0.85 into about "85.000 %". The exact
                ' spacing and symbol depend on the current culture.
                Return Format(AverageCashOutToWins, "p3")
            End Get
        End Property

        Public ReadOnly Property AverageFundsIndec As Double
            Get
                ' Scales by 1/100, the same scaling the record's Dec properties use.
                Return AverageFundsIn / 100
            End Get
        End Property

        Public ReadOnly Property AverageBetsizeDec As Double
            Get
                Return AverageBetSize / 100
            End Get
        End Property
    End Class

#Region "Decimal properties"
    Public ReadOnly Property JackPotsDec As Double
        Get
            Return TotalJackpots / 100
        End Get
    End Property

    Public ReadOnly Property AverageBet As Double
        Get
            ' Turnover per game, scaled by 1/100: 5000 over 20 games gives 2.5. This is Double
            ' division with no zero check, so zero games gives Infinity, or NaN when turnover is
            ' also zero, instead of throwing.
            Return _TotalTurnover / (_TotalGamesPlayed * 100)
        End Get
    End Property

    Public ReadOnly Property TurnOverDec As Double
        Get
            Return _TotalTurnover / 100
        End Get
    End Property

    Public ReadOnly Property FundsInDec As Double
        Get
            Return _TotalFundsIn / 100
        End Get
    End Property

    Public ReadOnly Property FundsOutDec As Double
        Get
            Return _TotalCashOut / 100
        End Get
    End Property

    Public ReadOnly Property WinsDec As Double
        Get
            Return _TotalWins / 100
        End Get
    End Property

    Public ReadOnly Property AverageFundsInPerSession As Double
        Get
            ' Funds-in per funds-in event, scaled by 1/100. A zero FundsInCount gives Infinity or
            ' NaN in the same way as AverageBet.
            Return _TotalFundsIn / (FundsInCount * 100)
        End Get
    End Property

    '''<summary>
    ''' For info only. Lifetime average, not necessarily average over databased date range
    ''' </summary>
    ''' 
    Public ReadOnly Property AverageTurnovertoFundsIn As Double
        Get
            ' Unscaled ratio of turnover to funds-in for this record. Zero funds-in gives Infinity
            ' or NaN rather than 0, unlike GetAverages.
            Return _TotalTurnover / _TotalFundsIn
        End Get
    End Property

    Public ReadOnly Property TicketedFundsInDec As Double
        Get
            Return _TicketedFundsIn / 100
        End Get
    End Property

    Public ReadOnly Property ElectronicFundsInDec As Double
        Get
            Return _ElectronicFundsIn / 100
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Adds another record's money and count totals into this one, so a record can be used as an
    ''' accumulator. The date, parents, machine type and jackpot totals stay as they were.
    ''' </summary>
    Public Sub Add(ByVal fit As FundsInTurnover)
        _TotalFundsIn += fit._TotalFundsIn
        _ElectronicFundsIn += fit._ElectronicFundsIn
        _TicketedFundsIn += fit._TicketedFundsIn
        _TotalWins += fit._TotalWins
        _TotalCashOut += fit._TotalCashOut
        _TotalTurnover += fit._TotalTurnover
        _FundsInCount += fit._FundsInCount
        _TotalGamesPlayed += fit._TotalGamesPlayed
    End Sub

    Public ReadOnly Property SiteName As String
        Get
            ' Without a site parent, the site-derived values fall back to an empty string or 0.
            If _Site_Parent IsNot Nothing Then
                Return _Site_Parent.SiteName
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property VenueId As String
        Get
            If _Site_Parent IsNot Nothing Then
                Return _Site_Parent.VenueId
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property MachineGroup As String
        Get
            If _MachineGroup_Parent IsNot Nothing Then
                Return _MachineGroup_Parent.Name
            End If
            ' Without a group this returns the literal text "MachineGroup", not an empty string.
            Return "MachineGroup"
        End Get
    End Property

    Public ReadOnly Property Site_id As Integer
        Get
            If _Site_Parent IsNot Nothing Then
                Return _Site_Parent.PrimaryKey
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property MachineGroup_ID As Integer
        Get
            If _MachineGroup_Parent IsNot Nothing Then
                Return _MachineGroup_Parent.PrimaryKey
            End If
            Return 0
        End Get
    End Property

#Region "Properties Class"

    ''' <summary>
    ''' Field values are the exact names of the persisted properties, for use with the save methods
    ''' that take property names.
    ''' </summary>
    Public Class lProp
        Inherits SQLLib.PropListBase
        Public TotalFundsIn As String = "TotalFundsIn"
        Public TotalTurnover As String = "TotalTurnover"
        Public FundsInDate As String = "FundsInDate"
        Public MachineType As String = "MachineType"
        Public TotalGamesPlayed As String = "TotalGamesPlayed"
        Public FundsInCount As String = "FundsInCount"
        Public TotalCashOut As String = "TotalCashOut"
        Public TotalWins As String = "TotalWins"
        Public TicketedFundsIn As String = "TicketedFundsIn"
        Public ElectronicFundsIn As String = "ElectronicFundsIn"
        Public MachineGroup_Parent As String = "MachineGroup_Parent"
        Public Site_Parent As String = "Site_Parent"
        Public TotalJackpots As String = "TotalJackpots"
        Public TotalJackpotHits As String = "TotalJackpotHits"
    End Class

    Private Shared _AllProp As lProp

    ''' <summary>
    ''' The field is typed as lProp but only ever holds an allfProp, so the value returned here is
    ''' always the extended list.
    ''' </summary>
    Public Shared ReadOnly Property AllProp As allfProp
        Get

            If _AllProp Is Nothing Then
                _AllProp = New allfProp
            End If
            Return _AllProp
        End Get
    End Property

    ''' <summary>
    ''' Adds the names of the computed and parent-derived display properties, which are not
    ''' persisted, to the column names it inherits.
    ''' </summary>
    Class allfProp
        Inherits lProp
        Public MachineGroup As String = "MachineGroup"
        Public SiteName As String = "SiteName"
        Public ElectronicFundsInDec As String = "ElectronicFundsInDec"
        Public TicketedFundsInDec As String = "TicketedFundsInDec"
        Public AverageTurnovertoFundsIn As String = "AverageTurnovertoFundsIn"
        Public AverageFundsInPerSession As String = "AverageFundsInPerSession"
        Public WinsDec As String = "WinsDec"
        Public FundsOutDec As String = "FundsOutDec"
        Public TurnOverDec As String = "TurnOverDec"
        Public AverageBet As String = "AverageBet"
        Public FundsInDec As String = "FundsInDec"
        Public JackPotsDec As String = "JackPotsDec"
    End Class

#End Region
End Class
End Namespace
