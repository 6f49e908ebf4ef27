' Ties one EGM to one Link at a given Level, stored as a row of EGMLinks. Almost every other
' property is read-only and passes through to one of the two parents with the null-conditional
' operator, so displays can show machine and link details without walking the parents themselves.
' Prop holds one shared lProp with the three stored property names, built on first read.
Imports SQLLib
Imports SQLLib.ErrHandler

Namespace OBJ
Public Class EGMLink
    Inherits SqlObject
    Private Shared _Prop As lProp
    Protected _EGM_Parent As EGM
    Protected _Level As Integer
    Public bFound As Boolean

    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property
    Public Overridable Property Link_Parent As Link
    Public Overridable Property EGM_Parent As EGM
        Get
            Return _EGM_Parent
        End Get
        Set(value As EGM)
            _EGM_Parent = value
        End Set
    End Property
    Public Overridable Property Level As Integer
        Get
            Return _Level
        End Get
        Set(value As Integer)
            _Level = value
        End Set
    End Property
    Public ReadOnly Property EGM_ID As Integer
        Get
            Return _EGM_Parent?.PrimaryKey
        End Get
    End Property
    ''' <summary>
    ''' With no EGM_Parent, these string pass-throughs return Nothing rather than throwing. The link
    ''' ones below behave the same way for a missing Link_Parent.
    ''' </summary>
    Public ReadOnly Property egmElectronicId As String
        Get
            Return EGM_Parent?.egmElectronicId
        End Get
    End Property
    Public ReadOnly Property MachineID As String
        Get
            Return EGM_Parent?.MachineId
        End Get
    End Property
    Public ReadOnly Property LinkName As String
        Get
            Return Link_Parent?.LinkName
        End Get
    End Property
    Public ReadOnly Property LinkSerial As String
        Get
            Return Link_Parent?.LinkSerial
        End Get
    End Property
    Public ReadOnly Property LinkType As String
        Get
            Return Link_Parent?.LinkType
        End Get
    End Property
    ''' <summary>
    ''' The controller values come from the Link's own machine details, not from EGM_Parent.
    ''' </summary>
    Public ReadOnly Property ControlleregmElectronicId As String
        Get
            Return Link_Parent?.egmElectronicId
        End Get
    End Property
    Public ReadOnly Property ControllerMachineID As String
        Get
            Return Link_Parent?.MachineID
        End Get
    End Property
    Public ReadOnly Property ControllerMachineTypeString As String
        Get
            Return Link_Parent?.MachineTypeString
        End Get
    End Property

    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "EGMLinks"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "EgmLink_ID"
        End Get
    End Property
    Public ReadOnly Property SiteName As String
        Get
            Return _EGM_Parent?.SiteName
        End Get
    End Property
    Public ReadOnly Property Site_ID As String
        Get
            Return _EGM_Parent?.Site_ID
        End Get
    End Property
    ''' <summary>
    ''' With no Link_Parent, the getter reaches its end without a Return, so VB yields the Integer
    ''' default 0.
    ''' </summary>
    Public ReadOnly Property LinkJackpotLevel As Integer
        Get
            If Me.Link_Parent IsNot Nothing Then
                Return (Me.Link_Parent.JackpotLevel)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Two hops: this is the key of the EGM that the Link itself belongs to, which differs from
    ''' EGM_ID, the key of this row's own EGM.
    ''' </summary>
    Public ReadOnly Property LinkParentEGM_ID As Integer
        Get
            Return (Me.Link_Parent?.EGM_Parent?.PrimaryKey)
        End Get
    End Property

    ''' <summary>
    ''' Names only the three stored properties; the pass-through properties above have no entry.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public Link_Parent As String = "Link_Parent"
        Public EGM_Parent As String = "EGM_Parent"
        Public Level As String = "Level"
    End Class

End Class
End Namespace
