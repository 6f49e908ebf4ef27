Imports System.Data.SqlClient
Imports SQLLib.SqlObject

Namespace Serv
''' <summary>
''' The service of one table object type T: queries built with GetNewJoin, read as objects, and
''' saves (insert when PrimaryKey is 0, else update by key), updates and deletes.
''' </summary>
Public MustInherit Class SQLService(Of T As {New, SqlObject})
    Inherits ServiceBase
    Implements CR.IService(Of T)

#Region "Queries"
    Public Function GetNewJoin() As JoinInfo
        Return New JoinInfo(GetType(T))
    End Function

    Public Function GetNewJoin(Of g As {New, SqlObject})() As JoinInfo(Of g)
        Return New JoinInfo(Of g)
    End Function

    ''' <summary>A query over this service's table (not g's), read as objects of type g.</summary>
    Public Function GetNonInheritedJoin(Of g As {New, SqlObject})() As JoinInfo(Of g)
        Return New T().SqlData(Of g)()
    End Function

    Protected Overridable Function GetCommandwitherr(con As SqlConnection, sqldata As JoinInfo) As SqlCommand
        If con.State <> ConnectionState.Open AndAlso Not GetConnectionOpen(con, sqldata.Ex) Then Return Nothing
        Dim cmd = sqldata.GetCommand(sqldata.GetSQL)
        cmd.Connection = con
        cmd.CommandTimeout = CommandTimeout
        Return cmd
    End Function

    Protected Overridable Function GetdtfromCommandHandleerr(cmd As SqlCommand, sqldata As JoinInfo) As DataTable
        Dim ex As Exception = Nothing
        Dim dt = GetDataTable(cmd, ex)
        If ex IsNot Nothing AndAlso sqldata IsNot Nothing Then sqldata.Ex = ex
        Return dt
    End Function

    Protected Overridable Function GetDataTableWithErr(sqldata As JoinInfo) As DataTable
        Return GetdtfromCommandHandleerr(sqldata.GetCommand(sqldata.GetSQL), sqldata)
    End Function

    ''' <summary>
    ''' The rows as objects of type g; for an interface or abstract g, as objects of the query's
    ''' type.
    ''' </summary>
    Public Overridable Function GetListFromQuery(Of g)(sqldata As JoinInfo) As List(Of g)
        Dim lst As New List(Of g)
        Dim dt = GetDataTableWithErr(sqldata.GetMe)
        If dt Is Nothing Then Return lst
        Dim ot = If(GetType(g).IsInterface OrElse GetType(g).IsAbstract OrElse (sqldata.GetMe.ObjectType IsNot Nothing AndAlso GetType(g).IsAssignableFrom(sqldata.GetMe.ObjectType)), sqldata.GetMe.ObjectType, GetType(g))
        For Each dr As DataRow In dt.Rows
            lst.Add(CType(CObj(sqldata.GetMe.Fill(CType(Activator.CreateInstance(ot), SqlObject), dr)), g))
        Next
        For Each cl In sqldata.GetMe.ChildLists
            FillChildren(cl, lst.Select(Function(o) CType(CObj(o), SqlObject)).ToList)
        Next
        Return lst
    End Function

    ''' <summary>Reads the children of all the rows in one query and puts each row's own into its list property.</summary>
    Private Sub FillChildren(cl As JoinInfo.ChildList, parents As List(Of SqlObject))
        If parents.Count = 0 Then Return
        Dim q = cl.Query
        Dim nw = q.Wheres.Count, np = q.Params.Count
        q.WhereIn(cl.ParentCol.PropName, parents.Select(Function(p) p.PrimaryKey).ToList)
        Dim dt = GetDataTableWithErr(q)
        q.Wheres.RemoveRange(nw, q.Wheres.Count - nw)
        q.Params.RemoveRange(np, q.Params.Count - np)
        Dim bykey As New Dictionary(Of String, IList)
        For Each p In parents
            Dim l = CType(Activator.CreateInstance(cl.ListProp.PropertyType), IList)
            cl.ListProp.SetValue(p, l, Nothing)
            bykey(CStr(p.PrimaryKey)) = l
        Next
        If dt Is Nothing Then Return
        For Each dr As DataRow In dt.Rows
            Dim ch = q.Fill(CType(Activator.CreateInstance(q.ObjectType), SqlObject), dr)
            Dim po = TryCast(cl.ParentCol.PI.GetValue(ch, Nothing), SqlObject)
            Dim l As IList = Nothing
            If po IsNot Nothing AndAlso po.PrimaryKey IsNot Nothing AndAlso bykey.TryGetValue(CStr(po.PrimaryKey), l) Then l.Add(ch)
        Next
    End Sub

    Public Function GetListFromQuery(Of g As {New, SqlObject})(sqldata As JoinInfo(Of g)) As List(Of g)
        Return GetListFromQuery(Of g)(CType(sqldata, JoinInfo))
    End Function

    Public Function GetListFromQuery(sqldata As JoinInfo) As List(Of T)
        Return GetListFromQuery(Of T)(sqldata)
    End Function

    Public Function GetListFromQueryGeneric(Of g As {New, SqlObject})(sqldata As JoinInfo(Of g)) As List(Of g)
        Return GetListFromQuery(Of g)(CType(sqldata, JoinInfo))
    End Function

    ''' <summary>Every row of this service's table, read as objects of type g.</summary>
    Public Function GetAllOf(Of g As {New, SqlObject})() As List(Of g)
        Return GetListFromQuery(GetNonInheritedJoin(Of g)())
    End Function

    ''' <summary>The first object the query gives, or Nothing.</summary>
    Public Function GetOne(Of g As {New, SqlObject})(sqldata As JoinInfo(Of g)) As g
        Dim lst = GetListFromQuery(Of g)(CType(sqldata, JoinInfo))
        Return If(lst.Count > 0, lst(0), Nothing)
    End Function

    Public Function GetOne(sqldata As JoinInfo) As T
        Dim lst = GetListFromQuery(Of T)(sqldata)
        Return If(lst.Count > 0, lst(0), Nothing)
    End Function

    Public Overridable Function GetOne() As T
        Return GetOne(GetNewJoin().Top(1).GetMe)
    End Function

    Public Function GetOneByPk(pk As Object) As T
        Return GetOne(GetNewJoin().Where("PrimaryKey", pk).GetMe)
    End Function

    ''' <summary>What Getall adds to its query (joins of the parents), per service.</summary>
    Protected Overridable Sub AddToGetAll(sqldata As JoinInfo)
    End Sub

    Public Overridable Function Getall() As List(Of T)
        Dim j = GetNewJoin()
        AddToGetAll(j)
        Return GetListFromQuery(j)
    End Function

    ''' <summary>All rows ordered by the column the type names in its NameProperty (else by key).</summary>
    Public Function GetAllByName() As List(Of T)
        Dim j = GetNewJoin()
        Dim pi = GetType(T).GetProperty("NameProperty")
        j.OrderAscending(If(pi IsNot Nothing AndAlso pi.PropertyType Is GetType(String), CStr(pi.GetValue(New T, Nothing)), "PrimaryKey"))
        Return GetListFromQuery(j)
    End Function

    ''' <summary>
    ''' All rows of obj's type (any table object, not only T), ordered by its name property; the
    ''' lists of the record lookups on the edit screens.
    ''' </summary>
    Public Function GetAllByOrderFromObj(obj As CR.INameObject) As IList Implements CR.IGetAllerByName.GetAllByOrderFromObj
        Dim j As New JoinInfo(CType(obj, SqlObject).GetTypeLookup)
        If Not String.IsNullOrEmpty(obj.NameProperty) Then j.OrderAscending(obj.NameProperty)
        Return GetListFromQuery(Of SqlObject)(j)
    End Function

    Private Sub ISaveObject(obj As T) Implements CR.IService(Of T).SaveObject
        SaveObject(obj)
    End Sub

    Public Function GetHashTableFromQuery(sqldata As JoinInfo) As Hashtable
        Dim ht As New Hashtable
        For Each o In GetListFromQuery(sqldata)
            ht(o.PrimaryKey) = o
        Next
        Return ht
    End Function

    Public Overridable Function GetAllHashTable() As Hashtable
        Return GetHashTableFromQuery(GetNewJoin())
    End Function

    ''' <summary>All rows by key, with the parents named in sjoins joined one from the other ("" joins nothing).</summary>
    Public Function GetAllDictPK(ParamArray sjoins() As String) As Dictionary(Of Integer, T)
        Dim j = GetNewJoin()
        Dim cur As JoinInfo = j
        For Each s In sjoins
            If String.IsNullOrEmpty(s) Then Continue For
            cur = cur.OuterJoin(s)
        Next
        Dim dict As New Dictionary(Of Integer, T)
        For Each o In GetListFromQuery(j)
            dict(CInt(o.PrimaryKey)) = o
        Next
        Return dict
    End Function

    ''' <summary>Runs the query as UPDATE (its AddUpdate list) or DELETE; the rows touched.</summary>
    Public Function PerformActionQuery(sqldata As JoinInfo, qt As JoinInfo.queryTypes) As Integer
        Dim ex As Exception = Nothing
        Dim n = ExecuteCommand(sqldata.GetCommand(sqldata.GetActionSQL(qt)), ex)
        If ex IsNot Nothing Then sqldata.Ex = ex
        Return n
    End Function
