' Maps one stored row of counter and timestamp values, tagged with EGM_ID and Site_ID and keyed by
' MeterData_ID, onto typed properties that read and write named values through the base class
' accessors. Each property passes a column name string to GetPropertyvalue or Setvalue, and the
' shared lProp holds a BuilderProp with the same name for building queries and partial saves. The
' nested DBF deletes rows by EGM_ID or by a list of keys, and loads all rows in a fixed order. DB
' and Prop are each created on first access and then shared by every instance, and all save calls
' on an instance go through that shared DB.
Imports SQLLib.ObjectBased
Imports CR = CodeRepository

Namespace OBJ

    Public Class AALastMeterData
        Inherits BPDRObject

#Region "Database Functions"
        ''' <summary>
        ''' Backing field for DB. It stays Nothing until the first read of DB creates the single DBF
        ''' that all AALastMeterData objects then share.
        ''' </summary>
        Private Shared _dbf As DBF
        Public Shared ReadOnly Property DB As DBF
            Get
                If _dbf Is Nothing Then _dbf = New DBF()
                Return _dbf
            End Get
        End Property

        ''' <summary>
        ''' Hands the shared DBF this object together with a chosen list of BuilderProps, usually
        ''' fields of Prop, so the save is limited to those names. SaveMe calls the same SaveObject
        ''' but passes no list.
        ''' </summary>
        Public Overloads Sub SaveProps(ByVal sprops As IEnumerable(Of BuilderProp))
            DB.SaveObject(Me, sprops)
        End Sub
        ''' <summary>
        ''' Single-column variant that passes one BuilderProp to SaveOneproperty on the shared DBF.
        ''' </summary>
        Public Overloads Sub SaveoneProperty(ByVal sprop As BuilderProp)
            DB.SaveOneproperty(Me, sprop)
        End Sub

        Public Overloads Sub SaveMe()
            DB.SaveObject(Me)
        End Sub

        ''' <summary>
        ''' Query helper tied to this type through the generic base. Its methods build queries from
        ''' Prop fields and run them through ExecuteDelete or the srv connection inherited from the
        ''' base.
        ''' </summary>
        Public Class DBF
            Inherits DAL.Serv.AMDBFGen(Of AALastMeterData)


            ''' <summary>
            ''' Removes every row whose EGM_ID equals 0. The CType back to DeleteQuery on GetMe
            ''' gives ExecuteDelete the typed query; if GetMe returned any other type, the cast
            ''' would throw InvalidCastException.
            ''' </summary>
            Public Sub DeletezeroEGMIDs()
                Dim qry As DeleteQuery = BPQuery.GetNewdeletequery(Of AALastMeterData)()
                With qry
                    .Where(Prop.EGM_ID, 0)
                End With
                ExecuteDelete(CType(qry.GetMe, DeleteQuery))
                qry = Nothing
            End Sub
            ''' <summary>
            ''' Deletes the rows whose primary key appears in lstpk, using a single statement built
            ''' with Wherein.
            ''' </summary>
            Public Sub Deletefrom(ByVal lstpk As List(Of Long))
                Dim qry As DeleteQuery = BPQuery.GetNewdeletequery(Of AALastMeterData)()
                With qry
                    .Wherein(Prop.PrimaryKey, lstpk)
                End With
                ExecuteDelete(CType(qry.GetMe, DeleteQuery))
                qry = Nothing
            End Sub
            ''' <summary>
            ''' Loads every row into a dictionary of t, where t is AALastMeterData or a subclass
            ''' with a parameterless constructor. The query sorts by EGM_ID ascending, then by
            ''' primary key descending. For example, rows (EGM 5, key 10), (EGM 3, key 7) and (EGM
            ''' 5, key 12) come out as 3/7, 5/12, 5/10, so the highest key for each EGM comes first.
            ''' </summary>
            Public Function GetMeterData(Of t As {AALastMeterData, New})() As Dictionary(Of Object, t)
                Dim qry As SelectQuery = BPQuery.GetNewSelectquery(Of t)()
                With qry
                    .OrderAscending(Prop.EGM_ID)
                    .OrderDescending(Prop.PrimaryKey)
                End With
                Return qry.GetDictFromQuery(Of t)(srv)
            End Function
        End Class
#End Region


#Region "Properties"

        ''' <summary>
        ''' Creates the shared lProp on first use. DBF queries and SaveProps callers use these
        ''' BuilderProps instead of writing the name strings again.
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
        ''' Each getter below reads a named value and converts it with CLng, CBool, CDate or CInt.
        ''' If the lookup returns Nothing, the conversion yields 0, False or DateTime.MinValue
        ''' instead of throwing.
        ''' </summary>
        Public Overridable Property LastNetFundsOut As Long
            Get
                Return CLng(GetPropertyvalue(Nothing, "LastNetFundsOut"))
            End Get
            Set(ByVal value As Long)
                Setvalue(value, "LastNetFundsOut")
            End Set
        End Property
        Public Overridable Property HadFundsOut As Boolean
            Get
                Return CBool(GetPropertyvalue(Nothing, "HadFundsOut"))
            End Get
            Set(ByVal value As Boolean)
                Setvalue(value, "HadFundsOut")
            End Set
        End Property
        Public Overridable Property GamesPlayed As Long
            Get
                Return CLng(GetPropertyvalue(Nothing, "GamesPlayed"))
            End Get
            Set(ByVal value As Long)
                Setvalue(value, "GamesPlayed")
            End Set
        End Property
        Public Overridable Property Debit_Non_Electronic As Long
            Get
                Return CLng(GetPropertyvalue(Nothing, "Debit_Non_Electronic"))
            End Get
            Set(ByVal value As Long)
                Setvalue(value, "Debit_Non_Electronic")
            End Set
        End Property
        Public Overridable Property Debit_Electronic As Long
            Get
                Return CLng(GetPropertyvalue(Nothing, "Debit_Electronic"))
            End Get
            Set(ByVal value As Long)
                Setvalue(value, "Debit_Electronic")
            End Set
        End Property
        Public Overridable Property HandpayAndVoucher As Long
            Get
                Return CLng(GetPropertyvalue(Nothing, "HandpayAndVoucher"))
            End Get
            Set(ByVal value As Long)
                Setvalue(value, "HandpayAndVoucher")
            End Set
        End Property
        Public Overridable Property Credit_Cash As Long
            Get
                Return CLng(GetPropertyvalue(Nothing, "Credit_Cash"))
            End Get
            Set(ByVal value As Long)
                Setvalue(value, "Credit_Cash")
            End Set
        End Property
        Public Overridable Property Credit_Electronic As Long
            Get
                Return CLng(GetPropertyvalue(Nothing, "Credit_Electronic"))
            End Get
            Set(ByVal value As Long)
                Setvalue(value, "Credit_Electronic")
            End Set
        End Property
        Public Overridable Property Turnover As Long
            Get
                Return CLng(GetPropertyvalue(Nothing, "Turnover"))
            End Get
            Set(ByVal value As Long)
                Setvalue(value, "Turnover")
            End Set
        End Property
        Public Overridable Property GameAndSAPWon As Long
            Get
                Return CLng(GetPropertyvalue(Nothing, "GameAndSAPWon"))
            End Get
            Set(ByVal value As Long)
                Setvalue(value, "GameAndSAPWon")
            End Set
        End Property
        Public Overridable Property Cashable As Long
            Get
                Return CLng(GetPropertyvalue(Nothing, "Cashable"))
            End Get
            Set(ByVal value As Long)
                Setvalue(value, "Cashable")
            End Set
        End Property
        Public Overridable Property UpdateTime() As DateTime
            Get
                Return CDate(GetPropertyvalue(Nothing, "UpdateTime"))
            End Get
            Set(ByVal value As DateTime)
                Setvalue(value, "UpdateTime")
            End Set
        End Property
        Public Overridable Property ReadTime() As DateTime
            Get
                Return CDate(GetPropertyvalue(Nothing, "ReadTime"))
            End Get
            Set(ByVal value As DateTime)
                Setvalue(value, "ReadTime")
            End Set
        End Property
        Public Overridable Property LastResetTime() As DateTime
            Get
                Return CDate(GetPropertyvalue(Nothing, "LastResetTime"))
            End Get
            Set(ByVal value As DateTime)
                Setvalue(value, "LastResetTime")
            End Set
        End Property
        Public Overridable Property LastUpdatedTime() As DateTime
            Get
                Return CDate(GetPropertyvalue(Nothing, "LastUpdatedTime"))
            End Get
            Set(ByVal value As DateTime)
                Setvalue(value, "LastUpdatedTime")
            End Set
        End Property
        ''' <summary>
        ''' DeletezeroEGMIDs filters on this value and GetMeterData sorts by it, so a row saved with
        ''' EGM_ID 0 is one that DeletezeroEGMIDs removes.
        ''' </summary>
        Public Overridable Property EGM_ID As Integer
            Get
                Return CInt(GetPropertyvalue(Nothing, "EGM_ID"))
            End Get
            Set(ByVal value As Integer)
                Setvalue(value, "EGM_ID")
            End Set
        End Property
        Public Overridable Property Site_ID As Integer
            Get
                Return CInt(GetPropertyvalue(Nothing, "Site_ID"))
            End Get
            Set(ByVal value As Integer)
                Setvalue(value, "Site_ID")
            End Set
        End Property
        Public Overridable Property PrevLongSession_ID() As Long
            Get
                Return CLng(GetPropertyvalue(Nothing, "PrevLongSession_ID"))
            End Get
            Set(ByVal value As Long)
                Setvalue(value, "PrevLongSession_ID")
            End Set
        End Property
        ''' <summary>
        ''' Holds one BuilderProp per stored property and passes this type to the BPHolder base.
        ''' Each field's string repeats the name used by the matching accessor above. If one is
        ''' renamed without the other, queries and partial saves built from lProp would address a
        ''' different name than the property reads.
        ''' </summary>
        Public Class lProp
            Inherits BPHolder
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
            Public HadFundsOut As New BuilderProp("HadFundsOut")
            Public LastNetFundsOut As New BuilderProp("LastNetFundsOut")

            Sub New()
                MyBase.New(GetType(AALastMeterData))
            End Sub
        End Class
#End Region


        ''' <summary>
        ''' Table name the base class uses for this type.
        ''' </summary>
        Public Overrides ReadOnly Property GetTableName As String
            Get
                Return "AALastMeterData"
            End Get
        End Property

        ''' <summary>
        ''' Key column name. It has no typed property or lProp field here, and DBF reaches it
        ''' through Prop.PrimaryKey.
        ''' </summary>
        Public Overrides ReadOnly Property PrimaryKeyName As String
            Get
                Return "MeterData_ID"
            End Get
        End Property
        ''' <summary>
        ''' Returns a new lProp on each call, separate from the shared Prop instance.
        ''' </summary>
        Public Overrides Function GetNewBPholder() As BPHolder
            Return New lProp()
        End Function

    End Class
End Namespace
