' Represents one row of the MemSessionDatas table as a SqlDirectObject. Its typed properties read
' and write column values through the base GetValue and SetValue, keyed by each property's own
' name. The nested lProp lists the same column names as strings and is reached through the shared
' Prop. The Dec properties divide the stored Long counters by 100, and SaveMe passes the object to
' the shared MemSessionDataDirSv instance that Serv returns.
Imports SQLLib

Namespace OBJ
Public Class MemSessionDataDir
    Inherits SqlDirectObject

#Region "Property List"
    ''' <summary>
    ''' Creates the single lProp on first access, then returns that same instance on every later
    ''' call, for all MemSessionDataDir objects.
    ''' </summary>
    Public Shared ReadOnly Property Prop As lProp
        Get
            If IsNothing(_Prop) Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Each field's value equals the property name that the properties below pass as the
    ''' GetValue/SetValue key. If a property is renamed without changing the matching string here,
    ''' the two no longer agree.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase

        Public MemberSession_ID As String = "MemberSession_ID"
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

    Private Shared _Prop As lProp
    ''' <summary>
    ''' Here this is an ordinary column, since PrimaryKeyName is MemSessionData_ID. MemberSession_ID
    ''' is the same name that MemberSessionsDir uses as its primary key column.
    ''' </summary>
    Public Overridable Property MemberSession_ID As Long
        Get
            ' NameOf yields the property's own name as a string, so the column key follows the
            ' property if it is renamed.
            Return GetValue(Nothing, NameOf(MemberSession_ID))
        End Get
        Set(value As Long)
            SetValue(value, NameOf(MemberSession_ID))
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

    Public Overridable Property Funds_Out As Long
        Get
            Return GetValue(Nothing, NameOf(Funds_Out))
        End Get
        Set(value As Long)
            SetValue(value, NameOf(Funds_Out))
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

    Public Overridable Property WatchGroupData_ID As Long
        Get
            Return GetValue(Nothing, NameOf(WatchGroupData_ID))
        End Get
        Set(value As Long)
            SetValue(value, NameOf(WatchGroupData_ID))
        End Set
    End Property

    ''' <summary>
    ''' Unlike the Long counters above, this column is read back as a Date, so the value returned by
    ''' GetValue is converted to Date.
    ''' </summary>
    Public Overridable Property UpdateTime As Date
        Get
            Return GetValue(Nothing, NameOf(UpdateTime))
        End Get
        Set(value As Date)
            SetValue(value, NameOf(UpdateTime))
        End Set
    End Property

    ''' <summary>
    ''' In VB, / always divides in floating point, so a stored 1234 gives 12.34, which is then
    ''' narrowed to Single.
    ''' </summary>
    Public ReadOnly Property Cash_InDec As Single
        Get
            Return Cash_In / 100
        End Get
    End Property

    ''' <summary>
    ''' Uses the same division by 100 as Cash_InDec, so a stored 250 gives 2.5.
    ''' </summary>
    Public ReadOnly Property ElectronicFundsInDec As Single
        Get
            Return ElectronicFundsIn / 100
        End Get
    End Property

    Public ReadOnly Property TicketedFundsInDec As Single
        Get
            Return TicketedFundsIn / 100
        End Get
    End Property

    Public ReadOnly Property Funds_OutDec As Single
        Get
            Return Funds_Out / 100
        End Get
    End Property

    Public ReadOnly Property TurnoverDec As Single
        Get
            Return Turnover / 100
        End Get
    End Property

    Public ReadOnly Property GameAndSAPWonDec As Single
        Get
            Return GameAndSAPWon / 100
        End Get
    End Property

    Public ReadOnly Property WinsMeterDec As Single
        Get
            Return WinsMeter / 100
        End Get
    End Property

    ''' <summary>
    ''' Supplies the SqlDirectObject base with the table name and the key column name for this row
    ''' type.
    ''' </summary>
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "MemSessionDatas"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "MemSessionData_ID"
        End Get
    End Property

    ''' <summary>
    ''' Returns the service's shared Inst rather than creating a service for each object.
    ''' </summary>
    Public Shared ReadOnly Property Serv As DAL.Serv.MemSessionDataDirSv
        Get
            Return DAL.Serv.MemSessionDataDirSv.Inst
        End Get
    End Property

    ''' <summary>
    ''' Hands this object to the shared service's SaveObject; this class writes nothing itself.
    ''' </summary>
    Public Sub SaveMe()
        Serv.SaveObject(Me)
    End Sub
End Class
End Namespace
