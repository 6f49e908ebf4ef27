Imports System.Data.SqlClient
Imports SQLLib.ObjectBased.Bpobject

Namespace ObjectBased
''' <summary>What the row-backed objects need of a database service.</summary>
Public Interface IBPSQLService
    ''' <summary>
    ''' Callers here treat a negative result as failure, and the service can hand back any exception
    ''' through ex, which is passed ByRef.
    ''' </summary>
    Function ExecuteCommand(cmd As SqlCommand, Optional ByRef ex As Exception = Nothing) As Integer
    Function ExecuteScalar(cmd As SqlCommand, Optional ByRef ex As Exception = Nothing) As Object
    Function GetDataTable(cmd As SqlCommand, ByRef ex As Exception) As DataTable
End Interface

Public Interface ICoreObject
    Property Site_ID As Integer
End Interface

Public Interface IFieldnameObject
    ReadOnly Property FieldName As String
    ReadOnly Property Value As Object
End Interface

''' <summary>One column of a record saved with BPSqlService.SaveIDbObject: its name and value.</summary>
Public Class FieldnameObject
    Implements IFieldnameObject
    Public ReadOnly Property FieldName As String Implements IFieldnameObject.FieldName
    Public ReadOnly Property Value As Object Implements IFieldnameObject.Value

    Public Sub New(fieldname As String, value As Object)
        Me.FieldName = fieldname
        Me.Value = value
    End Sub
End Class

