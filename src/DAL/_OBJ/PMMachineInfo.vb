' Holds one gaming machine's session meter record, persisted to the PMMachineInfos table through
' SqlObject and the shared PMMachineInfoSv service. Money meters are stored as Long values in
' hundredths, and the Dec properties divide or multiply them by 100. Balances and ratios are
' derived from those stored meters and exposed through ISessionTotals and IFundHolder. Display
' fields such as site, description and member come from the linked EGM and member records, each
' with a fallback when the link is absent. Saves write either the whole object or only the columns
' named through Prop, and a record still marked IsNew is always saved whole.
Imports SQLLib
Imports System.ComponentModel.DataAnnotations
Imports NMPApp

Namespace OBJ

    Public Class PMMachineInfo
        Inherits SqlObject
        Implements ISessionTotals
        Implements IFundHolder

        ''' <summary>
        ''' Each field's value is the text of the property name it mirrors, so callers can pass
        ''' Prop.X to SaveOneProperty or SaveObjectwithprops instead of a literal string.
        ''' </summary>
        Class lProp
            Inherits PropListBase
            Public EGM_Parent As String = "EGM_Parent"
            Public FundsIn As String = "FundsIn"
            Public FundsOut As String = "FundsOut"
            Public GamesPlayed As String = "GamesPlayed"
            Public Status As String = "Status"
            Public Turnover As String = "Turnover"
            Public WinMeter As String = "WinMeter"
            Public Denominations As String = "Denominations"
            Public DValueGauge As String = "DValueGauge"
            Public CValueGauge As String = "CValueGauge"
            Public MeterMessageCount As String = "MeterMessageCount"
            Public LastTurnovers As String = "LastTurnovers"
            Public GameAndSAPWon As String = "GameAndSAPWon"
            Public ResetNo As String = "ResetNo"
            Public ResetCount As String = "ResetCount"
            Public Rating As String = "Rating"
            Public SpecificationId As String = "SpecificationId"
            Public ApprovalDescription As String = "ApprovalDescription"
            Public LastMessageID As String = "LastMessageID"
            Public FundsInFactor As String = "FundsInFactor"
            Public TurnoverFundsInFactor As String = "TurnoverFundsInFactor"
            Public AveBetFactor As String = "AveBetFactor"
            Public CashOutFactor As String = "CashOutFactor"
            Public GamesPlayedFactor As String = "GamesPlayedFactor"
            Public TicketedFundsIn As String = "TicketedFundsIn"
            Public ElectronicFundsIn As String = "ElectronicFundsIn"
            Public MemberData_Parent As String = "MemberData_Parent"
            Public Cashable As String = "Cashable"
            Public TempMemData_Parent As String = "TempMemData_Parent"
            Public Session_ID As String = "Session_ID"
            Public ResetStatus As String = "ResetStatus"
        End Class

        Protected Shared _Prop As lProp

        ''' <summary>
        ''' Lazily builds one shared lProp on first access and returns that same instance on every
        ''' later call.
        ''' </summary>
        Public Shared ReadOnly Property Prop As lProp
            Get
                If _Prop Is Nothing Then _Prop = New lProp
                Return _Prop
            End Get
        End Property


        ''' <summary>
        ''' Starts at ResetStatus.Idle for new objects until a load or caller assigns another state.
        ''' </summary>
        Public Property ResetStatus As ResetStatus = ResetStatus.Idle
        Public Property Session_ID As Long = 0

        Public Overridable Property TempMemData_Parent As TempMemData
        Public Property MemberData_Parent As MemberData

        'This is taken from getmembercashableavailable.  It is the amount that the customer can cash out. (TicketedFundsIn - TicketedFundsOut - Value of Non-Reedemable credits (???)).
        Public Property Cashable As Long

        ''' <summary>
        ''' Held in hundredths and added into AllFundsIn alongside cash and ticketed funds, so every
        ''' ratio based on AllFundsIn includes it.
        ''' </summary>
        Public Property ElectronicFundsIn As Long Implements IWatchGroupData.ElectronicFundsIn
        Public Property TicketedFundsIn As Long Implements IWatchGroupData.TicketedFundsIn

        Public Property GamesPlayedFactor As Double

        Public Property CashOutFactor As Double

        Public Property AveBetFactor As Double

        Public Property FundsInFactor As Double

        Public Property TurnoverFundsInFactor As Double
        Public Property LastMessageID As Long

        Protected _SpecificationId As String = ""

        Public Property SpecificationId() As String
            Get
                Return _SpecificationId
            End Get
            Set(ByVal value As String)
                _SpecificationId = value
            End Set
        End Property

        Public Overridable Property ApprovalDescription As String = ""


        Protected _Rating As Double
        Public Property Rating As Double
            Get
                Return _Rating
            End Get
            Set(ByVal value As Double)
                _Rating = value
            End Set
        End Property

        Protected _ResetCount As Long
        Public Property ResetCount As Long
            Get
                Return _ResetCount
            End Get
            Set(ByVal value As Long)
                _ResetCount = value
            End Set
        End Property

        Protected _ResetNo As Long
        Public Property ResetNo() As Long
            Get
                Return _ResetNo
            End Get
            Set(ByVal value As Long)
                _ResetNo = value
            End Set
        End Property


        Protected _GameAndSAPWon As Long
        Public Property GameAndSAPWon As Long Implements IWatchGroupData.GameAndSAPWon
            Get
                Return _GameAndSAPWon
            End Get
            Set(ByVal value As Long)
                _GameAndSAPWon = value
            End Set
        End Property

        Public Property LastTurnovers As String = ""

        Public Property MeterMessageCount As Long

        Public Property DValueGauge As Long

        Public Property CValueGauge As Long

        Public Property Denominations As String = ""

        ''' <summary>
        ''' Backing store in hundredths shared by WinsMeter and WinsMeterDec, so setting either one
        ''' changes the other.
        ''' </summary>
        Private _WinMeter As Long
        Public Property WinsMeter As Long Implements IWatchGroupData.WinsMeter
            Get
                Return _WinMeter
            End Get
            Set(ByVal value As Long)
                _WinMeter = value
            End Set
        End Property

        ''' <summary>
        ''' Stored in hundredths, and TurnoverDec reads and writes this same field, so 12345 here
        ''' reads as 123.45 there.
        ''' </summary>
        Protected _Turnover As Long = 0
        ''' <summary>
        ''' TurnOver = Total amount Bet for the session.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Turnover As Long Implements IWatchGroupData.Turnover
            Get
                Return _Turnover
            End Get
            Set(ByVal value As Long)
                _Turnover = value
            End Set
        End Property

        Protected _Status As MachineStatus = MachineStatus.Online
        Public Property Status As MachineStatus
            Get
                Return _Status
            End Get
            Set(ByVal value As MachineStatus)
                _Status = value
            End Set
        End Property

        Protected _EGM_Parent As EGM
        Public Overridable Property EGM_Parent As EGM
            Get
                Return _EGM_Parent
            End Get
            Set(ByVal value As EGM)
                _EGM_Parent = value
            End Set
        End Property

        ''' <summary>
        ''' Cash funds in is exposed under this name but backed by _FundsIn, the same field
        ''' FundsinDec, AllFundsIn and FundOutToInProximity read.
        ''' </summary>
        Public Overridable Property Cash_In As Long Implements IWatchGroupData.Cash_In
            Get
                Return _FundsIn
            End Get
            Set(value As Long)
                _FundsIn = value
            End Set
        End Property
        Protected _FundsIn As Long

        Public Overridable Property FundsOut As Long Implements IWatchGroupData.FundsOut
            Get
                Return _FundsOut
            End Get
            Set(value As Long)
                Dim k = PrimaryKey
                _FundsOut = value
            End Set
        End Property
        Protected _FundsOut As Long

        Public Overridable Property GamesPlayed As Long Implements IWatchGroupData.GamesPlayed
            Get
                Return _GamesPlayed
            End Get
            Set(value As Long)
                _GamesPlayed = value
            End Set
        End Property
        Protected _GamesPlayed As Long

        ''' <summary>
        ''' Table name and key column that SqlObject and the service use to address the row.
        ''' </summary>
        Public Overrides ReadOnly Property GetTableName As String
            Get
                Return "PMMachineInfos"
            End Get
        End Property

        Public Overrides ReadOnly Property PrimaryKeyName As String
            Get
                Return "PMMachineInfo_ID"
            End Get
        End Property


        ''' <summary>
        ''' Returns the parent machine's type enum name with underscores turned into spaces, so a
        ''' member named A_B reads "A B", and returns "" when no EGM is linked.
        ''' </summary>
        Public ReadOnly Property MachineTypeString As String
            Get
                If EGM_Parent Is Nothing Then Return ""
                Return EGM_Parent.MachineType.ToString.Replace("_", " ")
            End Get
        End Property

        ''' <summary>
        ''' The parent's MachineId is only converted when IsNumeric accepts it: "12" gives 12, "A7"
        ''' gives 0, and a missing parent also gives 0.
        ''' </summary>
        Public ReadOnly Property MachineId As Integer
            Get
                If _EGM_Parent Is Nothing Then Return 0
                If IsNumeric(_EGM_Parent.MachineId) Then
                    Return CInt(_EGM_Parent.MachineId)
                End If
                Return 0
            End Get
        End Property


        Public ReadOnly Property egmElectronicId As String
            Get
                If EGM_Parent Is Nothing Then Return ""
                Return EGM_Parent.egmElectronicId
            End Get
        End Property

        ''' <summary>
        ''' Divides turnover by all funds in, so 15000 bet on 5000 funds in gives 3.0. The -1
        ''' sentinel returned when AllFundsIn is zero keeps the admin screens from showing a ratio
        ''' that looks real.
        ''' </summary>
        Public ReadOnly Property TurnoverToFundsIn As Double Implements ISessionTotals.TurnoverToFundsIn
            Get
                Dim fi As Long = AllFundsIn
                If fi <> 0 Then
                    Return Turnover / fi
                Else
                    'do not return any number if nothing has been bet (admin facing)
                    'this is used in the admin screens
                    ' so do not return 0 or any number
                    '  Tests would say that any number is suspicious.
                    Return -1
                End If
            End Get
        End Property

        ''' <summary>
        ''' Average bet per game in hundredths, so 5000 over 20 games gives 250. Unlike the funds-in
        ''' ratio, it falls back to 0 rather than -1 when no games are recorded.
        ''' </summary>
        Public ReadOnly Property TurnoverToGP As Double
            Get
                Dim gp As Long = GamesPlayed
                If gp <> 0 Then
                    Return Turnover / gp
                Else
                    Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Same average as TurnoverToGP but in currency units: 50.00 turnover over 20 games gives
        ''' 2.5.
        ''' </summary>
        Public ReadOnly Property TurnoverToGPDec As Double Implements ISessionTotals.TurnoverToGPDec
            Get
                Dim gp As Long = GamesPlayed
                If gp <> 0 Then
                    Return TurnoverDec / gp
                Else
                    Return 0
                End If
            End Get
        End Property


        ''' <summary>
        ''' Net credit left on the machine. For example, cash 5000, tickets 2000, electronic 0,
        ''' turnover 6000, won 3000 and out 1000 gives 7000 - 6000 + 3000 - 1000 = 3000.
        ''' </summary>
        Public ReadOnly Property Balance As Long
            Get
                Return AllFundsIn - Turnover + GameAndSAPWon - FundsOut
            End Get
        End Property

        ''' <summary>
        ''' Converts the computed Balance to currency units, so 3000 becomes 30.0.
        ''' </summary>
        Public ReadOnly Property BalanceDec As Double
            Get
                Return Balance / 100
            End Get
        End Property

        Public ReadOnly Property TotalWins As Long Implements ISessionTotals.TotalWins
            Get
                Return GameAndSAPWon
            End Get
        End Property

        ''' <summary>
        ''' The setter multiplies by 100 and relies on implicit Double-to-Long conversion, which
        ''' rounds to the nearest whole value, so 12.34 is stored as 1234.
        ''' </summary>
        Public Property FundsinDec As Double Implements ISessionTotals.FundsinDec
            Get
                Return _FundsIn / 100
            End Get
            Set(value As Double)
                _FundsIn = value * 100
            End Set
        End Property

        Public Property FundsOutDec As Double Implements ISessionTotals.FundsOutDec, IFundHolder.FundOutDec
            Get
                Return _FundsOut / 100
            End Get
            Set(value As Double)
                _FundsOut = value * 100
            End Set
        End Property

        Public Property TurnoverDec As Double Implements ISessionTotals.TurnoverDec, IFundHolder.TurnoverDec
            Get
                Return _Turnover / 100
            End Get
            Set(value As Double)
                _Turnover = value * 100
            End Set
        End Property


        Public Property GameAndSAPWonDec() As Double Implements ISessionTotals.GameAndSAPWonDec
            Get
                Return _GameAndSAPWon / 100
            End Get
            Set(ByVal value As Double)
                _GameAndSAPWon = value * 100
            End Set
        End Property

        ''' <summary>
        ''' Reads the auto-property backing field of Cashable, which holds the same hundredths
        ''' value.
        ''' </summary>
        Public ReadOnly Property CashableDec As Double
            Get
                Return _Cashable / 100
            End Get
        End Property

        Public Property WinsMeterDec As Double Implements ISessionTotals.WinsMeterDec
            Get
                Return _WinMeter / 100
            End Get
            Set(value As Double)
                _WinMeter = value * 100
            End Set
        End Property

        Public ReadOnly Property TotalWinsDec As Double Implements IFundHolder.TotalWinsDec, ISessionTotals.TotalWinsDec
            Get
                Return _GameAndSAPWon / 100
            End Get
        End Property

        ''' <summary>
        ''' Sums cash, ticketed and electronic funds in. It is the base for Balance and
        ''' TurnoverToFundsIn, while FundOutToInProximity uses cash funds in only.
        ''' </summary>
        Public ReadOnly Property AllFundsIn As Long
            Get
                Return _FundsIn + _TicketedFundsIn + _ElectronicFundsIn
            End Get
        End Property

        Public ReadOnly Property AllFundsInDec As Double Implements IFundHolder.AllFundsInDec, ISessionTotals.AllFundsInDec
            Get
                Return (_FundsIn + _TicketedFundsIn + _ElectronicFundsIn) / 100
            End Get
        End Property

        ''' <summary>
        ''' Relative gap between funds out and cash funds in: in 10000 and out 9500 gives 500 /
        ''' 10000 = 0.05. Any cash-in value of zero or below returns the -1 sentinel instead of
        ''' dividing.
        ''' </summary>
        Public ReadOnly Property FundOutToInProximity As Double Implements ISessionTotals.FundOutToInProximity
            Get
                If _FundsIn > 0 Then
                    Return Math.Abs(_FundsOut - _FundsIn) / _FundsIn
                Else
                    Return -1 'do not return any number if nothing has been bet (admin facing)
                End If
            End Get
        End Property

        ''' <summary>
        ''' The null-conditional operator makes this Nothing rather than "" when no EGM is linked,
        ''' unlike the other EGM-derived properties.
        ''' </summary>
        Public ReadOnly Property SiteName As String
            Get
                Return EGM_Parent?.SiteName
            End Get
        End Property

        Public ReadOnly Property ElectronicFundsInDec As Double
            Get
                Return _ElectronicFundsIn / 100
            End Get
        End Property

        Public ReadOnly Property TicketedFundsInDec As Double
            Get
                Return _TicketedFundsIn / 100
            End Get
        End Property


        ''' <summary>
        ''' Checks the member sources in a fixed order: TempMemData_Parent first, then
        ''' TempMemDataDirect_Parent, then MemberData_Parent. It returns "" only when all three are
        ''' Nothing, and Memberid follows the same order so both values come from one source.
        ''' </summary>
        Public ReadOnly Property MemberName As String
            Get
                If Not TempMemData_Parent Is Nothing Then Return TempMemData_Parent.MemberName
                If Not TempMemDataDirect_Parent Is Nothing Then Return TempMemDataDirect_Parent.MemberName
                If Not _MemberData_Parent Is Nothing Then Return _MemberData_Parent.MemberName
                Return ""
            End Get
        End Property

        Public ReadOnly Property Memberid As String
            Get
                If Not TempMemData_Parent Is Nothing Then Return TempMemData_Parent.MemberId
                If Not TempMemDataDirect_Parent Is Nothing Then Return TempMemDataDirect_Parent.MemberId
                If Not _MemberData_Parent Is Nothing Then Return _MemberData_Parent.MemberId
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' Public field rather than a property, used as the second fallback by MemberName and
        ''' Memberid.
        ''' </summary>
        Public TempMemDataDirect_Parent As TempMemDataDirect

        ''' <summary>
        ''' Every instance shares the single service instance exposed by PMMachineInfoSv.Inst for
        ''' all of its saves.
        ''' </summary>
        Protected _serv As Serv.PMMachineInfoSv = Serv.PMMachineInfoSv.Inst

        Public ReadOnly Property Description As String
            Get
                If _EGM_Parent IsNot Nothing Then
                    Return _EGM_Parent.Description
                End If
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' Reads the linked EGM's primary key, or 0 (Nothing for Integer) when there is no parent.
        ''' Assignments to this property are discarded, so the link can only change through
        ''' EGM_Parent.
        ''' </summary>
        Public Property EGM_ID As Integer
            Get
                If Not EGM_Parent Is Nothing Then Return EGM_Parent.PrimaryKey
                Return Nothing
            End Get
            Set(value As Integer)
            End Set
        End Property

        Public Sub Saveme()
            _serv.SaveObject(Me)
        End Sub


        ''' <summary>
        ''' A record marked IsNew must be written in full first, so a single-column update is only
        ''' issued for rows that already exist. Prop supplies the column names, for example
        ''' Prop.MemberData_Parent.
        ''' </summary>
        Public Sub SaveOneProperty(ByVal sprop As String)
            If IsNew Then
                _serv.SaveObject(Me)
            Else
                _serv.SaveObjectOneProperty(Me, sprop)
            End If
        End Sub

        ''' <summary>
        ''' Same IsNew rule as SaveOneProperty but for a list of columns. SaveObjectParams below
        ''' does the same for names passed inline.
        ''' </summary>
        Public Sub SaveObjectwithprops(ByVal lst As IEnumerable(Of String))
            If IsNew Then
                _serv.SaveObject(Me)
            Else
                _serv.SaveObjectWithPropertyList(Me, lst)
            End If
        End Sub

        Public Sub SaveObjectParams(ParamArray props() As String)
            If IsNew Then
                _serv.SaveObject(Me)
            Else
                _serv.SaveObjectWithPropertyList(Me, props)
            End If
        End Sub

        ''' <summary>
        ''' Absolute gap between the computed balance and the cashable amount, so a balance of 30.00
        ''' against a cashable amount of 28.50 gives 1.5.
        ''' </summary>
        Public ReadOnly Property BalanceDiff As Double
            Get
                Return Math.Abs(BalanceDec - CashableDec)
            End Get
        End Property

        ''' <summary>
        ''' Always returns 0, because this class holds no matched-ticket total.
        ''' </summary>
        Public ReadOnly Property MatchedTicketsOutDec As Double Implements ISessionTotals.MatchedTicketsOutDec
            Get
                Return 0
            End Get
        End Property


        ''' <summary>
        ''' Keeps the member link only when md.NotifyType is CreditsFunds and clears it for any
        ''' other notification type, then persists just that column. md must not be Nothing, because
        ''' its NotifyType is read before anything else.
        ''' </summary>
        Public Sub SetPmMemberParentsave(ByVal md As MemberData)
            If md.NotifyType = NotifyTypes.CreditsFunds Then
                MemberData_Parent = md
            Else
                MemberData_Parent = Nothing
            End If
            SaveOneProperty(Prop.MemberData_Parent)
        End Sub


    End Class

End Namespace
