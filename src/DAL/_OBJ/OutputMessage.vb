Imports CR.Tools

Namespace OBJ
    ''' <summary>
    ''' One output message sent for an alert, with its result, stored in OutputMessages.
    ''' </summary>
    Public Class OutputMessage
        Inherits SQLLib.ObjectBased.BPDRObject
        Private Shared _dbf As DBF
        ''' <summary>
        ''' Created on first use and then shared by every instance and caller.
        ''' </summary>
        Public Shared ReadOnly Property DB() As DBF
            Get
                If _dbf Is Nothing Then
                    _dbf = New DBF
                End If
                Return _dbf
            End Get
        End Property

        ''' <summary>
        ''' Takes the columns as separate arguments, e.g.
        ''' SaveParamProps(OutputMessage.Prop.OutPutResult, OutputMessage.Prop.OutputResultInfo),
        ''' and hands them with this instance to the shared DB.SaveObject, the same call SaveProps
        ''' and SaveMe use.
        ''' </summary>
        Public Sub SaveParamProps(ByVal ParamArray sprops() As SQLLib.ObjectBased.Bpobject.BuilderProp)
            DB.SaveObject(Me, sprops)
        End Sub

        ''' <summary>
        ''' Same call as SaveParamProps, but it takes any enumerable, such as a List of BuilderProps
        ''' built up at run time, instead of inline arguments.
        ''' </summary>
        Public Sub SaveProps(ByVal sprops As IEnumerable(Of SQLLib.ObjectBased.Bpobject.BuilderProp))
            DB.SaveObject(Me, sprops)
        End Sub

        ''' <summary>
        ''' Goes through DB.SaveOneproperty rather than SaveObject, passing exactly one column of
        ''' this instance.
        ''' </summary>
        Public Sub SaveoneProperty(ByVal sprop As SQLLib.ObjectBased.Bpobject.BuilderProp)
            DB.SaveOneproperty(Me, sprop)
        End Sub
        ''' <summary>
        ''' Overridable, so a subclass can change how a message is saved.
        ''' </summary>
        Public Overridable Sub SaveMe()
            ' Unlike the three methods above, no column list is passed, only the instance itself.
            DB.SaveObject(Me)
        End Sub

        ''' <summary>
        ''' Returns a fixed name, so a subclass that inherits this override still reads and writes
        ''' the OutputMessages table.
        ''' </summary>
        Public Overrides ReadOnly Property GetTableName As String
            Get
                Return "OutputMessages"
            End Get
        End Property
        ''' <summary>
        ''' No property of this class and no BuilderProp in lProp uses the name OutputMessage_ID.
        ''' </summary>
        Public Overrides ReadOnly Property PrimaryKeyName As String
            Get
                Return "OutputMessage_ID"
            End Get
        End Property
        ''' <summary>
        ''' Returns a fresh lProp on every call, while the shared Prop property below keeps handing
        ''' out the same single instance.
        ''' </summary>
        Public Overrides Function GetNewBPholder() As SQLLib.ObjectBased.Bpobject.BPHolder
            Return New lProp
        End Function
        Private Shared _Prop As lProp
        Public Shared ReadOnly Property Prop As lProp
            Get
                ' The first read of Prop builds the holder and keeps it in _Prop, so later reads,
                ' for instance Prop.AlertName, return the same BuilderProp objects.
                If _Prop Is Nothing Then
                    _Prop = New lProp
                End If
                Return _Prop
            End Get
        End Property

        ''' <summary>
        ''' Column list for this type. Each BuilderProp name must stay identical to the string used
        ''' by the matching property below.
        ''' </summary>
        Public Class lProp
            Inherits SQLLib.ObjectBased.Bpobject.BPHolder
            ''' <summary>
            ''' These strings are the keys the properties pass to GetPropertyvalue and Setvalue,
            ''' including the exact casing, e.g. "OutPutResult" with a capital P.
            ''' </summary>
            Public DateOutput As New SQLLib.ObjectBased.Bpobject.BuilderProp("DateOutput")
            Public NotificationID As New SQLLib.ObjectBased.Bpobject.BuilderProp("NotificationID")
            Public AlertName As New SQLLib.ObjectBased.Bpobject.BuilderProp("AlertName")
            Public OutputString As New SQLLib.ObjectBased.Bpobject.BuilderProp("OutputString")
            Public OutPutResult As New SQLLib.ObjectBased.Bpobject.BuilderProp("OutPutResult")
            Public OutputResultInfo As New SQLLib.ObjectBased.Bpobject.BuilderProp("OutputResultInfo")

            Public AMConnection_ID As New SQLLib.ObjectBased.Bpobject.BuilderProp("AMConnection_ID")
            Public UniqueId As New SQLLib.ObjectBased.Bpobject.BuilderProp("UniqueId")
            Public SourceName As New SQLLib.ObjectBased.Bpobject.BuilderProp("SourceName")
            Public ExMessage As New SQLLib.ObjectBased.Bpobject.BuilderProp("ExMessage")
            Public Sub New()
                ' GetType(OutputMessage) is fixed here, so the holder names this base type even
                ' when it serves a subclass.
                MyBase.New(GetType(OutputMessage))
            End Sub
        End Class

        ''' <summary>
        ''' Every new message is stamped with the local time of its creation. Assign DateOutput
        ''' afterwards to record a different time.
        ''' </summary>
        Public Sub New()
            ' DateOutput is Overridable, so a subclass that overrides it has its override run
            ' here, before that subclass's own constructor body has run.
            DateOutput = Now
        End Sub

        ''' <summary>
        ''' ExMessage, SourceName and UniqueId are not Overridable, unlike the other stored
        ''' properties.
        ''' </summary>
        Public Property ExMessage As String
            Get
                ' The key passed here and in Setvalue must equal the matching lProp BuilderProp
                ' name, or the value is read or written under a different name.
                Return MyBase.GetPropertyvalue(Nothing, "ExMessage")
            End Get
            Set(value As String)
                Setvalue(value, "ExMessage")
            End Set
        End Property
        Public Property SourceName As String
            Get
                Return MyBase.GetPropertyvalue(Nothing, "SourceName")
            End Get
            Set(value As String)
                Setvalue(value, "SourceName")
            End Set
        End Property
        ''' <summary>
        ''' Typed Long, so whatever GetPropertyvalue returns for "UniqueId" is converted to Long on
        ''' the way out.
        ''' </summary>
        Public Property UniqueId As Long
            Get
                Return MyBase.GetPropertyvalue(Nothing, "UniqueId")
            End Get
            Set(value As Long)
                Setvalue(value, "UniqueId")
            End Set
        End Property
        Public Overridable Property DateOutput As Date
            Get
                Return MyBase.GetPropertyvalue(Nothing, "DateOutput")
            End Get
            Set(value As Date)
                Setvalue(value, "DateOutput")
            End Set
        End Property
        Public Overridable Property NotificationID As Integer
            Get
                Return MyBase.GetPropertyvalue(Nothing, "NotificationID")
            End Get
            Set(value As Integer)
                Setvalue(value, "NotificationID")
            End Set
        End Property
        Public Overridable Property AlertName As String
            Get
                Return MyBase.GetPropertyvalue(Nothing, "AlertName")
            End Get
            Set(value As String)
                Setvalue(value, "AlertName")
            End Set
        End Property
        Public Overridable Property OutputString As String
            Get
                Return MyBase.GetPropertyvalue(Nothing, "OutputString")
            End Get
            Set(value As String)
                Setvalue(value, "OutputString")
            End Set
        End Property
        ''' <summary>
        ''' The key is "OutPutResult", not "OutputResult", matching the lProp field; changing the
        ''' casing in only one place makes the two names differ.
        ''' </summary>
        Public Overridable Property OutPutResult As Long
            Get
                Return MyBase.GetPropertyvalue(Nothing, "OutPutResult")
            End Get
            Set(value As Long)
                Setvalue(value, "OutPutResult")
            End Set
        End Property
        Public Overridable Property OutputResultInfo As String
            Get
                Return MyBase.GetPropertyvalue(Nothing, "OutputResultInfo")
            End Get
            Set(value As String)
                Setvalue(value, "OutputResultInfo")
            End Set
        End Property

        ''' <summary>
        ''' Held as Integer; the value goes through Setvalue and GetPropertyvalue under the same
        ''' "AMConnection_ID" key as the lProp field.
        ''' </summary>
        Public Overridable Property AMConnection_ID As Integer
            Get
                Return MyBase.GetPropertyvalue(Nothing, "AMConnection_ID")
            End Get
            Set(value As Integer)
                Setvalue(value, "AMConnection_ID")
            End Set
        End Property

        ''' <summary>
        ''' Data access for OutputMessages, built on AMDBFGen for this type.
        ''' </summary>
        Public Class DBF
            Inherits DAL.Serv.AMDBFGen(Of OutputMessage)

            ''' <summary>
            ''' The type parameter lets rows load as any subclass of OutputMessage that has a
            ''' parameterless constructor.
            ''' </summary>
            Public Function SampleSelecttDictionary(Of t As {OutputMessage, New})() As Dictionary(Of Object, t)
                ' Builds the select query from the inherited AMDBFGen helpers; GetDictFromQuery
                ' runs it on srv and fills a dictionary of t objects keyed by Object.
                Dim q = GetNewSelectquery()
                Dim res = q.GetDictFromQuery(Of t)(Me.srv)
                Return res
            End Function

            ''' <summary>
            ''' Adds no condition of its own, so the delete runs exactly as GetNewDeletequery builds
            ''' it.
            ''' </summary>
            Public Sub SampleDelete()
                Dim q = GetNewDeletequery()
                Me.srv.ExecuteCommand(q.GetComand)
                q = Nothing
            End Sub
            ''' <summary>
            ''' Sets no column values here; srv executes the command exactly as GetNewUpdatequery
            ''' builds it.
            ''' </summary>
            Public Sub SampleUpdate()
                Dim q = GetNewUpdatequery()
                Me.srv.ExecuteCommand(q.GetComand)
                q = Nothing
            End Sub
        End Class
    End Class
End Namespace
