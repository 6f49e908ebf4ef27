Imports SQLLib.Serv

Namespace Archiving
''' <summary>
''' Archiving of a live table T (rows c) into dated archive tables (StartLetters_yyyy_MM_dd) in the
''' archive database (GetArchCD). The archive tables are listed, in order, in the table
''' StartLetters_ArchTables there.
''' </summary>
Public MustInherit Class ArchiverBase(Of T As {New, SqlObject}, c As {New, SqlObject, IArchiveObject})
    Inherits CR.Logging.LoggingClass

    Protected _ArchHolder As ArchHolderBase
    Protected Friend _archTableServ As ArchTableService
    Protected _allowArchiving As Boolean

    Protected MustOverride ReadOnly Property StartLetters As String
    Protected MustOverride ReadOnly Property Archivetype As ArchivTableType
    Protected MustOverride Function GetArchCD() As CR.Connections.IConnectionData
    Protected MustOverride Function GetArchSettings() As MivaLio.Archiving.IArchiveSettingsHolder
    Protected MustOverride Function getMainService() As SQLService(Of T)

    Protected Overridable Function GetnewArchholder() As ArchHolderBase
        Return New ArchHolderBase(Me)
    End Function

    Protected ReadOnly Property AchHolder As ArchHolderBase
        Get
            Return _ArchHolder
        End Get
    End Property

    ''' <summary>Reads the settings and the list of archive tables.</summary>
    Public Overridable Sub Init()
        _archTableServ = New ArchTableService(Me)
        Dim st = GetArchSettings()
        _allowArchiving = st IsNot Nothing AndAlso st.AllowArchiving
        _ArchHolder = GetnewArchholder()
        _ArchHolder.Init()
    End Sub

    ''' <summary>One archive table: its name, last time and key, and its row count.</summary>
    Public Class ArchTable
        Inherits SqlObject
        Private Shared _prop As New lProp
        Public Shared ReadOnly Property Prop As lProp
            Get
                Return _prop
            End Get
        End Property
        Public Class lProp
            Inherits PropListBase
            Public ArchTableName As String = "ArchTableName"
            Public EndDate As String = "EndDate"
            Public RecordCount As String = "RecordCount"
            Public LastId As String = "LastId"
        End Class

        Public Overrides ReadOnly Property GetTableName As String
            Get
                Return If(_TableName = "", "WGD_ArchTables", _TableName)
            End Get
        End Property

        Public Overrides ReadOnly Property PrimaryKeyName As String
            Get
                Return GetTableName.Substring(0, GetTableName.Length - 1) & "_ID"
            End Get
        End Property

        Public Property ArchTableName As String = ""
        Public Property EndDate As Date = #1/1/1900#
        Public Property RecordCount As Long
        Public Property LastId As Long

        ''' <summary>The date in the name: the day of the first row of the table.</summary>
        Public ReadOnly Property StartDate As Date
            Get
                Dim d As Date
                Dim s = ArchTableName.Substring(Math.Max(0, ArchTableName.Length - 10))
                If Date.TryParseExact(s, "yyyy_MM_dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
                Return #1/1/1900#
            End Get
        End Property
    End Class

    ''' <summary>The ArchTables table, in the archive database.</summary>
    Public Class ArchTableService
        Inherits SQLService(Of ArchTable)
        Private ReadOnly _parent As ArchiverBase(Of T, c)

        Public Sub New(parent As ArchiverBase(Of T, c))
            _parent = parent
        End Sub

        Public Overrides Function GetCondata() As CR.Connections.IConnectionData
            Return _parent.GetArchCD()
        End Function

        Public ReadOnly Property TableListName As String
            Get
                Return _parent.StartLetters & "_ArchTables"
            End Get
        End Property
    End Class

    ''' <summary>The archive tables, oldest first.</summary>
    Public Class ArchHolderBase
        Protected _parent As ArchiverBase(Of T, c)
        Public ReadOnly Property Tables As New List(Of ArchTable)

        Public Sub New(parent As ArchiverBase(Of T, c))
            _parent = parent
        End Sub

        Public Overridable Sub Init()
            BuildandCheckAchiveTables()
        End Sub

        Public Sub BuildandCheckAchiveTables()
            Dim src As New ArchTable
            src.SetTableName(_parent._archTableServ.TableListName)
            Dim j = src.SqlData(Of ArchTable)()
            j.OrderAscending("PrimaryKey")
            Tables.Clear()
            Tables.AddRange(_parent._archTableServ.GetListFromQuery(j))
        End Sub

        ''' <summary>The newest archive table; the first one is made from the oldest live row.</summary>
        Public Function GetLatestAtb() As ArchTable
            If Tables.Count = 0 Then
                Dim j = _parent.getMainService().GetNewJoin().Top(1).OrderAscending("PrimaryKey")
                Dim first = TryCast(_parent.getMainService().GetOne(j.GetMe), IArchiveObject)
                Dim st As New c
                st.ArchDateTime = If(first IsNot Nothing, first.ArchDateTime, Now)
                CreatNewSave(st, Nothing)
            End If
            Return Tables.Last
        End Function

        ''' <summary>Records a new archive table named by the day of startobj.</summary>
        Public Sub CreatNewSave(startobj As c, endobj As c)
            Dim tb As New ArchTable With {.ArchTableName = _parent.StartLetters & "_" & Format(startobj.ArchDateTime, "yyyy_MM_dd")}
            tb.SetTableName(_parent._archTableServ.TableListName)
            If endobj IsNot Nothing Then
                tb.EndDate = endobj.ArchDateTime
                tb.LastId = endobj.ID
            End If
            If _parent._archTableServ.SaveObject(tb) Then Tables.Add(tb)
        End Sub
    End Class
End Class

''' <summary>Moves rows of the live table into the archive tables (RunArchive, in batches).</summary>
Public MustInherit Class Archiver(Of T As {New, SqlObject}, c As {New, SqlObject, IArchiveObject})
    Inherits ArchiverBase(Of T, c)

    Public Property MaxBatchSize As Integer = 10000

    Public MustOverride Sub RunArchive()
End Class

''' <summary>
''' Reads rows of reports from the archive tables as well: a query runs on each archive table whose
''' days meet the dates asked for.
''' </summary>
Public MustInherit Class ArchiveReporter(Of T As {New, SqlObject}, c As {New, SqlObject, IArchiveObject})
    Inherits ArchiverBase(Of T, c)

    Protected Overrides Function GetnewArchholder() As ArchHolderBase
        Return New ReportArchHolder(Me)
    End Function

    Private ReadOnly Property Holder As ReportArchHolder
        Get
            If _ArchHolder Is Nothing Then Init()
            Return CType(_ArchHolder, ReportArchHolder)
        End Get
    End Property

    Public Function Runquery(Of g As {New, SqlObject})(sqldata As SqlObject.JoinInfo, startDate As DateTime, enddate As DateTime, Optional lst As List(Of g) = Nothing) As List(Of g)
        Return Holder.Runquery(Of g)(sqldata, startDate, enddate, lst)
    End Function

    ''' <summary>The rows of every archive table whose archive id (ArchiveIDProperty) is id.</summary>
    Public Function RunqueryById(Of g As {New, SqlObject})(sqldata As SqlObject.JoinInfo, id As Long, Optional lst As IList = Nothing) As List(Of g)
        Dim res = If(TryCast(lst, List(Of g)), New List(Of g))
        If lst IsNot Nothing AndAlso Not lst Is res Then
            For Each o In lst
                res.Add(CType(o, g))
            Next
        End If
        sqldata.Where(New c().ArchiveIDProperty, id)
        For Each tb In Holder.Tables
            res.AddRange(Holder.RunOnTable(Of g)(sqldata, tb))
        Next
        Return res
    End Function

    ''' <summary>The rows of the newest archive table that has any.</summary>
    Public Function RunqueryWithexit(Of g As {New, SqlObject})(sqldata As SqlObject.JoinInfo, Optional lst As List(Of g) = Nothing) As List(Of g)
        Dim res = If(lst, New List(Of g))
        For i = Holder.Tables.Count - 1 To 0 Step -1
            Dim found = Holder.RunOnTable(Of g)(sqldata, Holder.Tables(i))
            If found.Count > 0 Then
                res.AddRange(found)
                Exit For
            End If
        Next
        Return res
    End Function

    Public Class ReportArchHolder
        Inherits ArchHolderBase

        Public Sub New(parent As ArchiverBase(Of T, c))
            MyBase.New(parent)
        End Sub

        ''' <summary>Runs sqldata on table tb of the archive database.</summary>
        Friend Function RunOnTable(Of g As {New, SqlObject})(sqldata As SqlObject.JoinInfo, tb As ArchTable) As List(Of g)
            Dim src As New g
            src.SetTableName(tb.ArchTableName)
            sqldata.GetMe.Source = src
            Return _parent._archTableServ.GetListFromQuery(Of g)(sqldata)
        End Function

        ''' <summary>Adds the rows of the archive tables whose days meet startDate..enddate.</summary>
        Public Overridable Function Runquery(Of g As {New, SqlObject})(sqldata As SqlObject.JoinInfo, startDate As DateTime, enddate As DateTime, Optional lst As List(Of g) = Nothing) As List(Of g)
            Dim res = If(lst, New List(Of g))
            For i = 0 To Tables.Count - 1
                Dim tb = Tables(i)
                Dim tbEnd = If(i < Tables.Count - 1, Tables(i + 1).StartDate.AddDays(1), Date.MaxValue)
                If tb.StartDate <= enddate AndAlso tbEnd >= startDate Then res.AddRange(RunOnTable(Of g)(sqldata, tb))
            Next
            Return res
        End Function
    End Class

    ''' <summary>The live table's side of a report query.</summary>
    Public MustInherit Class MainDBServiceData
        Protected ReadOnly _service As SQLService(Of T)

        Public Sub New(service As SQLService(Of T))
            _service = service
        End Sub

        Public Overridable Function GetListFromQuery(Of g As {New, SqlObject})(sqldata As SqlObject.JoinInfo) As List(Of g)
            Return _service.GetListFromQuery(Of g)(sqldata)
        End Function

        Protected MustOverride Function CreatenewSqldata() As SqlObject.JoinInfo
        Public MustOverride ReadOnly Property TableName As String
        Public MustOverride ReadOnly Property DictionaryTableName As String
        Public MustOverride ReadOnly Property PrimaryKeName As String
        Public MustOverride ReadOnly Property Startdate As DateTime
        Protected MustOverride ReadOnly Property StartId As Long
        Public MustOverride ReadOnly Property LastId As Long
    End Class
End Class
End Namespace
