Imports System.Reflection
Imports System.Data.SqlClient

''' <summary>
''' Base of the table objects. A class names its table (GetTableName) and key column (PrimaryKeyName)
''' and lists its stored properties in a nested lProp (a PropListBase of property-name strings). A
''' property X_Parent holds the parent object and is stored in the column X_ID; other lProp entries
''' whose property is not a plain value (X_List ...) are not columns.
''' </summary>
Public MustInherit Class SqlObject
    Implements INotifyPropertyChanged
    Implements CR.IUniqueIDObject

    Protected _TableName As String = ""
    Private _PrimaryKey As Object = 0

    Public Overridable ReadOnly Property GetTableName As String
        Get
            Return _TableName
        End Get
    End Property

    Public Overridable ReadOnly Property PrimaryKeyName As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' 0 means the object has no row yet: SaveObject inserts it and writes the new identity here.
    ''' </summary>
    Public Overridable Property PrimaryKey As Object Implements CR.IUniqueIDObject.PrimaryKey
        Get
            Return _PrimaryKey
        End Get
        Set(value As Object)
            _PrimaryKey = value
        End Set
    End Property

    Public Overridable Sub SetTableName(tableName As String)
        _TableName = tableName
    End Sub

    ''' <summary>The type whose table, key and lProp this object uses (a subclass may name its base).</summary>
    Public Overridable ReadOnly Property GetTypeLookup As Type
        Get
            Return Me.GetType
        End Get
    End Property

    ''' <summary>The object a read row puts in the parent property spropname (of type stype).</summary>
    Public Overridable Function CreatePropertyObject(spropname As String, stype As Type) As Object
        Return Activator.CreateInstance(stype)
    End Function

    Public ReadOnly Property IsNew As Boolean
        Get
            Return PrimaryKey Is Nothing OrElse IsDBNull(PrimaryKey) OrElse CLng(PrimaryKey) = 0
        End Get
    End Property

    Public Overridable Property TAG As Object

    ''' <summary>
    ''' The messages of the rules the class declares on its properties (DataAnnotations: Required ...)
    ''' that the object breaks, one a line; "" when it passes them all.
    ''' </summary>
    Public Overridable ReadOnly Property [Error] As String
        Get
            Dim msgs As New List(Of String)
            For Each pi In Me.GetType.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                Dim rules = pi.GetCustomAttributes(GetType(DataAnnotations.ValidationAttribute), True).Cast(Of DataAnnotations.ValidationAttribute)
                If Not rules.Any Then Continue For
                Dim res As New List(Of DataAnnotations.ValidationResult)
                DataAnnotations.Validator.TryValidateValue(pi.GetValue(Me, Nothing), New DataAnnotations.ValidationContext(Me) With {.MemberName = pi.Name}, res, rules)
                msgs.AddRange(res.Select(Function(r) r.ErrorMessage))
            Next
            Return String.Join(Environment.NewLine, msgs)
        End Get
    End Property

    Public Overridable ReadOnly Property IsValid As Boolean
        Get
            Return String.IsNullOrEmpty([Error])
        End Get
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnValueChanged(spropname As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(spropname))
    End Sub

    ''' <summary>
    ''' A query over this object's table and key names as they are when the SQL is built (after
    ''' SetTableName), read as objects of type g.
    ''' </summary>
    Public Function SqlData(Of g As {New, SqlObject})() As JoinInfo(Of g)
        Return New JoinInfo(Of g) With {.Source = Me}
    End Function

    ''' <summary>A shallow copy of the object, key included, without the original's listeners.</summary>
    Public Overridable Function DBCloneMe() As SqlObject
        Return ShallowClone()
    End Function

    Friend Function ShallowClone() As SqlObject
        Dim c = CType(MemberwiseClone(), SqlObject)
        c.PropertyChangedEvent = Nothing
        Return c
    End Function

    ''' <summary>Copies the stored properties and the key onto target.</summary>
    Public Sub DBCopymeToTarget(target As SqlObject)
        For Each c In TableMap.Get(GetTypeLookup).Cols
            If c.PI.CanWrite Then c.PI.SetValue(target, c.PI.GetValue(Me, Nothing), Nothing)
        Next
        target.PrimaryKey = PrimaryKey
    End Sub

#Region "Table map"
    ''' <summary>
    ''' What SQLLib knows of one SqlObject type: its table, its key and its stored columns.
    ''' </summary>
    Friend Class TableMap
        Public ObjType As Type
        Public TableName As String
        Public PKName As String
        Public Cols As New List(Of ColMap)
        Private Shared _maps As New Dictionary(Of Type, TableMap)

        Public Shared Function [Get](t As Type) As TableMap
            SyncLock _maps
                Dim m As TableMap = Nothing
                If Not _maps.TryGetValue(t, m) Then
                    m = New TableMap(t)
                    _maps(t) = m
                End If
                Return m
            End SyncLock
        End Function

        Private Sub New(t As Type)
            ObjType = t
            Dim o = CType(Activator.CreateInstance(t), SqlObject)
            TableName = o.GetTableName
            PKName = o.PrimaryKeyName
            For Each sprop In PropListBase.GetNames(t)
                If String.Equals(sprop, PKName, StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim pi = If(t.GetProperty(sprop, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase), ColumnProperty(t, sprop))
                If pi Is Nothing OrElse Not pi.CanRead OrElse Not pi.CanWrite OrElse pi.GetIndexParameters.Length > 0 Then Continue For
                Dim c As New ColMap With {.PropName = sprop, .PI = pi}
                If GetType(SqlObject).IsAssignableFrom(pi.PropertyType) Then
                    If Not sprop.EndsWith("_Parent", StringComparison.OrdinalIgnoreCase) Then Continue For
                    c.IsParent = True
                    c.ColName = sprop.Substring(0, sprop.Length - "_Parent".Length) & "_ID"
                ElseIf IsValueType(pi.PropertyType) Then
                    c.ColName = sprop
                Else
                    Continue For
                End If
                Cols.Add(c)
            Next
        End Sub

        ''' <summary>
        ''' The property of a column that no property is named after (FundsOut for Funds_Out): the one
        ''' that reads back a value stored under the column, by SetValue on a direct object, else in
        ''' the field _column of a new object.
        ''' </summary>
        Private Shared Function ColumnProperty(t As Type, col As String) As PropertyInfo
            Dim o = CType(Activator.CreateInstance(t), SqlObject)
            Dim direct = TryCast(o, SQlDirectObject)
            Dim fi As FieldInfo = Nothing
            Dim bt = o.GetType
            Do While fi Is Nothing AndAlso bt IsNot Nothing
                fi = bt.GetField("_" & col, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.IgnoreCase Or BindingFlags.DeclaredOnly)
                bt = bt.BaseType
            Loop
            If direct Is Nothing AndAlso fi Is Nothing Then Return Nothing
            For Each pi In o.GetType.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If Not pi.CanRead OrElse Not pi.CanWrite OrElse pi.GetIndexParameters.Length > 0 OrElse Not IsValueType(pi.PropertyType) Then Continue For
                Try
                    Dim u = If(Nullable.GetUnderlyingType(pi.PropertyType), pi.PropertyType)
                    Dim v = If(u Is GetType(Date), CObj(#2/3/1901#), Convert.ChangeType(12345, u))
                    If direct IsNot Nothing Then direct.SetValue(v, col) Else fi.SetValue(o, v)
                    If Equals(pi.GetValue(o, Nothing), v) Then Return pi
                Catch
                End Try
            Next
            Return Nothing
        End Function

        ''' <summary>The column for a property name; "PrimaryKey" and the key name give the key.</summary>
        Public Function ColumnOf(sprop As String) As String
            If String.Equals(sprop, "PrimaryKey", StringComparison.OrdinalIgnoreCase) Then Return PKName
            Dim c = FindCol(sprop)
            If c IsNot Nothing Then Return c.ColName
            If sprop.EndsWith("_Parent", StringComparison.OrdinalIgnoreCase) Then Return sprop.Substring(0, sprop.Length - 7) & "_ID"
            Return sprop
        End Function

        Public Function FindCol(sprop As String) As ColMap
            For Each c In Cols
                If String.Equals(c.PropName, sprop, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function

        Public Shared Function IsValueType(t As Type) As Boolean
            t = If(Nullable.GetUnderlyingType(t), t)
            Return t.IsPrimitive OrElse t.IsEnum OrElse t Is GetType(String) OrElse t Is GetType(Date) OrElse
                t Is GetType(Decimal) OrElse t Is GetType(Byte()) OrElse t Is GetType(Guid) OrElse t Is GetType(TimeSpan)
        End Function
    End Class

    Friend Class ColMap
        Public PropName As String
        Public ColName As String
        Public PI As PropertyInfo
        Public IsParent As Boolean
    End Class

    ''' <summary>A value as it goes into a parameter: objects by key, enums as numbers, Nothing as NULL.</summary>
    Friend Shared Function ToDbValue(v As Object) As Object
        If v Is Nothing Then Return DBNull.Value
        If TypeOf v Is SqlObject Then Return ToDbValue(CType(v, SqlObject).PrimaryKey)
        If TypeOf v Is [Enum] Then Return Convert.ChangeType(v, [Enum].GetUnderlyingType(v.GetType))
        If TypeOf v Is Date AndAlso CDate(v) < System.Data.SqlTypes.SqlDateTime.MinValue.Value Then Return DBNull.Value
        If TypeOf v Is UInteger OrElse TypeOf v Is ULong Then Return CLng(v)
        Return v
    End Function

    ''' <summary>A column value converted to the property's type; Nothing for NULL.</summary>
    Friend Shared Function FromDbValue(v As Object, t As Type) As Object
        If v Is Nothing OrElse IsDBNull(v) Then Return Nothing
        Dim u = If(Nullable.GetUnderlyingType(t), t)
        If u.IsInstanceOfType(v) Then Return v
        If u.IsEnum Then Return [Enum].ToObject(u, v)
        If u Is GetType(Object) Then Return v
        Return Convert.ChangeType(v, u, Globalization.CultureInfo.InvariantCulture)
    End Function
#End Region

#Region "JoinInfo"
    ''' <summary>
    ''' One table of a query. The root (alias tab0) holds the whole query: its filters, joins (tb2,
    ''' tb3 ...), order, TOP and SET list. Filters and orders given to a joined table use its alias.
    ''' InnerJoin/OuterJoin(X_Parent) join the parent table on this table's X_ID and return the new
    ''' join, so joins chain.
    ''' </summary>
    Public Class JoinInfo
        Public Enum queryTypes
            [Select] = 0
            Update = 1
            Action_Update = 1
            QueryUpdate = 1
            Delete = 2
            Action_Delete = 2
            QueryDelete = 2
        End Enum

        Friend Map As TableMap
        Friend [Alias] As String
        Friend Parent As JoinInfo
        Friend Root As JoinInfo
        Friend ParentProp As String
        Friend ParentCol As ColMap
        Friend IsOuter As Boolean
        Friend Joins As New List(Of JoinInfo)
        Friend Wheres As New List(Of String)
        Friend Orders As New List(Of String)
        Friend Updates As New List(Of String)
        Friend Params As New List(Of SqlParameter)
        Friend TopCount As Integer = -1
        Private _nextAlias As Integer = 2
        ''' <summary>The object whose (current) table and key names the root uses, when made by SqlData.</summary>
        Friend Source As SqlObject

        Friend ReadOnly Property TableName As String
            Get
                Return If(Source IsNot Nothing, Source.GetTableName, Map.TableName)
            End Get
        End Property

        Friend ReadOnly Property PKName As String
            Get
                Return If(Source IsNot Nothing, Source.PrimaryKeyName, Map.PKName)
            End Get
        End Property

        ''' <summary>The last exception met while running this query, if any.</summary>
        Public Property Ex As Exception

        Public Sub New(objtype As Type)
            Map = TableMap.Get(objtype)
            [Alias] = "tab0"
            Root = Me
        End Sub

        Private Sub New(parent As JoinInfo, sprop As String, outer As Boolean)
            Me.Parent = parent
            Root = parent.Root
            ParentProp = sprop
            IsOuter = outer
            ParentCol = parent.Map.FindCol(sprop)
            Dim pi = parent.Map.ObjType.GetProperty(sprop, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If pi Is Nothing OrElse Not GetType(SqlObject).IsAssignableFrom(pi.PropertyType) Then
                Throw New ArgumentException(sprop & " is not a parent property of " & parent.Map.ObjType.Name)
            End If
            Map = TableMap.Get(pi.PropertyType)
            [Alias] = "tb" & Root._nextAlias
            Root._nextAlias += 1
        End Sub

        Public ReadOnly Property ObjectType As Type
            Get
                Return Map.ObjType
            End Get
        End Property

        Public Function GetMe() As JoinInfo
            Return Root
        End Function

        Public Function InnerJoin(sprop As String) As JoinInfo
            Return AddJoin(sprop, False)
        End Function

        Public Function OuterJoin(sprop As String) As JoinInfo
            Return AddJoin(sprop, True)
        End Function

        Private Function AddJoin(sprop As String, outer As Boolean) As JoinInfo
            For Each j In Joins
                If String.Equals(j.ParentProp, sprop, StringComparison.OrdinalIgnoreCase) Then Return j
            Next
            For Each c In ChildLists
                If String.Equals(c.ListProp.Name, sprop, StringComparison.OrdinalIgnoreCase) Then Return c.Query
            Next
            Dim cl = NewChildList(sprop, outer)
            If cl IsNot Nothing Then Return cl.Query
            Dim jn As New JoinInfo(Me, sprop, outer)
            Joins.Add(jn)
            Return jn
        End Function

        ''' <summary>The children of the root's rows in a List(Of X) property; SQLService fills them after the rows are read.</summary>
        Friend Class ChildList
            Public ListProp As PropertyInfo
            ''' <summary>The child's _Parent column that points at the root's row.</summary>
            Public ParentCol As ColMap
            ''' <summary>The children's own query (further joins are made on it).</summary>
            Public Query As JoinInfo
        End Class
        Friend ChildLists As New List(Of ChildList)

        ''' <summary>
        ''' A List(Of X) property of the root, X a SqlObject with a _Parent property of the root's type, joins the
        ''' root's children; an inner join keeps only the rows that have children.
        ''' </summary>
        Private Function NewChildList(sprop As String, outer As Boolean) As ChildList
            If Me IsNot Root Then Return Nothing
            Dim pi = Map.ObjType.GetProperty(sprop, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If pi Is Nothing OrElse Not pi.PropertyType.IsGenericType OrElse Not GetType(IList).IsAssignableFrom(pi.PropertyType) Then Return Nothing
            Dim ct = pi.PropertyType.GetGenericArguments()(0)
            If Not GetType(SqlObject).IsAssignableFrom(ct) Then Return Nothing
            Dim cm = TableMap.Get(ct)
            Dim fk As ColMap = Nothing
            For Each c In cm.Cols
                If c.IsParent AndAlso c.PI.PropertyType.IsAssignableFrom(Map.ObjType) Then fk = c : Exit For
            Next
            If fk Is Nothing Then Return Nothing
            Dim cl As New ChildList With {.ListProp = pi, .ParentCol = fk, .Query = New JoinInfo(ct)}
            If Not outer Then Wheres.Add("EXISTS (SELECT 1 FROM [" & cm.TableName & "] ch WHERE ch.[" & fk.ColName & "] = tab0.[" & PKName & "])")
            ChildLists.Add(cl)
            Return cl
        End Function

        Friend Function Col(sprop As String) As String
            If String.Equals(sprop, "PrimaryKey", StringComparison.OrdinalIgnoreCase) Then Return [Alias] & ".[" & PKName & "]"
            Return [Alias] & ".[" & Map.ColumnOf(sprop) & "]"
        End Function

        Friend Function AddParam(v As Object) As String
            Dim p As New SqlParameter("@p" & Root.Params.Count, ToDbValue(v))
            Root.Params.Add(p)
            Return p.ParameterName
        End Function

        ''' <summary>A raw condition, added as it is (it may use the aliases tab0, tb2 ...).</summary>
        Public Function Where(sqlcondition As String) As JoinInfo
            Root.Wheres.Add("(" & sqlcondition & ")")
            Return Me
        End Function

        Public Function Where(sprop As String, value As Object) As JoinInfo
            Return Compare(sprop, "=", value)
        End Function

        Public Function WhereNotEqual(sprop As String, value As Object) As JoinInfo
            Return Compare(sprop, "<>", value)
        End Function

        Public Function WhereGreater(sprop As String, value As Object) As JoinInfo
            Return Compare(sprop, ">", value)
        End Function

        Public Function WhereGreaterThan(sprop As String, value As Object) As JoinInfo
            Return Compare(sprop, ">", value)
        End Function

        Public Function WhereGreaterorEqual(sprop As String, value As Object) As JoinInfo
            Return Compare(sprop, ">=", value)
        End Function

        Public Function WhereLess(sprop As String, value As Object) As JoinInfo
            Return Compare(sprop, "<", value)
        End Function

        Public Function WhereLessThan(sprop As String, value As Object) As JoinInfo
            Return Compare(sprop, "<", value)
        End Function

        Public Function WhereLessorEqual(sprop As String, value As Object) As JoinInfo
            Return Compare(sprop, "<=", value)
        End Function

        Private Function Compare(sprop As String, op As String, value As Object) As JoinInfo
            Dim v = ToDbValue(value)
            If IsDBNull(v) AndAlso (op = "=" OrElse op = "<>") Then
                Root.Wheres.Add(Col(sprop) & If(op = "=", " IS NULL", " IS NOT NULL"))
            Else
                Root.Wheres.Add(Col(sprop) & " " & op & " " & AddParam(v))
            End If
            Return Me
        End Function

        ''' <summary>Column IN (the values); an empty list matches no row.</summary>
        Public Function WhereIn(sprop As String, values As IEnumerable) As JoinInfo
            Dim names As New List(Of String)
            If values IsNot Nothing Then
                For Each v In values
                    names.Add(AddParam(v))
                Next
            End If
            If names.Count = 0 Then
                Root.Wheres.Add("1 = 0")
            Else
                Root.Wheres.Add(Col(sprop) & " IN (" & String.Join(", ", names) & ")")
            End If
            Return Me
        End Function

        Public Function OrderAscending(sprop As String) As JoinInfo
            Root.Orders.Add(Col(sprop) & " ASC")
            Return Me
        End Function

        Public Function OrderDescending(sprop As String) As JoinInfo
            Root.Orders.Add(Col(sprop) & " DESC")
            Return Me
        End Function

        Public Function Top(count As Integer) As JoinInfo
            Root.TopCount = count
            Return Me
        End Function

        ''' <summary>SET column = value for an update of the root table.</summary>
        Public Function AddUpdate(sprop As String, value As Object) As JoinInfo
            Root.Updates.Add("[" & If(String.Equals(sprop, "PrimaryKey", StringComparison.OrdinalIgnoreCase), Root.PKName, Root.Map.ColumnOf(sprop)) & "] = " & AddParam(value))
            Return Me
        End Function

        ''' <summary>A raw SET clause, added as it is.</summary>
        Public Function AddUpdate(setclause As String) As JoinInfo
            Root.Updates.Add(setclause)
            Return Me
        End Function

        Private Function AllJoins() As List(Of JoinInfo)
            Dim lst As New List(Of JoinInfo)
            For Each j In Joins
                lst.Add(j)
                lst.AddRange(j.AllJoins())
            Next
            Return lst
        End Function

        Private Function FromClause() As String
            Dim sb As New Text.StringBuilder(" FROM [" & Root.TableName & "] tab0")
            For Each j In Root.AllJoins
                sb.Append(If(j.IsOuter, " LEFT OUTER JOIN [", " INNER JOIN [") & j.TableName & "] " & j.Alias)
                sb.Append(" ON " & j.Alias & ".[" & j.PKName & "] = " & j.Parent.Col(j.ParentProp))
            Next
            If Root.Wheres.Count > 0 Then sb.Append(" WHERE " & String.Join(" AND ", Root.Wheres))
            Return sb.ToString
        End Function

        ''' <summary>The SELECT: tab0.* plus each joined column as alias_column.</summary>
        Public ReadOnly Property GetSQL As String
            Get
                Dim sb As New Text.StringBuilder("SELECT ")
                If Root.TopCount >= 0 Then sb.Append("TOP " & Root.TopCount & " ")
                sb.Append("tab0.*")
                For Each j In Root.AllJoins
                    sb.Append(", " & j.Alias & ".[" & j.PKName & "] AS [" & j.Alias & "_" & j.PKName & "]")
                    For Each c In j.Map.Cols
                        sb.Append(", " & j.Alias & ".[" & c.ColName & "] AS [" & j.Alias & "_" & c.ColName & "]")
                    Next
                Next
                sb.Append(Root.FromClause)
                If Root.Orders.Count > 0 Then sb.Append(" ORDER BY " & String.Join(", ", Root.Orders))
                Return sb.ToString
            End Get
        End Property

        ''' <summary>The UPDATE or DELETE of the root table's rows that the query selects.</summary>
        Public Function GetActionSQL(qt As queryTypes) As String
            Dim tb = "[" & Root.TableName & "]"
            Dim sql As String
            Select Case qt
                Case queryTypes.Update
                    sql = "UPDATE " & tb & " SET " & String.Join(", ", Root.Updates)
                Case queryTypes.Delete
                    sql = "DELETE FROM " & tb
                Case Else
                    Return GetSQL
            End Select
            If Root.Wheres.Count > 0 OrElse Root.Joins.Count > 0 OrElse Root.TopCount >= 0 Then
                Dim pk = "[" & Root.PKName & "]"
                sql &= " WHERE " & pk & " IN (SELECT " & If(Root.TopCount >= 0, "TOP " & Root.TopCount & " ", "") & "tab0." & pk & Root.FromClause & ")"
            End If
            Return sql
        End Function

        ''' <summary>A command with sql as its text and this query's parameters.</summary>
        Public Function GetCommand(sql As String) As SqlCommand
            Dim cmd As New SqlCommand(sql)
            For Each p In Root.Params
                cmd.Parameters.Add(New SqlParameter(p.ParameterName, p.Value))
            Next
            Return cmd
        End Function

        ''' <summary>Sets obj's values from a row this query's SQL returned (read by the caller).</summary>
        Public Sub SetCurrentvalues(dr As DataRow, obj As SqlObject)
            Fill(obj, dr)
        End Sub

        ''' <summary>Fills a new object of type g (or the root type) from a row of this query.</summary>
        Friend Function Fill(obj As SqlObject, dr As DataRow) As SqlObject
            If Source IsNot Nothing AndAlso Source.GetTableName <> obj.GetTableName Then obj.SetTableName(Source.GetTableName)
            FillNode(Me, obj, dr, "")
            Return obj
        End Function

        Private Shared Function ColName(prefix As String, col As String) As String
            Return If(prefix = "", col, prefix & "_" & col)
        End Function

        Private Shared Sub FillNode(node As JoinInfo, obj As SqlObject, dr As DataRow, prefix As String)
            Dim tb = dr.Table
            Dim pkcol = ColName(prefix, node.PKName)
            Dim direct = TryCast(obj, SQlDirectObject)
            If direct IsNot Nothing Then
                Dim lst As New Dictionary(Of String, ColInfo)(StringComparer.OrdinalIgnoreCase)
                For Each sprop In PropListBase.GetNames(obj.GetType)
                    lst(sprop) = New ColInfo(ColName(prefix, node.Map.ColumnOf(sprop)))
                Next
                ' The row's other columns are read by their own names (WGDAmdN reads AACurrentMeterData's meter columns).
                For Each c As DataColumn In tb.Columns
                    If prefix = "" AndAlso Not lst.ContainsKey(c.ColumnName) Then lst(c.ColumnName) = New ColInfo(c.ColumnName)
                Next
                lst("PrimaryKey") = New ColInfo(pkcol)
                direct.SetData(lst, dr, lst("PrimaryKey"))
            Else
                If tb.Columns.Contains(pkcol) AndAlso Not IsDBNull(dr(pkcol)) Then obj.PrimaryKey = dr(pkcol)
                Dim m = TableMap.Get(obj.GetTypeLookup)
                For Each c In m.Cols
                    Dim cn = ColName(prefix, c.ColName)
                    If Not tb.Columns.Contains(cn) Then Continue For
                    Dim v = dr(cn)
                    If c.IsParent Then
                        If IsDBNull(v) Then Continue For
                        Dim jn As JoinInfo = Nothing
                        For Each j In node.Joins
                            If String.Equals(j.ParentProp, c.PropName, StringComparison.OrdinalIgnoreCase) Then jn = j
                        Next
                        ' A parent not joined here is filled from a join of its table elsewhere in the query with the same key
                        ' (an EGM's group site is the site joined on the EGM); otherwise it gets its key only.
                        If jn Is Nothing Then jn = node.Root.AllJoins.FirstOrDefault(Function(j) j IsNot node AndAlso j.Map Is TableMap.Get(c.PI.PropertyType) AndAlso dr(j.Alias & "_" & j.PKName).ToString() = v.ToString())
                        ' A joined parent without a row stays Nothing.
                        If jn IsNot Nothing AndAlso IsDBNull(dr(jn.Alias & "_" & jn.PKName)) Then Continue For
                        Dim po = CType(obj.CreatePropertyObject(c.PropName, c.PI.PropertyType), SqlObject)
                        If jn IsNot Nothing Then
                            FillNode(jn, po, dr, jn.Alias)
                        Else
                            po.PrimaryKey = v
                        End If
                        c.PI.SetValue(obj, po, Nothing)
                    ElseIf Not IsDBNull(v) Then
                        c.PI.SetValue(obj, FromDbValue(v, c.PI.PropertyType), Nothing)
                    End If
                Next
            End If
        End Sub

        ''' <summary>Settings of the column lists that rows are read with.</summary>
        Public Class ColinfoBuilderBase
            Public Class LocalListHolder
                ''' <summary>Set while a test screen runs.</summary>
                Public Shared ISTEST As Boolean
            End Class
        End Class

        ''' <summary>
        ''' One column of a result row: reads it (DBNull or a missing column give the default) and
        ''' writes it.
        ''' </summary>
        Public Class ColInfo
            Public ReadOnly ColumnName As String

            Public Sub New(columnName As String)
                Me.ColumnName = columnName
            End Sub

            Public Function GetActualColVal(dr As DataRow, defaultval As Object) As Object
                If Not dr.Table.Columns.Contains(ColumnName) Then Return defaultval
                Dim v = dr(ColumnName)
                If IsDBNull(v) Then Return defaultval
                Return v
            End Function

            Public Function GetActualColDateVal(dr As DataRow, defaultval As Date) As Date
                Dim v = GetActualColVal(dr, defaultval)
                Return CDate(v)
            End Function

            Public Sub SetRowValue(dr As DataRow, value As Object)
                If Not dr.Table.Columns.Contains(ColumnName) Then
                    dr.Table.Columns.Add(ColumnName, If(value Is Nothing, GetType(Object), ToDbValue(value).GetType))
                End If
                dr(ColumnName) = ToDbValue(value)
            End Sub
        End Class
    End Class

    ''' <summary>A query whose rows are read as objects of type t.</summary>
    Public Class JoinInfo(Of t As {New, SqlObject})
        Inherits JoinInfo

        Public Sub New()
            MyBase.New(GetType(t))
        End Sub

        Public Shadows Function GetMe() As JoinInfo(Of t)
            Return Me
        End Function
    End Class
#End Region

End Class

''' <summary>
''' Base of the nested lProp classes: each public String field holds the name of a stored property.
''' PrimaryKey stands for the table's key.
''' </summary>
Public Class PropListBase
    Public ReadOnly Property PrimaryKey As String
        Get
            Return "PrimaryKey"
        End Get
    End Property

    Private Shared _names As New Dictionary(Of Type, List(Of String))

    ''' <summary>The property names that the lProp of objtype (or of its bases) lists.</summary>
    Public Shared Function GetNames(objtype As Type) As List(Of String)
        SyncLock _names
            Dim lst As List(Of String) = Nothing
            If _names.TryGetValue(objtype, lst) Then Return lst
            lst = New List(Of String)
            Dim t = objtype
            Dim holder As Object = Nothing
            Do While t IsNot Nothing AndAlso holder Is Nothing
                Dim pi = t.GetProperty("Prop", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.DeclaredOnly Or BindingFlags.IgnoreCase)
                If pi IsNot Nothing AndAlso GetType(PropListBase).IsAssignableFrom(pi.PropertyType) Then
                    holder = pi.GetValue(Nothing, Nothing)
                Else
                    Dim nt = t.GetNestedType("lProp", BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase)
                    If nt IsNot Nothing AndAlso GetType(PropListBase).IsAssignableFrom(nt) AndAlso Not nt.IsAbstract Then holder = Activator.CreateInstance(nt)
                End If
                t = t.BaseType
            Loop
            If holder IsNot Nothing Then
                For Each f In holder.GetType.GetFields(BindingFlags.Public Or BindingFlags.Instance)
                    If f.FieldType Is GetType(String) Then
                        Dim s = CStr(f.GetValue(holder))
                        If Not String.IsNullOrEmpty(s) AndAlso Not lst.Contains(s) Then lst.Add(s)
                    End If
                Next
            End If
            _names(objtype) = lst
            Return lst
        End SyncLock
    End Function
End Class
