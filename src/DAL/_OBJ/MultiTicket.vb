Imports System.ComponentModel.DataAnnotations
Imports DAL.Serv
Imports DAL.OBJ
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject

Namespace OBJ
Partial Public Class MultiTicket
    Inherits BPDRObject

    ''' <summary>
    ''' One DBF and one lProp are shared per class: the DB and Prop properties create them lazily,
    ''' and every MultiTicket instance reuses them.
    ''' </summary>
    Private Shared _dbf As DBF
    Private Shared _Prop As lProp

    Public Shared ReadOnly Property DB As DBF
        Get
            ' The DBF is built only on first access, so every save method below goes through this
            ' single shared instance.
            If _dbf Is Nothing Then
                _dbf = New DBF
            End If
            Return _dbf
        End Get
    End Property

    ''' <summary>
    ''' Callers pass the columns to write, normally taken from the shared holder, for example
    ''' SaveParamProps(Prop.InSession_ID, Prop.OutSession_ID).
    ''' </summary>
    Public Sub SaveParamProps(ParamArray sprops As BuilderProp())
        DB.SaveObject(Me, sprops)
    End Sub

    Public Sub SaveProps(sprops As IEnumerable(Of BuilderProp))
        DB.SaveObject(Me, sprops)
    End Sub

    Public Sub SaveoneProperty(sprop As BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub

    ''' <summary>
    ''' Unlike the other save methods, it hands DB.SaveObject Nothing in place of a property list.
    ''' </summary>
    Public Sub SaveMe()
        DB.SaveObject(Me, Nothing)
    End Sub

    ''' <summary>
    ''' The base class gets the table and key literals through these overrides, so they must match
    ''' the SQL Server schema exactly.
    ''' </summary>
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
    ''' Hands the base class a fresh lProp, not the shared Prop instance.
    ''' </summary>
    Public Overrides Function GetNewBPholder() As BPHolder
        Return New lProp
    End Function

    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Each getter converts with CLng, so a Nothing value reads as 0. The string key must equal the
    ''' name given to the matching BuilderProp in lProp.
    ''' </summary>
    Public Overridable Property PreviousWGD_ID As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "PreviousWGD_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "PreviousWGD_ID")
        End Set
    End Property

    Public Overridable Property MatchedFundInWGD_ID As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "MatchedFundInWGD_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "MatchedFundInWGD_ID")
        End Set
    End Property

    Public Overridable Property LongSession_ID As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "LongSession_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "LongSession_ID")
        End Set
    End Property

    Public Overridable Property InSession_ID As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "InSession_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "InSession_ID")
        End Set
    End Property

    Public Overridable Property OutSession_ID As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "OutSession_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "OutSession_ID")
        End Set
    End Property

#Region "DBF"

    Public Class DBF
        Inherits AMDBFGen(Of MultiTicket)

        Public Function SampleSelecttDictionary(Of t As {New, MultiTicket})() As Dictionary(Of Object, t)
            ' The query is used exactly as GetNewSelectquery returns it, with no condition added.
            ' The type t may be any MultiTicket subclass that has a parameterless constructor.
            Dim q As SelectQuery = GetNewSelectquery()
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        Public Sub SampleDelete()
            Dim q As DeleteQuery = Me.GetNewDeletequery
            ' Executes the delete as built, with nothing added. Setting q to Nothing afterwards
            ' only drops the local reference.
            srv.ExecuteCommand(q.GetComand)
            q = Nothing
        End Sub

        Public Sub SampleUpdate()
            ' Gets the builder from the shared MultiTicket.DB rather than Me, so a DBF constructed
            ' separately still builds from the shared instance.
            Dim q As Updatequery = MultiTicket.DB.GetNewUpdatequery

            srv.ExecuteCommand(q.GetComand)
            q = Nothing
        End Sub

    End Class

    Public Class lProp
        Inherits BPHolder

        Public PreviousWGD_ID As BuilderProp
        Public MatchedFundInWGD_ID As BuilderProp
        Public LongSession_ID As BuilderProp
        Public InSession_ID As BuilderProp
        Public OutSession_ID As BuilderProp

        Public Sub New()
            MyBase.New(GetType(MultiTicket))
            ' Each name must equal the string key used by the matching typed property above, so
            ' that properties and BuilderProps name the same value.
            PreviousWGD_ID = New BuilderProp("PreviousWGD_ID")
            MatchedFundInWGD_ID = New BuilderProp("MatchedFundInWGD_ID")
            LongSession_ID = New BuilderProp("LongSession_ID")
            InSession_ID = New BuilderProp("InSession_ID")
            OutSession_ID = New BuilderProp("OutSession_ID")
        End Sub

    End Class
#End Region

End Class
End Namespace
