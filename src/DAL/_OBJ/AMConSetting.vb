' Holds one alarm-monitor setting for a connection and maps it to the AMConSettings table. Each
' object carries a delimited key string, a type code, a numeric threshold, link and machine type
' strings, and a reference to its parent AMConnection. Saving goes through the shared
' AMConSettingSv instance, either as a whole object or as one property named by a string from the
' shared lProp instance.
Option Strict On
Imports Newtonsoft.Json
Imports SQLLib


Namespace OBJ

    ''' <summary>
    ''' Stores Alarm Monitor Settings for a Connection.
    ''' Will mostly be storing the pk id's of the gms/models, etc...
    ''' </summary>
    ''' <remarks></remarks>
    Public Class AMConSetting
        Inherits SQLLib.SqlObject


        ''' <summary>
        ''' Created on the first read of Prop and then reused, so every caller shares one instance
        ''' of the property-name list.
        ''' </summary>
        Private Shared _Prop As lProp
        Public Shared ReadOnly Property Prop() As lProp
            Get
                If _Prop Is Nothing Then
                    _Prop = New lProp()
                End If
                Return _Prop
            End Get
        End Property
        Public Sub New()

        End Sub
        ''' <summary>
        ''' The same field also backs EGMJackpotLevels, so writing either property changes what the
        ''' other returns.
        ''' </summary>
        Protected _SettingPKs As String
        ''' <summary>
        ''' Primary Keys separated by delimeter.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property SettingPKs() As String
            Get
                Return _SettingPKs
            End Get
            Set(ByVal value As String)
                _SettingPKs = value
            End Set
        End Property

        Protected _SettingType As Short
        ''' <summary>
        ''' AMConSettingType
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property SettingType() As Short
            Get
                Return _SettingType
            End Get
            Set(ByVal value As Short)
                _SettingType = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to 5000 until it is set, so a new setting already has a threshold before any
        ''' value is loaded or assigned.
        ''' </summary>
        Private _SettingThreshold As Double = 5000
        ''' <summary>
        ''' We will store the setting threshold so we can compare it to the value.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property SettingThreshold() As Double
            Get
                Return _SettingThreshold
            End Get
            Set(ByVal value As Double)
                _SettingThreshold = value
            End Set
        End Property

        Protected _AMConnection_Parent As AMConnection
        Public Overridable Property AMConnection_Parent() As AMConnection
            Get
                Return _AMConnection_Parent
            End Get
            Set(ByVal value As AMConnection)
                _AMConnection_Parent = value
            End Set
        End Property

        ''' <summary>
        ''' GetTableName and PrimaryKeyName are the overrides the SqlObject base uses to address
        ''' this row: table AMConSettings, key column AMConSetting_ID.
        ''' </summary>
        Public Overrides ReadOnly Property GetTableName() As String
            Get
                Return "AMConSettings"
            End Get
        End Property

        Public Overrides ReadOnly Property PrimaryKeyName() As String
            Get
                Return "AMConSetting_ID"
            End Get
        End Property

        Public Shared ReadOnly Property Srv() As Serv.AMConSettingSv
            Get
                Return Serv.AMConSettingSv.Inst
            End Get
        End Property

        ''' <summary>
        ''' Both save methods hand the object to the one shared service instance rather than to a
        ''' per-object service; SaveProperty expects a property name such as Prop.SettingThreshold.
        ''' </summary>
        Public Sub SaveMe()
            Srv.SaveObject(Me)
        End Sub
        Public Sub SaveProperty(ByVal sprop As String)
            Srv.SaveObjectOneProperty(Me, sprop)
        End Sub


        ''' <summary>
        ''' A second name for SettingPKs that carries the EGMJackpotLevel attribute; it has no field
        ''' of its own and reads and writes _SettingPKs directly.
        ''' </summary>
        <Attributes.CheckComboProperty(GetType(EGMJackpotLevel))>
        Public Property EGMJackpotLevels() As String
            Get
                Return _SettingPKs
            End Get
            Set(ByVal value As String)
                _SettingPKs = value
            End Set
        End Property

        ''' <summary>
        ''' New objects start with LinkTypes "1" and MachineTypes "3"; both stay plain strings with
        ''' no checks on what is assigned.
        ''' </summary>
        Private _LinkTypes As String = "1"

        Public Property LinkTypes() As String
            Get
                Return _LinkTypes
            End Get
            Set(ByVal value As String)
                _LinkTypes = value
            End Set
        End Property

        Private _MachineTypes As String = "3"

        Public Property MachineTypes() As String
            Get
                Return _MachineTypes
            End Get
            Set(ByVal value As String)
                _MachineTypes = value
            End Set
        End Property

        ''' <summary>
        ''' Each field's value is the name of the property it mirrors, so callers can pass
        ''' Prop.SettingType instead of a literal to SaveProperty.
        ''' </summary>
        Public Class lProp
            Inherits SQLLib.PropListBase
            Public SettingPKs As String = "SettingPKs"
            Public SettingType As String = "SettingType"
            Public SettingThreshold As String = "SettingThreshold"
            Public AMConnection_Parent As String = "AMConnection_Parent"
            Public LinkTypes As String = "LinkTypes"
            Public MachineTypes As String = "MachineTypes"

        End Class

    End Class

End Namespace
