' Represents one row of the MemberSessions table as a SqlDirectObject and exposes it through
' IMemberSessionEx. Most properties read and write column values through the base GetValue and
' SetValue, keyed by property name. Two members differ: MemberSession_ID maps to the base
' PrimaryKey, and FundsOut passes the column name Funds_Out explicitly. Derived members compute
' total funds in, net win/loss, card-out state and divided-by-100 values from the stored counters.
' SaveMe passes the object to the shared MemberSessionsDirSv instance that Serv returns.
Imports NMPApp
Imports NMPApp.MemSess
Imports SQLLib

Namespace OBJ
Public Class MemberSessionsDir
    Inherits SqlDirectObject
    Implements IMemberSessionEx

#Region "Property List"

    ''' <summary>
    ''' Creates the single lProp on first access, then returns that same instance on every later
    ''' call.
    ''' </summary>
    Public Shared ReadOnly Property Prop As lProp
        Get
            If IsNothing(_Prop) Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' These strings must match the keys passed to GetValue/SetValue. The Funds_Out field matches
    ''' the literal used inside FundsOut, not that property's name. TimedOutLowCashable is declared
    ''' as an auto-property but still holds its column-name string like the other fields.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase

        Public TempMember_ID As String = "TempMember_ID"
        Public MemberId As String = "MemberId"
        Public CardTimeStart As String = "CardTimeStart"
        Public CardTimeFinish As String = "CardTimeFinish"
        Public Cash_In As String = "Cash_In"
        Public ElectronicFundsIn As String = "ElectronicFundsIn"
        Public TicketedFundsIn As String = "TicketedFundsIn"
        Public Funds_Out As String = "Funds_Out"
        Public Turnover As String = "Turnover"
        Public GameAndSAPWon As String = "GameAndSAPWon"
        Public WinsMeter As String = "WinsMeter"
        Public Games_Played As String = "Games_Played"
        Public EGM_ID As String = "EGM_ID"
        Public CardOutTime As String = "CardOutTime"
        Public LastWatchGroupData_ID As String = "LastWatchGroupData_ID"
        Public FirstWatchGroupData_ID As String = "FirstWatchGroupData_ID"
        Public LastWGDUpdateTime As String = "LastWGDUpdateTime"
        Public MemberName As String = "MemberName"
        Public Property TimedOutLowCashable As String = "TimedOutLowCashable"

        Public LastCashable As String = "LastCashable"

    End Class


