' Runs watch-group data archiving as a Windows-service worker thread. ArchivingService adapts the
' thread to the host's service interface and owns one WGDArchiver; its ThreadFunctions override
' calls RunArchive on that archiver. RunArchive takes the latest archive table from the holder and
' calls stored procedure sp_ArchiveWgData with limits from ArchiveSettings. It reads the output
' parameters and the first result row into an ArchResults. From those it saves the table's new end
' point, and it creates a new archive table once the current one is over its size limit and a
' later date-named table is due. ArchiveLogger supplies a lazily created file logger under an
' "Archiving" log folder.
Imports CR
Imports CR.ThreadClasses
Imports SQLLib
Imports SQLLib.Archiving
Imports SQLLib.Serv.Init
Imports CR.Enums
Imports CR.Logging
Imports SQLLib.Serv
Imports MivaLio.Archiving
Imports System.ServiceProcess
Imports DAL.Serv
Imports DAL.OBJ
Imports CR.Connections
Imports NMPApp
Imports MivaLio
Imports SQLLib.Archiving.ArchiverBase(Of DAL.OBJ.WatchGroupDataDirect, DAL.OBJ.WatchGroupDataDirect)
Imports SQLLib.Archiving.ArchiverBase(Of DAL.OBJ.WatchGroupDataDirect, DAL.OBJ.WatchGroupDataDirect).ArchTable

