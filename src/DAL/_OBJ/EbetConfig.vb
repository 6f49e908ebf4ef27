' Persists one row in the EbetConfigs table, keyed by EbetConfig_ID, that points to a parent
' EbetEventCode record and stores enum choices for two fields. EventCode and SubType are read
' through that parent and return 0 when no parent is set, so callers get a number without checking
' for Nothing. Saves use the shared Srv service, either for the whole object or for one property
' named from the Prop list.
Imports NMPApp.Ebet

Namespace OBJ

''' <summary>
''' Links a SelteTo event type to an Ebet event code and names the fields that hold the barcode and
''' the amount.
''' </summary>
Public Class EbetConfig
    Inherits SQLLib.SqlObject
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "EbetConfigs"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "EbetConfig_ID"
        End Get
    End Property


#Region "Support functions and classes"

    ''' <summary>
    ''' Property names as strings for SaveProperty, spelled like the declared properties.
    ''' </summary>
    Public Class lProp
        Inherits SQLLib.PropListBase
        Public SelteToEventType As String = "SelteToEventType"
        Public EbetEventCode_Parent As String = "EbetEventCode_Parent"
        Public BarCodeField As String = "BarCodeField"
        Public AmountField As String = "AmountField"
    End Class
    Private Shared _Prop As lProp

    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

#End Region
    'Start Managed Area===============================================================================
    Private _AmountField As NMPApp.Ebet.FieldNames = FieldNames.AM_AM_Amt
    Public Property AmountField() As NMPApp.Ebet.FieldNames
        Get
            Return _AmountField
        End Get
        Set(ByVal Value As NMPApp.Ebet.FieldNames)
            _AmountField = Value
        End Set
    End Property
    Private _BarCodeField As NMPApp.Ebet.FieldNames
    Public Property BarCodeField() As NMPApp.Ebet.FieldNames
        Get
            Return _BarCodeField
        End Get
        Set(ByVal Value As NMPApp.Ebet.FieldNames)
            _BarCodeField = Value
        End Set
    End Property
    ''' <summary>
    ''' The value is kept as a Short and converted to the SelteToEventTypes enum when read. There is
    ''' no setter, so only this class or a subclass can assign it.
    ''' </summary>
    Protected _SelteToEventType As Short
    Public Overridable ReadOnly Property SelteToEventType() As NMPApp.Ebet.SelteToEventTypes
        Get
            Return _SelteToEventType
        End Get
    End Property
    Protected _EbetEventCode_Parent As EbetEventCode
    Public Overridable Property EbetEventCode_Parent() As EbetEventCode
        Get
            Return _EbetEventCode_Parent
        End Get
        Set(value As EbetEventCode)
            _EbetEventCode_Parent = value
        End Set
    End Property
    '----------------------------------------------------------------------------
    'End Managed Area================================================================================
#Region "support functions"
    Public Shared ReadOnly Property Srv() As Serv.EbetConfigSv
        Get
            Return Serv.EbetConfigSv.Inst
        End Get
    End Property
    Public Sub SaveMe()
        Srv.SaveObject(Me)
    End Sub

    Public Sub SaveProperty(sprop As String)
        Srv.SaveObjectOneProperty(Me, sprop)
    End Sub
    Public Overridable ReadOnly Property EventCode As Double
        Get
            ' The event code is the parent's DBVal, which EbetEventCode maps onto its own event
            ' code field.
            If Not (_EbetEventCode_Parent Is Nothing) Then
                Return _EbetEventCode_Parent.DBVal
            Else
                Return 0.0#
            End If
        End Get

    End Property
    Public Overridable ReadOnly Property SubType As Double
        Get
            If Not (_EbetEventCode_Parent Is Nothing) Then
                Return _EbetEventCode_Parent.SubType
            Else
                Return 0.0#
            End If
        End Get
    End Property

#End Region

End Class
End Namespace