#End Region

#Region "Save and delete"
    Public Overridable Function SaveObject(obj As T) As Boolean
        Return SaveColumns(obj, Nothing)
    End Function

    Public Overridable Function SaveObjectOneProperty(obj As T, sprop As String) As Boolean
        Return SaveColumns(obj, {sprop})
    End Function

    Public Function SaveObjectTwoProperties(obj As T, sprop1 As String, sprop2 As String) As Boolean
        Return SaveColumns(obj, {sprop1, sprop2})
    End Function

    Public Function SaveObjectThreeProperties(obj As T, sprop1 As String, sprop2 As String, sprop3 As String) As Boolean
        Return SaveColumns(obj, {sprop1, sprop2, sprop3})
    End Function

    Public Function SaveObjectWithPropertyList(obj As T, sprops As IEnumerable(Of String)) As Boolean
        Return SaveColumns(obj, sprops)
    End Function

    Public Function SaveObjectwithProps(obj As T, ParamArray sprops() As String) As Boolean
        Return SaveColumns(obj, sprops)
    End Function

    Public Function SaveObjectprops(obj As T, sprops As IEnumerable(Of String), ByRef serr As String) As Boolean
        Dim ok = SaveColumns(obj, sprops)
        If Not ok Then serr = "save failed"
        Return ok
    End Function

    Public Function SaveObjectExcludingOneProperty(obj As T, sprop As String) As Boolean
        Dim lst As New List(Of String)
        For Each c In TableMap.Get(obj.GetTypeLookup).Cols
            If Not String.Equals(c.PropName, sprop, StringComparison.OrdinalIgnoreCase) Then lst.Add(c.PropName)
        Next
        Return SaveColumns(obj, lst)
    End Function

    ''' <summary>
    ''' PrimaryKey 0: INSERT of every column and the new identity back into PrimaryKey. Otherwise an
    ''' UPDATE by key of the columns in sprops (all when Nothing).
    ''' </summary>
    Protected Function SaveColumns(obj As SqlObject, sprops As IEnumerable(Of String)) As Boolean
        Dim m = TableMap.Get(obj.GetTypeLookup)
        Dim tb = "[" & obj.GetTableName & "]"
        Dim cmd As New SqlCommand
        Dim cols As New List(Of String), vals As New List(Of String)
        Dim isinsert = obj.IsNew
        For Each c In m.Cols
            If Not isinsert AndAlso sprops IsNot Nothing AndAlso Not sprops.Any(Function(s) String.Equals(s, c.PropName, StringComparison.OrdinalIgnoreCase)) Then Continue For
            Dim pname = "@p" & cmd.Parameters.Count
            cmd.Parameters.Add(New SqlParameter(pname, ToDbValue(c.PI.GetValue(obj, Nothing))))
            cols.Add("[" & c.ColName & "]")
            vals.Add(pname)
        Next
        Dim ex As Exception = Nothing
        If isinsert Then
            cmd.CommandText = "INSERT INTO " & tb & " (" & String.Join(", ", cols) & ") VALUES (" & String.Join(", ", vals) & "); SELECT SCOPE_IDENTITY()"
            Dim id = ExecuteScalar(cmd, ex)
            If ex IsNot Nothing OrElse id Is Nothing OrElse IsDBNull(id) Then Return False
            obj.PrimaryKey = If(TypeOf obj.PrimaryKey Is Integer, CObj(CInt(id)), CObj(CLng(id)))
            Return True
        End If
        If cols.Count = 0 Then Return True
        Dim sets As New List(Of String)
        For i = 0 To cols.Count - 1
            sets.Add(cols(i) & " = " & vals(i))
        Next
        cmd.Parameters.Add(New SqlParameter("@pk", ToDbValue(obj.PrimaryKey)))
        cmd.CommandText = "UPDATE " & tb & " SET " & String.Join(", ", sets) & " WHERE [" & obj.PrimaryKeyName & "] = @pk"
        Return ExecuteCommand(cmd, ex) >= 0
    End Function

    ''' <summary>Whether obj may be deleted (and why not); every object may by default.</summary>
    Public Overridable Function AllowDelete(obj As T) As CR.NMAllowDelete
        Return New CR.NMAllowDelete()
    End Function

    Public Overridable Function Delete(obj As T) As Boolean
        Dim j = obj.SqlData(Of T)()
        j.Where("PrimaryKey", obj.PrimaryKey)
        Return PerformActionQuery(j, JoinInfo.queryTypes.Delete) >= 0
    End Function

    Public Function DeleteAll() As Integer
        Return PerformActionQuery(GetNewJoin(), JoinInfo.queryTypes.Delete)
    End Function
#End Region

End Class
End Namespace
