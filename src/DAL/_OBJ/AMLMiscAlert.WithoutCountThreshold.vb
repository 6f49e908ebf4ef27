' Maps alert setting rows in AMLMiscAlerts onto typed properties and exposes them to alert and
' naming code through IAlertSourceType and INameObject. The nested DBF looks rows up by alert type
' or by funds threshold, building those filters from the shared lProp names, which partial saves
' also use. Getters convert stored values to Integer, Boolean, Double, String or enum types. The
' Name property is stored under AlertName, which is also the name NameProperty reports. DB and
' Prop are each created on first access and then shared by all instances.
Imports SQLLib.ObjectBased
Imports System.Data.SqlClient
Imports NMPApp
Imports NMPApp.PlaySafe

Namespace OBJ

    Public Class AMLMiscAlert
        Inherits BPDRObject
        Implements NMPApp.IAlertSourceType, CR.INameObject


#Region "Database Functions"
        ''' <summary>
        ''' Backing field for DB. The first read of DB creates it, and every instance then shares
        ''' it.
        ''' </summary>
        Private Shared _dbf As DBF
        Public Shared ReadOnly Property DB As DBF
            Get
                If _dbf Is Nothing Then _dbf = New DBF()
                Return _dbf
            End Get
        End Property
        ''' <summary>
        ''' ParamArray form so callers can list columns inline, for example
        ''' SaveParamProps(Prop.Enabled, Prop.ColourValue). It passes the array to the same
        ''' SaveObject that SaveProps uses.
        ''' </summary>
        Public Overloads Sub SaveParamProps(ByVal ParamArray sprops() As BuilderProp)
            DB.SaveObject(Me, sprops)
        End Sub
        Public Overloads Sub SaveProps(ByVal sprops As IEnumerable(Of BuilderProp))
            DB.SaveObject(Me, sprops)
        End Sub
        Public Overloads Sub SaveoneProperty(ByVal sprop As BuilderProp)
            DB.SaveOneproperty(Me, sprop)
        End Sub

        Public Overloads Sub SaveMe()
            DB.SaveObject(Me)
        End Sub


        Public Class DBF
            Inherits DAL.Serv.AMDBFGen(Of AMLMiscAlert)

            ''' <summary>
            ''' Returns the rows whose AlertType equals stype, as a dictionary of t built by
            ''' GetDictFromQuery.
            ''' </summary>
            Public Function GetallfByType(Of t As {AMLMiscAlert, New})(ByVal stype As AmlMiscAlertType) As Dictionary(Of Object, t)
                Dim qry As SelectQuery = GetNewSelectquery()
                qry.Where(AMLMiscAlert.Prop.AlertType, stype)
                Return qry.GetDictFromQuery(Of t)(srv)
            End Function

            ''' <summary>
            ''' Returns the first row whose FundsThreshold equals threshold, or Nothing when no row
            ''' matches. If several rows match, only the first dictionary value comes back. The
            ''' argument is an Integer compared against a Double column, so a stored value such as
            ''' 250.5 cannot equal any argument.
            ''' </summary>
            Public Function GetOneBythreshold(Of t As {AMLMiscAlert, New})(ByVal threshold As Integer) As t
                Dim qry As SelectQuery = GetNewSelectquery()
                qry.Where(AMLMiscAlert.Prop.FundsThreshold, threshold)
                Dim lsts As Dictionary(Of Object, t) = qry.GetDictFromQuery(Of t)(srv)
                If lsts.Count > 0 Then
                    Return lsts.Values(0)
                End If
                Return Nothing
            End Function


            ''' <summary>
            ''' Unfiltered select that loads every row as t.
            ''' </summary>
            Public Function SampleSelecttDictionary(Of t As {AMLMiscAlert, New})() As Dictionary(Of Object, t)
                Return GetNewSelectquery().GetDictFromQuery(Of t)(srv)
            End Function

            Public Sub SampleDelete()
                Dim Qry As DeleteQuery = GetNewDeletequery()
                srv.ExecuteCommand(Qry.GetComand)
                Qry = Nothing
            End Sub

            Public Sub SampleUpdate()
                Dim Qry As Updatequery = GetNewUpdatequery()
                srv.ExecuteCommand(Qry.GetComand)
                Qry = Nothing
            End Sub

        End Class

#End Region


#Region "Properties"

        ''' <summary>
        ''' Creates the shared lProp on first use. The DBF filters and NameProperty read their names
        ''' from it.
        ''' </summary>
        Public Shared ReadOnly Property Prop As lProp
            Get
                If _Prop Is Nothing Then
                    _Prop = New lProp
                End If
                Return _Prop
            End Get
        End Property


#End Region


#Region "Non Database Functions"
#End Region
#Region "Properties OTF"

#End Region

