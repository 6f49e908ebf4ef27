' Maps one row of the SiteStats table, keyed by SiteStat_ID, holding cycle and gaming-difference
' totals, counts and averages tied to a Site_ID. The typed properties read and write through
' GetPropertyvalue and Setvalue by name. GetDBObject supplies the raw column value and swaps a
' database null for the default that GetDefaultValue gives for the property's type. The shared
' Prop and DB instances are built lazily: Prop names columns for partial saves, and DB's nested
' DBF performs the saves and loads.
Imports SQLLib.ObjectBased
Namespace OBJ
Public Class SiteStat
    Inherits BPDRObject
    ''' <summary>
    ''' Built on first access and then shared by every SiteStat, so callers naming columns all use
    ''' the same lProp instance.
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
    ''' <summary>
    ''' Calls Getdict(Nothing, Nothing, False) on the new holder before returning it. The shared
    ''' Prop holder never gets this call, because its getter only constructs an lProp.
    ''' </summary>
    Public Overrides Function GetNewBPholder() As Bpobject.BPHolder
        Dim h As New lProp
        h.Getdict(Nothing, Nothing, False)
        Return h
    End Function
    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "SiteStats"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "SiteStat_ID"
        End Get
    End Property

    ''' <summary>
    ''' Each name passed to GetPropertyvalue and Setvalue matches a BuilderProp name in lProp,
    ''' including the spelling GamngDiffCount, and must stay that way for partial saves to line up.
    ''' </summary>
    Public Overridable Property FirstCycleCountComplete() As Boolean
        Get
            Return GetPropertyvalue(Nothing, "FirstCycleCountComplete")
        End Get
        Set(value As Boolean)
            Setvalue(value, "FirstCycleCountComplete")
        End Set
    End Property
    Public Overridable Property TotalCycleSeconds() As Long
        Get
            Return GetPropertyvalue(Nothing, "TotalCycleSeconds")
        End Get
        Set(value As Long)
            Setvalue(value, "TotalCycleSeconds")
        End Set
    End Property
    Public Overridable Property CycleCount() As Long
        Get
            Return GetPropertyvalue(Nothing, "CycleCount")
        End Get
        Set(value As Long)
            Setvalue(value, "CycleCount")
        End Set
    End Property
    ''' <summary>
    ''' AverageCycleSeconds and AverageGamingDiff are stored values. Nothing here derives them from
    ''' TotalCycleSeconds / CycleCount or GamingDiffSeconds / GamngDiffCount, so callers update them
    ''' separately from the totals.
    ''' </summary>
    Public Overridable Property AverageCycleSeconds() As Double
        Get
            Return GetPropertyvalue(Nothing, "AverageCycleSeconds")
        End Get
        Set(value As Double)
            Setvalue(value, "AverageCycleSeconds")
        End Set
    End Property
    Public Overridable Property GamingDiffSeconds() As Long
        Get
            Return GetPropertyvalue(Nothing, "GamingDiffSeconds")
        End Get
        Set(value As Long)
            Setvalue(value, "GamingDiffSeconds")
        End Set
    End Property
    Public Overridable Property GamngDiffCount() As Long
        Get
            Return GetPropertyvalue(Nothing, "GamngDiffCount")
        End Get
        Set(value As Long)
            Setvalue(value, "GamngDiffCount")
        End Set
    End Property
    Public Overridable Property AverageGamingDiff() As Double
        Get
            Return GetPropertyvalue(Nothing, "AverageGamingDiff")
        End Get
        Set(value As Double)
            Setvalue(value, "AverageGamingDiff")
        End Set
    End Property
    Public Overridable Property Site_ID() As Integer
        Get
            Return GetPropertyvalue(Nothing, "Site_ID")
        End Get
        Set(value As Integer)
            Setvalue(value, "Site_ID")
        End Set
    End Property

    ''' <summary>
    ''' Reads the column named by prop.DrColumnName from the current data row Dr. If that column
    ''' holds DBNull, the value is replaced by Dr.GetDefaultValue for prop.PD.PropertyType, so a
    ''' getter reading through this path gets a typed default rather than DBNull.
    ''' </summary>
    Public Overrides Function GetDBObject(prop As Bpobject.BuilderProp) As Object
        Select Case prop.PropName
            Case "Site_ID"
        End Select
        Dim o = Me.Dr(prop.DrColumnName)
        If o Is DBNull.Value Then
            o = Me.Dr.GetDefaultValue(prop.PD.PropertyType, o)
        End If
        Return o
    End Function
#Region "Generated"

    Public Class lProp
        Inherits Bpobject.BPHolder

        Public Sub New()
            MyBase.New(GetType(SiteStat))
        End Sub

        Public TotalCycleSeconds As Bpobject.BuilderProp = New Bpobject.BuilderProp("TotalCycleSeconds")
        Public CycleCount As Bpobject.BuilderProp = New Bpobject.BuilderProp("CycleCount")
        Public AverageCycleSeconds As Bpobject.BuilderProp = New Bpobject.BuilderProp("AverageCycleSeconds")
        Public GamingDiffSeconds As Bpobject.BuilderProp = New Bpobject.BuilderProp("GamingDiffSeconds")
        Public GamngDiffCount As Bpobject.BuilderProp = New Bpobject.BuilderProp("GamngDiffCount")
        Public AverageGamingDiff As Bpobject.BuilderProp = New Bpobject.BuilderProp("AverageGamingDiff")
        Public Site_ID As Bpobject.BuilderProp = New Bpobject.BuilderProp("Site_ID")
        Public FirstCycleCountComplete As Bpobject.BuilderProp = New Bpobject.BuilderProp("FirstCycleCountComplete")
    End Class
    Public Class DBF
        Inherits Serv.AMDBFGen(Of SiteStat)

        ''' <summary>
        ''' Builds its select query through the static Bpobject.BPQuery.GetNewSelectquery(Of t) and
        ''' applies no ordering, unlike the archive-table loader that sorts by primary key.
        ''' </summary>
        Public Function GetDict(Of t As {New, SiteStat})() As Generic.Dictionary(Of Object, t)
            Dim sq = Bpobject.BPQuery.GetNewSelectquery(Of t)()
            Return sq.GetDictFromQuery(Of t)(Me.srv)
        End Function

    End Class
    ''' <summary>
    ''' Created on the first read of DB and reused afterwards, so every SiteStat save goes through
    ''' the same DBF instance.
    ''' </summary>
    Private Shared _dbf As DBF
    Public Shared ReadOnly Property DB() As DBF
        Get
            If _dbf Is Nothing Then
                _dbf = New DBF()
            End If
            Return _dbf
        End Get
    End Property


    ''' <summary>
    ''' Example: SaveMyProps(SiteStat.Prop.CycleCount, SiteStat.Prop.AverageCycleSeconds) passes
    ''' just those two BuilderProps to SaveObject. SaveProps accepts the same list as any
    ''' enumerable.
    ''' </summary>
    Public Sub SaveMyProps(ParamArray sprops() As Bpobject.BuilderProp)
        Me.DB.SaveObject(Me, sprops)
    End Sub
    Public Sub SaveProps(sprops As IEnumerable(Of Bpobject.BuilderProp))
        Me.DB.SaveObject(Me, sprops)
    End Sub
    Public Sub SaveoneProperty(sprop As Bpobject.BuilderProp)
        Me.DB.SaveOneproperty(Me, sprop)
    End Sub
    ''' <summary>
    ''' Passes Nothing in place of a column list, leaving SaveObject to decide what a missing list
    ''' means.
    ''' </summary>
    Public Sub SaveMe()
        Me.DB.SaveObject(Me, Nothing)
    End Sub

#End Region
End Class
End Namespace
