' Maps one row of the AAResetMeterData table to an object whose typed properties read and write
' values by column name through the base class, with MeterData_ID as the key. A single shared DBF
' instance performs saves, queries and deletes. A single shared lProp instance supplies the
' BuilderProp handles those queries use to sort and filter. Saving goes through SaveMe, SaveProps
' or SaveoneProperty, each of which hands the current object to DB. The nested DBF adds a sorted
' load of all rows and two delete helpers, one keyed by EGM_ID and one by primary key.
Imports SQLLib
Imports SQLLib.ObjectBased
Imports DAL.Serv
Imports DAL.OBJ

Namespace OBJ


Public Class AAResetMeterData
    Inherits ObjectBased.BPDRObject
    ''' <summary>
    ''' Backing field for DB; it stays Nothing until DB is first read, after which one DBF instance
    ''' serves every AAResetMeterData object.
    ''' </summary>
    Shared _dbf As DBF

    Shared ReadOnly Property DB() As DBF
        Get
            If _dbf Is Nothing Then _dbf = New DBF
            Return _dbf

        End Get
    End Property

    ''' <summary>
    ''' Passes this object together with a chosen set of column handles, usually fields of Prop,
    ''' unlike SaveMe, which passes the object alone.
    ''' </summary>
    Public Sub SaveProps(ByVal sprops As IEnumerable(Of Bpobject.BuilderProp))
        DB.SaveObject(Me, sprops)
    End Sub
    ''' <summary>
    ''' Single-column form of SaveProps, for writing one changed value such as Prop.ReadTime.
    ''' </summary>
    Public Sub SaveoneProperty(ByVal sprop As Bpobject.BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub

    Public Sub SaveMe()
        DB.SaveObject(Me)
    End Sub

    ''' <summary>
    ''' Backing field for Prop; it is created on first access and then shared, whereas
    ''' GetNewBPholder builds a fresh lProp on every call.
    ''' </summary>
    Shared _Prop As lProp

    Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop

        End Get
    End Property


    ''' <summary>
    ''' Each property reads and writes by a string name that must match, character for character,
    ''' the name given to the same-named BuilderProp in lProp. Renaming one without the other leaves
    ''' the property and the query handle pointing at different columns.
    ''' </summary>
    Public Overridable Property GamesPlayed() As Long
        Get
            Return GetPropertyvalue(Nothing, "GamesPlayed")
        End Get
        Set(ByVal value As Long)
            Setvalue(value, "GamesPlayed")
        End Set
    End Property
    Public Overridable Property Debit_Non_Electronic() As Long
        Get
            Return GetPropertyvalue(Nothing, "Debit_Non_Electronic")
        End Get
        Set(ByVal value As Long)
            Setvalue(value, "Debit_Non_Electronic")
        End Set
    End Property
    Public Overridable Property Debit_Electronic() As Long
        Get
            Return GetPropertyvalue(Nothing, "Debit_Electronic")
        End Get
        Set(ByVal value As Long)
            Setvalue(value, "Debit_Electronic")
        End Set
    End Property
    Public Overridable Property HandpayAndVoucher() As Long
        Get
            Return GetPropertyvalue(Nothing, "HandpayAndVoucher")
        End Get
        Set(ByVal value As Long)
            Setvalue(value, "HandpayAndVoucher")
        End Set
    End Property
    Public Overridable Property Credit_Cash() As Long
        Get
            Return GetPropertyvalue(Nothing, "Credit_Cash")
        End Get
        Set(ByVal value As Long)
            Setvalue(value, "Credit_Cash")
        End Set
    End Property
    Public Overridable Property Credit_Electronic() As Long
        Get
            Return GetPropertyvalue(Nothing, "Credit_Electronic")
        End Get
        Set(ByVal value As Long)
            Setvalue(value, "Credit_Electronic")
        End Set
    End Property
    Public Overridable Property Turnover() As Long
        Get
            Return GetPropertyvalue(Nothing, "Turnover")
        End Get
        Set(ByVal value As Long)
            Setvalue(value, "Turnover")
        End Set
    End Property
    Public Overridable Property GameAndSAPWon() As Long
        Get
            Return GetPropertyvalue(Nothing, "GameAndSAPWon")
        End Get
        Set(ByVal value As Long)
            Setvalue(value, "GameAndSAPWon")
        End Set
    End Property
    Public Overridable Property Cashable() As Long
        Get
            Return GetPropertyvalue(Nothing, "Cashable")
        End Get
        Set(ByVal value As Long)
            Setvalue(value, "Cashable")
        End Set
    End Property
    ''' <summary>
    ''' The Date properties use the same by-name mechanism, so the stored value must convert to Date
    ''' when it is returned.
    ''' </summary>
    Public Overridable Property UpdateTime() As Date
        Get
            Return GetPropertyvalue(Nothing, "UpdateTime")
        End Get
        Set(ByVal value As Date)
            Setvalue(value, "UpdateTime")
        End Set
    End Property
    Public Overridable Property ReadTime() As Date
        Get
            Return GetPropertyvalue(Nothing, "ReadTime")
        End Get
        Set(ByVal value As Date)
            Setvalue(value, "ReadTime")
        End Set
    End Property
    Public Overridable Property LastResetTime() As Date
        Get
            Return GetPropertyvalue(Nothing, "LastResetTime")
        End Get
        Set(ByVal value As Date)
            Setvalue(value, "LastResetTime")
        End Set
    End Property
    Public Overridable Property LastUpdatedTime() As Date
        Get
            Return GetPropertyvalue(Nothing, "LastUpdatedTime")
        End Get
        Set(ByVal value As Date)
            Setvalue(value, "LastUpdatedTime")
        End Set
    End Property
    ''' <summary>
    ''' Integer column that GetMeterData sorts on first and that DeletezeroEGMIDs matches against 0.
    ''' </summary>
    Public Overridable Property EGM_ID() As Integer
        Get
            Return GetPropertyvalue(Nothing, "EGM_ID")
        End Get
        Set(ByVal value As Integer)
            Setvalue(value, "EGM_ID")
        End Set
    End Property
    Public Overridable Property Site_ID() As Integer
        Get
            Return GetPropertyvalue(Nothing, "Site_ID")
        End Get
        Set(ByVal value As Integer)
            Setvalue(value, "Site_ID")
        End Set
    End Property
    Public Overridable Property PrevLongSession_ID() As Long
        Get
            Return GetPropertyvalue(Nothing, "PrevLongSession_ID")
        End Get
        Set(ByVal value As Long)
            Setvalue(value, "PrevLongSession_ID")
        End Set
    End Property

    ''' <summary>
    ''' Table name handed to the base class; together with PrimaryKeyName it tells the base which
    ''' table holds the rows and which column identifies them.
    ''' </summary>
    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "AAResetMeterData"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "MeterData_ID"
        End Get
    End Property
    
    ''' <summary>
    ''' Gives the base class a new handle set for this type on each call.
    ''' </summary>
    Public Overrides Function GetNewBPholder() As Bpobject.BPHolder
        Return New lProp
    End Function
    ''' <summary>
    ''' Data-access helper for this table; query execution and ExecuteDelete are supplied by the
    ''' inherited AMDBFGen.
    ''' </summary>
    Public Class DBF
        Inherits DAL.Serv.AMDBFGen(Of AAResetMeterData)

        Public Function GetMeterData(Of t As {AAResetMeterData, New}) _
            () As Dictionary(Of Object, t)

            ' The query is built for t, so callers can load rows as a subclass of AAResetMeterData
            ' that has a parameterless constructor.
            Dim lQ As Bpobject.SelectQuery = Bpobject.BPQuery.GetNewSelectquery(Of t)()

            ' Sorts by EGM_ID first, then by highest key first. For example, keys 10 and 12 on EGM
            ' 5 and key 11 on EGM 3 come back in the order 11, 12, 10.
            lQ.OrderAscending(Prop.EGM_ID)
            lQ.OrderDescending(Prop.PrimaryKey)


            ' Runs the query against srv and returns the rows as a dictionary whose values are of
            ' type t.
            Return lQ.GetDictFromQuery(Of t)(srv)
        End Function
        ''' <summary>
        ''' Removes every row whose EGM_ID is exactly 0 in a single delete query.
        ''' </summary>
        Public Sub DeletezeroEGMIDs()
            With Bpobject.BPQuery.GetNewdeletequery(Of AAResetMeterData)()
                .Where(Prop.EGM_ID, 0)
                ExecuteDelete(.GetMe)
            End With
        End Sub
        ''' <summary>
        ''' Removes the rows whose primary key is in lstpk; for example, {4, 9} deletes MeterData_ID
        ''' 4 and 9. Being Overridable, a subclass of DBF can replace this behaviour.
        ''' </summary>
        Overridable Sub Deletefrom(ByVal lstpk As List(Of Long))
            With Bpobject.BPQuery.GetNewdeletequery(Of AAResetMeterData)()
                .Wherein(Prop.PrimaryKey, lstpk)
                ExecuteDelete(.GetMe)
            End With
        End Sub

    End Class

    ''' <summary>
    ''' Column handles bound to AAResetMeterData through the base constructor; PrimaryKey, used in
    ''' the queries above, is not declared here and comes from BPHolder.
    ''' </summary>
    Public Class lProp
        Inherits Bpobject.BPHolder
        Sub New()
            MyBase.New(GetType(AAResetMeterData))
        End Sub

        ''' <summary>
        ''' Each string must equal the name used by the matching property's getter and setter above.
        ''' </summary>
        Public GamesPlayed As New Bpobject.BuilderProp("GamesPlayed")
        Public Debit_Non_Electronic As New Bpobject.BuilderProp("Debit_Non_Electronic")
        Public Debit_Electronic As New Bpobject.BuilderProp("Debit_Electronic")
        Public HandpayAndVoucher As New Bpobject.BuilderProp("HandpayAndVoucher")
        Public Credit_Cash As New Bpobject.BuilderProp("Credit_Cash")
        Public Credit_Electronic As New Bpobject.BuilderProp("Credit_Electronic")
        Public Turnover As New Bpobject.BuilderProp("Turnover")
        Public GameAndSAPWon As New Bpobject.BuilderProp("GameAndSAPWon")
        Public Cashable As New Bpobject.BuilderProp("Cashable")
        Public UpdateTime As New Bpobject.BuilderProp("UpdateTime")
        Public ReadTime As New Bpobject.BuilderProp("ReadTime")
        Public LastResetTime As New Bpobject.BuilderProp("LastResetTime")
        Public LastUpdatedTime As New Bpobject.BuilderProp("LastUpdatedTime")
        Public EGM_ID As New Bpobject.BuilderProp("EGM_ID")
        Public Site_ID As New Bpobject.BuilderProp("Site_ID")
        Public PrevLongSession_ID As New Bpobject.BuilderProp("PrevLongSession_ID")
    End Class
End Class
End Namespace
