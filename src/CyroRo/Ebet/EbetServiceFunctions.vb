' Polls an audit stored procedure on a background worker and turns each new audit row into card
' data and, where a machine is known, global gaming records. InitFunctions must run first. It
' loads event-code configurations into EconfigHolder, primes SPRunner with registry settings and
' the last processed audit id, and caches the venue's EGMs by venue and machine id. Each
' WorkerFunction pass asks SPRunner for a command that starts after that id, processes the rows
' and advances the id per row. It then hands the rows to any attached grid and writes the id back
' to the registry, so later passes resume after it.
Imports CR.Logging.LogLib
Imports CR.Logging
Imports CR.Unhandled
Imports CR.ThreadClasses
Imports CR.TmrLib
Imports SQLLib.Serv
Imports CR.ReflectionLib
Imports NMPApp.Reg
Imports CR.Dicts
Imports CR.Msgdata
Imports SQLLib.Serv.Init
Imports SQLLib.ObjectBased
Imports CR.Numbers
Imports DAL.OBJ
Imports NMPApp
Imports CR.Socks

Namespace Ebet
Public Class EbetServiceFunctions
    Inherits ANHThread
    Implements SQLLib.Serv.Init.IWinServFunctions

    ''' <summary>
    ''' Receives every row built in a pass, including rows that were not processed further, once per
    ''' pass after the loop.
    ''' </summary>
    Public Interface IDatasourcegrid
        Sub UpdatGrid(lst As List(Of EbetObject))
    End Interface
    ''' <summary>
    ''' Keeps the highest audit id seen so far and builds the stored procedure command that asks
    ''' only for rows above it.
    ''' </summary>
    Public Class SPRunner
        Private _parent As EbetServiceFunctions
        ''' <summary>
        ''' A value of zero or less means no id is known yet, so the command sends no lower bound.
        ''' </summary>
        Private _lastpk As Long
        Private _reg As NMPApp.AmRegistry.TicketDBConnections.EBetSettings
        Private _StoredProcedureEventCodes As String

        Dim _lastPkList As New List(Of Long)
        Public Sub New(parent As EbetServiceFunctions)
            _parent = parent
        End Sub

        ''' <summary>
        ''' Must run before GetSPCommand, Venueid or the save methods, since they all read _reg or
        ''' values copied from it here.
        ''' </summary>
        Public Sub Init(reg As NMPApp.AmRegistry.TicketDBConnections.EBetSettings)
            _reg = reg
            _lastpk = _reg.LastAuditId
            _StoredProcedureEventCodes = _reg.StoredProcedureEventCodes
        End Sub

        ''' <summary>
        ''' Rereads only the event-code filter and leaves the last id untouched; the next
        ''' GetSPCommand uses the new filter.
        ''' </summary>
        Public Sub UpdateEventCodes()
            _StoredProcedureEventCodes = _reg.StoredProcedureEventCodes
        End Sub
        Public Function GetSPCommand(dtnow As DateTime) As SqlClient.SqlCommand
            Dim ps = New SqlClient.SqlCommand
            ps.CommandType = CommandType.StoredProcedure
            ps.CommandText = "usp_Sel_AuditReportWithDescription"
            ' Window runs from midnight of the previous day to one hour past now, e.g. at 14:20 it
            ' covers 00:00 of the previous day to 15:20 of the current day.
            Dim dtfrom = dtnow.Date.AddDays(-1)
            Dim dtto = dtnow.AddHours(1)

            Dim b As SqlClient.SqlParameter

            b = New SqlClient.SqlParameter("@pDayFrom", dtfrom)
            ps.Parameters.Add(b)
            b = New SqlClient.SqlParameter("@pDayTo", dtto)
            ps.Parameters.Add(b)
            ' Resumes one past the last processed id, e.g. a last id of 500 sends @pIDFrom 501.
            If _lastpk > 0 Then
                b = New SqlClient.SqlParameter("@pIDFrom", _lastpk + 1)
                ps.Parameters.Add(b)
            Else
                b = New SqlClient.SqlParameter("@pIDFrom", DBNull.Value)
                ps.Parameters.Add(b)
            End If

            b = New SqlClient.SqlParameter("@pIDTo", DBNull.Value)
            ps.Parameters.Add(b)

            b = New SqlClient.SqlParameter("@pLocn", DBNull.Value)
            ps.Parameters.Add(b)

            b = New SqlClient.SqlParameter("@pSerial", DBNull.Value)
            ps.Parameters.Add(b)

            b = New SqlClient.SqlParameter("@pBadge", DBNull.Value)
            ps.Parameters.Add(b)

            b = New SqlClient.SqlParameter("@pCard", DBNull.Value)
            ps.Parameters.Add(b)

            ' An empty filter string leaves @pEventCodes out of the command entirely rather than
            ' sending it empty.
            If _StoredProcedureEventCodes.Length > 0 Then
                b = New SqlClient.SqlParameter("@pEventCodes", _StoredProcedureEventCodes)
                ps.Parameters.Add(b)
            End If

            b = New SqlClient.SqlParameter("@pAmount", DBNull.Value)
            ps.Parameters.Add(b)


            Return ps

        End Function

        ''' <summary>
        ''' Moves the id forward only, so rows arriving out of order still end at the maximum, e.g.
        ''' ids 505, 503, 507 leave 507.
        ''' </summary>
        Public Sub SetLastPk(currentpk As Long, logger As ALogBase)
            If _lastpk < currentpk Then
                _lastpk = currentpk
            Else
                If logger IsNot Nothing Then
                    logger.Logindebug("last pk greater than currentpk" & currentpk)
                End If
            End If
        End Sub
        ''' <summary>
        ''' Writes to the settings only when the id changed and a logger is given; it is called once
        ''' at the end of each pass rather than per row.
        ''' </summary>
        Public Sub SaveLastPk(logger As ALogBase)
            If logger IsNot Nothing AndAlso _reg.LastAuditId <> _lastpk Then
                logger.Logindebug("savinG last pk " & _lastpk.ToString())
                _reg.LastAuditId = _lastpk
            End If
        End Sub
        Friend ReadOnly Property Venueid As String
            Get
                Return _reg.VenueId
            End Get
        End Property
    End Class
    Private _SPRunner As SPRunner
    ''' <summary>
    ''' Caches the venue's EGMs per venue id and machine id, each list sorted oldest to newest by
    ''' updatedTime.
    ''' </summary>
    Private _dict As New CR.Dicts.TwokeyDictionary(Of String, String, List(Of EGM))

    ''' <summary>
    ''' Set from the registry in InitFunctions; when True every fetched row is stored before any
    ''' audit id or isOk check.
    ''' </summary>
    Dim _SaveebetObjects As Boolean
    ''' <summary>
    ''' Sorts in ascending updatedTime, so the last entry is the most recently updated, which GetEgm
    ''' relies on.
    ''' </summary>
    Private Class egmsorter
        Implements IComparer(Of EGM)

        Public Function Compare(x As EGM, y As EGM) As Integer Implements IComparer(Of EGM).Compare
            If x.updatedTime > y.updatedTime Then
                Return 1
            ElseIf x.updatedTime = y.updatedTime Then
                Return 0
            Else
                Return -1
            End If
        End Function
    End Class
    Public Sub New()
        _SPRunner = New SPRunner(Me)
        _EconfigHolder = New EconfigHolder(Me)
    End Sub
    Public Property DatasourceGrid As IDatasourcegrid

    Protected Overrides ReadOnly Property MSWaitTime As Integer
        Get
            Return 1000
        End Get
    End Property

    Protected Overrides Sub Wait()
        Threading.Thread.Sleep(300)
        If _IsStoppedorShuttingDown Then Exit Sub

    End Sub
    ''' <summary>
    ''' Forwards to SPRunner so a changed event-code filter takes effect on the next pass.
    ''' </summary>
    Public Sub UpdateEventCodes()
        _SPRunner.UpdateEventCodes()
    End Sub
    Protected Overrides Sub WorkerFunction()
        ' Now is read once, so the query window stays fixed for the whole pass.
        Dim ps = _SPRunner.GetSPCommand(Now)

        ' A Nothing table skips the loop, but the grid still gets an empty list and the unchanged
        ' id is saved.
        Dim dt As DataTable = EBetSQLService.Inst.GetDataTable(ps, Nothing)
        Dim eobj As EbetObject
        Dim rvalues As New List(Of EbetObject)
        If dt IsNot Nothing Then
            For Each dr In dt.Rows
                eobj = New EbetObject(dr)
                If _SaveebetObjects Then
                    eobj.SaveMe()
                End If
                rvalues.Add(eobj)
                ' Rows without an audit id reach the grid but neither advance the id nor produce
                ' records.
                If eobj.AuditId.HasValue Then
                    ' The id advances before the isOk check, so a row that fails it is not fetched
                    ' again.
                    _SPRunner.SetLastPk(eobj.AuditId.Value, _logger)
                    If eobj.isOk(_logger) Then
                        ' Only event code and subtype pairs present in the loaded configuration go
                        ' further.
                        Dim ebl = _EconfigHolder.GetEBL(eobj)
                        If ebl IsNot Nothing Then
                            Dim eg = GetEgm(Me._SPRunner.Venueid, eobj.MchnLocn)
                            If eg Is Nothing Then
                                LogAlways("Cannot find egm, MchnLocn" & eobj.MchnLocn & "  venueid " & _SPRunner.Venueid)
                            End If
                            ' Card data is built even when no EGM was found, with eg as Nothing;
                            ' only the global gaming record below needs a machine.
                            Dim ns = eobj.GetNewCardData(_SPRunner.Venueid, eg, ebl)
                            If ns IsNot Nothing Then
                                ns.SaveMe()
                            End If
                            If eg IsNot Nothing Then
                                If eobj.ShouldSaveGG(ebl) Then
                                    Dim tg = eobj.GetNewGlobalGaming(_SPRunner.Venueid, eg, ebl)
                                    If tg IsNot Nothing Then
                                        ' For command 10 the record is linked to an existing
                                        ' ticket-out row found by its barcode in this venue, if
                                        ' any, before saving.
                                        If tg.Cmd = 10 Then
                                            Dim ti = DAL.Serv.TggSv.Inst.GetTicketoutFromBarcode(Of tgg)(tg.TicketOutBarcode, _SPRunner.Venueid)
                                            If ti IsNot Nothing Then
                                                tg.SetTicketOut(ti)
                                                LogAlways("found  tggin from barcode " & ti.ToString())
                                            End If
                                        End If
                                        LogInDebug("saving tgg " & tg.ToString())
                                        tg.SaveMe()
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

            Next
        End If
        If DatasourceGrid IsNot Nothing Then
            DatasourceGrid.UpdatGrid(rvalues)
        End If
        _SPRunner.SaveLastPk(_logger)
    End Sub


    Public Property IsStarting As Boolean Implements IWinServFunctions.IsStarting
    Public ReadOnly Property IsConnectedOrRunning As Boolean Implements IWinServFunctions.IsConnectedOrRunning
        Get
            Return IsRunning
        End Get
    End Property

    Public Property WinServiceInit As WinServiceInit Implements IWinServFunctions.WinServiceInit

    Public ReadOnly Property IsUpgraderApp As Boolean Implements IWinServFunctions.IsUpgraderApp
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ApplicationName and ServiceName both come from Name, so both read EbetServiceFunctions.
    ''' </summary>
    Public ReadOnly Property ApplicationName As String Implements IWinServFunctions.ApplicationName
        Get
            Return Name
        End Get
    End Property

    Public ReadOnly Property ServiceName As String Implements IWinServFunctions.ServiceName
        Get
            Return Name
        End Get
    End Property

    ''' <summary>Stops the host service when the stop came from below, as ServiceFuncs does.</summary>
    Public Sub Shutdown(bwasfrombelow As Boolean) Implements IWinServFunctions.Shutdown
        If bwasfrombelow AndAlso WinServiceInit IsNot Nothing AndAlso WinServiceInit.Service IsNot Nothing Then WinServiceInit.Service.Stop()
    End Sub

    Protected Overrides ReadOnly Property Name As String
        Get
            Return "EbetServiceFunctions"
        End Get
    End Property

    Private Event IWinServFunctions_OnStop As IWinServFunctions.OnStopEventHandler Implements IWinServFunctions.OnStop

    Dim _EconfigHolder As EconfigHolder

    ''' <summary>
    ''' Maps each configured event code and subtype pair to its configuration; Init must run before
    ''' lookups, since _dict is created there.
    ''' </summary>
    Public Class EconfigHolder
        Private _parent As EbetServiceFunctions
        Dim _dict As CR.Dicts.TwokeyDictionary(Of Double, Double, EBETCFGLogic)
        Public Sub New(parent As EbetServiceFunctions)
            _parent = parent
        End Sub
        Public Sub Init()
            ' An existing dictionary is kept, so a repeated Init only adds new pairs, and when
            ' several configurations share a pair the first one wins.
            If _dict Is Nothing Then
                _dict = New TwokeyDictionary(Of Double, Double, EBETCFGLogic)
            End If
            Dim lst = DAL.Serv.EbetConfigSv.Inst.GetparentsOf(Of EBETCFGLogic)()
            For Each lc In lst
                If _dict.ContainsKey(lc.EventCode, lc.SubType) = False Then
                    _dict.AddItem(lc.EventCode, lc.SubType, lc)
                End If
            Next
        End Sub
        ''' <summary>
        ''' On a miss barcodefield keeps whatever value the caller passed in.
        ''' </summary>
        Public Function ShouldSave(eobj As EbetObject, ByRef barcodefield As NMPApp.Ebet.FieldNames) As Boolean
            Dim rvalue As Boolean
            Dim eb As EBETCFGLogic = Nothing
            If _dict.TryGetValue(eobj.EventCode, eobj.SubType, eb) Then
                barcodefield = eb.BarCodeField
                rvalue = True
            Else
                rvalue = False
            End If
            Return rvalue
        End Function
        ''' <summary>
        ''' Returns Nothing for an unconfigured pair, which WorkerFunction treats as a row to skip.
        ''' </summary>
        Public Function GetEBL(eobj As EbetObject) As EBETCFGLogic
            Dim rvalue As EBETCFGLogic
            Dim eb As EBETCFGLogic = Nothing
            If _dict.TryGetValue(eobj.EventCode, eobj.SubType, eb) Then
                rvalue = eb
            Else
                rvalue = Nothing
            End If
            Return rvalue
        End Function
    End Class

    ''' <summary>
    ''' The order matters: the EGM query below uses SPRunner's venue id, so SPRunner must be
    ''' initialised first.
    ''' </summary>
    Public Sub InitFunctions() Implements IWinServFunctions.InitFunctions
        _EconfigHolder.Init()
        LogAlways("EbetServiceFunctions init")
        ' SPRunner keeps this settings object and later writes the last id back through it.
        Dim reg = New NMPApp.AmRegistry.TicketDBConnections.EBetSettings
        _SPRunner.Init(reg)
        _SaveebetObjects = reg.SaveEbetObjects


        Dim lst = DAL.Serv.EGMSv.Inst.GetFromVenueid(Of EGM)(_SPRunner.Venueid)
        Dim eglist As List(Of EGM) = Nothing
        For Each x In lst
            ' Rows sharing a venue and machine id end up in one list.
            If _dict.TryGetValue(x.VenueId, x.MachineID, eglist) Then
                eglist.Add(x)
            Else
                eglist = New List(Of EGM)
                _dict.AddItem(x.VenueId, x.MachineID, eglist)
                eglist.Add(x)
            End If
        Next
        ' Sorting after loading lets GetEgm take the newest entry with Last.
        For Each lst In _dict.Values
            lst.Sort(New egmsorter())
        Next

    End Sub

    Public Sub StartupComplete() Implements IWinServFunctions.StartupComplete

    End Sub
    ''' <summary>
    ''' A cache miss falls back to a database lookup with SPRunner's venue id; the result is not
    ''' cached, so each miss queries again.
    ''' </summary>
    Private Function GetEgm(venueid As String, machineid As String) As EGM
        Dim rvalue As EGM
        Dim eglist As List(Of EGM) = Nothing
        If _dict.TryGetValue(venueid, machineid, eglist) Then
            rvalue = eglist.Last
        Else
            rvalue = DAL.Serv.EGMSv.Inst.GetByVenueidMachineId(Of EGM)(_SPRunner.Venueid, machineid)
        End If
        Return rvalue
    End Function

    Private Sub IWinServFunctions_StopMe() Implements IWinServFunctions.StopMe
        StopMe()
    End Sub

    ''' <summary>
    ''' Starts the worker thread and returns True without waiting for the first pass.
    ''' </summary>
    Public Function ConnectFunctions() As Boolean Implements IWinServFunctions.ConnectFunctions
        Me.Start()
        Return True
    End Function
End Class
''' <summary>
''' Shared instance, created on first access to Inst and reused afterwards.
''' </summary>
Public Class EBetSQLService
    Inherits SQLLib.ObjectBased.Serv.BPSqlService
    Private Shared _inst As EBetSQLService
    Public Shared ReadOnly Property Inst As EBetSQLService
        Get
            If _inst Is Nothing Then _inst = New EBetSQLService
            Return _inst
        End Get
    End Property

    ''' <summary>
    ''' Builds a new settings object on each call and returns its connection data.
    ''' </summary>
    Public Overrides Function FindCondata() As CR.Connections.IConnectionData
        Dim t As NMPApp.AmRegistry.TicketDBConnections.EBetSettings
        t = New NMPApp.AmRegistry.TicketDBConnections.EBetSettings
        Return t.GetTempPropdata()
    End Function
End Class

Public Class EBETCFGLogic
    Inherits EbetConfig
    ''' <summary>
    ''' Reports the base EbetConfig type rather than this subclass.
    ''' </summary>
    Public Overrides ReadOnly Property GetTypeLookup As Type
        Get
            Return GetType(EbetConfig)
        End Get
    End Property

    Public Function AllowEBObject()

    End Function
End Class
End Namespace
