' Persists key and value pairs in the AMConHeaders table, keyed by AMConHeader_ID, each linked to
' a parent AMConnection and a parent Site. Saves run through the shared Srv service, either as the
' whole object with SaveMe or as one named property from the Prop list with SaveProperty. Of the
' properties, only Site_Parent raises OnValueChanged when assigned; the others write their backing
' fields directly. ConnectionName turns the parent link into display text.
Namespace OBJ

Public Class AMConHeader
    Inherits SQLLib.SqlObject
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "AMConHeaders"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "AMConHeader_ID"
        End Get
    End Property


#Region "Support functions and classes"

    ''' <summary>
    ''' Property names as strings, one per persisted property and spelled like the declared
    ''' properties, for use with SaveProperty.
    ''' </summary>
    Public Class lProp
        Inherits SQLLib.PropListBase
        Public HeaderKey As String = "HeaderKey"
        Public HeaderValue As String = "HeaderValue"
        Public AMConnection_Parent As String = "AMConnection_Parent"
        Public Site_Parent As String = "Site_Parent"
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
    Protected _HeaderKey As String
    Public Overridable Property HeaderKey() As [String]
        Get
            Return _HeaderKey
        End Get
        Set(value As [String])
            _HeaderKey = value
        End Set
    End Property
    Protected _HeaderValue As String
    Public Overridable Property HeaderValue() As [String]
        Get
            Return _HeaderValue
        End Get
        Set(value As [String])
            _HeaderValue = value
        End Set
    End Property
    Protected _AMConnection_Parent As AMConnection
    Public Overridable Property AMConnection_Parent() As AMConnection
        Get
            Return _AMConnection_Parent
        End Get
        Set(value As AMConnection)
            _AMConnection_Parent = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other backing fields, this one is private, so subclasses reach it only through
    ''' the property and its change notification.
    ''' </summary>
    Private _Site_Parent As Site
    Public Property Site_Parent As Site
        Get
            Return _Site_Parent
        End Get
        Set
            ' The notification passes the property name as a literal, and it matches the
            ' Site_Parent entry in lProp; renaming one without the other splits them apart.
            _Site_Parent = Value
            OnValueChanged("Site_Parent")
        End Set
    End Property
    '----------------------------------------------------------------------------
    'End Managed Area================================================================================
#Region "support functions"
    Public Shared ReadOnly Property Srv() As Serv.AMConHeaderSv
        Get
            Return Serv.AMConHeaderSv.Inst
        End Get
    End Property
    Public Sub SaveMe()
        Srv.SaveObject(Me)
    End Sub

    Public Sub SaveProperty(sprop As String)
        Srv.SaveObjectOneProperty(Me, sprop)
    End Sub
#End Region
    Public ReadOnly Property ConnectionName As String
        Get
            ' Without a parent connection the name is an empty string, so a header with no
            ' connection shows a blank name instead of causing a null reference on AMName.
            If (AMConnection_Parent Is Nothing) Then
                Return ""
            Else
                Return AMConnection_Parent.AMName
            End If
        End Get
    End Property

End Class
End Namespace