''' <summary>
''' A record that saves itself through BPSqlService.SaveIDbObject: its table, key and (by the
''' public function GetLstFields) its columns.
''' </summary>
Public Interface IDbObject
    ReadOnly Property ShouldInsert As Boolean
    ReadOnly Property TableName As String
    Property Connection As SqlConnection
    Property Ex As SqlException
    ReadOnly Property PKObject As FieldnameObject
End Interface

''' <summary>Runs queries of the row-backed objects on the service GetServ names.</summary>
Public MustInherit Class DBFuncs
    ''' <summary>
    ''' Each derived class supplies the service, and srv reads it on every call, so every query
    ''' below runs on whatever GetServ returns at that moment.
    ''' </summary>
    Protected MustOverride ReadOnly Property GetServ As IBPSQLService

    Public ReadOnly Property srv As IBPSQLService
        Get
            Return GetServ
        End Get
    End Property

    Public Function ExecuteQuery(q As BPQuery) As Integer
        ' Unlike ExecuteDelete, no exception holder is passed, so the caller gets only the
        ' returned count.
        Return srv.ExecuteCommand(q.GetComand)
    End Function

    Public Function ExecuteDelete(q As DeleteQuery, Optional ByRef ex As Exception = Nothing) As Integer
        Return srv.ExecuteCommand(q.GetComand, ex)
    End Function

    ''' <summary>
    ''' Inserts when the object ShouldInsert (the new identity comes back into PrimaryKey unless
    ''' IncludePKInInsert), else updates by key the columns given (all when none are given).
    ''' </summary>
    Public Function SaveObject(obj As Bpobject, Optional sprops As IEnumerable(Of BuilderProp) = Nothing, Optional ByRef ex As Exception = Nothing) As Boolean
        ' CType raises an InvalidCastException at run time for any Bpobject that is not a
        ' BPDRObject.
        Return SaveBP(CType(obj, BPDRObject), sprops, ex)
    End Function

    Public Function SaveOneproperty(obj As Bpobject, sprop As BuilderProp) As Boolean
        ' The one-element array becomes sprops, so an update writes only this column; on insert
        ' the list is ignored and every column is written.
        Return SaveObject(obj, {sprop})
    End Function

    Public Function SaveObjectTwoProperties(obj As Bpobject, sprop1 As BuilderProp, sprop2 As BuilderProp) As Boolean
        Return SaveObject(obj, {sprop1, sprop2})
    End Function

    Public Function SaveObjectThreeProperties(obj As Bpobject, sprop1 As BuilderProp, sprop2 As BuilderProp, sprop3 As BuilderProp) As Boolean
        Return SaveObject(obj, {sprop1, sprop2, sprop3})
    End Function

    Public Function SaveObjectwithProps(obj As Bpobject, sprops As IEnumerable(Of BuilderProp)) As Boolean
        Return SaveObject(obj, sprops)
    End Function

    ''' <summary>
    ''' Called with no properties, ParamArray gives an empty array, not Nothing, so an update
    ''' matches no column and returns True without running a command.
    ''' </summary>
    Public Function SaveWithProperties(obj As Bpobject, ParamArray sprops() As BuilderProp) As Boolean
        Return SaveObject(obj, sprops)
    End Function

    Public Function Delete(obj As Bpobject) As Boolean
        ' Table and key names are joined into the text inside brackets; only the key value goes as
        ' a parameter.
        Dim cmd As New SqlCommand("DELETE FROM [" & obj.GetTableName & "] WHERE [" & obj.PrimaryKeyName & "] = @pk")
        cmd.Parameters.Add(New SqlParameter("@pk", SqlObject.ToDbValue(obj.PrimaryKey)))
        ' A result of zero still counts as success, and the object itself is left unchanged.
        Return srv.ExecuteCommand(cmd) >= 0
    End Function

    Private Function SaveBP(obj As BPDRObject, sprops As IEnumerable(Of BuilderProp), ByRef ex As Exception) As Boolean
        Dim holder = obj.PropHolder
        Dim cmd As New SqlCommand
        Dim cols As New List(Of String), vals As New List(Of String)
        Dim isinsert = obj.ShouldInsert
        ' names stays Nothing on insert or when no columns were asked for, which lets the loop
        ' take every column; otherwise it holds the requested property names.
        Dim names As List(Of String) = If(isinsert OrElse sprops Is Nothing, Nothing, sprops.Select(Function(b) b.PropName).ToList)
        For Each bp In holder.Columns
            ' Matching ignores case, so a requested "price" picks the column Price; requested
            ' names with no matching column are dropped silently.
            If names IsNot Nothing AndAlso Not names.Contains(bp.PropName, StringComparer.OrdinalIgnoreCase) Then Continue For
            ' Names follow the count so far, so the first kept column gets @p0 and the next @p1,
            ' keeping cols and vals aligned by index.
            Dim pname = "@p" & cmd.Parameters.Count
            ' The stored value comes from GetSaveValue and passes through SqlObject.ToDbValue
            ' before it becomes the parameter value.
            cmd.Parameters.Add(New SqlParameter(pname, SqlObject.ToDbValue(obj.GetSaveValue(bp))))
            cols.Add("[" & bp.PropName & "]")
            vals.Add(pname)
        Next
        If isinsert Then
            ' With IncludePKInInsert the key is written like any other column under @pk, and no
            ' identity is read back.
            If obj.IncludePKInInsert Then
                cmd.Parameters.Add(New SqlParameter("@pk", SqlObject.ToDbValue(obj.PrimaryKey)))
                cols.Add("[" & obj.PrimaryKeyName & "]")
                vals.Add("@pk")
                cmd.CommandText = "INSERT INTO [" & obj.GetTableName & "] (" & String.Join(", ", cols) & ") VALUES (" & String.Join(", ", vals) & ")"
                If srv.ExecuteCommand(cmd, ex) < 0 Then Return False
            Else
                ' Otherwise the key column is left out, and SCOPE_IDENTITY() in the same batch
                ' returns the identity the insert made, for example 42, which is stored into
                ' PrimaryKey as a Long.
                cmd.CommandText = "INSERT INTO [" & obj.GetTableName & "] (" & String.Join(", ", cols) & ") VALUES (" & String.Join(", ", vals) & "); SELECT SCOPE_IDENTITY()"
                Dim id = srv.ExecuteScalar(cmd, ex)
                ' A reported exception, no result or a database NULL all mean failure, and the
                ' object is then not marked saved.
                If ex IsNot Nothing OrElse id Is Nothing OrElse IsDBNull(id) Then Return False
                obj.PrimaryKey = CLng(id)
            End If
            ' Only a successful insert reaches MarkSaved; the update path never calls it.
            obj.MarkSaved()
            Return True
        End If
        ' An update with no matching columns returns True without touching the database.
        If cols.Count = 0 Then Return True
        Dim sets As New List(Of String)
        ' Each column is paired with its parameter by index, for example [Name] = @p0, [Price] =
        ' @p1.
        For i = 0 To cols.Count - 1
            sets.Add(cols(i) & " = " & vals(i))
        Next
        ' @pk is added after the column parameters, so its name cannot clash with the numbered
        ' ones.
        cmd.Parameters.Add(New SqlParameter("@pk", SqlObject.ToDbValue(obj.PrimaryKey)))
        cmd.CommandText = "UPDATE [" & obj.GetTableName & "] SET " & String.Join(", ", sets) & " WHERE [" & obj.PrimaryKeyName & "] = @pk"
        Return srv.ExecuteCommand(cmd, ex) >= 0
    End Function
End Class

''' <summary>
''' Queries and saves of one row-backed type t. Saving inserts when the object ShouldInsert (the
''' new identity comes back into PrimaryKey unless IncludePKInInsert) and otherwise updates by key
''' the columns given (all when none are given).
''' </summary>
Public MustInherit Class DBFGen(Of t As {New, Bpobject})
    Inherits DBFuncs

    ''' <summary>
    ''' Each of these returns a fresh query builder for t, ready for conditions before it is run.
    ''' </summary>
    Public Function GetNewSelectquery() As SelectQuery
        Return BPQuery.GetNewSelectquery(Of t)()
    End Function

    Public Function GetNewUpdatequery() As Updatequery
        Return BPQuery.GetNewUpdatequery(Of t)()
    End Function

    Public Function GetNewDeletequery() As DeleteQuery
        Return BPQuery.GetNewdeletequery(Of t)()
    End Function

    Public Function GetOneOf(Of g As {New, t})(q As BPQuery) As g
        ' Returns the first object the query yields, or the default of g when there are no rows.
        Return q.GetListFromQuery(Of g)(srv).FirstOrDefault
    End Function

    Public Function GetDictAll(Of g As {New, t})() As Dictionary(Of Object, g)
        ' The select has no condition, so every row of g's table is read into the dictionary.
        Return BPQuery.GetNewSelectquery(Of g)().GetDictFromQuery(Of g)(srv)
    End Function

    Public Function GetOneByPk(Of g As {New, t})(pk As Object) As g
        Dim q = BPQuery.GetNewSelectquery(Of g)()
        ' The condition names the property PrimaryKey, and pk is compared as given.
        q.Where(New BuilderProp("PrimaryKey"), pk)
        Return q.GetListFromQuery(Of g)(srv).FirstOrDefault
    End Function

    ''' <summary>All rows ordered by the column the type names in NameProperty (else by key).</summary>
    Public Function GetAllByNameOf(Of g As {New, t})() As List(Of g)
        Dim q = BPQuery.GetNewSelectquery(Of g)()
        ' NameProperty is read from a fresh New g, so it must be a String property whose value is
        ' a column name; for example "Title" sorts by Title. If it is missing or not a String,
        ' rows sort by PrimaryKey.
        Dim pi = GetType(g).GetProperty("NameProperty")
        q.OrderAscending(New BuilderProp(If(pi IsNot Nothing AndAlso pi.PropertyType Is GetType(String), CStr(pi.GetValue(New g, Nothing)), "PrimaryKey")))
        Return q.GetListFromQuery(Of g)(srv)
    End Function

