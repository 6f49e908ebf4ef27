' Maps one row of the WGD_ArchTables table, keyed by WGD_ArchTable_ID, onto a BPDRObject. Its four
' columns are read and written by name through GetPropertyvalue and Setvalue. The nested lProp
' holds one BuilderProp per column, and the shared lProp behind Prop lets callers name columns
' when saving only some of them or ordering a query. The nested DBF is reached through the shared
' DB property and does the database work. Each Save method hands the current object to it, and its
' own methods build select, delete and update queries and run them through srv.
Imports SQLLib
Imports SQLLib.ObjectBased

Namespace OBJ
    Public Class WGD_ArchTable
        Inherits BPDRObject

        ''' <summary>
        ''' Created on the first read of DB and reused from then on, so every save from this class
        ''' goes through the same DBF instance.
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
        ''' Saves only the listed columns, for example SaveParamProps(WGD_ArchTable.Prop.EndDate,
        ''' WGD_ArchTable.Prop.LastId). SaveProps takes the same list as any enumerable.
        ''' </summary>
        Public Sub SaveParamProps(ParamArray sprops() As Bpobject.BuilderProp)
            DB.SaveObject(Me, sprops)
        End Sub
        Public Sub SaveProps(sprops As IEnumerable(Of Bpobject.BuilderProp))
            DB.SaveObject(Me, sprops)
        End Sub
        Public Sub SaveoneProperty(sprop As Bpobject.BuilderProp)
            Me.DB.SaveOneproperty(Me, sprop)
        End Sub
        ''' <summary>
        ''' Passes Nothing in place of a column list, leaving SaveObject to decide what a missing
        ''' list means.
        ''' </summary>
        Public Sub SaveMe()
            DB.SaveObject(Me, Nothing)
        End Sub

        Public Overrides ReadOnly Property GetTableName() As String
            Get
                Return "WGD_ArchTables"
            End Get
        End Property
        Public Overrides ReadOnly Property PrimaryKeyName As String
            Get
                Return "WGD_ArchTable_ID"
            End Get
        End Property
        ''' <summary>
        ''' Returns a new holder on each call, unlike the single shared holder behind Prop.
        ''' </summary>
        Public Overrides Function GetNewBPholder() As Bpobject.BPHolder
            Return New lProp()
        End Function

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
        ''' Each getter and setter keys its value by the same string given to the matching
        ''' BuilderProp in lProp, so the two names must be changed together.
        ''' </summary>
        Public Overridable Property ArchTableName() As String
            Get
                Return GetPropertyvalue(Nothing, "ArchTableName")
            End Get
            Set(value As String)
                Setvalue(value, "ArchTableName")
            End Set
        End Property
        Public Overridable Property EndDate() As Date
            Get
                Return GetPropertyvalue(Nothing, "EndDate")
            End Get
            Set(value As Date)
                Setvalue(value, "EndDate")
            End Set
        End Property
        Public Overridable Property RecordCount() As Long
            Get
                Return GetPropertyvalue(Nothing, "RecordCount")
            End Get
            Set(value As Long)
                Setvalue(value, "RecordCount")
            End Set
        End Property
        Public Overridable Property LastId() As Long
            Get
                Return GetPropertyvalue(Nothing, "LastId")
            End Get
            Set(value As Long)
                Setvalue(value, "LastId")
            End Set
        End Property

        Public Class lProp
            Inherits Bpobject.BPHolder

            Public Sub New()
                MyBase.New(GetType(WGD_ArchTable))
            End Sub

            Public ArchTableName As Bpobject.BuilderProp = New Bpobject.BuilderProp("ArchTableName")
            Public EndDate As Bpobject.BuilderProp = New Bpobject.BuilderProp("EndDate")
            Public RecordCount As Bpobject.BuilderProp = New Bpobject.BuilderProp("RecordCount")
            Public LastId As Bpobject.BuilderProp = New Bpobject.BuilderProp("LastId")
        End Class
        Public Class DBF
            Inherits Serv.AMArchDBFGen(Of WGD_ArchTable)

            ''' <summary>
            ''' Orders by the primary key of the shared Prop holder and loads the rows into a
            ''' dictionary of t. The New constraint lets the query create t instances, including
            ''' subclasses of WGD_ArchTable.
            ''' </summary>
            Public Function GetAllArchTables(Of t As {New, WGD_ArchTable})() As Dictionary(Of Object, t)
                Dim sq = GetNewSelectquery()
                sq.OrderAscending(Prop.PrimaryKey)
                Return sq.GetDictFromQuery(Of t)(Me.srv)

            End Function
            ''' <summary>
            ''' Runs the command of a query from GetNewDeletequery exactly as returned, with no
            ''' conditions added here. SampleUpdate does the same with GetNewUpdatequery.
            ''' </summary>
            Public Sub SampleDelete()
                Dim dq = GetNewDeletequery()
                Me.srv.ExecuteCommand(dq.GetComand)
                dq = Nothing
            End Sub
            Public Sub SampleUpdate()
                Dim uq = GetNewUpdatequery()
                Me.srv.ExecuteCommand(uq.GetComand)
                uq = Nothing
            End Sub

        End Class

    End Class
End Namespace
