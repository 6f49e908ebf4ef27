' Small table objects in the layout DAL uses (table, key, nested lProp, X_Parent joins), and services
' that keep the SQL they would run instead of sending it.

Public Class TSite
    Inherits SqlObject
    ''' <summary>
    ''' Prop is shared by every instance. Each field's value equals the name of a property and is
    ''' what query methods take.
    ''' </summary>
    Private Shared _prop As New lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            Return _prop
        End Get
    End Property
    Public Class lProp
        Inherits PropListBase
        Public SiteName As String = "SiteName"
        Public VenueId As String = "VenueId"
    End Class
    ''' <summary>
    ''' A property named X_Parent links through the parent's key column. TGroup.Site_Parent is
    ''' therefore stored in TGroups.Site_ID, as the join SQL shows.
    ''' </summary>
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "TSites"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "Site_ID"
        End Get
    End Property
    ''' <summary>
    ''' Strings start empty. That empty value is what a parent built from its key alone shows.
    ''' </summary>
    Public Property SiteName As String = ""
    Public Property VenueId As String = ""
End Class

Public Class TGroup
    Inherits SqlObject
    Private Shared _prop As New lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            Return _prop
        End Get
    End Property
    Public Class lProp
        Inherits PropListBase
        Public GroupName As String = "GroupName"
        Public Site_Parent As String = "Site_Parent"
    End Class
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "TGroups"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "MachineGroup_ID"
        End Get
    End Property
    Public Property GroupName As String = ""
    ''' <summary>
    ''' Holds the parent object. Saving writes its key, and reading fills it from the key or from
    ''' joined columns.
    ''' </summary>
    Public Property Site_Parent As TSite
End Class

''' <summary>
''' Values are written as their numbers, 1 and 2, both in parameters and in the Kind column.
''' </summary>
Public Enum TKind
    One = 1
    Two = 2
End Enum

Public Class TMachine
    Inherits SqlObject
    Private Shared _prop As New lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            Return _prop
        End Get
    End Property
    Public Class lProp
        Inherits PropListBase
        Public MachineID As String = "MachineID"
        Public Kind As String = "Kind"
        Public updatedTime As String = "updatedTime"
        Public MachineGroup_Parent As String = "MachineGroup_Parent"
        Public Link_List As String = "Link_List"
    End Class
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "TMachines"
        End Get
    End Property
    ''' <summary>
    ''' EGM_ID is the key, so Prop.PrimaryKey in queries resolves to it.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "EGM_ID"
        End Get
    End Property
    Public Property MachineID As String = ""
    Public Property Kind As TKind = TKind.One
    ''' <summary>
    ''' This initial date is what a row with a null updatedTime reads as.
    ''' </summary>
    Public Property updatedTime As Date = #1/1/1900#
    Public Property MachineGroup_Parent As TGroup
    Public Property Link_List As List(Of TSite)
End Class

''' <summary>A machine service that records commands and answers selects from a given table.</summary>
Public Class TMachineSv
    Inherits SQLLib.Serv.SQLService(Of TMachine)
    Public Commands As New List(Of SqlCommand)
    ''' <summary>
    ''' The identity every scalar call returns. Setting it to Nothing makes an insert look failed.
    ''' </summary>
    Public NextIdentity As Object = 41
    Public Rows As DataTable

    ''' <summary>
    ''' Returns Nothing. The overridden methods below record commands instead of opening a
    ''' connection.
    ''' </summary>
    Public Overrides Function GetCondata() As CR.Connections.IConnectionData
        Return Nothing
    End Function
    Public Overrides Function ExecuteCommand(cmd As SqlCommand, Optional ByRef ex As Exception = Nothing) As Integer
        Commands.Add(cmd)
        Return 1
    End Function
    Public Overrides Function ExecuteScalar(cmd As SqlCommand, Optional ByRef ex As Exception = Nothing) As Object
        Commands.Add(cmd)
        Return NextIdentity
    End Function
    ''' <summary>
    ''' Builds the command from the query so its SQL and parameters can be inspected. It returns
    ''' Rows whatever the query asks for.
    ''' </summary>
    Protected Overrides Function GetDataTableWithErr(sqldata As SqlObject.JoinInfo) As DataTable
        Commands.Add(sqldata.GetCommand(sqldata.GetSQL))
        Return Rows
    End Function
End Class

''' <summary>A row-backed (SQlDirectObject) machine over the same table.</summary>
Public Class TDirectMachine
    Inherits SQlDirectObject
    Private Shared _prop As New lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            Return _prop
        End Get
    End Property
    Public Class lProp
        Inherits PropListBase
        Public MachineID As String = "MachineID"
        Public Kind As String = "Kind"
    End Class
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "TMachines"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "EGM_ID"
        End Get
    End Property
    ''' <summary>
    ''' These properties have no field of their own. GetValue reads the backing row and returns its
    ''' argument when the value is null, and SetValue writes into that row.
    ''' </summary>
    Public Property MachineID As String
        Get
            Return GetValue("")
        End Get
        Set(value As String)
            SetValue(value)
        End Set
    End Property
    Public Property Kind As Integer
        Get
            Return GetValue(0)
        End Get
        Set(value As Integer)
            SetValue(value)
        End Set
    End Property
End Class

''' <summary>
''' Answers selects with Rows and records only the commands that go through ExecuteCommand. It does
''' not override ExecuteScalar.
''' </summary>
Public Class TDirectSv
    Inherits SQLLib.Serv.SQLService(Of TDirectMachine)
    Public Commands As New List(Of SqlCommand)
    Public Rows As DataTable
    Public Overrides Function GetCondata() As CR.Connections.IConnectionData
        Return Nothing
    End Function
    Public Overrides Function ExecuteCommand(cmd As SqlCommand, Optional ByRef ex As Exception = Nothing) As Integer
        Commands.Add(cmd)
        Return 1
    End Function
    ''' <summary>
    ''' Unlike TMachineSv, selects are not recorded here, so Commands holds only writes.
    ''' </summary>
    Protected Overrides Function GetDataTableWithErr(sqldata As SqlObject.JoinInfo) As DataTable
        Return Rows
    End Function
End Class
