Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject

''' <summary>
''' Values live in a holder object rather than in fields. The argument to GetPropertyvalue is the
''' default returned for a null column, as the read test's Cash_In of 0 shows.
''' </summary>
Public Class TMeter
    Inherits BPDRObject
    Private Shared _prop As New lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            Return _prop
        End Get
    End Property
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "AACurrentMeterData"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "MeterData_ID"
        End Get
    End Property
    ''' <summary>
    ''' Each object gets its own new holder, separate from the shared Prop instance used to name
    ''' columns in queries.
    ''' </summary>
    Public Overrides Function GetNewBPholder() As BPHolder
        Return New lProp
    End Function
    Public Property EGM_ID As Integer
        Get
            Return GetPropertyvalue(0)
        End Get
        Set(value As Integer)
            Setvalue(value)
        End Set
    End Property
    Public Property Cash_In As Long
        Get
            Return GetPropertyvalue(0)
        End Get
        Set(value As Long)
            Setvalue(value)
        End Set
    End Property
    ''' <summary>
    ''' Each BuilderProp field carries its column name, and the base constructor receives TMeter's
    ''' type.
    ''' </summary>
    Public Class lProp
        Inherits BPHolder
        Public EGM_ID As New BuilderProp("EGM_ID")
        Public Cash_In As New BuilderProp("Cash_In")
        Sub New()
            MyBase.New(GetType(TMeter))
        End Sub
    End Class
End Class

''' <summary>
''' Records every command and answers without a database. Writes report one row affected, every
''' scalar returns 77, and selects return whatever table Rows holds.
''' </summary>
Public Class FakeBPService
    Implements IBPSQLService
    Public Commands As New List(Of SqlCommand)
    Public Rows As DataTable
    Public Function ExecuteCommand(cmd As SqlCommand, Optional ByRef ex As Exception = Nothing) As Integer Implements IBPSQLService.ExecuteCommand
        Commands.Add(cmd)
        Return 1
    End Function
    Public Function ExecuteScalar(cmd As SqlCommand, Optional ByRef ex As Exception = Nothing) As Object Implements IBPSQLService.ExecuteScalar
        Commands.Add(cmd)
        ' 77D is a Decimal, the type SCOPE_IDENTITY returns, so the save path has to convert it
        ' into the key.
        Return 77D
    End Function
    Public Function GetDataTable(cmd As SqlCommand, ByRef ex As Exception) As DataTable Implements IBPSQLService.GetDataTable
        Commands.Add(cmd)
        Return Rows
    End Function
End Class

''' <summary>
''' Sends every DBFGen call for TMeter through the recording service.
''' </summary>
Public Class TMeterDBF
    Inherits DBFGen(Of TMeter)
    Public Fake As New FakeBPService
    Protected Overrides ReadOnly Property GetServ As IBPSQLService
        Get
            Return Fake
        End Get
    End Property
End Class

Public Class BPTests
    <Fact>
    Public Sub SelectQueryJoinsConditionsWithAndOrAndOrders()
        Dim q = BPQuery.GetNewSelectquery(Of TMeter)()
        q.TOP = 1
        ' The third argument decides how a condition joins the one before it. The expected SQL
        ' shows True giving OR before Cash_In, and False giving AND.
        q.Where(TMeter.Prop.EGM_ID, 4, False)
        q.Where(TMeter.Prop.Cash_In, 0, True)
        ' The fourth argument True turns IN into NOT IN. The list values become @p2 and @p3 after
        ' the two earlier parameters.
        q.Wherein(TMeter.Prop.PrimaryKey, New List(Of Long) From {1, 2}, False, True)
        ' The second argument is an order position. The expected SQL puts the key, given 0, ahead
        ' of Cash_In, given -1.
        q.OrderAscending(TMeter.Prop.Cash_In, -1)
        q.OrderDescending(TMeter.Prop.PrimaryKey, 0)
        Assert.Equal("SELECT TOP 1 tab0.* FROM [AACurrentMeterData] tab0 WHERE tab0.[EGM_ID] = @p0 OR tab0.[Cash_In] = @p1" &
                     " AND tab0.[MeterData_ID] NOT IN (@p2, @p3) ORDER BY tab0.[MeterData_ID] DESC, tab0.[Cash_In] ASC", q.GetComand.CommandText)
    End Sub

    <Fact>
    Public Sub NewObjectsInsertAndReadObjectsUpdateTheGivenColumns()
        Dim db As New TMeterDBF
        Dim m As New TMeter With {.EGM_ID = 3, .Cash_In = 500}
        ' A new object has no key, so the save inserts, and the scalar's 77 becomes the key.
        Assert.True(db.SaveObject(m))
        Assert.Equal("INSERT INTO [AACurrentMeterData] ([EGM_ID], [Cash_In]) VALUES (@p0, @p1); SELECT SCOPE_IDENTITY()", db.Fake.Commands(0).CommandText)
        Assert.Equal(77L, CLng(m.PrimaryKey))

        Dim dt As New DataTable
        dt.Columns.Add("MeterData_ID", GetType(Long))
        dt.Columns.Add("EGM_ID", GetType(Integer))
        dt.Columns.Add("Cash_In", GetType(Long))
        ' The DBNull in Cash_In reads back as the property's default of 0, which is checked below.
        dt.Rows.Add(9L, 2, DBNull.Value)
        db.Fake.Rows = dt
        Dim read = db.GetDictAll(Of TMeter)()
        Dim r = read(9L)
        Assert.Equal(2, r.EGM_ID)
        Assert.Equal(0L, r.Cash_In)
        r.Cash_In = 12
        ' Only the named column is written. The row is chosen by @pk, which holds the key 9 read
        ' from the table.
        Assert.True(db.SaveOneproperty(r, TMeter.Prop.Cash_In))
        Dim upd = db.Fake.Commands.Last
        Assert.Equal("UPDATE [AACurrentMeterData] SET [Cash_In] = @p0 WHERE [MeterData_ID] = @pk", upd.CommandText)
        Assert.Equal(12L, upd.Parameters(0).Value)
        Assert.Equal(9L, upd.Parameters("@pk").Value)
    End Sub
End Class
