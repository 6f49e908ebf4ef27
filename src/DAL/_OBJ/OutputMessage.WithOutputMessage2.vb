' Defines two forms of the same output message record. OutputMessage persists to the
' OutputMessages table. Its properties read and write the BPDRObject property store by column
' name, lProp supplies a BuilderProp per column for queries and partial saves, and the shared DB
' instance carries out every save. OutputMessage2 has the same property names but keeps each value
' in a private backing field. Both constructors stamp DateOutput with the current local time, so a
' new message is dated at creation unless the caller overwrites it.
Imports SQLLib
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.ComponentModel.DataAnnotations
Imports DAL.Serv
Imports SQLLib.DBFuncs
Imports SQLLib.ObjectBased

Imports SQLLib.DR
Imports SQLLib.ObjectBased.Bpobject


Namespace OBJ
    ''' <summary>
    ''' Because the constructor calls Setvalue for DateOutput, that value is already in the property
    ''' store before any save method runs.
    ''' </summary>
    Public Class OutputMessage
        Inherits BPDRObject


#Region "Members"
        Private Shared _dbf As DBF
        ''' <summary>
        ''' Created on first read and shared by every OutputMessage; all four save methods go
        ''' through it.
        ''' </summary>
        Public Shared ReadOnly Property DB As DBF
            Get
                If _dbf Is Nothing Then
                    _dbf = New DBF
                End If
                Return _dbf
            End Get
        End Property


