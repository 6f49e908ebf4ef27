' Records that a child EGM belongs to a jackpot level, and through it to the EGM that owns that
' level, as a persisted SqlObject row. Its read-only properties flatten both parents into IDs and
' names and give Nothing or 0 when a parent is unset, and instances sort by the child's electronic
' ID. SetFoundSave marks the row as found and writes only that column.
Imports DAL.OBJ
Namespace OBJ
Public Class JCLinkMachine
    Inherits SQLLib.SqlObject
    Implements IComparable(Of JCLinkMachine)

    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp()
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Each field holds its property's name, so SaveProperty can be called without a literal
    ''' string.
    ''' </summary>
    Public Class lProp
        Inherits SQLLib.PropListBase
        Public EGM_Parent As String = "EGM_Parent"
        Public EGMJackpotLevel_Parent As String = "EGMJackpotLevel_Parent"
        Public LinkFound As String = "LinkFound"
    End Class

    Private _LinkFound As Boolean
    Property LinkFound As Boolean
        Get
            Return _LinkFound
        End Get
        Set(value As Boolean)
            _LinkFound = value
        End Set
    End Property

    Protected _EGM_Parent As EGM
    Public Overridable Property EGM_Parent() As EGM
        Get
            Return Me._EGM_Parent
        End Get
        Set(value As EGM)
            _EGM_Parent = value
        End Set
    End Property


    Protected _EGMJackpotLevel_Parent As EGMJackpotLevel
    Public Overridable Property EGMJackpotLevel_Parent() As EGMJackpotLevel
        Get
            Return Me._EGMJackpotLevel_Parent
        End Get
        Set(value As EGMJackpotLevel)
            _EGMJackpotLevel_Parent = value
        End Set
    End Property


    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "JCLinkMachines"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "JCLinkMachine_ID"
        End Get
    End Property

    Public Shared ReadOnly Property Serv As DAL.Serv.JCLinkMachineSv
        Get
            Return DAL.Serv.JCLinkMachineSv.Inst
        End Get
    End Property


    Public Sub SaveMe()
        Serv.SaveObject(Me)
    End Sub
    Public Sub SaveProperty(sprop As String)
        Serv.SaveObjectOneProperty(Me, sprop)
    End Sub

    ''' <summary>
    ''' Orders by ChildGMID using VB string comparison, in which Nothing counts as an empty string,
    ''' so rows without a child EGM sort first and compare equal to each other.
    ''' </summary>
    Public Function CompareTo(other As JCLinkMachine) As Integer Implements IComparable(Of JCLinkMachine).CompareTo
        If Me.ChildGMID > other.ChildGMID Then
            Return 1
        ElseIf Me.ChildGMID = other.ChildGMID Then
            Return 0
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' A missing parent gives Nothing, which converts to 0 for the Integer result;
    ''' EGMJackpotLevel_ID works the same way.
    ''' </summary>
    Public ReadOnly Property EGM_ID As Integer
        Get
            Return _EGM_Parent?.PrimaryKey
        End Get
    End Property
    Public ReadOnly Property EGMJackpotLevel_ID As Integer
        Get
            Return _EGMJackpotLevel_Parent?.PrimaryKey
        End Get
    End Property


    Public ReadOnly Property ChildGMID As String
        Get
            Return _EGM_Parent?.egmElectronicId
        End Get
    End Property

    Public ReadOnly Property JackpotLevel As Integer
        Get
            ' Level number 0 when no jackpot level is set.
            Return If(_EGMJackpotLevel_Parent?.JackpotLevel, 0)
        End Get
    End Property

    ''' <summary>
    ''' The EGM that owns the jackpot level, as opposed to the child EGM held in EGM_Parent.
    ''' </summary>
    Public ReadOnly Property ControllerEGM_ID As Integer
        Get
            Return _EGMJackpotLevel_Parent?.EGM_Parent?.PrimaryKey
        End Get

    End Property

    Public ReadOnly Property ChildMachineId As String
        Get
            Return _EGM_Parent?.MachineId
        End Get
    End Property

    Public ReadOnly Property ChildMachineTypeString As String
        Get
            Return _EGM_Parent?.MachineTypeString
        End Get
    End Property

    ''' <summary>
    ''' Sets the flag and saves only the LinkFound column, leaving the other columns as they are in
    ''' storage.
    ''' </summary>
    Public Sub SetFoundSave()

        Me.LinkFound = True
        Me.SaveProperty(JCLinkMachine.Prop.LinkFound)
    End Sub

End Class
End Namespace
