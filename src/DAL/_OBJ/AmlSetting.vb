' Holds one AML configuration record, stored under the table name AMLSettings, with weighting,
' threshold and limiting-constant values that start at built-in defaults. It is tied to a machine
' group and optionally a site. Assigning MachineGroup_Parent copies the group's machine type into
' this record, pushes any already-set Site_Parent onto the group, and raises a change notice for
' MachineTypeString. Name, GroupName and SiteName all read through the machine group and return
' empty strings when none is set, so the record has no name of its own.
Namespace OBJ
Public Class AMLSetting
    Inherits sqllib.sqlobject
    Implements CR.INameObject

    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

    Private _MachineGroup_Parent As MachineGroup
    Public Property MachineGroup_Parent As MachineGroup
        Get
            Return _MachineGroup_Parent
        End Get
        Set(value As MachineGroup)
            ' A Nothing group leaves MachineType at its last value instead of resetting it.
            If Not value Is Nothing Then
                MachineType = value.MachineType
            End If
            _MachineGroup_Parent = value
            ' Propagation happens only here, not in the Site_Parent setter. Site_Parent must
            ' therefore be assigned before MachineGroup_Parent for the group to receive it, and
            ' any site already on the group is overwritten.
            If Not _Site_Parent Is Nothing AndAlso Not _MachineGroup_Parent Is Nothing Then _MachineGroup_Parent.Site_Parent = _Site_Parent
            ' Raised for the derived MachineTypeString, which is computed from the group and has
            ' no setter of its own to announce the change.
            OnValueChanged("MachineTypeString")
        End Set
    End Property

    ''' <summary>
    ''' Defaults rise from green 500 through orange 750 to red 1000. These auto-properties are not
    ''' Overridable, unlike the properties with explicit Protected fields below.
    ''' </summary>
    Public Property GreenThreshold As Single = 500
    Public Property OrangeThreshold As Single = 750
    Public Property RedThreshhold As Single = 1000
    Public Property FundsInLimitingConstant As Double = 900
    Public Property FundsInThreshold As Long = 400

    Protected _FundsInWeighting As Single = 0.018
    Public Overridable Property FundsInWeighting() As Single
        Get
            Return _FundsInWeighting
        End Get
        Set(ByVal value As Single)
            _FundsInWeighting = value
        End Set
    End Property

    Protected _CashOutWeighting As Single = 0.018
    Public Overridable Property CashOutWeighting() As Single
        Get
            Return _CashOutWeighting
        End Get
        Set(ByVal value As Single)
            _CashOutWeighting = value
        End Set
    End Property

    Public Property FundsOutLimitingConstant As Double = 900

    ''' <summary>
    ''' Unlike the weightings beside it, this property is not Overridable, although its field is
    ''' Protected.
    ''' </summary>
    Protected _WinsToCashOutPercentThreshold As Single = 0.18
    Public Property WinsToCashOutPercentThreshold As Single
        Get
            Return _WinsToCashOutPercentThreshold
        End Get
        Set(ByVal value As Single)
            _WinsToCashOutPercentThreshold = value
        End Set
    End Property


    Protected _TurnoverToFundsInWeighting As Single = 9
    Public Overridable Property TurnoverToFundsInWeighting() As Single
        Get
            Return _TurnoverToFundsInWeighting
        End Get
        Set(ByVal value As Single)
            _TurnoverToFundsInWeighting = value
        End Set
    End Property

    ''' <summary>
    ''' Double, while its weighting partner above is Single; AverageBetThreshold 1.9 pairs with
    ''' AverageBetWeighting 6 in the same way.
    ''' </summary>
    Public Property TurnoverToFundsInThreshold As Double = 2.1

    Public Property AverageBetThreshold As Double = 1.9
    Protected _AverageBetWeighting As Single = 6
    Public Overridable Property AverageBetWeighting() As Single
        Get
            Return _AverageBetWeighting
        End Get
        Set(ByVal value As Single)
            _AverageBetWeighting = value
        End Set
    End Property

    Public Property GamesPlayedReverseWeighting As Single = 0.3
    Public Property GamesPlayedThreshold As Integer = 100

    Public Property FundsInOutProximityWeighting As Double = 40
    Public Property FundsInOutProximityThreshold As Double = 0.15

    ''' <summary>
    ''' Starts as EGM until a non-Nothing group is assigned, after which the MachineGroup_Parent
    ''' setter overwrites it with the group's type.
    ''' </summary>
    Protected _MachineType As NMPApp.MachineTypes = NMPApp.MachineTypes.EGM
    Public Overridable Property MachineType() As NMPApp.MachineTypes
        Get
            Return _MachineType
        End Get
        Set(ByVal value As NMPApp.MachineTypes)
            _MachineType = value
        End Set
    End Property

    Public AnUser_Parent As AnUser

    Overrides ReadOnly Property GetTableName() As String
        Get
            Return "AMLSettings"
        End Get
    End Property


    Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "AMLSettings_ID"
        End Get
    End Property

    Public serr As String = ""

    ''' <summary>
    ''' Reads the group's MachineType, not this record's own field, so the two can differ if
    ''' MachineType is set after the group. Underscores become spaces, so a member named A_B
    ''' displays as "A B".
    ''' </summary>
    Public ReadOnly Property MachineTypeString As String
        Get
            If Not MachineGroup_Parent Is Nothing Then
                Return MachineGroup_Parent.MachineType.ToString.Replace("_", " ")
            Else
                Return ""
            End If
        End Get

    End Property



#Region "IName"
    ''' <summary>
    ''' The setter discards its value, so the name changes only when the group or the group's name
    ''' changes.
    ''' </summary>
    Public Property Name() As String Implements CR.INameObject.Name
        Get
            If Not _MachineGroup_Parent Is Nothing Then
                Return MachineGroup_Parent.Name
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' Reports "MachineType", not "Name", as the property holding the name.
    ''' </summary>
    Public ReadOnly Property NameProperty() As String Implements CR.INameObject.NameProperty
        Get
            Return Prop.MachineType
        End Get
    End Property

    Public ReadOnly Property Caption() As String Implements CR.INameObject.Caption
        Get
            Return "Aml Setting"
        End Get
    End Property

