' Holds one row of the CardMovements table, recording a member's card going in and out at a
' machine, as a SqlObject whose values live in ordinary fields. Saving is handed to the shared
' CardMovementSv instance from Srv. It can save the whole object, one property named by string,
' or, through SetCardOutSave, just the columns a card-out changes. The nested lProp supplies those
' property names, and one shared copy is built the first time Prop is read.
Imports NMPApp
Imports NMPApp.Misc
Imports SQLLib
Imports SQLLib.ErrHandler
Imports SQLLib.GFSQL
Imports DAL.Serv

Namespace OBJ
Public Class CardMovement
    Inherits SqlObject

    Private Shared _Prop As lProp
    Public Property Site_ID As Integer

    Public Property MovementStatus As CardInOutStatus = CardInOutStatus.None
    Public Property MachineId As String = ""
    ''' <summary>
    ''' 1/1/1900 is the "not set" value for both card times, and CardMovementDirect tests against
    ''' the same literal when deciding whether a card has gone out.
    ''' </summary>
    Protected _CardInTime As DateTime = #1/1/1900#
    Protected _MemberId As String
    Protected _MemberName As String
    Protected _CardOutTime As DateTime = #1/1/1900#

    ''' <summary>
    ''' Built on first read and then reused by every instance, so all objects share one set of name
    ''' strings.
    ''' </summary>
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property
    Public Overridable Property CardInTime As DateTime
        Get
            Return _CardInTime
        End Get
        Set(value As DateTime)
            _CardInTime = value
        End Set
    End Property
    Public Overridable Property MemberId As String
        Get
            Return _MemberId
        End Get
        Set(value As String)
            _MemberId = value
        End Set
    End Property
    Public Overridable Property MemberName As String
        Get
            Return _MemberName
        End Get
        Set(value As String)
            _MemberName = value
        End Set
    End Property
    Public Overridable Property CardOutTime As DateTime
        Get
            Return _CardOutTime
        End Get
        Set(value As DateTime)
            _CardOutTime = value
        End Set
    End Property

    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "CardMovements"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "CardMovement_ID"
        End Get
    End Property

    Public Shared ReadOnly Property Srv As CardMovementSv
        Get
            Return CardMovementSv.Inst
        End Get
    End Property
    Public Sub SaveMe()
        Srv.SaveObject(Me)
    End Sub
    ''' <summary>
    ''' Pass a name from Prop, such as Prop.MemberName, so the string matches a real property.
    ''' </summary>
    Public Sub SaveProperty(sprop As String)
        Srv.SaveObjectOneProperty(Me, sprop)
    End Sub
    ''' <summary>
    ''' Sets the card-out time, machine, site and status in memory, then passes only those four
    ''' names to the service. CardInTime, MemberId and MemberName are not in the list given to this
    ''' save.
    ''' </summary>
    Public Sub SetCardOutSave(dtnow As DateTime, machineidout As String, siteid As Integer)
        CardOutTime = dtnow
        MachineId = machineidout
        Site_ID = siteid
        MovementStatus = CardInOutStatus.Card_Out
        Srv.SaveObjectwithProps(Me, New String() {Prop.CardOutTime, Prop.MachineId, Prop.MovementStatus, Prop.Site_ID})
    End Sub

    ''' <summary>
    ''' Each field's value equals the property name it stands for, and SetCardOutSave hands these
    ''' strings to the service as the columns to save, so keep them in step when renaming a
    ''' property.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public CardInTime As String = "CardInTime"
        Public MemberId As String = "MemberId"
        Public MemberName As String = "MemberName"
        Public CardOutTime As String = "CardOutTime"
        Public MachineId As String = "MachineId"
        Public MovementStatus As String = "MovementStatus"
        Public Site_ID As String = "Site_ID"
    End Class

End Class
End Namespace
