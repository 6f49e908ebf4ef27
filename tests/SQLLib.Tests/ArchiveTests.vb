Imports SQLLib.Archiving

''' <summary>A live row that is archived by day (UpdateTime) and read back by session (Session_ID).</summary>
Public Class TArchRow
    Inherits SqlObject
    Implements IArchiveObject
    Private Shared _prop As New lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            Return _prop
        End Get
    End Property
    ''' <summary>
    ''' Each field's value is a column name. Queries and reporters take these strings, as with
    ''' TArchRow.Prop.UpdateTime below.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public UpdateTime As String = "UpdateTime"
        Public Session_ID As String = "Session_ID"
    End Class
    Public Overrides ReadOnly Property GetTableName As String
        Get
            ' An empty _TableName means the live table. Rows read through an archive report carry
            ' their archive table's name here instead, as the test checks on the row it reads
            ' back.
            Return If(_TableName = "", "TArchRows", _TableName)
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "TArchRow_ID"
        End Get
    End Property
    ''' <summary>
    ''' UpdateTime decides which daily archive table a row belongs to. Session_ID is the value
    ''' RunqueryById filters on.
    ''' </summary>
    Public Property UpdateTime As Date Implements IArchiveObject.ArchDateTime
    Public Property Session_ID As Long Implements IArchiveObject.ArchiveID
    Public ReadOnly Property GetStartLetters As String = "TAR" Implements IArchiveObject.GetStartLetters
    Public ReadOnly Property ArchDataTimeProperty As String = "UpdateTime" Implements IArchiveObject.ArchDataTimeProperty
    Public ReadOnly Property ArchiveIDProperty As String = "Session_ID" Implements IArchiveObject.ArchiveIDProperty
    Public Property ID As Long Implements IArchiveObject.ID
        Get
            Return CLng(PrimaryKey)
        End Get
        Set(value As Long)
            PrimaryKey = value
        End Set
    End Property
End Class

