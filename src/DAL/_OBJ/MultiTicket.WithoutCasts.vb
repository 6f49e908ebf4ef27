' Maps one row of the MultiTickets table onto an object whose five Long link columns are read and
' written by name through the BPDRObject base. The nested DBF, an AMDBFGen instance shared by the
' class, builds the select, update and delete queries and saves objects. Callers pass Prop's
' BuilderProp fields to choose which columns SaveParamProps, SaveProps or SaveoneProperty write.
' SaveMe instead hands the whole object to DB.SaveObject with no column list. DB and Prop are
' created on first access and then reused by every MultiTicket.
Imports SQLLib
Imports SQLLib.Bpcollection
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject
Imports SQLLib.Utility
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports DAL.Serv

Namespace OBJ
Public Class MultiTicket
    Inherits BPDRObject

    
    ''' <summary>
    ''' Backing field for DB; it stays Nothing until the first DB access creates the one DBF that
    ''' every MultiTicket saves through.
    ''' </summary>
    Private Shared _dbf As DBF
    Public Shared ReadOnly Property DB() As DBF
        Get
            If _dbf Is Nothing Then
                _dbf = New DBF
            End If
            Return _dbf
        End Get
    End Property

    ''' <summary>
    ''' Columns are chosen with BuilderProp values, normally Prop's fields, as in
    ''' SaveParamProps(Prop.InSession_ID, Prop.OutSession_ID). The array goes to DB.SaveObject
    ''' unchanged.
    ''' </summary>
    Public Sub SaveParamProps(ParamArray sprops() As BuilderProp)
        DB.SaveObject(Me, sprops)
    End Sub
    Public Sub SaveProps(sprops As IEnumerable(Of BuilderProp))
        DB.SaveObject(Me, sprops)
    End Sub
    Public Sub SaveoneProperty(sprop As BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub

    Public Sub SaveMe()
        ' Passing Nothing in place of a column list leaves the choice of columns to DB.SaveObject.
        DB.SaveObject(Me, Nothing)
    End Sub

    Class DBF
        Inherits AMDBFGen(Of MultiTicket)

        ''' <summary>
        ''' Runs a select query freshly made by GetNewSelectquery, with no conditions added here, on
        ''' srv. It returns the rows as t objects in a dictionary keyed by Object.
        ''' </summary>
        Function SampleSelecttDictionary(Of t As {MultiTicket, New})() As Dictionary(Of Object, t)
            Dim oq = GetNewSelectquery()
            Return DirectCast(oq, Bpobject.BPQuery).GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        Public Sub SampleDelete()
            Dim query As Bpobject.DeleteQuery = GetNewDeletequery()
            srv.ExecuteCommand(query.GetComand)
            query = Nothing
        End Sub

        Public Sub SampleUpdate()
            Dim query As Bpobject.Updatequery = GetNewUpdatequery()
            srv.ExecuteCommand(query.GetComand)
            query = Nothing
        End Sub
    End Class
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "MultiTickets"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "MultiTicket_ID"
        End Get
    End Property

    ''' <summary>
    ''' Gives the base class a new lProp rather than the shared Prop instance.
    ''' </summary>
    Public Overrides Function GetNewBPholder() As BPHolder
        Return New lProp
    End Function

    Shared _Prop As lProp
    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property
    Public Class lProp
        Inherits BPHolder
        Public Sub New()
            MyBase.New(GetType(MultiTicket))
        End Sub
        ''' <summary>
        ''' Each BuilderProp name here matches the key string used by the property of the same name
        ''' below, so rename both together.
        ''' </summary>
        Public PreviousWGD_ID As New BuilderProp("PreviousWGD_ID")
        Public MatchedFundInWGD_ID As New BuilderProp("MatchedFundInWGD_ID")
        Public LongSession_ID As New BuilderProp("LongSession_ID")
        Public InSession_ID As New BuilderProp("InSession_ID")
        Public OutSession_ID As New BuilderProp("OutSession_ID")
    End Class
    Public Overridable Property PreviousWGD_ID As Long
        Get
            ' No cast is written here: VB's implicit conversion turns the value from
            ' GetPropertyvalue into Long on return.
            Return GetPropertyvalue(Nothing, "PreviousWGD_ID")
        End Get
        Set(value As Long)
            Setvalue(value, "PreviousWGD_ID")
        End Set
    End Property
    Public Overridable Property MatchedFundInWGD_ID As Long
        Get
            Return GetPropertyvalue(Nothing, "MatchedFundInWGD_ID")
        End Get
        Set(value As Long)
            Setvalue(value, "MatchedFundInWGD_ID")
        End Set
    End Property
    Public Overridable Property LongSession_ID As Long
        Get
            Return GetPropertyvalue(Nothing, "LongSession_ID")
        End Get
        Set(value As Long)
            Setvalue(value, "LongSession_ID")
        End Set
    End Property
    Public Overridable Property InSession_ID As Long
        Get
            Return GetPropertyvalue(Nothing, "InSession_ID")
        End Get
        Set(value As Long)
            Setvalue(value, "InSession_ID")
        End Set
    End Property
    Public Overridable Property OutSession_ID As Long
        Get
            Return GetPropertyvalue(Nothing, "OutSession_ID")
        End Get
        Set(value As Long)
            Setvalue(value, "OutSession_ID")
        End Set
    End Property
End Class
End Namespace