End Class
End Namespace

Namespace ObjectBased.Serv
''' <summary>A database service of the row-backed objects; FindCondata gives its connection data.</summary>
Public MustInherit Class BPSqlService
    Inherits SQLLib.Serv.ServiceBase
    Implements IBPSQLService

    Public MustOverride Function FindCondata() As CR.Connections.IConnectionData

    ''' <summary>
    ''' Connection data always comes from the derived class's FindCondata.
    ''' </summary>
    Public Overrides Function GetCondata() As CR.Connections.IConnectionData
        Return FindCondata()
    End Function

    ''' <summary>
    ''' These private members forward to the service's own ExecuteCommand, ExecuteScalar and
    ''' GetDataTable, so calls through IBPSQLService and through BPSqlService run the same code.
    ''' </summary>
    Private Function IExecuteCommand(cmd As SqlCommand, Optional ByRef ex As Exception = Nothing) As Integer Implements IBPSQLService.ExecuteCommand
        Return ExecuteCommand(cmd, ex)
    End Function

    Private Function IExecuteScalar(cmd As SqlCommand, Optional ByRef ex As Exception = Nothing) As Object Implements IBPSQLService.ExecuteScalar
        Return ExecuteScalar(cmd, ex)
    End Function

    Private Function IGetDataTable(cmd As SqlCommand, ByRef ex As Exception) As DataTable Implements IBPSQLService.GetDataTable
        Return GetDataTable(cmd, ex)
    End Function

    ''' <summary>
    ''' Inserts (ShouldInsert) or updates by PKObject the record's fields; an SqlException is kept
    ''' in obj.Ex.
    ''' </summary>
    Public Function SaveIDbObject(obj As IDbObject) As Boolean
        ' CObj makes the call late bound, so GetLstFields is found on the object's run-time type;
        ' this needs Option Strict Off and raises a MissingMemberException when the member is
        ' absent.
        Dim fields As List(Of IFieldnameObject) = CObj(obj).GetLstFields()
        Dim cmd As New SqlCommand
        Dim cols As New List(Of String), vals As New List(Of String)
        For Each f In fields
            ' Numbering follows SaveBP: @p0, @p1 and so on, in field order.
            Dim pname = "@p" & cmd.Parameters.Count
            cmd.Parameters.Add(New SqlParameter(pname, SqlObject.ToDbValue(f.Value)))
            cols.Add("[" & f.FieldName & "]")
            vals.Add(pname)
        Next
        If obj.ShouldInsert Then
            ' This insert reads back no identity, so the object's key is not updated.
            cmd.CommandText = "INSERT INTO [" & obj.TableName & "] (" & String.Join(", ", cols) & ") VALUES (" & String.Join(", ", vals) & ")"
        Else
            Dim sets As New List(Of String)
            For i = 0 To cols.Count - 1
                sets.Add(cols(i) & " = " & vals(i))
            Next
            ' The key value from PKObject becomes @pk; if fields also lists the key column, the
            ' update sets that column too.
            cmd.Parameters.Add(New SqlParameter("@pk", SqlObject.ToDbValue(obj.PKObject.Value)))
            cmd.CommandText = "UPDATE [" & obj.TableName & "] SET " & String.Join(", ", sets) & " WHERE [" & obj.PKObject.FieldName & "] = @pk"
        End If
        Dim ex As Exception = Nothing
        Dim n = ExecuteCommand(cmd, ex)
        ' Only an SqlException is kept; other exceptions are dropped, and obj.Ex keeps any earlier
        ' value when there is no new error.
        If TypeOf ex Is SqlException Then obj.Ex = CType(ex, SqlException)
        ' Success means a non-negative count, as in SaveBP.
        Return n >= 0
    End Function
End Class
End Namespace
