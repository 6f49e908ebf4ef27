' Represents one stored row of last-read meter totals for a machine, together with the queries
' that load, save and delete those rows. Each property is read and written through
' GetPropertyvalue and Setvalue. The nested lProp names each column as a BuilderProp for building
' queries, and the nested DBF class holds the queries. One shared DBF and one shared lProp are
' created on first use and reused, so the instance save methods and every query work through the
' same objects. GetMeterData returns rows grouped by EGM_ID, with the highest primary key first
' within each machine.
Imports DAL.Serv
Imports NMPApp
Imports SQLLib
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject

Namespace OBJ
    ''' <summary>
    ''' This object keeps almost all container for last meter data 
    ''' </summary>
    ''' <remarks></remarks>

    <Serializable()> _
    Public Class AALastMeterData
        Inherits BPDRObject
        ''' <summary>
        ''' Shared by every instance and created lazily by DB, so all save calls and queries reuse
        ''' one query object.
        ''' </summary>
        Private Shared _dbf As DBF
        ''' <summary>
        ''' Shared column-name holder used in query conditions; it is separate from the fresh lProp
        ''' that GetNewBPholder hands out per object.
        ''' </summary>
        Private Shared _Prop As lProp

#Region "Database"
#Region "Props"
        Public Overloads Shared ReadOnly Property DB() As DBF
            Get
                ' Created on first access and kept for the rest of the process, because the field
                ' is shared.
                If _dbf Is Nothing Then _dbf = New DBF
                Return _dbf
            End Get
        End Property
#End Region
#End Region
#Region "Structure"


        ''' <summary>
        ''' Saves only the listed columns of this row through the shared DBF, rather than the whole
        ''' object as SaveMe does.
        ''' </summary>
        Public Overloads Sub SaveProps(ByVal sprops As IEnumerable(Of BuilderProp))
            DB.SaveObject(Me, sprops)
        End Sub

        ''' <summary>
        ''' Single-column counterpart of SaveProps, passed to the DBF's own one-property save.
        ''' </summary>
        Public Sub SaveoneProperty(ByVal sprop As BuilderProp)
            DB.SaveOneproperty(Me, sprop)
        End Sub

        Public Overloads Sub SaveMe()
            DB.SaveObject(Me)
        End Sub

        ''' <summary>
        ''' Table this class maps to; the delete and select queries in DBF run against it.
        ''' </summary>
        Public Overrides ReadOnly Property GetTableName() As String
            Get
                Return "AALastMeterData"
            End Get
        End Property
        ''' <summary>
        ''' Key column; Deletefrom filters on it and GetMeterData sorts on it through
        ''' Prop.PrimaryKey.
        ''' </summary>
        Public Overrides ReadOnly Property PrimaryKeyName() As String
            Get
                Return "MeterData_ID"
            End Get
        End Property


        ''' <summary>
        ''' Each call returns a new lProp instead of the shared Prop, so each object gets its own
        ''' holder.
        ''' </summary>
        Public Overrides Function GetNewBPholder() As BPHolder
            Return New lProp
        End Function
#End Region

