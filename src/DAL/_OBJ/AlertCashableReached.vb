' Records that a cashable-reached alert was raised for a machine session, and provides a lookup
' that reports whether one is already stored for a given session. Instances save through a shared
' DBF created on first use, while a shared lProp names the columns used in query conditions.
' HasFromSessionID is the only query that filters rows, and it filters on Session_ID alone.
Imports DAL.Serv
Imports SQLLib
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject
Namespace OBJ

    <Serializable()> _
    Public Class AlertCashableReached
        Inherits BPDRObject
        ''' <summary>
        ''' One DBF for the whole process, created lazily by DB and used by every save method.
        ''' </summary>
        Private Shared _dbf As DBF
        Private Shared _Prop As lProp
#Region "Database"
#Region "Props"
        Public Overloads Shared ReadOnly Property DB() As DBF
            Get
                If _dbf Is Nothing Then _dbf = New DBF
                Return _dbf
            End Get
        End Property
#End Region
#End Region
#Region "Structure"

        ''' <summary>
        ''' ParamArray form of SaveProps, so callers can write SaveParamProps(Prop.Cashable,
        ''' Prop.UpdateTime) without building a list.
        ''' </summary>
        Public Overloads Sub SaveParamProps(ByVal ParamArray sprops() As BuilderProp)
            DB.SaveObject(Me, sprops)
        End Sub

        Public Overloads Sub SaveProps(ByVal sprops As IEnumerable(Of BuilderProp))
            DB.SaveObject(Me, sprops)
        End Sub

        ''' <summary>
        ''' Saves just one column of this row through the shared DBF.
        ''' </summary>
        Public Sub SaveoneProperty(ByVal sprop As BuilderProp)
            DB.SaveOneproperty(Me, sprop)
        End Sub

        Public Overloads Sub SaveMe()
            DB.SaveObject(Me)
        End Sub

        Public Overrides ReadOnly Property GetTableName() As String
            Get
                ' The table name differs from the class name by a trailing s.
                Return "AlertCashableReacheds"
            End Get
        End Property
        Public Overrides ReadOnly Property PrimaryKeyName() As String
            Get
                Return "AlertCashableReached_ID"
            End Get
        End Property


        Public Overrides Function GetNewBPholder() As BPHolder
            Return New lProp
        End Function

#End Region
#Region "Queries"

        Public Class DBF : Inherits AMDBFGen(Of AlertCashableReached)

            ''' <summary>
            ''' Returns every row of the table with no condition, as a dictionary built by
            ''' GetDictFromQuery.
            ''' </summary>
            Public Function SampleSelecttDictionary(Of t As {New, AlertCashableReached})() As Dictionary(Of Object, t)
                Dim sel = GetNewSelectquery()
                Return sel.GetDictFromQuery(Of t)(srv)

            End Function


            ''' <summary>
            ''' checks if cashable reached alert for the session is alrady sent
            ''' </summary>
            ''' <param name="sessionid"></param>
            ''' <returns></returns>
            ''' <remarks></remarks>
            Public Function HasFromSessionID(sessionid As Long) As Boolean
                ' The answer comes from loading all matching rows and counting them, so the work
                ' grows with the number of rows stored for the session. For example, one stored
                ' row with Session_ID 42 gives True for 42 and False for 43.
                Dim sel = GetNewSelectquery()
                With sel
                    .Where(Prop.Session_ID, sessionid)
                    Dim fres = .GetDictFromQuery(Of AlertCashableReached)(srv)

                    If fres.Count > 0 Then
                        HasFromSessionID = True
                    Else
                        HasFromSessionID = False
                    End If

                End With
            End Function

            Public Sub SampleUpdate()
                Dim Up = GetNewUpdatequery()
                srv.ExecuteCommand(Up.GetComand)
                Up = Nothing

            End Sub
            Public Sub SampleDelete()
                Dim Del = GetNewDeletequery()
                srv.ExecuteCommand(Del.GetComand)
                Del = Nothing

            End Sub

        End Class
#End Region
#Region "Props"

        ''' <summary>
        ''' Gets the properties.
        ''' </summary>
        ''' <value>The properties.</value>
        Public Overloads Shared ReadOnly Property Prop() As lProp
            Get
                ' Created lazily on first access and shared by all instances.
                If _Prop Is Nothing Then _Prop = New lProp
                Return _Prop
            End Get
        End Property
        Public Overridable Property UpdateTime() As Date
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal Value As Date)
                Setvalue(Value)
            End Set
        End Property
        Public Overridable Property Cashable() As Long
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Long)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property EGM_ID() As Integer
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Integer)
                Setvalue(value)
            End Set
        End Property

        ''' <summary>
        ''' Session the alert belongs to; it is the only column HasFromSessionID filters on.
        ''' </summary>
        Public Overridable Property Session_ID() As Long
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Long)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property AMLMiscAlert_ID() As Integer
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Integer)
                Setvalue(value)
            End Set
        End Property
        ''' <summary>
        ''' Properties for AlertCashableReached Used by Trace objects instead of long string properties for Builder queries.
        ''' </summary>
        Public Class lProp
            Inherits BPHolder

            Sub New()
                MyBase.new(GetType(AlertCashableReached))
            End Sub


            ''' <summary>
            ''' Each string matches the property name above; these are the values passed to Where in
            ''' DBF.
            ''' </summary>
            Public Cashable As New BuilderProp("Cashable")
            Public EGM_ID As New BuilderProp("EGM_ID")
            Public Session_ID As New BuilderProp("Session_ID")
            Public AMLMiscAlert_ID As New BuilderProp("AMLMiscAlert_ID")
            Public UpdateTime As New BuilderProp("UpdateTime")
        End Class

#End Region

    End Class

End Namespace