Public Class ArchiveTests
    ''' <summary>
    ''' Archiving is allowed, and every start name gets a limit of 1000 records.
    ''' </summary>
    Private Class Settings
        Implements MivaLio.Archiving.IArchiveSettingsHolder
        Public Property AllowArchiving As Boolean = True Implements MivaLio.Archiving.IArchiveSettingsHolder.AllowArchiving
        Public Function GetMaxRecords(ArchStartName As String) As Object Implements MivaLio.Archiving.IArchiveSettingsHolder.GetMaxRecords
            Return 1000
        End Function
    End Class

    ''' <summary>The archive database (start.sh makes ValraNiaArchive).</summary>
    Private Class ArchSv
        Inherits StandInTests.LiveSv(Of TArchRow)
        ''' <summary>
        ''' Keeps LiveSv's server and login and swaps only the database for the archive one.
        ''' </summary>
        Public Overrides Function GetCondata() As CR.Connections.IConnectionData
            Dim cd = MyBase.GetCondata()
            cd.Database = "ValraNiaArchive"
            Return cd
        End Function
    End Class

    ''' <summary>
    ''' Letters is a prefix chosen for each test. It names both the catalogue table
    ''' (Letters_ArchTables) and the start of every daily table name.
    ''' </summary>
    Private Class Reporter
        Inherits ArchiveReporter(Of TArchRow, TArchRow)
        Public Letters As String
        Public Live As New StandInTests.LiveSv(Of TArchRow)
        Protected Overrides ReadOnly Property StartLetters As String
            Get
                Return Letters
            End Get
        End Property
        Protected Overrides ReadOnly Property Archivetype As ArchivTableType
            Get
                Return ArchivTableType.WGD
            End Get
        End Property
        Protected Overrides Function GetArchCD() As CR.Connections.IConnectionData
            Return New ArchSv().GetCondata()
        End Function
        Protected Overrides Function GetArchSettings() As MivaLio.Archiving.IArchiveSettingsHolder
            Return New Settings
        End Function
        Protected Overrides Function getMainService() As SQLLib.Serv.SQLService(Of TArchRow)
            Return Live
        End Function
        ''' <summary>
        ''' Exposes the protected AchHolder so the test can read the listed tables.
        ''' </summary>
        Public ReadOnly Property Holder As ArchHolderBase
            Get
                Return AchHolder
            End Get
        End Property
    End Class

    <Fact>
    Public Sub ArchiveTablesAreListedByDayAndReportsReadTheOnesThatMeetTheDates()
        ' The random prefix keeps this run's catalogue and daily tables apart from those of any
        ' earlier run.
        Dim r As New Reporter With {.Letters = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)}
        Dim arch As New ArchSv
        Dim cols = " (TArchRow_ID bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, UpdateTime datetime NULL, Session_ID bigint NULL)"
        r.Live.Executesql("IF OBJECT_ID('dbo.TArchRows') IS NULL CREATE TABLE TArchRows" & cols)
        ' Each catalogue row records one archive table: its name, end date, record count and last
        ' id.
        arch.Executesql("CREATE TABLE " & r.Letters & "_ArchTables (" & r.Letters & "_ArchTable_ID int IDENTITY(1,1) NOT NULL PRIMARY KEY," &
                          " ArchTableName nvarchar(128) NULL, EndDate datetime NULL, RecordCount bigint NULL, LastId bigint NULL)")
        Dim first As New TArchRow With {.UpdateTime = #1/5/2024 10:00:00 AM#, .Session_ID = 7}
        Assert.True(r.Live.SaveObject(first))
        ' Removing every older live row makes this row the earliest one. Init therefore names the
        ' first archive table after this row's day.
        r.Live.Executesql("DELETE FROM TArchRows WHERE TArchRow_ID < " & CLng(first.PrimaryKey))
        r.Init()
        ' The expected name is Letters followed by _yyyy_MM_dd of the saved row's day.
        Assert.Equal(r.Letters & "_2024_01_05", r.Holder.GetLatestAtb.ArchTableName)
        ' CreatNewSave records a second table for the given row's day. The next Init reloads the
        ' catalogue, and both tables are expected in date order.
        r.Holder.CreatNewSave(New TArchRow With {.UpdateTime = #2/1/2024#}, Nothing)
        r.Init()
        Assert.Equal(New String() {r.Letters & "_2024_01_05", r.Letters & "_2024_02_01"}, r.Holder.Tables.Select(Function(t) t.ArchTableName).ToArray)

        ' The catalogue holds only names, so each archive table is created here with the live
        ' table's columns.
        For Each tb In r.Holder.Tables
            arch.Executesql("CREATE TABLE " & tb.ArchTableName & cols)
        Next
        ' Each archive table gets one row with Session_ID 7, dated a day or two after that table's
        ' starting day.
        arch.Executesql("INSERT INTO " & r.Letters & "_2024_01_05 (UpdateTime, Session_ID) VALUES ('2024-01-06 00:00:00', 7)")
        arch.Executesql("INSERT INTO " & r.Letters & "_2024_02_01 (UpdateTime, Session_ID) VALUES ('2024-02-03 00:00:00', 7)")
        Dim j = New TArchRow().SqlData(Of TArchRow)()
        j.WhereGreaterorEqual(TArchRow.Prop.UpdateTime, #1/1/2024#)
        ' Runquery is expected to read only the tables whose days overlap the given range. The
        ' later table's row is therefore left out, and exactly one row comes back.
        Dim jan = r.Runquery(Of TArchRow)(j, #1/1/2024#, #1/31/2024#)
        Assert.Single(jan)
        Assert.Equal(#1/6/2024#, jan(0).UpdateTime)
        Assert.Equal(r.Letters & "_2024_01_05", jan(0).GetTableName)
        ' RunqueryById takes no date range and is expected to read every listed table, so both
        ' Session_ID 7 rows come back.
        Dim bySession = r.RunqueryById(Of TArchRow)(New TArchRow().SqlData(Of TArchRow)(), 7)
        Assert.Equal(2, bySession.Count)
    End Sub
End Class