#End Region
        ''' <summary>
        ''' Passes this message and the listed BuilderProps to DB.SaveObject, e.g.
        ''' SaveParamProps(Prop.OutPutResult, Prop.OutputResultInfo) to pass only those two props.
        ''' </summary>
        Public Sub SaveParamProps(ByVal ParamArray sprops() As BuilderProp)
            DB.SaveObject(Me, sprops)
        End Sub
        Public Sub SaveProps(sprops As IEnumerable(Of BuilderProp))
            DB.SaveObject(Me, sprops)
        End Sub
        ''' <summary>
        ''' Single-property path through DB.SaveOneproperty rather than SaveObject.
        ''' </summary>
        Public Sub SaveoneProperty(sprop As BuilderProp)
            DB.SaveOneproperty(Me, sprop)

        End Sub

        ''' <summary>
        ''' This is the only Overridable save method, so a subclass can replace the full save; here
        ''' it calls SaveObject with no property list.
        ''' </summary>
        Public Overridable Sub SaveMe()
            DB.SaveObject(Me)

        End Sub

        ''' <summary>
        ''' Now is local time, so a message built early and saved later keeps its construction time
        ''' unless DateOutput is reassigned.
        ''' </summary>
        Public Sub New()
            DateOutput = Now
        End Sub

        ''' <summary>
        ''' Query helper reached through DB; beyond what it inherits from AMDBFGen, it adds only the
        ''' sample methods below.
        ''' </summary>
        Public class DBF
            Inherits AMDBFGen(Of OutputMessage)

            ''' <summary>
            ''' Select with no conditions added here.
            ''' </summary>
            Public Function SampleSelecttDictionary(Of t As {New, OutputMessage})() As System.Collections.Generic.Dictionary(Of Object, t)
                Dim qry As SelectQuery = GetNewSelectquery()
                Return qry.GetDictFromQuery(Of t)(srv)
            End Function
            ''' <summary>
            ''' Executes the delete command as GetNewDeletequery returns it; this method adds no
            ''' filter.
            ''' </summary>
            Public Sub SampleDelete()
                Dim cmd As DeleteQuery = GetNewDeletequery()
                srv.ExecuteCommand(cmd.GetComand)
                cmd = Nothing
            End Sub

            ''' <summary>
            ''' Executes the update command unchanged from GetNewUpdatequery.
            ''' </summary>
            Public Sub SampleUpdate()
                Dim cmd As Updatequery = GetNewUpdatequery()

                srv.ExecuteCommand(cmd.GetComand)
                cmd = Nothing
            End Sub
        End Class

#Region "Properties"
        ''' <summary>
        ''' The BPDRObject base uses this table name and the key column below for this type.
        ''' </summary>
        Public Overrides ReadOnly Property GetTableName As String
            Get
                Return "OutputMessages"
            End Get
        End Property

        Public Overrides ReadOnly Property PrimaryKeyName As String
            Get
                Return "OutputMessage_ID"
            End Get
        End Property


        ''' <summary>
        ''' Returns a new lProp on each call, distinct from the shared Prop instance.
        ''' </summary>
        Public Overrides Function GetNewBPholder() As Bpobject.BPHolder
            Return New lProp
        End Function

        Private Shared _Prop As lProp
        ''' <summary>
        ''' Lazily created shared column catalogue used for queries and partial saves.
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
        ''' Each BuilderProp name equals the key its property passes to GetPropertyvalue and
        ''' Setvalue, including the mixed casing of OutPutResult, so renames must keep both in step.
        ''' </summary>
        Public Class lProp
            Inherits BPHolder

            Sub New()
                MyBase.New(GetType(OutputMessage))
            End Sub
            Public DateOutput As BuilderProp = New BuilderProp("DateOutput")
            Public NotificationID As BuilderProp = New BuilderProp("NotificationID")
            Public AlertName As BuilderProp = New BuilderProp("AlertName")
            Public OutputString As BuilderProp = New BuilderProp("OutputString")
            Public OutPutResult As BuilderProp = New BuilderProp("OutPutResult")
            Public OutputResultInfo As BuilderProp = New BuilderProp("OutputResultInfo")
            Public AMConnection_ID As BuilderProp = New BuilderProp("AMConnection_ID")
            Public UniqueId As BuilderProp = New BuilderProp("UniqueId")
            Public SourceName As BuilderProp = New BuilderProp("SourceName")
            Public ExMessage As BuilderProp = New BuilderProp("ExMessage")


        End Class

        ''' <summary>
        ''' ExMessage, SourceName and UniqueId are not Overridable, unlike the remaining properties
        ''' of this class.
        ''' </summary>
        Public Property ExMessage As String
            Get
                Return GetPropertyvalue(Nothing, "ExMessage")
            End Get
            Set(value As String)
                Setvalue(value, "ExMessage")
            End Set

        End Property
         Public Property SourceName As String
            Get
                Return GetPropertyvalue(Nothing, "SourceName")
            End Get
            Set(value As String)
                Setvalue(value, "SourceName")
            End Set

        End Property

        ''' <summary>
        ''' Read from the store and converted to Long on return.
        ''' </summary>
        Public Property UniqueId As Long
            Get
                Return GetPropertyvalue(Nothing, "UniqueId")

            End Get
            Set(value As Long)
                Setvalue(value, "UniqueId")

            End Set

        End Property
    
        ''' <summary>
        ''' Set by the constructor and stored under the DateOutput key like any other value.
        ''' </summary>
        Public Overridable Property DateOutput As Date
            Get
                Return GetPropertyvalue(Nothing, "DateOutput")
            End Get
            Set(value As Date)
                Setvalue(value, "DateOutput")
            End Set
        End Property
        Public Overridable Property NotificationID As Integer
            Get
                Return GetPropertyvalue(Nothing, "NotificationID")
            End Get
            Set(value As Integer)
                Setvalue(value, "NotificationID")
            End Set
        End Property

        Public Overridable Property AlertName As String
            Get
                Return GetPropertyvalue(Nothing, "AlertName")
            End Get
            Set(value As String)
                Setvalue(value, "AlertName")
            End Set
        End Property

        Public Overridable Property OutputString As String
            Get
                Return GetPropertyvalue(Nothing, "OutputString")
            End Get
            Set(value As String)
                Setvalue(value, "OutputString")
            End Set
        End Property
        ''' <summary>
        ''' Stored as Long under the key OutPutResult, with a capital P that must match
        ''' lProp.OutPutResult.
        ''' </summary>
        Public Overridable Property OutPutResult As Long
            Get
                Return GetPropertyvalue(Nothing, "OutPutResult")
            End Get
            Set(value As Long)
                Setvalue(value, "OutPutResult")
            End Set
        End Property

        Public Overridable Property OutputResultInfo As String
            Get
                Return GetPropertyvalue(Nothing, "OutputResultInfo")
            End Get
            Set(value As String)
                Setvalue(value, "OutputResultInfo")
            End Set
        End Property

        Public Overridable Property AMConnection_ID As Integer
            Get
                Return GetPropertyvalue(Nothing, "AMConnection_ID")
            End Get
            Set(value As Integer)
                Setvalue(value, "AMConnection_ID")
            End Set
        End Property


