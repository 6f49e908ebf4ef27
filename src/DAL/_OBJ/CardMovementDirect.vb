' Stores a row of the same CardMovements table as CardMovement, but as a SqlDirectObject whose
' properties read and write through the base GetValue and SetValue calls, keyed by column name. It
' also works out how long a member has been on a machine. TimeatMachine measures one visit, ending
' at the card-out time or at a supplied "now", and AddToTime chains visits into one session when
' the gap before this visit is short enough. The display properties turn the status and both times
' into strings, and show the 1/1/1900 unset time as empty.
Imports NMPApp
Imports NMPApp.Misc
Imports SQLLib
Imports SQLLib.ErrHandler
Imports SQLLib.GFSQL
Imports DAL.Serv
Namespace OBJ
Public Class CardMovementDirect
    Inherits SqlDirectObject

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
    ''' CInt turns a Nothing from GetValue into 0.
    ''' </summary>
    Public Property Zone_ID_In As Integer
        Get
            Return CInt(GetValue(Nothing, "Zone_ID_In"))
        End Get
        Set(value As Integer)
            MyBase.SetValue(value, "Zone_ID_In")
        End Set
    End Property
    Public Property MovementStatus As CardInOutStatus
        Get
            Return CType(GetValue(CardInOutStatus.None, "MovementStatus"), CardInOutStatus)
        End Get
        Set(value As CardInOutStatus)
            MyBase.SetValue(value, "MovementStatus")
        End Set
    End Property
    Public Property MachineId As String
        Get
            Return CStr(GetValue(Nothing, "MachineId"))
        End Get
        Set(value As String)
            MyBase.SetValue(value, "MachineId")
        End Set
    End Property
    ''' <summary>
    ''' CDate turns a Nothing from GetValue into DateTime.MinValue, and only the exact 1/1/1900
    ''' value counts as unset below.
    ''' </summary>
    Public Overridable Property CardInTime() As DateTime
        Get
            Return CDate(GetValue(Nothing, "CardInTime"))
        End Get
        Set(value As DateTime)
            MyBase.SetValue(value, "CardInTime")
        End Set
    End Property
    Public Overridable Property MemberId As String
        Get
            Return CStr(GetValue(Nothing, "MemberId"))
        End Get
        Set(value As String)
            MyBase.SetValue(value, "MemberId")
        End Set
    End Property
    Public Overridable Property MemberName As String
        Get
            Return CStr(GetValue(Nothing, "MemberName"))
        End Get
        Set(value As String)
            MyBase.SetValue(value, "MemberName")
        End Set
    End Property
    Public Overridable Property CardOutTime() As DateTime
        Get
            Return CDate(GetValue(Nothing, "CardOutTime"))
        End Get
        Set(value As DateTime)
            MyBase.SetValue(value, "CardOutTime")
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

    Public Shared ReadOnly Property Srv As CardMovementDirectSv
        Get
            Return CardMovementDirectSv.Inst
        End Get
    End Property
    Public Sub SaveMe()
        Srv.SaveObject(Me)
    End Sub
    Public Sub SaveProperty(sprop As String)
        Srv.SaveObjectOneProperty(Me, sprop)
    End Sub

    ''' <summary>
    ''' prev is the previous visit, and ts is the running session total, updated ByRef and also
    ''' returned. With no prev, ts becomes this visit alone. If prev has no card-out time
    ''' (1/1/1900), ts comes back untouched. Otherwise the gap runs from prev's card-out to this
    ''' card-in.
    ''' </summary>
    Function AddToTime(ByVal prev As CardMovementDirect, ByRef ts As TimeSpan, minutebreak As Integer, dtnow As Date) As TimeSpan
        If prev Is Nothing Then
            ts = TimeatMachine(dtnow)
        Else
            If prev.CardOutTime <> #1/1/1900# Then
                Dim nm As TimeSpan = Me.CardInTime.Subtract(prev.CardOutTime)
                ' Example with minutebreak 5, ts at 30 minutes and this visit running 10:04 to
                ' 10:20. If prev went out at 10:00, the gap is 4 minutes and ts becomes 46. If
                ' prev went out at 09:50, the gap is 14 minutes, so 16 is returned while ts stays
                ' 30, and callers must use the return value.
                If nm.TotalMinutes > minutebreak Then
                    Return Me.TimeatMachine(dtnow)
                Else
                    ts += Me.TimeatMachine(dtnow)
                End If
            End If
        End If

        Return ts

    End Function
    ''' <summary>
    ''' A closed visit gives out minus in. An open one gives dtnow minus in, so in at 09:00 with
    ''' dtnow 09:45 gives 45 minutes.
    ''' </summary>
    Function TimeatMachine(ByVal dtnow As DateTime) As TimeSpan
        If Me.CardOutTime <> #1/1/1900# Then
            Return Me.CardOutTime.Subtract(Me.CardInTime)
        End If
        Return dtnow.Subtract(Me.CardInTime)
    End Function

    ReadOnly Property LastMachine As String
        Get
            Return Me.MachineId
        End Get
    End Property


    ''' <summary>
    ''' The enum name with underscores turned into spaces, so Card_Out shows as "Card Out".
    ''' </summary>
    Public ReadOnly Property MovementStatusString() As String
        Get
            Return MovementStatus.ToString.Replace("_", " ")
        End Get
    End Property
    ''' <summary>
    ''' Day first, 24-hour clock with seconds; the unset 1/1/1900 value shows as an empty string
    ''' rather than a formatted date.
    ''' </summary>
    Public ReadOnly Property CardInTimeString() As String
        Get
            If Me.CardInTime = #1/1/1900# Then
                Return ""
            End If
            Return Format(Me.CardInTime, "dd/MM/yyyy HH:mm:ss")
        End Get
    End Property
    Public ReadOnly Property CardOutTimeString() As String
        Get
            If Me.CardOutTime = #1/1/1900# Then
                Return ""
            End If
            Return Format(Me.CardOutTime, "dd/MM/yyyy HH:mm:ss")
        End Get
    End Property

    ''' <summary>
    ''' Same names as CardMovement.lProp, except that Zone_ID_In stands where Site_ID is there.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public CardInTime As String = "CardInTime"
        Public MemberId As String = "MemberId"
        Public MemberName As String = "MemberName"
        Public CardOutTime As String = "CardOutTime"
        Public MachineId As String = "MachineId"
        Public MovementStatus As String = "MovementStatus"
        Public Zone_ID_In As String = "Zone_ID_In"
    End Class

End Class
End Namespace