#Region "Props"

        ''' <summary>
        ''' Gets the properties.
        ''' </summary>
        ''' <value>The properties.</value>
        Public Overloads Shared ReadOnly Property Prop() As lProp
            Get
                ' Same lazy pattern as DB: one lProp for the whole process, used to name columns
                ' in the Where and Order calls.
                If _Prop Is Nothing Then _Prop = New lProp
                Return _Prop
            End Get
        End Property

        ''' <summary>
        ''' Like every property below, it has no backing field of its own; reads go through
        ''' GetPropertyvalue and writes through Setvalue.
        ''' </summary>
        Public Overridable Property LastNetFundsOut() As Long
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Long)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property HadFundsOut() As Boolean
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Boolean)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property GamesPlayed() As Long
            Get
                Return GetPropertyvalue()
            End Get
            Set
                Dim egmId As Integer = EGM_ID
                Setvalue(Value)
            End Set
        End Property

        Public Overridable Property Debit_Non_Electronic() As Long
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Long)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property Debit_Electronic() As Long
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Long)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property HandpayAndVoucher() As Long
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Long)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property Credit_Cash() As Long
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Long)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property Credit_Electronic() As Long
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Long)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property Turnover() As Long
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Long)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property GameAndSAPWon() As Long
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Long)
                Setvalue(value)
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

        Public Overridable Property UpdateTime() As Date
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Date)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property ReadTime() As Date
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Date)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property LastResetTime() As Date
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Date)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property LastUpdatedTime() As Date
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Date)
                Setvalue(value)
            End Set
        End Property

        ''' <summary>
        ''' Machine identifier; DeletezeroEGMIDs removes rows where it is 0, and GetMeterData sorts
        ''' on it first.
        ''' </summary>
        Public Overridable Property EGM_ID() As Integer
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Integer)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property Site_ID() As Integer
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Integer)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property PrevLongSession_ID() As Long
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Long)
                Setvalue(value)
            End Set
        End Property
        ''' <summary>
        ''' Properties for AALastMeterData Used by Trace objects instead of long string properties for Builder queries.
        ''' </summary>
        Public Class lProp
            Inherits BPHolder

            Sub New()
                MyBase.new(GetType(AALastMeterData))
            End Sub


            ''' <summary>
            ''' Each string equals the name of the property of the same name above, and the field is
            ''' what DBF passes to Where, Wherein and the Order calls.
            ''' </summary>
            Public GamesPlayed As New BuilderProp("GamesPlayed")
            Public Debit_Non_Electronic As New BuilderProp("Debit_Non_Electronic")
            Public Debit_Electronic As New BuilderProp("Debit_Electronic")
            Public HandpayAndVoucher As New BuilderProp("HandpayAndVoucher")
            Public Credit_Cash As New BuilderProp("Credit_Cash")
            Public Credit_Electronic As New BuilderProp("Credit_Electronic")
            Public Turnover As New BuilderProp("Turnover")
            Public GameAndSAPWon As New BuilderProp("GameAndSAPWon")
            Public Cashable As New BuilderProp("Cashable")
            Public UpdateTime As New BuilderProp("UpdateTime")
            Public ReadTime As New BuilderProp("ReadTime")
            Public LastResetTime As New BuilderProp("LastResetTime")
            Public LastUpdatedTime As New BuilderProp("LastUpdatedTime")
            Public EGM_ID As New BuilderProp("EGM_ID")
            Public Site_ID As New BuilderProp("Site_ID")
            Public PrevLongSession_ID As New BuilderProp("PrevLongSession_ID")

            ''' <summary>
            ''' Declared after the rest but named the same way, matching the HadFundsOut and
            ''' LastNetFundsOut properties.
            ''' </summary>
            Public HadFundsOut As New BuilderProp("HadFundsOut")
            Public LastNetFundsOut As New BuilderProp("LastNetFundsOut")

        End Class

#End Region
#Region "Queries"

        Public Class DBF : Inherits AMDBFGen(Of AALastMeterData)

            ''' <summary>
            ''' Removes every row whose EGM_ID equals 0 with one delete statement, whatever else the
            ''' row holds.
            ''' </summary>
            Public Sub DeletezeroEGMIDs()
                Dim dele = BPQuery.GetNewdeletequery(Of AALastMeterData)()
                With dele
                    .Where(Prop.EGM_ID, 0)
                    ExecuteDelete(.GetMe)
                End With
                dele = Nothing
            End Sub

            ''' <summary>
            ''' Removes the rows whose primary key is one of the given values, using a single
            ''' Wherein condition rather than one delete per key. For example, a list of 3, 8 and 15
            ''' removes at most those three rows.
            ''' </summary>
            Public Sub Deletefrom(ByVal lstpk As List(Of Long))
                Dim dele = BPQuery.GetNewdeletequery(Of AALastMeterData)()
                dele.Wherein(Prop.PrimaryKey, lstpk)
                ExecuteDelete(dele.GetMe)
                dele = Nothing
            End Sub

            ''' <summary>
            ''' Loads every row of the table, with no filter, into a dictionary typed as t, which
            ''' may be this class or a subclass with a parameterless constructor.
            ''' </summary>
            Public Function GetMeterData(Of t As {New, AALastMeterData})() As Dictionary(Of Object, t)

                Dim sel = BPQuery.GetNewSelectquery(Of t)()
                ' Sorts by machine first, then by newest key within each machine; for example,
                ' keys 10 and 12 on EGM_ID 5 come out as 12 then 10, ahead of any row for EGM_ID
                ' 6.
                sel.OrderAscending(Prop.EGM_ID)
                sel.OrderDescending(Prop.PrimaryKey)
                Return sel.GetDictFromQuery(Of t)(srv)

            End Function

        End Class

#End Region
    End Class

End Namespace