#Region "Database Properties"

        Private Shared _Prop As lProp
        ''' <summary>
        ''' Unlike the other getters, passes MachineAlertTypes.EGM rather than Nothing as the first
        ''' argument to GetPropertyvalue. The result goes through CInt and is then cast to the enum.
        ''' </summary>
        Public Property MachineType As MachineAlertTypes
            Get
                Return CType(CInt(GetPropertyvalue(MachineAlertTypes.EGM, "MachineType")), MachineAlertTypes)
            End Get
            Set(ByVal value As MachineAlertTypes)
                Setvalue(value, "MachineType")
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return CBool(GetPropertyvalue(Nothing, "Enabled"))
            End Get
            Set(ByVal value As Boolean)
                Setvalue(value, "Enabled")
            End Set
        End Property
        Public Property ColourValue As Integer
            Get
                Return CInt(GetPropertyvalue(Nothing, "ColourValue"))
            End Get
            Set(ByVal value As Integer)
                Setvalue(value, "ColourValue")
            End Set
        End Property
        ''' <summary>
        ''' Stored as a number and mapped to AmlMiscAlertType through CInt and CType. A stored
        ''' number with no matching enum member still converts without an error.
        ''' </summary>
        Public Property AlertType As AmlMiscAlertType
            Get
                Return CType(CInt(GetPropertyvalue(Nothing, "AlertType")), AmlMiscAlertType)
            End Get
            Set(ByVal value As AmlMiscAlertType)
                Setvalue(value, "AlertType")
            End Set
        End Property
        Public Property NotificationID As Integer
            Get
                Return CInt(GetPropertyvalue(Nothing, "NotificationID"))
            End Get
            Set(ByVal value As Integer)
                Setvalue(value, "NotificationID")
            End Set
        End Property
        ''' <summary>
        ''' Reads and writes the AlertName column, so the property name and the stored name differ
        ''' here.
        ''' </summary>
        Public Property Name As String
            Get
                Return CType(GetPropertyvalue(Nothing, "AlertName"), String)
            End Get
            Set(ByVal value As String)
                Setvalue(value, "AlertName")
            End Set
        End Property
        ''' <summary>
        ''' The only Overridable property in this class. If the lookup returns Nothing, CDbl yields
        ''' 0.0.
        ''' </summary>
        Public Overridable Property FundsThreshold As Double
            Get
                Return CDbl(GetPropertyvalue(Nothing, "FundsThreshold"))
            End Get
            Set(ByVal value As Double)
                Setvalue(value, "FundsThreshold")
            End Set
        End Property

        ''' <summary>
        ''' Names used for filters and saves. There is an AlertName entry but no Name entry,
        ''' matching what the Name property stores. FundsThreshold and AlertType are the entries DBF
        ''' filters on.
        ''' </summary>
        Public Class lProp
            Inherits BPHolder
            Public FundsThreshold As New BuilderProp("FundsThreshold")
            Public AlertName As New BuilderProp("AlertName")
            Public NotificationID As New BuilderProp("NotificationID")
            Public AlertType As New BuilderProp("AlertType")
            Public ColourValue As New BuilderProp("ColourValue")
            Public Enabled As New BuilderProp("Enabled")
            Public MachineType As New BuilderProp("MachineType")


            Sub New()
                MyBase.New(GetType(AMLMiscAlert))
            End Sub
        End Class
#End Region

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

        Public Overrides Function GetNewBPholder() As BPHolder
            Return New lProp()
        End Function

        Public ReadOnly Property SourceName As String Implements NMPApp.IAlertSourceType.SourceName
            Get
                Return "AML Alert"
            End Get
        End Property
        ''' <summary>
        ''' Private, so the stored NotificationID reaches alert code only through IAlertSourceType,
        ''' which forwards it here.
        ''' </summary>
        Private ReadOnly Property AlertNotificationID As Integer Implements NMPApp.IAlertSourceType.NotificationID
            Get
                Return NotificationID
            End Get
        End Property
        ''' <summary>
        ''' Forwards Name, so interface callers receive the AlertName value.
        ''' </summary>
        Private ReadOnly Property SourceAlertName As String Implements NMPApp.IAlertSourceType.AlertName
            Get
                Return Name
            End Get
        End Property
        ''' <summary>
        ''' Reports which stored name holds this object's name. It reads the value from Prop rather
        ''' than a literal, so it stays in step with lProp.
        ''' </summary>
        Public ReadOnly Property NameProperty As String Implements CR.INameObject.NameProperty
            Get
                Return Prop.AlertName.PropName
            End Get
        End Property
        Public ReadOnly Property Caption As String Implements CR.INameObject.Caption
            Get
                Return "AMLMiscAlert"
            End Get
        End Property
        ''' <summary>
        ''' Auto-property held only on the object. It goes through no Setvalue call and has no lProp
        ''' entry, so SaveProps has no BuilderProp that names it.
        ''' </summary>
        Public Property Site_ID As Integer Implements CR.INameObject.Site_ID

    End Class

End Namespace
