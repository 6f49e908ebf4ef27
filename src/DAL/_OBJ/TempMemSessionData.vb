' Describes one row of the TempMemSessionDatas table: a set of Long meter counters, an update
' time, a watch-group id and a link to its parent TempMemberSession. Column names are exposed as
' strings through the shared Prop instance, so callers can name a field without typing a literal.
' The SqlObject overrides at the bottom tell the base class which table and key column this row
' maps to.
Namespace OBJ
Public Class TempMemSessionData
    Inherits SQLLib.SqlObject

#Region "Properties"

    ''' <summary>
    ''' Prop creates this instance on first read rather than when the type loads, and every later
    ''' read returns the same instance.
    ''' </summary>
    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property
    ''' <summary>
    ''' Each field holds a string equal to its own name, so Prop.Cash_In yields "Cash_In". The names
    ''' match the outer class's property names and serve wherever a column or property must be
    ''' passed by name.
    ''' </summary>
    Public Class lProp
        Inherits SQLLib.PropListBase
        Public TempMemberSession_Parent As String = "TempMemberSession_Parent"
        Public Cash_In As String = "Cash_In"
        Public ElectronicFundsIn As String = "ElectronicFundsIn"
        Public TicketedFundsIn As String = "TicketedFundsIn"
        Public Funds_Out As String = "Funds_Out"
        Public Turnover As String = "Turnover"
        Public GameAndSAPWon As String = "GameAndSAPWon"
        Public WinsMeter As String = "WinsMeter"
        Public Games_Played As String = "Games_Played"
        Public WatchGroupData_ID As String = "WatchGroupData_ID"
        Public UpdateTime As String = "UpdateTime"
    End Class

#End Region

#Region "class Propreties"
#End Region

    Public Property UpdateTime As Date
    Public Property WatchGroupData_ID As Long

    ''' <summary>
    ''' Like the counter properties, this is Overridable so a derived type can replace its getter
    ''' and setter. It holds an object reference, not the parent's key.
    ''' </summary>
    Public Overridable Property TempMemberSession_Parent As TempMemberSession

    ''' <summary>
    ''' These backing fields are protected, so a subclass can change a counter directly without
    ''' going through its overridable setter.
    ''' </summary>
    Protected _Cash_In As Long
    Protected _ElectronicFundsIn As Long
    Protected _TicketedFundsIn As Long
    Protected _Funds_Out As Long
    Protected _Turnover As Long
    Protected _GameAndSAPWon As Long
    Protected _WinsMeter As Long
    Protected _Games_Played As Long

    Public Overridable Property Cash_In() As Long
        Get
            Return _Cash_In
        End Get
        Set(value As Long)
            _Cash_In = value
        End Set
    End Property
    Public Overridable Property ElectronicFundsIn() As Long
        Get
            Return _ElectronicFundsIn
        End Get
        Set(value As Long)
            _ElectronicFundsIn = value
        End Set
    End Property
    Public Overridable Property TicketedFundsIn() As Long
        Get
            Return _TicketedFundsIn
        End Get
        Set(value As Long)
            _TicketedFundsIn = value
        End Set
    End Property
    Public Overridable Property Funds_Out() As Long
        Get
            Return _Funds_Out
        End Get
        Set(value As Long)
            _Funds_Out = value
        End Set
    End Property
    Public Overridable Property Turnover() As Long
        Get
            Return _Turnover
        End Get
        Set(value As Long)
            _Turnover = value
        End Set
    End Property
    Public Overridable Property GameAndSAPWon() As Long
        Get
            Return _GameAndSAPWon
        End Get
        Set(value As Long)
            _GameAndSAPWon = value
        End Set
    End Property
    Public Overridable Property WinsMeter() As Long
        Get
            Return _WinsMeter
        End Get
        Set(value As Long)
            _WinsMeter = value
        End Set
    End Property
    Public Overridable Property Games_Played() As Long
        Get
            Return _Games_Played
        End Get
        Set(value As Long)
            _Games_Played = value
        End Set
    End Property

    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "TempMemSessionDatas"
        End Get
    End Property

    ''' <summary>
    ''' This key column differs from every name in lProp, so it cannot be reached through Prop.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "MemSessionData_ID"
        End Get
    End Property


End Class
End Namespace
