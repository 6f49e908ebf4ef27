Imports SQLLib
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject

Namespace OBJ

''' <summary>
''' Snapshot of one machine's meters, mapped to the AAResetMeterData table with MeterData_ID as its
''' key. Each property reads and writes its value through the inherited GetPropertyvalue and
''' Setvalue, keyed by a name string. That string has to match the matching BuilderProp name in
''' lProp, or the value and the column drift apart.
''' </summary>
Public Class AAResetMeterData
    Inherits BPDRObject


    ''' <summary>
    ''' One DBF is shared by every instance. It is created the first time DB is read, and the three
    ''' save methods below all go through it.
    ''' </summary>
    Private Shared _dbf As DBF
    Public Shared ReadOnly Property DB As DBF
        Get
            If _dbf Is Nothing Then
                _dbf = New DBF()
            End If
            Return _dbf
        End Get
    End Property

    ''' <summary>
    ''' Passes only the chosen BuilderProps to SaveObject, so the caller decides which columns take
    ''' part in the save.
    ''' </summary>
    Public Sub SaveProps(ByVal sprops As IEnumerable(Of BuilderProp))
        DB.SaveObject(Me, sprops)
    End Sub

    ''' <summary>
    ''' Saves a single column through the shared DBF's SaveOneproperty, with this object as the
    ''' source of the value.
    ''' </summary>
    Public Sub SaveoneProperty(ByVal sprop As BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub


    ''' <summary>
    ''' Same SaveObject call as SaveProps, but with Nothing in place of a property list.
    ''' </summary>
    Public Sub SaveMe()
        DB.SaveObject(Me, Nothing)
    End Sub

    ''' <summary>
    ''' A shared lProp, created on first use. The DBF queries take their column references from it,
    ''' such as Prop.EGM_ID and the PrimaryKey member supplied by BPHolder.
    ''' </summary>
    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp()
            End If
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Meter counts are held as Long. The literal "GamesPlayed" is both the stored key and the
    ''' BuilderProp name, so renaming one without the other breaks the mapping.
    ''' </summary>
    Public Overridable Property GamesPlayed() As Long
        Get
            Return GetPropertyvalue(Nothing, "GamesPlayed")
        End Get
        Set(BPvalue As Long)
            Setvalue(BPvalue, "GamesPlayed")
        End Set
    End Property

    Public Overridable Property Debit_Non_Electronic() As Long
        Get
            Return GetPropertyvalue(Nothing, "Debit_Non_Electronic")
        End Get
        Set(BPvalue As Long)
            Setvalue(BPvalue, "Debit_Non_Electronic")
        End Set
    End Property

    Public Overridable Property Debit_Electronic() As Long
        Get
            Return GetPropertyvalue(Nothing, "Debit_Electronic")
        End Get
        Set(BPvalue As Long)
            Setvalue(BPvalue, "Debit_Electronic")
        End Set
    End Property

    Public Overridable Property HandpayAndVoucher() As Long
        Get
            Return GetPropertyvalue(Nothing, "HandpayAndVoucher")
        End Get
        Set(BPvalue As Long)
            Setvalue(BPvalue, "HandpayAndVoucher")
        End Set
    End Property

    Public Overridable Property Credit_Cash() As Long
        Get
            Return GetPropertyvalue(Nothing, "Credit_Cash")
        End Get
        Set(BPvalue As Long)
            Setvalue(BPvalue, "Credit_Cash")
        End Set
    End Property

    Public Overridable Property Credit_Electronic() As Long
        Get
            Return GetPropertyvalue(Nothing, "Credit_Electronic")
        End Get
        Set(BPvalue As Long)
            Setvalue(BPvalue, "Credit_Electronic")
        End Set
    End Property

    Public Overridable Property Turnover() As Long
        Get
            Return GetPropertyvalue(Nothing, "Turnover")
        End Get
        Set(BPvalue As Long)
            Setvalue(BPvalue, "Turnover")
        End Set
    End Property

    Public Overridable Property GameAndSAPWon() As Long
        Get
            Return GetPropertyvalue(Nothing, "GameAndSAPWon")
        End Get
        Set(BPvalue As Long)
            Setvalue(BPvalue, "GameAndSAPWon")
        End Set
    End Property

    Public Overridable Property Cashable() As Long
        Get
            Return GetPropertyvalue(Nothing, "Cashable")
        End Get
        Set(BPvalue As Long)
            Setvalue(BPvalue, "Cashable")
        End Set
    End Property

    ''' <summary>
    ''' The four time properties are Date values and use the same name-string pattern as the
    ''' counters.
    ''' </summary>
    Public Overridable Property UpdateTime() As Date
        Get
            Return GetPropertyvalue(Nothing, "UpdateTime")
        End Get
        Set(BPvalue As Date)
            Setvalue(BPvalue, "UpdateTime")
        End Set
    End Property

    Public Overridable Property ReadTime() As Date
        Get
            Return GetPropertyvalue(Nothing, "ReadTime")
        End Get
        Set(BPvalue As Date)
            Setvalue(BPvalue, "ReadTime")
        End Set
    End Property

    Public Overridable Property LastResetTime() As Date
        Get
            Return GetPropertyvalue(Nothing, "LastResetTime")
        End Get
        Set(BPvalue As Date)
            Setvalue(BPvalue, "LastResetTime")
        End Set
    End Property

    Public Overridable Property LastUpdatedTime() As Date
        Get
            Return GetPropertyvalue(Nothing, "LastUpdatedTime")
        End Get
        Set(BPvalue As Date)
            Setvalue(BPvalue, "LastUpdatedTime")
        End Set
    End Property

    ''' <summary>
    ''' Machine id as an Integer. GetMeterData sorts by it, and DeletezeroEGMIDs treats the value 0
    ''' as a record without a machine.
    ''' </summary>
    Public Overridable Property EGM_ID() As Integer
        Get
            Return GetPropertyvalue(Nothing, "EGM_ID")
        End Get
        Set(BPvalue As Integer)
            Setvalue(BPvalue, "EGM_ID")
        End Set
    End Property

    ''' <summary>
    ''' Site the machine belongs to. No query here filters or sorts on it.
    ''' </summary>
    Public Overridable Property Site_ID() As Integer
        Get
            Return GetPropertyvalue(Nothing, "Site_ID")
        End Get
        Set(BPvalue As Integer)
            Setvalue(BPvalue, "Site_ID")
        End Set
    End Property

    ''' <summary>
    ''' Stored as Long, unlike the Integer EGM_ID and Site_ID.
    ''' </summary>
    Public Overridable Property PrevLongSession_ID() As Long
        Get
            Return GetPropertyvalue(Nothing, "PrevLongSession_ID")
        End Get
        Set(BPvalue As Long)
            Setvalue(BPvalue, "PrevLongSession_ID")
        End Set
    End Property

    ''' <summary>
    ''' Table name returned to the base class. It must match the database table exactly.
    ''' </summary>
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "AAResetMeterData"
        End Get
    End Property

    ''' <summary>
    ''' The key column MeterData_ID has no typed property here. It is reached only as PrimaryKey in
    ''' the queries below.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "MeterData_ID"
        End Get
    End Property

    ''' <summary>
    ''' Hands back a new lProp on every call rather than the shared Prop instance.
    ''' </summary>
    Public Overrides Function GetNewBPholder() As BPHolder
        Return New lProp()
    End Function

    ''' <summary>
    ''' Column descriptors for this class. Passing GetType(AAResetMeterData) to BPHolder ties the
    ''' holder to this type.
    ''' </summary>
    Public Class lProp
        Inherits BPHolder

        Public Sub New()
            MyBase.New(GetType(AAResetMeterData))

        End Sub

        ''' <summary>
        ''' One field per persisted property. Each name string must equal the literal used in that
        ''' property's getter and setter.
        ''' </summary>
        Public GamesPlayed As BuilderProp = New BuilderProp("GamesPlayed")
        Public Debit_Non_Electronic As BuilderProp = New BuilderProp("Debit_Non_Electronic")
        Public Debit_Electronic As BuilderProp = New BuilderProp("Debit_Electronic")
        Public HandpayAndVoucher As BuilderProp = New BuilderProp("HandpayAndVoucher")
        Public Credit_Cash As BuilderProp = New BuilderProp("Credit_Cash")
        Public Credit_Electronic As BuilderProp = New BuilderProp("Credit_Electronic")
        Public Turnover As BuilderProp = New BuilderProp("Turnover")
        Public GameAndSAPWon As BuilderProp = New BuilderProp("GameAndSAPWon")
        Public Cashable As BuilderProp = New BuilderProp("Cashable")
        Public UpdateTime As BuilderProp = New BuilderProp("UpdateTime")
        Public ReadTime As BuilderProp = New BuilderProp("ReadTime")
        Public LastResetTime As BuilderProp = New BuilderProp("LastResetTime")
        Public LastUpdatedTime As BuilderProp = New BuilderProp("LastUpdatedTime")
        Public EGM_ID As BuilderProp = New BuilderProp("EGM_ID")
        Public Site_ID As BuilderProp = New BuilderProp("Site_ID")
        Public PrevLongSession_ID As BuilderProp = New BuilderProp("PrevLongSession_ID")

    End Class

    ''' <summary>
    ''' Query and delete operations for the AAResetMeterData table, built on the generic AMDBFGen
    ''' base.
    ''' </summary>
    Public Class DBF
        Inherits DAL.Serv.AMDBFGen(Of AAResetMeterData)


        ''' <summary>
        ''' Generic in t, so a subclass with a parameterless constructor can be loaded through the
        ''' same query. Rows are ordered by EGM_ID ascending, then by key descending, so each
        ''' machine's newest record comes first. For example, (EGM 5, key 10), (EGM 3, key 7) and
        ''' (EGM 5, key 12) are ordered as 3/7, 5/12, 5/10.
        ''' </summary>
        Public Function GetMeterData(Of t As {AAResetMeterData, New})() As Dictionary(Of Object, t)
            Dim q As SelectQuery = BPQuery.GetNewSelectquery(Of t)()
            q.OrderAscending(Prop.EGM_ID)
            q.OrderDescending(Prop.PrimaryKey)
            Return q.GetDictFromQuery(Of t)(Me.srv, Nothing)
        End Function

        ''' <summary>
        ''' Deletes every row whose EGM_ID equals 0, whatever its site or times.
        ''' </summary>
        Public Sub DeletezeroEGMIDs()
            Dim q As DeleteQuery = BPQuery.GetNewdeletequery(Of AAResetMeterData)()
            q.Where(Prop.EGM_ID, 0)
            ExecuteDelete(q.GetMe, Nothing)
            q = Nothing
        End Sub

        ''' <summary>
        ''' Deletes the rows whose primary key is in lstpk, through a single IN condition. It is
        ''' Overridable, so a subclass may replace it.
        ''' </summary>
        Public Overridable Sub Deletefrom(ByVal lstpk As List(Of Long))
            Dim q = BPQuery.GetNewdeletequery(Of AAResetMeterData)()
            q.Wherein(Prop.PrimaryKey, lstpk)
            ExecuteDelete(q.GetMe, Nothing)
            q = Nothing
        End Sub


    End Class

End Class

End Namespace
