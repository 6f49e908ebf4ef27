' Maps an approval spec record, stored under the table name ApprovalSpecs, with its spec id
' exposed as Name and a machine type that defaults to VFM.
Namespace OBJ
Public Class ApprovalSpec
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


#Region "properties"

    ''' <summary>
    ''' Backing field for Name. lProp lists it as "SpecId", the field name without its underscore,
    ''' rather than as "Name".
    ''' </summary>
    Protected _SpecId As String
    Public Overridable Property Name() As String Implements CR.INameObject.Name
        Get
            Return _SpecId
        End Get
        Set(ByVal Value As String)
            _SpecId = Value
        End Set
    End Property


    ''' <summary>
    ''' A new spec starts as VFM, while a new AMLSetting starts as EGM.
    ''' </summary>
    Protected _MachineType As NMPApp.MachineTypes = NMPApp.MachineTypes.VFM
    Public Overridable Property MachineType() As NMPApp.MachineTypes
        Get
            Return _MachineType
        End Get
        Set(ByVal value As NMPApp.MachineTypes)
            _MachineType = value
        End Set
    End Property


    Overrides ReadOnly Property GetTableName() As String
        Get
            Return "ApprovalSpecs"
        End Get
    End Property


    Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "ApprovalSpec_ID"
        End Get
    End Property

#End Region


#Region "IName"

    ''' <summary>
    ''' Hands out "SpecId" as the name property, while the value itself is read and written through
    ''' Name.
    ''' </summary>
    Public ReadOnly Property NameProperty() As String Implements CR.INameObject.NameProperty
        Get
            Return Prop.SpecId
        End Get
    End Property

    Public ReadOnly Property Caption() As String Implements CR.INameObject.Caption
        Get
            Return "Approval Spec"
        End Get
    End Property


    Public Class lProp
        Inherits SQLLib.PropListBase

        Public SpecId As String = "SpecId"
        Public MachineType As String = "MachineType"

    End Class

#End Region

End Class
End Namespace