#End Region

    Public ReadOnly Property GroupName As String
        Get
            If MachineGroup_Parent IsNot Nothing Then
                Return _MachineGroup_Parent.Name
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes the site name from the group, not from Site_Parent, so it stays empty when only
    ''' Site_Parent is set.
    ''' </summary>
    Public ReadOnly Property SiteName As String
        Get
            If Not _MachineGroup_Parent Is Nothing Then
                Return _MachineGroup_Parent.SiteName
            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Plain store; assigning it does not reach a group that is already held (see the
    ''' MachineGroup_Parent setter).
    ''' </summary>
    Private _Site_Parent As Site
    Public Property Site_Parent As Site
        Get
            Return _Site_Parent
        End Get
        Set(ByVal value As Site)
            _Site_Parent = value
        End Set
    End Property

    ''' <summary>
    ''' One string per listed property, each equal to that property's name; Site_Parent,
    ''' AnUser_Parent and the derived read-only properties have no entry.
    ''' </summary>
    Public Class lProp
        Inherits SQLLib.PropListBase


        Public FundsInWeighting As String = "FundsInWeighting"
        Public TurnoverToFundsInWeighting As String = "TurnoverToFundsInWeighting"
        Public AverageBetWeighting As String = "AverageBetWeighting"

        Public CashOutWeighting As String = "CashOutWeighting"

        Public MachineType As String = "MachineType"


        Public FundsInThreshold As String = "FundsInThreshold"
        Public RedThreshhold As String = "RedThreshhold"
        Public OrangeThreshold As String = "OrangeThreshold"
        Public GreenThreshold As String = "GreenThreshold"

        Public WinsToCashOutPercentThreshold As String = "WinsToCashOutPercentThreshold"
        Public TurnoverToFundsInThreshold As String = "TurnoverToFundsInThreshold"

        Public AverageBetThreshold As String = "AverageBetThreshold"

        Public GamesPlayedReverseWeighting As String = "GamesPlayedReverseWeighting"
        Public GamesPlayedThreshold As String = "GamesPlayedThreshold"

        Public FundsInLimitingConstant As String = "FundsInLimitingConstant"
        Public FundsOutLimitingConstant As String = "FundsOutLimitingConstant"
        Public FundsInOutProximityThreshold As String = "FundsInOutProximityThreshold"
        Public FundsInOutProximityWeighting As String = "FundsInOutProximityWeighting"

        Public MachineGroup_Parent As String = "MachineGroup_Parent"


    End Class

End Class
End Namespace
