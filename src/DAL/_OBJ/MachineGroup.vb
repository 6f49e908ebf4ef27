' Represents a named group of machines of one MachineType, which may be tied to a Site and flagged
' as the default, stored as a row of the MachineGroups table. GroupName and the INameObject Name
' read and write the same field, so either one can be used for display or editing. The site-based
' properties fall back to empty text or zero when no Site_Parent is set. CompareTo sorts groups by
' name in reverse order.
Imports DevReportSettings
Imports NMPApp
Imports SQLLib
Imports CR
namespace OBJ
Public Class MachineGroup
    Inherits SqlObject
    Implements INameObject
    Implements IComparable

    #Region "     Properties     "

    ''' <summary>
    ''' Each field holds a property's name as text; NameProperty returns GroupName from here.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase

        Public GroupName As String = "GroupName"
        Public MachineType As String = "MachineType"

        Public IsDefault As String = "IsDefault"
        Public Site_Parent As String = "Site_Parent"

    End Class

    ''' <summary>
    ''' Created on first access and reused for every later call.
    ''' </summary>
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    Private Shared _Prop As lProp

    Public Property Site_Parent As Site

    Public Property IsDefault as Boolean = false


    #End Region

    #Region " ctor. "

    Sub New()

    End Sub

    #End Region

    #Region " ForeignKeyObject "
    #End Region

    #Region " ForeignKeyField "
    #End Region
    ''' <summary>
    ''' Starts as empty text rather than Nothing, so a new group's Name and GroupName read as "".
    ''' </summary>
    Protected _GroupName as String = ""
    Protected _MachineType As MachineTypes
    Public Property GroupName As String
        Get
            Return Me._GroupName
        End Get
        Set(ByVal Value As String)
            Me._GroupName = Value
        End Set
    End Property

    ''' <summary>
    ''' Shares _GroupName with GroupName, so setting either one changes both.
    ''' </summary>
    Public overridable Property Name As String Implements CR.INameObject.Name
        Get
            Return Me._GroupName
        End Get
        Set(ByVal Value As String)
            Me._GroupName = Value
        End Set
    End Property

    Public overridable Property MachineType As MachineTypes
        Get
            Return Me._MachineType
        End Get
        Set(ByVal Value As MachineTypes)
            Me._MachineType = Value
        End Set
    End Property

    #Region "   ---------     Method region     -------------   "

    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "MachineGroups"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "MachineGroup_ID"
        End Get
    End Property

    Public ReadOnly Property NameProperty As String Implements CR.INameObject.NameProperty
        Get
            Return Prop.GroupName
        End Get
    End Property

    Public ReadOnly Property Caption As String Implements CR.INameObject.Caption
        Get
            Return "Machine Group"
        End Get
    End Property

    ''' <summary>
    ''' Returns 1 when the other group's name is greater, which gives reverse name order. With this
    ''' group named "B" and the other named "A", the result is -1, so B sorts before A. Anything
    ''' that is not a MachineGroup, including Nothing, compares as 1.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        Dim mg = TryCast(obj, MachineGroup)
        if mg IsNot Nothing Then
            if mg.Name > me.Name then
                return 1
            Elseif mg.Name = me.Name
                return 0
            else
                return -1
            End if
        End if
        return 1
    End Function


    Public ReadOnly Property SiteName As String
        get
            if Site_Parent isNot nothing then return Site_Parent.SiteName else return ""
        End get
    End Property
    ''' <summary>
    ''' With no Site_Parent this returns 0 instead of failing, so callers see 0 when the group has
    ''' no site.
    ''' </summary>
    Public ReadOnly Property Site_ID As Integer
        get
            if Site_Parent IsNot Nothing then Return Site_Parent.PrimaryKey else return 0
        End get
    End Property

    Public ReadOnly Property VenueID As String
        get
            if Site_Parent isNot nothing then return Site_Parent.VenueId else return ""
        End get

    End Property



    #End Region


End Class
End Namespace
