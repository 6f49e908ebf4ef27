Imports System.Data.SqlClient

Namespace Utilities
''' <summary>
''' Runs a stored procedure whose parameters are properties of an object: @Name for each input
''' property, output parameters written back into the named properties.
''' </summary>
Public Class SpCreator
    Protected _obj As Object
    ''' <summary>
    ''' Built once in the constructor from the object's property descriptors and any column aliases;
    ''' every parameter name is resolved through its GetPD.
    ''' </summary>
    Protected tw As MivaLio.STypes.TDWrapper
    Protected sqlservice As Serv.ServiceBase
    Public ReadOnly Property ProcedureName As String

    Public Sub New(obj As Object, procedureName As String, sqlservice As Serv.ServiceBase)
        _obj = obj
        Me.ProcedureName = procedureName
        Me.sqlservice = sqlservice
        Dim pdc = TypeDescriptor.GetProperties(obj)
        ' A column whose property has another name (Funds_Out of FundsOut) is found under the column name too.
        If TypeOf obj Is SqlObject Then
            ' The list starts with every real descriptor; aliases are only appended after them.
            Dim lst = pdc.Cast(Of PropertyDescriptor).ToList
            For Each c In SqlObject.TableMap.Get(CType(obj, SqlObject).GetTypeLookup).Cols
                ' An alias is added only when the column name is not already a property and the
                ' column's PropertyInfo name is; the False argument makes both lookups
                ' case-sensitive.
                If pdc.Find(c.PropName, False) Is Nothing AndAlso pdc.Find(c.PI.Name, False) IsNot Nothing Then lst.Add(New ColumnPD(c.PropName, pdc.Find(c.PI.Name, False)))
            Next
            ' Replacing pdc lets the wrapper answer to both the property name and the column name.
            pdc = New PropertyDescriptorCollection(lst.ToArray)
        End If
        tw = New MivaLio.STypes.TDWrapper(pdc)
    End Sub

    ''' <summary>A property's descriptor under the name of the column it stores.</summary>
    Private Class ColumnPD
        Inherits PropertyDescriptor
        ''' <summary>
        ''' The alias holds no value of its own: every read and write is forwarded to this
        ''' descriptor.
        ''' </summary>
        Private ReadOnly _pd As PropertyDescriptor

        Public Sub New(col As String, pd As PropertyDescriptor)
            ' Nothing for attributes means the alias carries none of the wrapped property's
            ' attributes.
            MyBase.New(col, Nothing)
            _pd = pd
        End Sub

        Public Overrides ReadOnly Property ComponentType As Type
            Get
                Return _pd.ComponentType
            End Get
        End Property
        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return _pd.IsReadOnly
            End Get
        End Property
        Public Overrides ReadOnly Property PropertyType As Type
            Get
                Return _pd.PropertyType
            End Get
        End Property
        ''' <summary>
        ''' An alias is never reset, so ResetValue below does nothing.
        ''' </summary>
        Public Overrides Function CanResetValue(component As Object) As Boolean
            Return False
        End Function
        Public Overrides Function GetValue(component As Object) As Object
            Return _pd.GetValue(component)
        End Function
        Public Overrides Sub ResetValue(component As Object)
        End Sub
        Public Overrides Sub SetValue(component As Object, value As Object)
            _pd.SetValue(component, value)
        End Sub
        Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
            Return False
        End Function
    End Class

    ''' <summary>
    ''' The SQL type of an output parameter for a property of type t; an Object property (a key such
    ''' as PrimaryKey) is an identity, bigint.
    ''' </summary>
    Protected Function GetDBType(t As Type, sprop As String) As SqlDbType
        If t Is GetType(Object) Then Return SqlDbType.BigInt
        ' A Nullable(Of Integer) property is unwrapped to Integer here and then maps to Int.
        t = If(Nullable.GetUnderlyingType(t), t)
        ' An enum is typed by its underlying integer, so an enum backed by Byte maps to TinyInt.
        If t.IsEnum Then t = [Enum].GetUnderlyingType(t)
        Select Case Type.GetTypeCode(t)
            Case TypeCode.Int64 : Return SqlDbType.BigInt
            Case TypeCode.Int32 : Return SqlDbType.Int
            Case TypeCode.Int16 : Return SqlDbType.SmallInt
            Case TypeCode.Byte : Return SqlDbType.TinyInt
            Case TypeCode.Boolean : Return SqlDbType.Bit
            Case TypeCode.DateTime : Return SqlDbType.DateTime
            Case TypeCode.Decimal : Return SqlDbType.Decimal
            Case TypeCode.Double : Return SqlDbType.Float
            Case TypeCode.Single : Return SqlDbType.Real
            Case TypeCode.String : Return SqlDbType.NVarChar
        End Select
        ' Byte arrays and Guid both have TypeCode Object, so Byte() maps to VarBinary while Guid
        ' falls through to Variant.
        If t Is GetType(Byte()) Then Return SqlDbType.VarBinary
        Return SqlDbType.Variant
    End Function

    Public Overridable Sub BuildandExecute(inputprops() As String, outputprops() As String, Optional timeout As Integer = -1)
        Dim cmd As New SqlCommand(ProcedureName) With {.CommandType = CommandType.StoredProcedure}
        ' With the default of -1, the command keeps its own timeout; 0 is passed through, which
        ' SqlClient treats as no limit.
        If timeout > -1 Then cmd.CommandTimeout = timeout
        For Each s In inputprops
            Dim pd = tw.GetPD(s)
            ' An input name that resolves to no property is skipped silently, so the procedure
            ' receives no parameter for it.
            If pd Is Nothing Then Continue For
            ' The parameter is named "@" plus the given name, so the procedure's parameter names
            ' must match property or column names.
            cmd.Parameters.Add(New SqlParameter("@" & s, SqlObject.ToDbValue(pd.GetValue(_obj))))
        Next
        ' A Nothing output list is treated as empty, but every name in it must resolve, because
        ' pd.PropertyType is read without a check.
        For Each s In If(outputprops, New String() {})
            Dim pd = tw.GetPD(s)
            Dim p = New SqlParameter("@" & s, GetDBType(pd.PropertyType, s)) With {.Direction = ParameterDirection.Output}
            ' A size of -1 means MAX, so returned strings and byte arrays are not cut to a default
            ' length.
            If p.SqlDbType = SqlDbType.NVarChar OrElse p.SqlDbType = SqlDbType.VarBinary Then p.Size = -1
            cmd.Parameters.Add(p)
        Next
        sqlservice.RuncmdNonquery(cmd)
        For Each s In If(outputprops, New String() {})
            ' Output values exist only after execution, which is why this second loop follows
            ' RuncmdNonquery.
            Dim v = cmd.Parameters("@" & s).Value
            Dim pd = tw.GetPD(s)
            ' A Nothing or DBNull output leaves the property unchanged; any other value is
            ' converted to the property's type before it is set.
            If pd IsNot Nothing AndAlso v IsNot Nothing AndAlso Not IsDBNull(v) Then pd.SetValue(_obj, SqlObject.FromDbValue(v, pd.PropertyType))
        Next
    End Sub
End Class

''' <summary>Runs a stored procedure that takes one parameter.</summary>
Public Class SimpleSpCreator
    Public ReadOnly Property ProcedureName As String
    Private ReadOnly _sqlservice As Serv.ServiceBase

    Public Sub New(procedureName As String, sqlservice As Serv.ServiceBase)
        Me.ProcedureName = procedureName
        _sqlservice = sqlservice
    End Sub

    Public Function ExecuteWithOneparam(paramname As String, value As Object, Optional timeout As Integer = -1) As Integer
        Dim cmd As New SqlCommand(ProcedureName) With {.CommandType = CommandType.StoredProcedure}
        If timeout > -1 Then cmd.CommandTimeout = timeout
        ' paramname is used unchanged; unlike BuildandExecute, no "@" is added to it.
        cmd.Parameters.Add(New SqlParameter(paramname, SqlObject.ToDbValue(value)))
        ' Returns whatever RuncmdNonquery returns for the command.
        Return _sqlservice.RuncmdNonquery(cmd)
    End Function
End Class
End Namespace
