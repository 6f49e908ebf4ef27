Imports System.Data.SqlClient
Imports System.Reflection

Namespace ObjectBased
''' <summary>
''' Base of the row-backed objects (BPDRObject). Its nested types describe columns (BuilderProp,
''' listed in a BPHolder) and build parameterised select/update/delete queries over one table
''' (alias tab0).
''' </summary>
Public MustInherit Class Bpobject

    Public Enum InsertStat
        None = 0
        DBReader = 1
        ForceInsert = 2
        NoInsert = 3
    End Enum

    Public Overridable ReadOnly Property GetTableName As String
        Get
            Return ""
        End Get
    End Property

    Public Overridable ReadOnly Property PrimaryKeyName As String
        Get
            Return ""
        End Get
    End Property

    Public MustOverride Property PrimaryKey As Object

    ''' <summary>A fresh holder of this type's BuilderProps.</summary>
    Public Overridable Function GetNewBPholder() As BPHolder
        Return Nothing
    End Function

    Public Overridable ReadOnly Property [Error] As String
        Get
            Return ""
        End Get
    End Property

    Public Overridable ReadOnly Property IsValid As Boolean
        Get
            Return String.IsNullOrEmpty([Error])
        End Get
    End Property

    ''' <summary>One column: its property name and, once bound to a type, its property.</summary>
    Public Class BuilderProp
        Public ReadOnly PropName As String
        Private _owner As Type

        Public Sub New(propname As String)
            Me.PropName = propname
        End Sub

        Friend Sub Bind(owner As Type)
            _owner = owner
        End Sub

        ''' <summary>The column in the row: the key column for PrimaryKey, else the property name.</summary>
        Public ReadOnly Property DrColumnName As String
            Get
                If _owner IsNot Nothing AndAlso String.Equals(PropName, "PrimaryKey", StringComparison.OrdinalIgnoreCase) Then
                    Return BPHolder.PkNameOf(_owner)
                End If
                Return PropName
            End Get
        End Property

        Public ReadOnly Property PD As PropertyDescriptor
            Get
                If _owner Is Nothing Then Return Nothing
                Return TypeDescriptor.GetProperties(_owner).Find(PropName, True)
            End Get
        End Property

        ''' <summary>For X_ID: the key of the object's X_Parent, or DBNull when there is none.</summary>
        Public Function GetParentObjectPK(obj As Object) As Object
            If PropName.EndsWith("_ID", StringComparison.OrdinalIgnoreCase) Then
                Dim pi = obj.GetType.GetProperty(PropName.Substring(0, PropName.Length - 3) & "_Parent", BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                Dim fi = If(pi Is Nothing, obj.GetType.GetField(PropName.Substring(0, PropName.Length - 3) & "_Parent", BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase), Nothing)
                Dim parent = If(pi IsNot Nothing, pi.GetValue(obj, Nothing), If(fi IsNot Nothing, fi.GetValue(obj), Nothing))
                If parent IsNot Nothing Then Return parent.PrimaryKey
            End If
            Return DBNull.Value
        End Function

        Public ReadOnly Property PropNamewithBrackets As String
            Get
                Return "[" & PropName & "]"
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return PropName
        End Function
    End Class

    ''' <summary>The BuilderProps of one type (its lProp); PrimaryKey stands for the key column.</summary>
    Public Class BPHolder
        Public PrimaryKey As New BuilderProp("PrimaryKey")
        Protected ReadOnly _type As Type
        Private _dict As Dictionary(Of String, BuilderProp)
        Private Shared _pknames As New Dictionary(Of Type, String)

        Public Sub New(t As Type)
            _type = t
        End Sub

        Public ReadOnly Property ObjType As Type
            Get
                Return _type
            End Get
        End Property

        Friend Shared Function PkNameOf(t As Type) As String
            SyncLock _pknames
                Dim s As String = Nothing
                If Not _pknames.TryGetValue(t, s) Then
                    s = CType(Activator.CreateInstance(t), Bpobject).PrimaryKeyName
                    _pknames(t) = s
                End If
                Return s
            End SyncLock
        End Function

        ''' <summary>The props by name, each bound to this holder's type.</summary>
        Public Function Getdict(Optional obj As Object = Nothing, Optional filter As IEnumerable(Of BuilderProp) = Nothing, Optional includepk As Boolean = True) As Dictionary(Of String, BuilderProp)
            If _dict Is Nothing Then
                Dim d As New Dictionary(Of String, BuilderProp)(StringComparer.OrdinalIgnoreCase)
                For Each f In Me.GetType.GetFields(BindingFlags.Public Or BindingFlags.Instance)
                    If f.FieldType Is GetType(BuilderProp) Then
                        Dim bp = CType(f.GetValue(Me), BuilderProp)
                        If bp Is Nothing Then Continue For
                        bp.Bind(_type)
                        If Not d.ContainsKey(bp.PropName) Then d.Add(bp.PropName, bp)
                    End If
                Next
                _dict = d
            End If
            Return _dict
        End Function

        ''' <summary>The stored columns: every prop but the key.</summary>
        Public Function Columns() As List(Of BuilderProp)
            Return Getdict().Values.Where(Function(b) Not String.Equals(b.PropName, "PrimaryKey", StringComparison.OrdinalIgnoreCase) AndAlso
                                              Not String.Equals(b.PropName, PkNameOf(_type), StringComparison.OrdinalIgnoreCase)).ToList
        End Function
    End Class

#Region "Queries"
    ''' <summary>A query over the table of one Bpobject type: conditions, order and TOP as parameters.</summary>
    Public MustInherit Class BPQuery
        Protected ReadOnly _type As Type
        Protected ReadOnly _table As String
        Protected ReadOnly _pk As String
        Protected _where As New Text.StringBuilder
        Protected _orders As New List(Of String)
        Protected _cmd As New SqlCommand
        Public Property TOP As Integer = -1

        Protected Sub New(t As Type)
            _type = t
            Dim o = CType(Activator.CreateInstance(t), Bpobject)
            _table = o.GetTableName
            _pk = o.PrimaryKeyName
        End Sub

        Public Shared Function GetNewSelectquery(Of t As {New, Bpobject})() As SelectQuery
            Return New SelectQuery(GetType(t))
        End Function

        Public Shared Function GetNewUpdatequery(Of t As {New, Bpobject})() As Updatequery
            Return New Updatequery(GetType(t))
        End Function

        Public Shared Function GetNewdeletequery(Of t As {New, Bpobject})() As DeleteQuery
            Return New DeleteQuery(GetType(t))
        End Function

        Public Function GetMe() As BPQuery
            Return Me
        End Function

        Protected Function Col(bp As BuilderProp) As String
            Return "tab0.[" & If(String.Equals(bp.PropName, "PrimaryKey", StringComparison.OrdinalIgnoreCase), _pk, bp.PropName) & "]"
        End Function

        Protected Function AddParam(v As Object) As String
            Dim name = "@p" & _cmd.Parameters.Count
            _cmd.Parameters.Add(New SqlParameter(name, SqlObject.ToDbValue(v)))
            Return name
        End Function

        Private Sub AddCondition(cond As String, bOr As Boolean)
            If _where.Length > 0 Then _where.Append(If(bOr, " OR ", " AND "))
            _where.Append(cond)
        End Sub

        Private Function Compare(bp As BuilderProp, op As String, value As Object, bOr As Boolean) As BPQuery
            Dim v = SqlObject.ToDbValue(value)
            If IsDBNull(v) AndAlso (op = "=" OrElse op = "<>") Then
                AddCondition(Col(bp) & If(op = "=", " IS NULL", " IS NOT NULL"), bOr)
            Else
                AddCondition(Col(bp) & " " & op & " " & AddParam(v), bOr)
            End If
            Return Me
        End Function

        ''' <summary>A raw condition over tab0.</summary>
        Public Function Where(sqlcondition As String, Optional bOr As Boolean = False) As BPQuery
            AddCondition("(" & sqlcondition & ")", bOr)
            Return Me
        End Function

        ''' <summary>bOr joins the condition to the ones before with OR instead of AND.</summary>
        Public Function Where(bp As BuilderProp, value As Object, Optional bOr As Boolean = False) As BPQuery
            Return Compare(bp, "=", value, bOr)
        End Function

        Public Function WhereNotEqual(bp As BuilderProp, value As Object, Optional bOr As Boolean = False) As BPQuery
            Return Compare(bp, "<>", value, bOr)
        End Function

        Public Function WhereGreaterThan(bp As BuilderProp, value As Object, Optional bOr As Boolean = False) As BPQuery
            Return Compare(bp, ">", value, bOr)
        End Function

        Public Function WhereGreaterOrEqual(bp As BuilderProp, value As Object, Optional bOr As Boolean = False) As BPQuery
            Return Compare(bp, ">=", value, bOr)
        End Function

        Public Function WhereLessThan(bp As BuilderProp, value As Object, Optional bOr As Boolean = False) As BPQuery
            Return Compare(bp, "<", value, bOr)
        End Function

        Public Function WhereLessorEqual(bp As BuilderProp, value As Object, Optional bOr As Boolean = False) As BPQuery
            Return Compare(bp, "<=", value, bOr)
        End Function

        ''' <summary>Column IN (values), NOT IN with bNot; an empty list matches no row (all with bNot).</summary>
        Public Function Wherein(bp As BuilderProp, values As IEnumerable, Optional bOr As Boolean = False, Optional bNot As Boolean = False) As BPQuery
            Dim names As New List(Of String)
            If values IsNot Nothing Then
                For Each v In values
                    names.Add(AddParam(v))
                Next
            End If
            If names.Count = 0 Then
                AddCondition(If(bNot, "1 = 1", "1 = 0"), bOr)
            Else
                AddCondition(Col(bp) & If(bNot, " NOT IN (", " IN (") & String.Join(", ", names) & ")", bOr)
            End If
            Return Me
        End Function

        ''' <summary>index: the place among the orders given before (-1 = last).</summary>
        Public Function OrderAscending(bp As BuilderProp, Optional index As Integer = -1) As BPQuery
            Return AddOrder(Col(bp) & " ASC", index)
        End Function

        Public Function OrderDescending(bp As BuilderProp, Optional index As Integer = -1) As BPQuery
            Return AddOrder(Col(bp) & " DESC", index)
        End Function

        Private Function AddOrder(s As String, index As Integer) As BPQuery
            If index >= 0 AndAlso index < _orders.Count Then _orders.Insert(index, s) Else _orders.Add(s)
            Return Me
        End Function

        Protected ReadOnly Property WhereClause As String
            Get
                Return If(_where.Length > 0, " WHERE " & _where.ToString, "")
            End Get
        End Property

        Public MustOverride ReadOnly Property GetSql As String

        ''' <summary>The command: this query's SQL and its parameters.</summary>
        Public Function GetComand() As SqlCommand
            _cmd.CommandText = GetSql
            Return _cmd
        End Function

        ''' <summary>Runs the select through srv and reads each row as a t, by key.</summary>
        Public Function GetDictFromQuery(Of t As {New, Bpobject})(srv As IBPSQLService, Optional ByRef ex As Exception = Nothing) As Dictionary(Of Object, t)
            Dim d As New Dictionary(Of Object, t)
            For Each o In GetListFromQuery(Of t)(srv, ex)
                d(o.PrimaryKey) = o
            Next
            Return d
        End Function

        Public Function GetListFromQuery(Of t As {New, Bpobject})(srv As IBPSQLService, Optional ByRef ex As Exception = Nothing) As List(Of t)
            Dim lst As New List(Of t)
            Dim dt = srv.GetDataTable(GetComand(), ex)
            If dt Is Nothing Then Return lst
            For Each dr As DataRow In dt.Rows
                Dim o As New t
                Dim bo = TryCast(o, BPDRObject)
                If bo IsNot Nothing Then bo.SetDataRow(dr, bo.GetNewBPholder)
                lst.Add(o)
            Next
            Return lst
        End Function
    End Class

    Public Class SelectQuery
        Inherits BPQuery
        Friend Sub New(t As Type)
            MyBase.New(t)
        End Sub

        Public Overrides ReadOnly Property GetSql As String
            Get
                Return "SELECT " & If(TOP >= 0, "TOP " & TOP & " ", "") & "tab0.* FROM [" & _table & "] tab0" & WhereClause &
                    If(_orders.Count > 0, " ORDER BY " & String.Join(", ", _orders), "")
            End Get
        End Property
    End Class

    Public Class Updatequery
        Inherits BPQuery
        Private _sets As New List(Of String)
        Friend Sub New(t As Type)
            MyBase.New(t)
        End Sub

        Public Function Update(bp As BuilderProp, value As Object) As Updatequery
            _sets.Add("[" & If(String.Equals(bp.PropName, "PrimaryKey", StringComparison.OrdinalIgnoreCase), _pk, bp.PropName) & "] = " & AddParam(value))
            Return Me
        End Function

        Public Overrides ReadOnly Property GetSql As String
            Get
                Return "UPDATE [" & _table & "] SET " & String.Join(", ", _sets) & KeyFilter()
            End Get
        End Property

        Protected Function KeyFilter() As String
            If _where.Length = 0 Then Return ""
            Return " WHERE [" & _pk & "] IN (SELECT tab0.[" & _pk & "] FROM [" & _table & "] tab0" & WhereClause & ")"
        End Function
    End Class

    Public Class DeleteQuery
        Inherits BPQuery
        Friend Sub New(t As Type)
            MyBase.New(t)
        End Sub

        Public Overrides ReadOnly Property GetSql As String
            Get
                Dim s = "DELETE FROM [" & _table & "]"
                If _where.Length > 0 Then s &= " WHERE [" & _pk & "] IN (SELECT tab0.[" & _pk & "] FROM [" & _table & "] tab0" & WhereClause & ")"
                Return s
            End Get
        End Property
    End Class
#End Region

End Class

''' <summary>
''' A Bpobject whose values are the columns of a DataRow (after a select) or values set in memory.
''' Setvalue keeps what changed; saving writes the columns through DBFGen.
''' </summary>
Public MustInherit Class BPDRObject
    Inherits Bpobject

    Protected _dr As DRHolder
    ' A new object stands like a row not saved yet: its key decides (a subclass may ask its row for it).
    Protected _insertstat As InsertStat = InsertStat.DBReader
    Private _holder As BPHolder
    Private _values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>The row the object was read from (empty for a new object).</summary>
    Protected ReadOnly Property Dr As DRHolder
        Get
            If _dr Is Nothing Then _dr = New DRHolder(Nothing, Me)
            Return _dr
        End Get
    End Property

    Public ReadOnly Property PropHolder As BPHolder
        Get
            If _holder Is Nothing Then
                _holder = GetNewBPholder()
                If _holder Is Nothing Then _holder = New BPHolder(Me.GetType)
                _holder.Getdict()
            End If
            Return _holder
        End Get
    End Property

    Public Sub SetDataRow(row As DataRow, holder As BPHolder)
        _holder = holder
        If _holder IsNot Nothing Then _holder.Getdict()
        _dr = New DRHolder(row, Me)
        _values.Clear()
        _insertstat = InsertStat.DBReader
    End Sub

    Public Sub SetShouldInsert(b As Boolean)
        _insertstat = If(b, InsertStat.ForceInsert, InsertStat.NoInsert)
    End Sub

    ''' <summary>True when saving must INSERT: forced, or no key yet.</summary>
    Public Overridable ReadOnly Property ShouldInsert As Boolean
        Get
            If _insertstat = InsertStat.ForceInsert Then Return True
            If _insertstat = InsertStat.NoInsert Then Return False
            Dim pk = PrimaryKey
            Return pk Is Nothing OrElse IsDBNull(pk) OrElse (IsNumeric(pk) AndAlso CLng(pk) = 0)
        End Get
    End Property

    ''' <summary>Insert the key value too (the table's key is not an identity).</summary>
    Public Overridable ReadOnly Property IncludePKInInsert As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Property PrimaryKey As Object
        Get
            Return GetPropertyvalue(Nothing, "PrimaryKey")
        End Get
        Set(value As Object)
            Setvalue(value, "PrimaryKey")
        End Set
    End Property

    Protected Function FindProp(sprop As String) As BuilderProp
        Dim bp As BuilderProp = Nothing
        If Not PropHolder.Getdict().TryGetValue(sprop, bp) Then
            If String.Equals(sprop, PrimaryKeyName, StringComparison.OrdinalIgnoreCase) Then Return PropHolder.PrimaryKey
            bp = New BuilderProp(sprop)
            bp.Bind(Me.GetType)
        End If
        Return bp
    End Function

    ''' <summary>The column value from the row; DBNull when the row lacks it.</summary>
    Public Overridable Function GetDBObject(prop As BuilderProp) As Object
        Return Dr.Item(prop.DrColumnName)
    End Function

    ''' <summary>
    ''' The value set last, else the row's column, else defaultval (or the type's default; 1/1/1900 for a date, the empty
    ''' date the callers test for).
    ''' </summary>
    Public Function GetPropertyvalue(Optional defaultval As Object = Nothing, <System.Runtime.CompilerServices.CallerMemberName> Optional sprop As String = "") As Object
        Dim key = If(String.Equals(sprop, PrimaryKeyName, StringComparison.OrdinalIgnoreCase), "PrimaryKey", sprop)
        Dim v As Object = Nothing
        If _values.TryGetValue(key, v) Then Return v
        Dim bp = FindProp(key)
        If _dr IsNot Nothing AndAlso _dr.Row IsNot Nothing Then
            v = GetDBObject(bp)
            If v IsNot Nothing AndAlso Not IsDBNull(v) Then Return v
        End If
        If defaultval Is Nothing AndAlso bp.PD?.PropertyType Is GetType(Date) Then Return #1/1/1900#
        Return defaultval
    End Function

    Public Sub Setvalue(value As Object, <System.Runtime.CompilerServices.CallerMemberName> Optional sprop As String = "")
        Dim key = If(String.Equals(sprop, PrimaryKeyName, StringComparison.OrdinalIgnoreCase), "PrimaryKey", sprop)
        _values(key) = value
    End Sub

    ''' <summary>The value to store for prop: the property when the class has it, else the stored value.</summary>
    Friend Function GetSaveValue(bp As BuilderProp) As Object
        Dim pi = Me.GetType.GetProperty(bp.PropName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
        If pi IsNot Nothing AndAlso pi.CanRead AndAlso pi.GetIndexParameters.Length = 0 Then Return pi.GetValue(Me, Nothing)
        Return GetPropertyvalue(Nothing, bp.PropName)
    End Function

    Friend Sub MarkSaved()
        _insertstat = InsertStat.None
    End Sub

    ''' <summary>A copy of the object, key included, whose values change apart from the original's.</summary>
    Public Function DBCloneMe() As Object
        Dim c = CType(MemberwiseClone(), BPDRObject)
        c._values = New Dictionary(Of String, Object)(_values, StringComparer.OrdinalIgnoreCase)
        Return c
    End Function

    ''' <summary>A row of a select, read by column name.</summary>
    Public Class DRHolder
        Public ReadOnly Row As DataRow
        Private ReadOnly _owner As BPDRObject
        ' Without a row (a new object), the columns set here, such as the key an insert gives back.
        Private ReadOnly _set As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Sub New(row As DataRow, owner As BPDRObject)
            Me.Row = row
            _owner = owner
        End Sub

        Default Public Property Item(colname As String) As Object
            Get
                If Row Is Nothing Then Return If(_set.ContainsKey(colname), _set(colname), DBNull.Value)
                If Not Row.Table.Columns.Contains(colname) Then Return DBNull.Value
                Return Row(colname)
            End Get
            Set(value As Object)
                ' A column the select did not bring stays out of the row.
                If Row Is Nothing Then _set(colname) = If(value, DBNull.Value) : Return
                If Not Row.Table.Columns.Contains(colname) Then Return
                Row(colname) = If(value, DBNull.Value)
            End Set
        End Property

        ''' <summary>The value a property of type t takes for a NULL column.</summary>
        Public Function GetDefaultValue(t As Type, val As Object) As Object
            If t Is Nothing OrElse Nullable.GetUnderlyingType(t) IsNot Nothing Then Return Nothing
            If t Is GetType(String) Then Return ""
            If t Is GetType(Date) Then Return #1/1/1900#
            If t.IsValueType Then Return Activator.CreateInstance(t)
            Return Nothing
        End Function

        ''' <summary>The row's value of bp, or defaultval when the row has none.</summary>
        Public Function GetPropertyValue(bp As BuilderProp, defaultval As Object) As Object
            Dim col = bp.DrColumnName
            If String.Equals(bp.PropName, "PrimaryKey", StringComparison.OrdinalIgnoreCase) Then col = _owner.PrimaryKeyName
            Dim v = Item(col)
            If IsDBNull(v) Then Return defaultval
            Return v
        End Function
    End Class
End Class
End Namespace