#End Region
    End Class

    Partial Public Class OutputMessage2

        ''' <summary>
        ''' In OutputMessage2 the values live in private fields rather than the property store, so
        ''' assigning them changes no BPDRObject state; the constructor stamps DateOutput with local
        ''' Now, as OutputMessage does.
        ''' </summary>
        Public Sub New()
            DateOutput = Now
        End Sub

        ''' <summary>
        ''' Backing fields start at their type defaults, Nothing for strings and 0 for numbers,
        ''' until assigned.
        ''' </summary>
        Private _ExMessage As String
        Public Property ExMessage As String
            Get
                Return _ExMessage
            End Get
            Set(value As String)
                _ExMessage = value
            End Set

        End Property
        Private _SourceName As String
        Public Property SourceName As String
            Get
                Return _SourceName
            End Get
            Set(value As String)
                _SourceName = value
            End Set
        End Property
        Private _UniqueId As Long
       
        Public Property UniqueId As Long
            Get
                Return _UniqueId
            End Get
            Set(value As Long)
                _UniqueId = value
            End Set

        End Property

        ''' <summary>
        ''' This is the only field given a value at construction.
        ''' </summary>
        Private _DateOutput As Date
        Public Overridable Property DateOutput As Date
            Get
                Return _DateOutput
            End Get
            Set(value As Date)
                _DateOutput = value
            End Set
        End Property

        Private _NotificationID As Integer
        Public Overridable Property NotificationID As Integer
            Get
                Return _NotificationID
            End Get
            Set(value As Integer)
                _NotificationID = value
            End Set
        End Property
        Private _AlertName As String
        Public Overridable Property AlertName As String
            Get
                Return _AlertName
            End Get
            Set(value As String)
                _AlertName = value
            End Set
        End Property
        Private _OutputString As String
        Public Overridable Property OutputString As String
            Get
                Return _OutputString
            End Get
            Set(value As String)
                _OutputString = value
            End Set
        End Property
        ''' <summary>
        ''' Kept as Long to match OutputMessage.OutPutResult, so values copy between the two classes
        ''' without conversion.
        ''' </summary>
        Private _OutPutResult As Long
        Public Overridable Property OutPutResult As Long
            Get
                Return _OutPutResult
            End Get
            Set(value As Long)
                _OutPutResult = value
            End Set
        End Property
        Private _OutputResultInfo As String
        Public Overridable Property OutputResultInfo As String
            Get
                Return _OutputResultInfo
            End Get
            Set(value As String)
                _OutputResultInfo = value
            End Set
        End Property
        ''' <summary>
        ''' Integer like its OutputMessage counterpart; it defaults to 0 when never set.
        ''' </summary>
        Private _AMConnection_ID As Integer
        Public Overridable Property AMConnection_ID As Integer
            Get
                Return _AMConnection_ID
            End Get
            Set(value As Integer)
                _AMConnection_ID = value
            End Set
        End Property

    End Class
End Namespace