#End Region

    Private Shared _Prop As lProp
    ''' <summary>
    ''' This property is not part of IMemberSessionEx, so only code that holds a MemberSessionsDir
    ''' itself can reach it.
    ''' </summary>
    Public Property LastCashable As Long
        Get
            Return GetValue(Nothing, NameOf(LastCashable))
        End Get
        Set(value As Long)
            SetValue(value, NameOf(LastCashable))
        End Set
    End Property

    Public Property TimedOutLowCashable As Boolean Implements IMemberSessionEx.TimedOutLowCashable
        Get
            Return GetValue(Nothing, NameOf(TimedOutLowCashable))
        End Get
        Set(value As Boolean)
            SetValue(value, NameOf(TimedOutLowCashable))
        End Set
    End Property

    Public Property MemberName As String Implements IMemberSessionEx.MemberName
        Get
            Return GetValue(Nothing, NameOf(MemberName))
        End Get
        Set(value As String)
            SetValue(value, NameOf(MemberName))
        End Set
    End Property

    Public Property LastWGDUpdateTime As Date Implements IMemberSessionEx.LastWGDUpdateTime
        Get
            Return GetValue(Nothing, NameOf(LastWGDUpdateTime))
        End Get
        Set(value As Date)
            SetValue(value, NameOf(LastWGDUpdateTime))
        End Set
    End Property

    ''' <summary>
    ''' This column is stored like LastWatchGroupData_ID, but unlike it, it does not implement an
    ''' IMemberSessionEx member.
    ''' </summary>
    Public Property FirstWatchGroupData_ID As Long
        Get
            Return GetValue(Nothing, NameOf(FirstWatchGroupData_ID))
        End Get
        Set(value As Long)
            SetValue(value, NameOf(FirstWatchGroupData_ID))
        End Set
    End Property

    Public Property LastWatchGroupData_ID As Long Implements IMemberSessionEx.LastWatchGroupData_ID
        Get
            Return GetValue(Nothing, NameOf(LastWatchGroupData_ID))
        End Get
        Set(value As Long)
            SetValue(value, NameOf(LastWatchGroupData_ID))
        End Set
    End Property

    Public Property CardOutTime As Date Implements IMemberSessionEx.CardOutTime
        Get
            Return GetValue(Nothing, NameOf(CardOutTime))
        End Get
        Set(value As Date)
            SetValue(value, NameOf(CardOutTime))
        End Set
    End Property

    ''' <summary>
    ''' EGM_ID is an Integer, while the other IDs are Long, so the value returned by GetValue must
    ''' fit the Integer range when converted.
    ''' </summary>
    Public Property EGM_ID As Integer Implements IMemberSessionEx.EGM_ID
        Get
            Return GetValue(Nothing, NameOf(EGM_ID))
        End Get
        Set(value As Integer)
            SetValue(value, NameOf(EGM_ID))
        End Set
    End Property

    Public Overridable Property TempMember_ID As Long Implements IMemberSessionEx.TempMember_ID
        Get
            Return GetValue(Nothing, NameOf(TempMember_ID))
        End Get
        Set(value As Long)
            SetValue(value, NameOf(TempMember_ID))
        End Set
    End Property

    Public Overridable Property MemberId As String Implements IMemberSessionEx.MemberId
        Get
            Return GetValue(Nothing, NameOf(MemberId))
        End Get
        Set(value As String)
            SetValue(value, NameOf(MemberId))
        End Set
    End Property

    Public Overridable Property CardTimeStart As Date Implements IMemberSessionEx.CardTimeStart
        Get
            Return GetValue(Nothing, NameOf(CardTimeStart))
        End Get
        Set(value As Date)
            SetValue(value, NameOf(CardTimeStart))
        End Set
    End Property

    Public Overridable Property CardTimeFinish As Date Implements IMemberSessionEx.CardTimeFinish
        Get
            Return GetValue(Nothing, NameOf(CardTimeFinish))
        End Get
        Set(value As Date)
            SetValue(value, NameOf(CardTimeFinish))
        End Set
    End Property

    Public Overridable Property Cash_In As Long
        Get
            Return GetValue(Nothing, NameOf(Cash_In))
        End Get
        Set(value As Long)
            SetValue(value, NameOf(Cash_In))
        End Set
    End Property

    Public Overridable Property ElectronicFundsIn As Long
        Get
            Return GetValue(Nothing, NameOf(ElectronicFundsIn))
        End Get
        Set(value As Long)
            SetValue(value, NameOf(ElectronicFundsIn))
        End Set
    End Property

    Public Overridable Property TicketedFundsIn As Long
        Get
            Return GetValue(Nothing, NameOf(TicketedFundsIn))
        End Get
        Set(value As Long)
            SetValue(value, NameOf(TicketedFundsIn))
        End Set
    End Property

    ''' <summary>
    ''' The property name FundsOut differs from the column name Funds_Out, so the literal string is
    ''' passed instead. NameOf would yield FundsOut and address a different key.
    ''' </summary>
    Public Overridable Property FundsOut As Long Implements IMemberSessionEx.FundsOut
        Get
            Return GetValue(Nothing, "Funds_Out")
        End Get
        Set(value As Long)
            SetValue(value, "Funds_Out")
        End Set
    End Property

    Public Overridable Property Turnover As Long
        Get
            Return GetValue(Nothing, NameOf(Turnover))
        End Get
        Set(value As Long)
            SetValue(value, NameOf(Turnover))
        End Set
    End Property

    Public Overridable Property GameAndSAPWon As Long
        Get
            Return GetValue(Nothing, NameOf(GameAndSAPWon))
        End Get
        Set(value As Long)
            SetValue(value, NameOf(GameAndSAPWon))
        End Set
    End Property

    Public Overridable Property WinsMeter As Long
        Get
            Return GetValue(Nothing, NameOf(WinsMeter))
        End Get
        Set(value As Long)
            SetValue(value, NameOf(WinsMeter))
        End Set
    End Property

    Public Overridable Property Games_Played As Long
        Get
            Return GetValue(Nothing, NameOf(Games_Played))
        End Get
        Set(value As Long)
            SetValue(value, NameOf(Games_Played))
        End Set
    End Property

    ''' <summary>
    ''' Supplies the SqlDirectObject base with the table name and the key column name for this row
    ''' type.
    ''' </summary>
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "MemberSessions"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "MemberSession_ID"
        End Get
    End Property

    ''' <summary>
    ''' Returns the service's shared Inst rather than creating a service for each object.
    ''' </summary>
    Public Shared ReadOnly Property Serv As DAL.Serv.MemberSessionsDirSv
        Get
            Return DAL.Serv.MemberSessionsDirSv.Inst
        End Get
    End Property

    ''' <summary>
    ''' Hands this object to the shared service's SaveObject; this class writes nothing itself.
    ''' </summary>
    Public Sub SaveMe()
        Serv.SaveObject(Me)
    End Sub

    ''' <summary>
    ''' Floating-point division, so a stored 1234 gives 12.34 as a Single.
    ''' </summary>
    Public ReadOnly Property Cash_InDec As Single
        Get
            Return Cash_In / 100
        End Get
    End Property

    ''' <summary>
    ''' The Double quotient is converted to Long on return, which rounds to the nearest whole number
    ''' with ties going to even. So 1250 gives 12 and 1350 gives 14. The same applies to every
    ''' Long-typed Dec property below.
    ''' </summary>
    Public ReadOnly Property ElectronicFundsInDec As Long
        Get
            Return ElectronicFundsIn / 100
        End Get
    End Property

    Public ReadOnly Property TicketedFundsInDec As Long
        Get
            Return TicketedFundsIn / 100
        End Get
    End Property

    ''' <summary>
    ''' Reads FundsOut, the property backed by the Funds_Out column.
    ''' </summary>
    Public ReadOnly Property Funds_OutDec As Long
        Get
            Return FundsOut / 100
        End Get
    End Property

    Public ReadOnly Property TurnoverDec As Long
        Get
            Return Turnover / 100
        End Get
    End Property

    Public ReadOnly Property GameAndSAPWonDec As Long
        Get
            Return GameAndSAPWon / 100
        End Get
    End Property

    Public ReadOnly Property WinsMeterDec As Long
        Get
            Return WinsMeter / 100
        End Get
    End Property

    ''' <summary>
    ''' This value is not stored through GetValue; it maps to the base PrimaryKey, whose column
    ''' PrimaryKeyName names as MemberSession_ID.
    ''' </summary>
    Public Property MemberSession_ID As Long Implements IMemberSessionEx.MemberSession_ID
        Get
            Return PrimaryKey
        End Get
        Set(value As Long)
            PrimaryKey = value
        End Set
    End Property

    ''' <summary>
    ''' Only a card-out time equal to the sentinel date literal counts as no card-out. Any other
    ''' value counts as a card-out, including the default Date value.
    ''' </summary>
    Public ReadOnly Property HasCardOut As Boolean Implements IMemberSessionEx.HasCardOut
        Get
            Return Me.CardOutTime <> #1/1/1900#
        End Get
    End Property

    ''' <summary>
    ''' This auto-property has its own backing field, so its value is held only on this object and
    ''' never passes through SetValue or the table columns.
    ''' </summary>
    Public Property NetTotalFundsInd As Double Implements IMemberSessionEx.NetTotalFundsInd

    ''' <summary>
    ''' Adds GameAndSAPWon and WinsMeter, then subtracts Turnover. For example, 500 plus 200 minus
    ''' 1000 gives -300.
    ''' </summary>
    Public ReadOnly Property NetWinLoss As Long Implements IMemberSessionEx.NetWinLoss
        Get
            Return Me.GameAndSAPWon + Me.WinsMeter - Me.Turnover
        End Get
    End Property

    ''' <summary>
    ''' Sums the three fund-in columns without subtracting FundsOut. For example, 100 ticketed, 200
    ''' cash and 300 electronic give 600.
    ''' </summary>
    Public ReadOnly Property TotaFundsIn As Long Implements IMemberSessionEx.TotaFundsIn
        Get
            Return Me.TicketedFundsIn + Me.Cash_In + Me.ElectronicFundsIn
        End Get
    End Property

    Public Property FirstUpdateTime As Date Implements IMemberSessionEx.FirstUpdateTime
        Get
            Return #1/1/1900#
        End Get
        Set(value As Date)

        End Set
    End Property
End Class
End Namespace
