' Holds one member card session on an EGM as a persisted SqlObject row: card start, finish and
' card-out times, watch-group data IDs, and money and game meters. The Dec properties divide the
' money meters by 100 for display, while NetWinLoss and TotaFundsIn combine the raw meters. Prop
' lists the property names, which serve as column names.
Imports DAL.OBJ
Namespace OBJ
Public Class MemberSession
    Inherits SQLLib.SqlObject

    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp()
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Each field holds its property's name, so a column can be named without a literal string.
    ''' </summary>
    Public Class lProp
        Inherits SQLLib.PropListBase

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
    End Class

    Private _FirstWatchGroupData_ID As Long
    Property FirstWatchGroupData_ID As Long
        Get
            Return _FirstWatchGroupData_ID
        End Get
        Set(value As Long)
            _FirstWatchGroupData_ID = value
        End Set
    End Property
    Private _LastWatchGroupData_ID As Long
    Property LastWatchGroupData_ID As Long
        Get
            Return _LastWatchGroupData_ID
        End Get
        Set(value As Long)
            _LastWatchGroupData_ID = value
        End Set
    End Property
    ''' <summary>
    ''' 1/1/1900 means no card-out has been recorded, and HasCardOut tests for exactly that value;
    ''' the card start and finish times use the same default.
    ''' </summary>
    Property CardOutTime As Date = #1/1/1900#
    Private _EGM_ID As Integer
    Property EGM_ID As Integer
        Get
            Return _EGM_ID
        End Get
        Set(value As Integer)
            _EGM_ID = value
        End Set
    End Property
    Private _TempMember_ID As Long
    Public Overridable Property TempMember_ID As Long
        Get
            Return _TempMember_ID
        End Get
        Set(ByVal value As Long)
            _TempMember_ID = value
        End Set
    End Property
    Private _MemberId As String
    Public Overridable Property MemberId As String
        Get
            Return _MemberId
        End Get
        Set(ByVal value As String)
            _MemberId = value
        End Set
    End Property
    Public Overridable Property CardTimeStart As Date = #1/1/1900#
    Public Overridable Property CardTimeFinish As Date = #1/1/1900#
    ''' <summary>
    ''' This and the following money meters are stored scaled by 100, as the Dec properties show.
    ''' </summary>
    Private _Cash_In As Long
    Public Overridable Property Cash_In As Long
        Get
            Return _Cash_In
        End Get
        Set(ByVal value As Long)
            _Cash_In = value
        End Set
    End Property
    Private _ElectronicFundsIn As Long
    Public Overridable Property ElectronicFundsIn As Long
        Get
            Return _ElectronicFundsIn
        End Get
        Set(ByVal value As Long)
            _ElectronicFundsIn = value
        End Set
    End Property
    Private _TicketedFundsIn As Long
    Public Overridable Property TicketedFundsIn As Long
        Get
            Return _TicketedFundsIn
        End Get
        Set(ByVal value As Long)
            _TicketedFundsIn = value
        End Set
    End Property
    Private _Funds_Out As Long
    Public Overridable Property Funds_Out As Long
        Get
            Return _Funds_Out
        End Get
        Set(ByVal value As Long)
            _Funds_Out = value
        End Set
    End Property
    Private _Turnover As Long
    Public Overridable Property Turnover As Long
        Get
            Return _Turnover
        End Get
        Set(ByVal value As Long)
            _Turnover = value
        End Set
    End Property
    Private _GameAndSAPWon As Long
    Public Overridable Property GameAndSAPWon As Long
        Get
            Return _GameAndSAPWon
        End Get
        Set(ByVal value As Long)
            _GameAndSAPWon = value
        End Set
    End Property
    Private _WinsMeter As Long
    Public Overridable Property WinsMeter As Long
        Get
            Return _WinsMeter
        End Get
        Set(ByVal value As Long)
            _WinsMeter = value
        End Set
    End Property
    Private _Games_Played As Long
    Public Overridable Property Games_Played As Long
        Get
            Return _Games_Played
        End Get
        Set(ByVal value As Long)
            _Games_Played = value
        End Set
    End Property
    ''' <summary>
    ''' Table and key column names handed to the SqlObject base for this row.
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
    ''' The shared service instance that SaveMe passes this object to.
    ''' </summary>
    Public Shared ReadOnly Property Serv As DAL.Serv.MemberSessionSv
        Get
            Return DAL.Serv.MemberSessionSv.Inst
        End Get
    End Property


    Public Sub SaveMe()
        Serv.SaveObject(Me)
    End Sub

    ''' <summary>
    ''' Only this property returns Single. The other Dec properties return Long, so their Double
    ''' quotient is rounded to a whole number with ties to even: 12345 gives 123.45 here but 123 in
    ''' TurnoverDec, and 12350 gives 124 there.
    ''' </summary>
    Public ReadOnly Property Cash_InDec As Single
        Get
            Return Cash_In / 100
        End Get
    End Property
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
    Public ReadOnly Property Funds_OutDec As Long
        Get
            Return Funds_Out / 100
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
    ''' Compares against the same 1/1/1900 default that CardOutTime starts with, so any other time
    ''' counts as a card-out.
    ''' </summary>
    Public ReadOnly Property HasCardOut As Boolean
        Get
            Return Me.CardOutTime <> New DateTime(1900, 1, 1)
        End Get

    End Property

    ''' <summary>
    ''' Stored as given, not derived from the meters in this class.
    ''' </summary>
    Private _NetTotalFundsInd As Double
    Property NetTotalFundsInd As Double
        Get
            Return _NetTotalFundsInd
        End Get
        Set(value As Double)
            _NetTotalFundsInd = value
        End Set
    End Property


    ''' <summary>
    ''' Both win meters minus turnover, unscaled: GameAndSAPWon 500, WinsMeter 200 and Turnover 1000
    ''' give -300.
    ''' </summary>
    Public ReadOnly Property NetWinLoss As Long
        Get
            Return GameAndSAPWon + WinsMeter - Turnover
        End Get
    End Property

    ''' <summary>
    ''' Sum of ticketed, cash and electronic funds in, unscaled; Funds_Out takes no part in it.
    ''' </summary>
    Public ReadOnly Property TotaFundsIn As Long
        Get
            Return TicketedFundsIn + Cash_In + ElectronicFundsIn
        End Get
    End Property

End Class
End Namespace
