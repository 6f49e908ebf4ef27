' Maps one row of the AMLMiscAlerts table, keyed by AMLMiscAlert_ID, to an object whose properties
' read and write column values through GetPropertyvalue and Setvalue by column-name string. The
' shared lProp instance holds one BuilderProp per stored column. Its names must match the strings
' used in the properties so that queries and partial saves address the right columns. The shared
' DBF instance runs the queries and saves, and each object's save methods simply hand the object
' to it. Both shared instances are created on first access and then reused by every object of the
' class.
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject
Imports DAL.Serv

Namespace OBJ
Public Class AMLMiscAlert
    Inherits BPDRObject
    Implements NMPApp.IAlertSourceType, CR.INameObject
    Private Shared _dbf As DBF
    ''' <summary>
    ''' Created on the first read and kept from then on, so every alert object and every caller goes
    ''' through one DBF.
    ''' </summary>
    Public Shared ReadOnly Property DB As DBF
        Get
            If _dbf Is Nothing Then
                _dbf = New DBF
            End If
            Return _dbf
        End Get
    End Property

    Private Shared _Prop As lProp
    ''' <summary>
    ''' Built once on first read; its BuilderProp fields are what callers pass to SaveoneProperty,
    ''' SaveParamProps, SaveProps or to query conditions in DBF.
    ''' </summary>
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If

            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Saves only the listed properties through DB. SaveProps does the same for any enumerable, and
    ''' SaveMe passes Nothing where these pass a list.
    ''' </summary>
    Public Sub SaveParamProps(ByVal ParamArray sprops() As BuilderProp)
        DB.SaveObject(Me, sprops)
    End Sub

    Public Sub SaveProps(ByVal sprops As IEnumerable(Of BuilderProp))
        DB.SaveObject(Me, sprops)
    End Sub

    Public Sub SaveoneProperty(ByVal sprop As BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub

    Public Sub SaveMe()
        DB.SaveObject(Me, Nothing)
    End Sub

    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "AMLMiscAlerts"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "AMLMiscAlert_ID"
        End Get
    End Property
    ''' <summary>
    ''' Returns a new lProp each time, separate from the shared Prop instance.
    ''' </summary>
    Public Overrides Function GetNewBPholder() As Bpobject.BPHolder
        Return New lProp
    End Function

    Public Property CountThreshold As Integer
        Get
            Return GetPropertyvalue(Nothing, "CountThreshold")
        End Get
        Set(value As Integer)
            Setvalue(value, "CountThreshold")
        End Set
    End Property
    Public Property MachineType As NMPApp.PlaySafe.MachineAlertTypes
        Get
            ' Passes MachineAlertTypes.EGM as the first argument, where every other getter in this
            ' class passes Nothing.
            Return GetPropertyvalue(NMPApp.PlaySafe.MachineAlertTypes.EGM, "MachineType")
        End Get
        Set(value As NMPApp.PlaySafe.MachineAlertTypes)
            Setvalue(value, "MachineType")
        End Set
    End Property
    Public Property Enabled As Boolean
        Get
            Return GetPropertyvalue(Nothing, "Enabled")
        End Get
        Set(value As Boolean)
            Setvalue(value, "Enabled")
        End Set
    End Property
    Public Property ColourValue As Integer
        Get
            Return GetPropertyvalue(Nothing, "ColourValue")
        End Get
        Set(value As Integer)
            Setvalue(value, "ColourValue")
        End Set
    End Property
    Public Property AlertType As NMPApp.AmlMiscAlertType
        Get
            Return GetPropertyvalue(Nothing, "AlertType")
        End Get
        Set(value As NMPApp.AmlMiscAlertType)
            Setvalue(value, "AlertType")
        End Set
    End Property
    Public Property NotificationID As Integer Implements NMPApp.IAlertSourceType.NotificationID
        Get
            Return GetPropertyvalue(Nothing, "NotificationID")
        End Get
        Set(value As Integer)
            Setvalue(value, "NotificationID")
        End Set
    End Property
    ''' <summary>
    ''' Exposed as Name but stored in the AlertName column, which is also the column that
    ''' NameProperty reports.
    ''' </summary>
    Public Property Name As String Implements NMPApp.IAlertSourceType.AlertName
        Get
            Return GetPropertyvalue(Nothing, "AlertName")
        End Get
        Set(value As String)
            Setvalue(value, "AlertName")
        End Set
    End Property
    Public Overridable Property FundsThreshold As Double
        Get
            Return GetPropertyvalue(Nothing, "FundsThreshold")
        End Get
        Set(value As Double)
            Setvalue(value, "FundsThreshold")
        End Set
    End Property
    Public ReadOnly Property SourceName As String Implements NMPApp.IAlertSourceType.SourceName
        Get
            Return "AML Alert"
        End Get
    End Property
    ''' <summary>
    ''' Takes the column name from the shared lProp's AlertName field, so INameObject points at the
    ''' same column the Name property reads.
    ''' </summary>
    Public ReadOnly Property NameProperty As String Implements CR.INameObject.NameProperty
        Get
            Return Prop.AlertName.PropName
        End Get
    End Property
    Public ReadOnly Property Caption As String
        Get
            Return "AMLMiscAlert"
        End Get
    End Property
    ''' <summary>
    ''' This is an ordinary auto-property that does not go through Setvalue, and lProp has no field
    ''' for it, so it cannot be named in a query condition or partial save built from lProp.
    ''' </summary>
    Public Property Site_ID As Integer
    Public Class DBF
        Inherits AMDBFGen(Of AMLMiscAlert)

        ''' <summary>
        ''' Selects the alerts whose AlertType column equals stype, built as objects of the
        ''' requested subtype t.
        ''' </summary>
        Public Function GetallfByType(Of t As {AMLMiscAlert, New})(ByVal stype As NMPApp.AmlMiscAlertType) As Dictionary(Of Object, t)
            Dim comm As Bpobject.SelectQuery = GetNewSelectquery()
            comm.Where(AMLMiscAlert.Prop.AlertType, stype, False)
            Return comm.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        ''' <summary>
        ''' Matches FundsThreshold, a Double column, against a whole-number threshold and returns
        ''' the first entry of the result, or Nothing when no row matches. The query sets no order,
        ''' so when several rows match, which one comes first is not fixed here.
        ''' </summary>
        Public Function GetOneBythreshold(Of t As {AMLMiscAlert, New})(ByVal threshold As Integer) As t
            Dim comm As Bpobject.SelectQuery = GetNewSelectquery()
            comm.Where(AMLMiscAlert.Prop.FundsThreshold, threshold, False)
            Dim dar = comm.GetDictFromQuery(Of t)(srv, Nothing)
            If dar.Count > 0 Then
                Return dar.Values(0)
            Else
                Return Nothing
            End If
        End Function

        Public Function SampleSelecttDictionary(Of t As {AMLMiscAlert, New})() As Dictionary(Of Object, t)
            Dim comm As Bpobject.SelectQuery = GetNewSelectquery()
            Return comm.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        Public Sub SampleDelete()
            Dim comm As Bpobject.DeleteQuery = GetNewDeletequery()
            srv.ExecuteCommand(comm.GetComand)
            comm = Nothing
        End Sub

        Public Sub SampleUpdate()
            Dim comm As Bpobject.Updatequery = GetNewUpdatequery()
            srv.ExecuteCommand(comm.GetComand)
            comm = Nothing
        End Sub


    End Class

    Public Class lProp
        Inherits Bpobject.BPHolder

        ''' <summary>
        ''' Each string must equal the one the matching property passes to GetPropertyvalue and
        ''' Setvalue, or conditions built from the field would target a different column from the
        ''' one the property reads.
        ''' </summary>
        Public FundsThreshold As New Bpobject.BuilderProp("FundsThreshold")
        Public AlertName As New Bpobject.BuilderProp("AlertName")
        Public NotificationID As New Bpobject.BuilderProp("NotificationID")
        Public AlertType As New Bpobject.BuilderProp("AlertType")
        Public ColourValue As New Bpobject.BuilderProp("ColourValue")
        Public Enabled As New Bpobject.BuilderProp("Enabled")
        Public MachineType As New Bpobject.BuilderProp("MachineType")
        Public CountThreshold As New Bpobject.BuilderProp("CountThreshold")

        Public Sub New()
            MyBase.New(GetType(AMLMiscAlert))
        End Sub

    End Class

End Class

End Namespace
