' Describes one AML data row, stored under the table name AMLDatas with primary key name
' AMLData_ID. It carries the same weighting, threshold and limiting-constant fields as AMLSetting,
' plus links to an AMLSetting and a MachineGroup, a user id and a time stamp. Unlike AMLSetting,
' none of the setting fields has an initial value here, so a new instance starts with zeros and
' the zero value of MachineTypes. The nested lProp class spells each property's name as a string,
' reached through the shared Prop instance, so callers can refer to properties without typing
' literals.
Namespace OBJ
Public Class AMLData
    Inherits sqllib.sqlobject

    ''' <summary>
    ''' Backing field for Prop; stays Nothing until Prop is first read.
    ''' </summary>
    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop() As lProp
        Get
            ' Built on first access and reused afterwards, so every caller of Prop shares one
            ' lProp instance.
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' The initializer reads the local clock once, when the object is constructed; the value does
    ''' not change on its own afterwards.
    ''' </summary>
    Public Property UpdateTime As DateTime = Now


    ''' <summary>
    ''' Held as a plain integer id, while the two parent links in this class hold object references.
    ''' </summary>
    Public Property AnUser_ID As Integer


#Region " Aml Sotware settings"

    ''' <summary>
    ''' Protected so a subclass that overrides AMLSetting_Parent can still reach the stored
    ''' reference directly.
    ''' </summary>
    Protected _AMLSettings_Parent As AMLSetting
    Public Overridable Property AMLSetting_Parent() As DAL.OBJ.AMLSetting
        Get
            Return _AMLSettings_Parent
        End Get
        Set(ByVal value As DAL.OBJ.AMLSetting)
            _AMLSettings_Parent = value
        End Set
    End Property

    ''' <summary>
    ''' The setting fields from here to the end of the region match AMLSetting's fields by name and
    ''' type, so values can be assigned between the two without conversion.
    ''' </summary>
    Protected _FundsInWeighting As Single
    Public Overridable Property FundsInWeighting() As Single
        Get
            Return _FundsInWeighting
        End Get
        Set(ByVal value As Single)
            _FundsInWeighting = value
        End Set
    End Property

    Protected _TurnoverToFundsInWeighting As Single
    Public Overridable Property TurnoverToFundsInWeighting() As Single
        Get
            Return _TurnoverToFundsInWeighting
        End Get
        Set(ByVal value As Single)
            _TurnoverToFundsInWeighting = value
        End Set
    End Property

    Protected _AverageBetWeighting As Single
    Public Overridable Property AverageBetWeighting() As Single
        Get
            Return _AverageBetWeighting
        End Get
        Set(ByVal value As Single)
            _AverageBetWeighting = value
        End Set
    End Property

    Protected _CashOutWeighting As Single
    Public Overridable Property CashOutWeighting() As Single
        Get
            Return _CashOutWeighting
        End Get
        Set(ByVal value As Single)
            _CashOutWeighting = value
        End Set
    End Property

    ''' <summary>
    ''' No initializer, so a new instance holds the enum's zero value until a type is assigned.
    ''' </summary>
    Protected _MachineType As NMPApp.MachineTypes
    Public Overridable Property MachineType() As NMPApp.MachineTypes
        Get
            Return _MachineType
        End Get
        Set(ByVal value As NMPApp.MachineTypes)
            _MachineType = value
        End Set
    End Property

    Protected _FundsInThreshold As Long
    Public Overridable Property FundsInThreshold() As Long
        Get
            Return _FundsInThreshold
        End Get
        Set(ByVal value As Long)
            _FundsInThreshold = value
        End Set
    End Property

    ''' <summary>
    ''' The red, orange and green thresholds are Singles. AMLSetting gives them defaults that rise
    ''' from green 500 through orange 750 to red 1000, but here they start at zero until assigned.
    ''' </summary>
    Protected _RedThreshhold As Single
    Public Overridable Property RedThreshhold() As Single
        Get
            Return _RedThreshhold
        End Get
        Set(ByVal value As Single)
            _RedThreshhold = value
        End Set
    End Property


    Protected _OrangeThreshold As Single
    Public Overridable Property OrangeThreshold() As Single
        Get
            Return _OrangeThreshold
        End Get
        Set(ByVal value As Single)
            _OrangeThreshold = value
        End Set
    End Property


    Protected _GreenThreshold As Single
    Public Overridable Property GreenThreshold As Single
        Get
            Return _GreenThreshold
        End Get
        Set(value As Single)
            _GreenThreshold = value
        End Set
    End Property

    Protected _WinsToCashOutPercentThreshold As Single
    Public Overridable Property WinsToCashOutPercentThreshold As Single
        Get
            Return _WinsToCashOutPercentThreshold
        End Get
        Set(value As Single)
            _WinsToCashOutPercentThreshold = value
        End Set
    End Property

    Protected _GamesPlayedThreshold As Integer
    Public Overridable Property GamesPlayedThreshold As Integer
        Get
            Return _GamesPlayedThreshold
        End Get
        Set(value As Integer)
            _GamesPlayedThreshold = value
        End Set
    End Property

    Protected _GamesPlayedReverseWeighting As Single
    Public Overridable Property GamesPlayedReverseWeighting As Single
        Get
            Return _GamesPlayedReverseWeighting
        End Get
        Set(value As Single)
            _GamesPlayedReverseWeighting = value
        End Set
    End Property

    ''' <summary>
    ''' From here the backing fields are Private, so a subclass that overrides one of these Double
    ''' properties can reach the stored value only through the base property.
    ''' </summary>
    Private _TurnoverToFundsInThreshold As Double
    Public Overridable Property TurnoverToFundsInThreshold As Double
        Get
            Return _TurnoverToFundsInThreshold
        End Get
        Set(value As Double)
            _TurnoverToFundsInThreshold = value
        End Set
    End Property
    Private _FundsInLimitingConstant As Double
    Public Overridable Property FundsInLimitingConstant As Double
        Get
            Return _FundsInLimitingConstant
        End Get
        Set(value As Double)
            _FundsInLimitingConstant = value
        End Set
    End Property
    Private _FundsOutLimitingConstant As Double
    Public Overridable Property FundsOutLimitingConstant As Double
        Get
            Return _FundsOutLimitingConstant
        End Get
        Set(value As Double)
            _FundsOutLimitingConstant = value
        End Set
    End Property
    Private _FundsInOutProximityThreshold As Double
    Public Overridable Property FundsInOutProximityThreshold As Double
        Get
            Return _FundsInOutProximityThreshold
        End Get
        Set(value As Double)
            _FundsInOutProximityThreshold = value
        End Set
    End Property

    Private _FundsInOutProximityWeighting As Double
    Public Overridable Property FundsInOutProximityWeighting As Double
        Get
            Return _FundsInOutProximityWeighting
        End Get
        Set(value As Double)
            _FundsInOutProximityWeighting = value
        End Set
    End Property

    Private _AverageBetThreshold As Double
    Public Overridable Property AverageBetThreshold As Double
        Get
            Return _AverageBetThreshold
        End Get
        Set(value As Double)
            _AverageBetThreshold = value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Plain auto-property. Unlike AMLSetting, assigning a group here does not copy its machine
    ''' type into MachineType.
    ''' </summary>
    Public Property MachineGroup_Parent As MachineGroup

#Region "Overrides"


    ''' <summary>
    ''' Literal table name returned to the sqlobject base class; PrimaryKeyName below supplies the
    ''' matching key name.
    ''' </summary>
    Overrides ReadOnly Property GetTableName() As String
        Get
            Return "AMLDatas"
        End Get
    End Property


    Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "AMLData_ID"
        End Get
    End Property

    ''' <summary>
    ''' Each public string equals the name of the property it stands for, so renaming a property
    ''' means editing its string here as well. The fields are instance members, reached through the
    ''' shared Prop.
    ''' </summary>
    Public Class lProp
        Inherits SQLLib.PropListBase


        Public AMLSetting_Parent As String = "AMLSetting_Parent"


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


        Public AverageBetThreshold As String = "AverageBetThreshold"
        Public TurnoverToFundsInThreshold As String = "TurnoverToFundsInThreshold"

        Public GamesPlayedThreshold As String = "GamesPlayedThreshold"
        Public GamesPlayedReverseWeighting As String = "GamesPlayedReverseWeighting"

        Public FundsInLimitingConstant As String = "FundsInLimitingConstant"
        Public FundsOutLimitingConstant As String = "FundsOutLimitingConstant"
        Public FundsInOutProximityThreshold As String = "FundsInOutProximityThreshold"
        Public FundsInOutProximityWeighting As String = "FundsInOutProximityWeighting"

        Public MachineGroup_Parent As String = "MachineGroup_Parent"

        Public AnUser_ID As String = "AnUser_ID"
        Public UpdateTime As String = "UpdateTime"

    End Class

#End Region


End Class
End Namespace