Namespace Archiving
Public Class ArchivingService
    Inherits Safe2022Thread
    Implements IWinServFunctions
    Public Property IsStarting As Boolean Implements IWinServFunctions.IsStarting
    ''' <summary>
    ''' Forwards to the owned archiver, so the value is stored there and not in the service.
    ''' </summary>
    Property MaxBatchSize As Integer
        Get
            Return _WGDArchiver.MaxBatchSize
        End Get
        Set(value As Integer)
            _WGDArchiver.MaxBatchSize = value
        End Set
    End Property
    ''' <summary>
    ''' Reports only the base thread's running state; there is no separate connection state.
    ''' </summary>
    ReadOnly Property IsConnectedOrRunning As Boolean Implements IWinServFunctions.IsConnectedOrRunning
        Get
            Return IsRunning
        End Get
    End Property

    Public Sub New()
        MyBase.New()


    End Sub

    Public Property WinServiceInit As WinServiceInit Implements IWinServFunctions.WinServiceInit
    ''' <summary>
    ''' Always False, since this host is not the upgrader application.
    ''' </summary>
    ReadOnly Property IsUpgraderApp As Boolean Implements IWinServFunctions.IsUpgraderApp
        Get
            Return False
        End Get
    End Property
    ''' <summary>The Windows service name, the one DoesSeviceExist looks for.</summary>
    ReadOnly Property ServiceName As String Implements IWinServFunctions.ServiceName
        Get
            Return "SelteTo Archive Service"
        End Get
    End Property
    ''' <summary>
    ''' Mirrors ServiceName, so both report the same text.
    ''' </summary>
    ReadOnly Property ApplicationName As String Implements IWinServFunctions.ApplicationName
        Get
            Return ServiceName
        End Get
    End Property
    ''' <summary>A shutdown from below (the work raised OnStop) stops the host service.</summary>
    Public Sub Shutdown(bwasfrombelow As Boolean) Implements IWinServFunctions.Shutdown
        ' Only a shutdown flagged as from below stops the host service; any other call does
        ' nothing, and a missing WinServiceInit or Service is skipped without error.
        If bwasfrombelow AndAlso WinServiceInit IsNot Nothing AndAlso WinServiceInit.Service IsNot Nothing Then
            WinServiceInit.Service.Stop()
        End If
    End Sub
    Protected Overrides ReadOnly Property Name As String
        Get
            Return "ArchivingService"
        End Get
    End Property
    ''' <summary>
    ''' A separate instance from the shared WGDArchiver.Inst, so MaxBatchSize, Logger and Init
    ''' applied through this service don't reach Inst.
    ''' </summary>
    Private _WGDArchiver As New WGDArchiver()

    Public Event OnStop As IWinServFunctions.OnStopEventHandler Implements IWinServFunctions.OnStop
    Public Sub InitFunctions() Implements IWinServFunctions.InitFunctions
        _WGDArchiver.Init()
    End Sub
    Public Sub StartupComplete() Implements IWinServFunctions.StartupComplete

    End Sub
    Public Overloads Sub StopMe() Implements IWinServFunctions.StopMe
        Close()
    End Sub
    ''' <summary>
    ''' The base thread's work hook; each invocation does one archive pass.
    ''' </summary>
    Protected Overrides Sub ThreadFunctions()
        _WGDArchiver.RunArchive()
    End Sub
    ''' <summary>
    ''' Calls MyBase.Start directly, bypassing the Start override, so settings are not reread on
    ''' this path; always reports True.
    ''' </summary>
    Public Function ConnectFunctions() As Boolean Implements IWinServFunctions.ConnectFunctions
        MyBase.Start()
        Return True
    End Function
    Public Overrides Sub Start()
        ' Rereads all archive settings first, so the run picks up current limits and table names.
        ArchiveSettings.Inst.ReadAll()
        MyBase.Start()
    End Sub

    Protected Overrides ReadOnly Property MSWaitTime As Integer
        Get
            Return 10000
        End Get
    End Property

    ''' <summary>
    ''' The setter pushes the same logger into the archiver so service and archiver log to one
    ''' place; the getter returns only the base value.
    ''' </summary>
    Public Overrides Property Logger As Logging.ALogBase
        Get
            Return MyBase.Logger
        End Get
        Set(value As Logging.ALogBase)
            MyBase.Logger = value
            _WGDArchiver.Logger = value
        End Set
    End Property
End Class
Public Class ArchiveLogger
    Inherits FileLogger
    Shared _inst As ArchiveLogger
    Public Shared ReadOnly Property Inst As ArchiveLogger
        Get
            ' Created on first access and reused afterwards.
            If _inst Is Nothing Then _inst = New ArchiveLogger
            Return _inst
        End Get
    End Property

    Private _reg As AmRegistry
    Public Overrides ReadOnly Property Directorypath As String

        Get
            ' The registry reader is created once and reused; for example, a LogFilePath of
            ' C:\Logs yields C:\Logs\Archiving.
            If _reg Is Nothing Then _reg = New AmRegistry
            Return IO.Path.Combine(_reg.LogFilePath, "Archiving")

        End Get
    End Property

    Public Overrides ReadOnly Property GetfileNameNoex As String
        Get
            Return "Archivelog"
        End Get
    End Property
    Public Overrides ReadOnly Property ShouldLogDebug As Boolean


        Get
            ' Debug output is always on for this logger.
            Return True
        End Get
    End Property

End Class
''' <summary>
''' Archives WatchGroupDataDirect rows, which serve as both the source and the archive record type.
''' </summary>
Public Class WGDArchiver
    Inherits Archiver(Of WatchGroupDataDirect, WatchGroupDataDirect)
    Shared _inst As WGDArchiver
    Public Shared ReadOnly Property Inst As WGDArchiver
        Get
            If _inst Is Nothing Then _inst = New WGDArchiver
            Return _inst
        End Get
    End Property
    ''' <summary>
    ''' Holds one stored-procedure call's results: output parameters plus the first returned row,
    ''' whose columns give the first and last archived key and update time.
    ''' </summary>
    Private Class ArchResults
        Public Message As String = ""
        Public FirstUpdateTime As Date = #1/1/1900#
        Public MaxArchiveRecordCount As Object
        Public ArchTableCount As Long
        Public tablereccount As Long
        Public row As DataRow
        Public RecordsArchived As Long
        Public ReadOnly Property HasStartEndtimeData As Boolean
            Get
                Return row IsNot Nothing
            End Get
        End Property
        Public Sub setfromcmd(cmd As SqlClient.SqlCommand)
            ' Converted without a null check, unlike the outputs below it; a null here throws, and
            ' ExecuteArchiveSp's catch then returns Nothing. The other outputs keep their defaults
            ' when null.
            ArchTableCount = CLng(cmd.Parameters("@ArchTablecount").Value)
            If cmd.Parameters("@Message").Value IsNot DBNull.Value Then Message = cmd.Parameters("@Message").Value
            If cmd.Parameters("@FirstUpdateTime").Value IsNot DBNull.Value Then FirstUpdateTime = cmd.Parameters("@FirstUpdateTime").Value
            If cmd.Parameters("@tabletrowcount").Value IsNot DBNull.Value Then tablereccount = CLng(cmd.Parameters("@tabletrowcount").Value)
            If cmd.Parameters("@recordcount").Value IsNot DBNull.Value Then RecordsArchived = CLng(cmd.Parameters("@recordcount").Value)
        End Sub
        ''' <summary>
        ''' Default property indexed by the archiver, used as rslt(Me) in RunArchive; for example,
        ''' StartLetters "WGD" and a FirstUpdateTime of 5 March 2024 give WGD_2024_03_05.
        ''' </summary>
        Default Public ReadOnly Property TableName(WGDArchiver As WGDArchiver) As String
            Get
                Return WGDArchiver.StartLetters & "_" & Format(FirstUpdateTime, "yyyy_MM_dd")
            End Get
        End Property
        ''' <summary>
        ''' Start seed for a new table: key 0 at the first pending update time.
        ''' </summary>
        ReadOnly Property InittableStartWGD As WatchGroupDataDirect
            Get
                Dim sr As New WatchGroupDataDirect
                sr.PrimaryKey = 0
                sr.UpdateTime = FirstUpdateTime
                Return sr
            End Get
        End Property
        ''' <summary>
        ''' End seed uses the DATENOTSET date, so the new table's end is open.
        ''' </summary>
        ReadOnly Property InittableEndWGD As WatchGroupDataDirect
            Get
                Dim sr As New WatchGroupDataDirect
                sr.PrimaryKey = 0
                sr.UpdateTime = CDate(DateFMT.DATENOTSET)
                Return sr
            End Get
        End Property
        ''' <summary>
        ''' Returns False and leaves tb untouched when there is no row or lastArchUpdateTime is
        ''' null. A null lastArchpk keeps the old LastId but still sets EndDate and RecordCount.
        ''' </summary>
        Public Function UpdateArchTable(tb As ArchTable) As Boolean
            If row IsNot Nothing Then
                If row("lastArchUpdateTime") IsNot DBNull.Value Then
                    tb.EndDate = row("lastArchUpdateTime")
                Else
                    Return False
                End If
                If row("lastArchpk") IsNot DBNull.Value Then
                    tb.LastId = CLng(row("lastArchpk"))
                End If
                tb.RecordCount = ArchTableCount
                Return True
            Else
                Return False
            End If
        End Function
        ReadOnly Property Startid As Long
            Get
                ' Returns 0 without a row; a null column with a row present throws from CLng.
                If row IsNot Nothing Then Return CLng(row("firstArchpk"))
                Return 0
            End Get
        End Property
        ReadOnly Property EndId As Long
            Get
                If row IsNot Nothing Then Return CLng(row("lastArchpk"))
                Return 0
            End Get
        End Property
        ReadOnly Property LastUpdateTime As Date
            Get
                ' Returns 1/1/1900 without a row.
                If row IsNot Nothing Then Return CDate(row("lastArchUpdateTime"))
                Return #1/1/1900#
            End Get
        End Property
        ReadOnly Property FirstWGD As WatchGroupDataDirect
            Get
                ' Returns Nothing when the procedure returned no row, as EndWGD does.
                If row IsNot Nothing Then
                    Dim wgd As New WatchGroupDataDirect
                    wgd.PrimaryKey = row("firstArchpk")
                    wgd.UpdateTime = CDate(row("firstArchUpdateTime"))
                    Return wgd
                End If
                Return Nothing
            End Get
        End Property
        ReadOnly Property EndWGD As WatchGroupDataDirect
            Get
                If row IsNot Nothing Then

                    Dim wgd As New WatchGroupDataDirect
                    wgd.PrimaryKey = row("lastArchpk")
                    wgd.UpdateTime = CDate(row("lastArchUpdateTime"))
                    Return wgd
                End If
                Return Nothing
            End Get
        End Property
        ReadOnly Property ResultString As String
            Get
                Dim str As String = ""
                ' Empty text when there is no row.
                If row IsNot Nothing Then
                    str &= "First Archid " & row("firstArchpk")
                    str &= " First Arch updateTime " & row("firstArchUpdateTime")
                    str &= " Last Archid " & row("lastArchpk")
                    str &= " Last Arch UpdateTime " & row("lastArchUpdateTime")
                End If
                Return str
            End Get
        End Property

    End Class
    ''' <summary>
    ''' Returns a filled result only when the table has at least one row. With an empty table it
    ''' still reads outputs and logs the message but returns Nothing, so RunArchive does nothing. It
    ''' also returns Nothing for a null table or any exception, which is logged.
    ''' </summary>
    Private Function ExecuteArchiveSp(tb As ArchTable) As ArchResults
        Try
            ' Sent as @recordcount, which is InputOutput: the procedure writes back the number
            ' archived, read later into RecordsArchived.
            Dim recordcnt As Long = ArchiveSettings.Inst.MaxNumberofRecords
            Dim rslt As New ArchResults()

            With rslt
                .MaxArchiveRecordCount = ArchiveSettings.Inst.MaxArchiveRecordCount
                Dim cmd As New SqlClient.SqlCommand
                ' SqlCommand counts this in seconds, so 60000 allows about 16.7 hours.
                cmd.CommandTimeout = 60000
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandText = "sp_ArchiveWgData"
                Dim param As SqlClient.SqlParameter = New SqlClient.SqlParameter("@recordcount", SqlDbType.BigInt) With {.Value = recordcnt}
                param.Direction = ParameterDirection.InputOutput
                cmd.Parameters.Add(param)
                cmd.Parameters.Add(New SqlClient.SqlParameter("@Tablename", tb.ArchTableName))
                cmd.Parameters.Add(New SqlClient.SqlParameter("@Maxdeletecount", ArchiveSettings.Inst.RegularArchiveCount))
                cmd.Parameters.Add(New SqlClient.SqlParameter("@MaxArchRecordCount", .MaxArchiveRecordCount))
                ' Variable-length output parameters need a Size; the message is capped at 2000
                ' characters.
                param = New SqlClient.SqlParameter("@Message", SqlDbType.VarChar) With {.Size = 2000}
                param.Value = .Message
                param.Direction = ParameterDirection.Output
                cmd.Parameters.Add(param)
                param = New SqlClient.SqlParameter("@ArchTablecount", SqlDbType.BigInt)
                param.Direction = ParameterDirection.Output
                cmd.Parameters.Add(param)
                param = New SqlClient.SqlParameter("@FirstUpdateTime", SqlDbType.DateTime)
                param.Direction = ParameterDirection.Output
                cmd.Parameters.Add(param)
                param = New SqlClient.SqlParameter("@tabletrowcount", SqlDbType.BigInt)
                param.Direction = ParameterDirection.Output
                cmd.Parameters.Add(param)
                cmd.getsqlraw()
                ' Sets the logger on the shared data service before the query so its errors reach
                ' this archiver's log; this also changes it for other users of that instance.
                WatchGroupDataSv.Inst.Logger = Logger
                Dim dt As DataTable = WatchGroupDataSv.Inst.GetDataTableFromCommand(cmd)
                If dt IsNot Nothing Then
                    If dt.Rows.Count > 0 Then
                        ' Only the first row is used.
                        rslt.row = dt.Rows(0)
                        rslt.setfromcmd(cmd)
                        If .Message <> "" Then LogAlways(.Message)
                        Return rslt
                    Else
                        rslt.setfromcmd(cmd)
                        If .Message <> "" Then LogAlways(.Message)
                        Return Nothing
                    End If
                Else
                    Return Nothing

                End If
            End With
        Catch ex As Exception
            LogException("ExecuteArchiveSp", ex)
            Return Nothing
        End Try
    End Function
    Public Overrides Sub RunArchive()
        ' Tracks the current step so the exception log names where the pass failed.
        Dim str As String = "Init"
        Try
            ' When the base flag is off, the pass returns silently.
            If Not _allowArchiving Then Return
            str = "GetLatestAtb"
            Dim tb As ArchTable = AchHolder.GetLatestAtb
            str = "ExecuteArchiveSp"
            Dim rslt As ArchResults = ExecuteArchiveSp(tb)
            If rslt IsNot Nothing Then
                ' The table record is only touched when rows moved, and only saved when
                ' UpdateArchTable succeeded.
                If rslt.RecordsArchived > 0 Then
                    LogAlways("Update Table record " & tb.ArchTableName & " " & rslt.ResultString)
                    str = "UpdateArchTable"
                    If rslt.UpdateArchTable(tb) Then _archTableServ.SaveObject(tb)
                End If
                ' Rollover needs all three conditions, with names compared as text; zero-padded
                ' yyyy_MM_dd sorts chronologically. Example: limit 1,000,000, count 1,200,000,
                ' current WGD_2024_03_01, first pending 5 March gives WGD_2024_03_05, which is
                ' later, so a new table is seeded. A first pending time on 1 March gives an equal
                ' name, so no rollover.
                If rslt.ArchTableCount > rslt.MaxArchiveRecordCount AndAlso rslt(Me) > tb.ArchTableName AndAlso rslt.HasStartEndtimeData Then
                    str = "CreatNewSave"
                    AchHolder.CreatNewSave(rslt.InittableStartWGD, rslt.InittableEndWGD)
                End If

            End If
        Catch ex As Exception
            LogException("RunArchive " & str, ex)
        End Try
    End Sub

    Protected Overrides ReadOnly Property StartLetters As String
        Get
            ' Prefix for every archive table name built in ArchResults.
            Return "WGD"
        End Get
    End Property
    Protected Overrides ReadOnly Property Archivetype As SQLLib.Archiving.ArchivTableType
        Get
            Return SQLLib.Archiving.ArchivTableType.WatchGroupDataDirect
        End Get
    End Property
    Protected Overrides Function GetArchCD() As IConnectionData

        ' The same settings singleton serves as both connection data and archive settings.
        Return ArchiveSettings.Inst
    End Function
    Protected Overrides Function GetArchSettings() As IArchiveSettingsHolder
        Return ArchiveSettings.Inst
    End Function
    ''' <summary>The archive settings RunArchive reads; the service rereads them before each fallback run.</summary>
    Public ReadOnly Property reg As ArchiveSettings
        Get
            Return ArchiveSettings.Inst
        End Get
    End Property
    Protected Overrides Function getMainService() As SQLService(Of WatchGroupDataDirect)
        Return WGDSv.Inst
    End Function

    Public Function DoesSeviceExist() As Boolean
        ' Looks up a fixed literal service name, not the ServiceName property.
        Dim serviceController As New ServiceController("SelteTo Archive Service")
        Try
            ' Reading Status succeeds only if the service is registered, which yields True.
            serviceController.Refresh()
            Dim status = serviceController.Status
            ' Service exists
            Return True
        Catch ex As InvalidOperationException
            ' Service does not exist
            If ex.Message.ToUpper.Contains("NOT FOUND") Then Return False
        Catch ex As Exception
            ' Any other exception counts as existing unless its message contains NOT FOUND. An
            ' InvalidOperationException without that text falls through to the final Return False.
            ' The controller is disposed on every path.
            If ex.Message.ToUpper.Contains("NOT FOUND") Then Return False
            Return True
        Finally
            serviceController.Dispose()
        End Try
        Return False
    End Function

    Public Overrides Sub Init()
        ' Adds nothing to the base initialisation.
        MyBase.Init()
    End Sub
End Class
End Namespace
