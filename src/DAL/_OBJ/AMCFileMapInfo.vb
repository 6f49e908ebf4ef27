' Persists one import mapping record in the AMCFileMapInfos table, keyed by AMCFileMapInfo_ID. The
' record holds a directory, a file pattern, a default notify type and a start line. Saving goes
' through the shared Srv service. SaveMe writes the whole object. SaveProperty writes a single
' column, whose name can be taken from the shared Prop list so that it matches a declared
' property.
Namespace OBJ

Public Class AMCFileMapInfo
    Inherits SQLLib.SqlObject
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "AMCFileMapInfos"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "AMCFileMapInfo_ID"
        End Get
    End Property


#Region "Support functions and classes"

    ''' <summary>
    ''' Each field holds the name of a persisted property as a string. Callers can pass, for
    ''' example, Prop.StartLine to SaveProperty instead of typing the literal, and a renamed
    ''' property then needs only one edit here.
    ''' </summary>
    Public Class lProp
        Inherits SQLLib.PropListBase
        Public ImportDirectory As String = "ImportDirectory"
        Public ImportFilePattern As String = "ImportFilePattern"
        Public DefaultNotifyType As String = "DefaultNotifyType"
        Public StartLine As String = "StartLine"
    End Class
    Private Shared _Prop As lProp
  
    Public Shared ReadOnly Property Prop As lProp
        Get
            ' The list is created on first access and then reused by every later caller of Prop.
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

#End Region
    'Start Managed Area===============================================================================
    Public Property StartLine As Integer = 1
    Protected _ImportDirectory As String = ""
    Public Overridable Property ImportDirectory() As [String]
        Get
            Return _ImportDirectory
        End Get
        Set(value As [String])
            _ImportDirectory = value
        End Set
    End Property
    ''' <summary>
    ''' A new record matches files ending in .csv until another pattern is assigned.
    ''' </summary>
    Protected _ImportFilePattern As String = "*.csv"
    Public Overridable Property ImportFilePattern() As [String]
        Get
            Return _ImportFilePattern
        End Get
        Set(value As [String])
            _ImportFilePattern = value
        End Set
    End Property
    ''' <summary>
    ''' A new record uses ncAutoBarcode as its notify type unless one is set.
    ''' </summary>
    Protected _DefaultNotifyType As NMPApp.NotifyTypes = NMPApp.NotifyTypes.ncAutoBarcode
    Public Overridable Property DefaultNotifyType() As NMPApp.NotifyTypes
        Get
            Return _DefaultNotifyType
        End Get
        Set(value As NMPApp.NotifyTypes)
            _DefaultNotifyType = value
        End Set
    End Property
    '----------------------------------------------------------------------------
    'End Managed Area================================================================================
#Region "support functions"
    Public Shared ReadOnly Property Srv() As Serv.AMCFileMapInfoSv
        Get
            Return Serv.AMCFileMapInfoSv.Inst
        End Get
    End Property
    Public Sub SaveMe()
        Srv.SaveObject(Me)
    End Sub

    Public Sub SaveProperty(sprop As String)
        Srv.SaveObjectOneProperty(Me, sprop)
    End Sub
#End Region

End Class
End Namespace
