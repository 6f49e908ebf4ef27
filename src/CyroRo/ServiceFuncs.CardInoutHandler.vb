' Gathers several helper classes nested in ServiceFuncs, each driven by a parent ServiceFuncs
' whose GetDate supplies the service clock. TicketingUploader polls a stored procedure over a
' sliding time window and copies rows it has not yet saved into TempGlobalGaming records.
' CardInoutHandler keeps one SiteCardInoutHandler per site, which turns card-in and card-out
' notifications into CardMovement rows, and it wipes all movements once per day after the site
' opening time. ProtocolTranslater splits a received byte buffer into an event byte, a timestamp
' and an optional debug string. FieldDataHolder caches PMFieldData records by path, saving and
' announcing any that are missing, and PassThroughConnections queues byte buffers and broadcasts
' them to every enabled pass-through socket.
Imports SQLLib
Imports SQLLib.Serv.Init
Imports CR.Logging
Imports NMPApp.Notification
Imports SULogic.FileClient
Imports UpgraderApp.Registration
Imports CR.Parsing
Imports System.Net.Http
Imports System.ComponentModel
Imports DAL.OBJ
Imports NMPDAL
Imports TComSettings.SocSetSecTy
Imports TComm.ANewHope
Imports PSApp.PM.PMData

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements IWinServFunctions
    Implements IGrandParent, IRegGrandparent

    Partial Public Class AlertChecking
        Implements PSApp.IAlertChecking
        ''' <summary>
        ''' Writes this instance through the shared _ser object; Deserialise is the matching read.
        ''' </summary>
        Public Sub Serialise()
            _ser.Serialise(Me)
        End Sub
        Public Function ShouldcheckPSA(psa As PSApp.IPlayerAlert) As Boolean Implements PSApp.IAlertChecking.ShouldcheckPSA
            ' The list is rebuilt from the PsAlertsTocheck text on every call, so a changed
            ' setting counts on the next check; CheckAllPSAlerts is not consulted here, only the
            ' listed keys are.
            Return CR.CSV.Converter.Getlist(PsAlertsTocheck).Contains(psa.PrimaryKey)
        End Function
        Public Function ShouldCheckAml(at As NMPApp.AlertdataSeverity) As Boolean

            ' Same approach as ShouldcheckPSA, but the alert severity value itself is looked up in
            ' the list built from AmlAlertsToCheck, and CheckAllAMLAlerts is not consulted.
            Return CR.CSV.Converter.Getlist(AmlAlertsToCheck).Contains(at)
        End Function
        Public Shared Function Deserialise() As AlertChecking

            ' Returns a new instance read through _ser rather than filling an existing one.
            Return _ser.Deserialise(Of AlertChecking)()
        End Function
        Public Overrides Function ToString() As String
            ' No separator is placed between a value and the next label, and only the last three
            ' values are wrapped in double quotes, so AmlAlertsToCheck "1,2" with PsAlertsTocheck
            ' "5" gives text starting AmlAlertsToCheck 1,2PsAlertsTocheck "5".
            Return "AmlAlertsToCheck " & Me.AmlAlertsToCheck & "PsAlertsTocheck """ & Me.PsAlertsTocheck & """" & "CheckAllAMLAlerts """ & Me.CheckAllAMLAlerts & """" & "CheckAllPSAlerts """ & Me.CheckAllPSAlerts & """"

        End Function
    End Class
    ''' <summary>
    ''' Polls ticket rows at most every 20 seconds and saves each one not saved before, using the
    ''' last row of the previous batch both to skip repeats and to set where the next query window
    ''' starts.
    ''' </summary>
    Public Class TicketingUploader
        Private _parent As ServiceFuncs
        Public Sub New(parent As ServiceFuncs)
            _parent = parent
        End Sub
        ''' <summary>
        ''' The 1900 sentinel makes the first Upload call run at once.
        ''' </summary>
        Private _lastUpload As Date = #1/1/1900#
        ''' <summary>
        ''' Must run before Upload, because GetDataTable calls through _service.
        ''' </summary>
        Public Sub Init()
            Dim g As New NMPApp.AmRegistry.TicketDBConnections.GobalGamingSettings

            _service = New Service()
        End Sub
        Private _lastrecordedreadtime As Date = #1/1/1900#
        ''' <summary>
        ''' Takes its connection data from the gaming settings; condata exposes the base class
        ''' _condata so GetDataTable can pass its User_Id to the procedure.
        ''' </summary>
        Private Class Service
            Inherits SQLLib.Serv.SimpleExService

            Protected Overrides Function GetConData() As CR.Connections.IConnectionData
                Dim g As New NMPApp.AmRegistry.TicketDBConnections.GobalGamingSettings

                Return g.getConData
            End Function
            Friend ReadOnly Property condata As CR.Connections.IConnectionData
                Get
                    Return _condata
                End Get
            End Property
        End Class
        Private _service As Service
        ''' <summary>
        ''' Builds the window for the procedure. With a saved last row it starts at that row's
        ''' RecordedDateTime and lasts 20 seconds (10:00:00 gives 10:00:00 to 10:00:20); otherwise
        ''' it covers the 120 seconds up to now (at 10:05:00, 10:03:00 to 10:05:00).
        ''' </summary>
        Private Function GetDataTable() As DataTable
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "usp_tp_get_ticket_details"


            Dim period As Integer = 20
            Dim dt As Date = #1/1/1900#
            If _lastgg IsNot Nothing Then dt = _lastgg.RecordedDateTime
            ' RecordedDateTime returns the sentinel both when there is no last row and when that
            ' row's GG was never saved, so either case falls back to the 120 second window.
            If dt = #1/1/1900# Then
                period = 120
                dt = _parent.GetDate.AddSeconds(-period)
            End If

            Dim p As SqlClient.SqlParameter = New SqlClient.SqlParameter("@fromDateTime", dt)
            cmd.Parameters.Add(p)

            p = New SqlClient.SqlParameter("@toDateTime", dt.AddSeconds(period))
            cmd.Parameters.Add(p)
            p = New SqlClient.SqlParameter("@UserId", _service.condata.User_Id)
            cmd.Parameters.Add(p)
            '@oErrorDesc VARCHAR(500),   
            p = New SqlClient.SqlParameter("@oErrorDesc", "")
            p.Direction = ParameterDirection.Output
            cmd.Parameters.Add(p)
            ' Upload treats a Nothing result as no data and skips the batch.
            Return Me._service.RunQueryCommand(cmd)

        End Function
        ''' <summary>
        ''' Last row of the previous batch; set even when that row was skipped rather than saved.
        ''' </summary>
        Private _lastgg As GG
        Public Sub Upload()
            ' Throttles uploads to one per 20 seconds of the parent's clock.
            If _lastUpload.AddSeconds(20) < _parent.GetDate Then
                _lastUpload = Now
                Dim dt As DataTable = GetDataTable()
                If dt IsNot Nothing Then
                    Dim row As DataRow
                    Dim reachedlast As Boolean
                    Dim index As Integer

                    ' Only rows at the start of the batch that equal _lastgg are skipped; from the
                    ' first differing row onward every row is saved. For a previous last row R,
                    ' the batch R, S, T saves S and T, while X, R, S saves all three.
                    For Each row In dt.Rows


                        Dim newgg As New GG(row, dt.Columns)
                        If _lastgg IsNot Nothing Then
                            If reachedlast Then
                                newgg.Save()
                            Else
                                If Not _lastgg.IsThesame(row) Then
                                    reachedlast = True
                                    newgg.Save()
                                End If
                            End If
                        Else
                            newgg.Save()
                        End If
                        ' The last row always becomes _lastgg. If it was a skipped repeat its _tgg
                        ' is Nothing, so the next window falls back to the 120 seconds before now.
                        If index = dt.Rows.Count - 1 Then
                            _lastgg = newgg
                        End If
                        index += 1
                    Next
                End If
            End If
        End Sub
        ''' <summary>
        ''' Wraps one result row together with the table's column collection, so rows from a later
        ''' batch can be compared column by column.
        ''' </summary>
        Private Class GG


            Private _row As DataRow
            Private _cols As DataColumnCollection
            Public Sub New(row As DataRow, cols As DataColumnCollection)
                _row = row
                _cols = cols
            End Sub
            ''' <summary>
            ''' Two DBNull values count as equal and a DBNull against a value counts as different;
            ''' other values are compared with the VB &lt;&gt; operator on the boxed cell values. It
            ''' returns True only when no column differs.
            ''' </summary>
            Public Function IsThesame(row As DataRow) As Boolean
                For Each col As DataColumn In _cols
                    If _row(col.ColumnName) Is DBNull.Value Then
                        If row(col.ColumnName) Is DBNull.Value Then
                        Else
                            Return False
                        End If
                    Else
                        If row(col.ColumnName) Is DBNull.Value Then
                            Return False
                        Else
                            If row(col.ColumnName) <> _row(col.ColumnName) Then Return False
                        End If
                    End If
                Next
                Return True
            End Function
            ''' <summary>
            ''' Collects the names of the columns whose value in this row is not DBNull.
            ''' </summary>
            Public Function GetProps() As List(Of String)
                Dim lst As New List(Of String)
                For Each col As DataColumn In _cols
                    If _row(col.ColumnName) IsNot DBNull.Value Then
                        lst.Add(col.ColumnName)
                    End If
                Next
                Return lst
            End Function
            Private _tgg As TempGlobalGaming
            ''' <summary>
            ''' Copies the row into a new TempGlobalGaming and saves it. Keeping it in _tgg is what
            ''' lets RecordedDateTime report a real value afterwards. Returns the row's
            ''' RecordedDateTime cell, or the 1900 sentinel when that cell is DBNull.
            ''' </summary>
            Public Function Save() As Date
                _tgg = New TempGlobalGaming()
                _tgg.SetDataRow(_row, TempGlobalGaming.Prop)
                _tgg.SaveMe()
                If _row(TempGlobalGaming.Prop.RecordedDateTime.ToString) IsNot DBNull.Value Then
                    Return _row(TempGlobalGaming.Prop.RecordedDateTime.ToString)
                Else
                    Return #1/1/1900#
                End If
            End Function
            ''' <summary>
            ''' Reads from the saved record, not the raw row, so a GG that was never saved reports
            ''' the 1900 sentinel.
            ''' </summary>
            Public ReadOnly Property RecordedDateTime As Date
                Get
                    If _tgg IsNot Nothing AndAlso _tgg.RecordedDateTime.HasValue Then
                        Return _tgg.RecordedDateTime.Value
                    Else
                        Return #1/1/1900#

                    End If
                End Get
            End Property
        End Class
    End Class
    ''' <summary>
    ''' Owns one SiteCardInoutHandler per site, keyed by site primary key, plus the site config _si.
    ''' Init must run first; AddMovement routes a notification to its site, and RunOnMainThread
    ''' drives the per-site checks and the daily clear.
    ''' </summary>
    Public Class CardInoutHandler


        ''' <summary>
        ''' AddMovement takes the result of GetLastOutMovement as this type and calls SetCardInSave
        ''' on it to turn a recent card-out into a card-in.
        ''' </summary>
        Private Class CardMvtLogic
            Inherits DAL.OBJ.CardMovement
            Public Overrides ReadOnly Property GetTypeLookup As Type
                Get
                    Return GetType(CardMovement)
                End Get
            End Property

            ''' <summary>
            ''' Reuses an existing card-out row: sets the card-in time, member, machine, site and
            ''' the cardinmachoutmemb status, and passes just those six properties to
            ''' SaveObjectwithProps.
            ''' </summary>
            Public Sub SetCardInSave(cm As Overriders.Temp.TMemberInfo, dtnow As Date, siteid As Integer)
                CardInTime = dtnow
                Me.MemberId = cm.MemberId
                Me.MemberName = cm.MemberName
                Me.MachineId = cm.MachineId
                Me.MovementStatus = NMPApp.Misc.CardInOutStatus.cardinmachoutmemb
                Me.Site_ID = siteid
                With Prop
                    DAL.OBJ.CardMovement.Srv.SaveObjectwithProps(Me, .CardInTime, .MemberId, .MemberName, .MachineId, .MovementStatus, .Site_ID)
                End With
            End Sub
            ''' <summary>
            ''' Used when a card-out finds no earlier card-in; only CardOutTime is set and the
            ''' status is cardoutnomove.
            ''' </summary>
            Public Shared Sub CreateNewCardOutOnlMvtSave(dtnow As Date, cm As Overriders.Temp.TMemberInfo, siteid As Integer)
                Dim cmv As New DAL.OBJ.CardMovement
                cmv.CardOutTime = dtnow
                cmv.MemberId = cm.MemberId
                cmv.MemberName = cm.MemberName
                cmv.MachineId = cm.MachineId
                cmv.MovementStatus = NMPApp.Misc.CardInOutStatus.cardoutnomove
                Cmv.Site_ID = siteid

                cmv.SaveMe()

            End Sub
            ''' <summary>
            ''' Member in date and in status is unfound.
            ''' </summary>
            Public Shared Sub CreateNewcardInSave(dtnow As Date, cm As Overriders.Temp.TMemberInfo, siteid As Integer)
                ' Only CardInTime is set; the card-out branch of AddMovement later fills the out
                ' time through SetCardOutSave on the row GetLastCardinMovement returns.
                Dim cmv As New DAL.OBJ.CardMovement
                cmv.CardInTime = dtnow
                cmv.MemberId = cm.MemberId
                cmv.MemberName = cm.MemberName
                cmv.MachineId = cm.MachineId
                cmv.MovementStatus = NMPApp.Misc.CardInOutStatus.unknownmachinemember
                cmv.Site_ID = siteid

                cmv.SaveMe()
            End Sub
        End Class
        ''' <summary>
        ''' Groups the direct movement rows of one member in the order getMovementdict reads them;
        ''' the constructor always adds a first row, so memberid and LastCmv never see an empty
        ''' list.
        ''' </summary>
        Public Class CMVList

            Private _lst As New List(Of DAL.OBJ.CardMovementDirect)
            Friend Sub New(cmv As CardMovementDirect)
                _lst.Add(cmv)
            End Sub
            Friend Sub AddCMV(cmv As CardMovementDirect)
                _lst.Add(cmv)
            End Sub
            Public ReadOnly Property memberid As String
                Get
                    Return _lst(0).MemberId
                End Get
            End Property
            ''' <summary>
            ''' Folds the rows in order through AddToTime, passing the previous row (Nothing for the
            ''' first), the running total, the break minutes and now. The result is returned only
            ''' when the total is strictly above MaxMinutesAtMachine: 95 minutes against 90 alerts,
            ''' exactly 90 returns Nothing.
            ''' </summary>
            Friend Function GetAlertResult(al As PSDal.OBJ.PSAlert, dtnow As Date) As AlertResult
                Dim tsAaMachines As New TimeSpan
                Dim cmvLst As CardMovementDirect
                For Each x In _lst
                    tsAaMachines = x.AddToTime(cmvLst, tsAaMachines, al.MinMemberSessBreakTimeMinutes, dtnow)
                    cmvLst = x
                Next
                If tsAaMachines.TotalMinutes > al.MaxMinutesAtMachine Then
                    Return New AlertResult(Me, tsAaMachines)
                End If
                Return Nothing
            End Function
            Friend ReadOnly Property LastCmv As CardMovementDirect
                Get
                    Return _lst.Last
                End Get
            End Property

        End Class
        ''' <summary>
        ''' Carries the member's movement list and the total time that broke the limit; LastMachinid
        ''' reads LastMachine from the newest movement.
        ''' </summary>
        Public Class AlertResult
            Public TimeatMachines As TimeSpan
            Private _lst As CMVList
            Public Sub New(lst As CMVList, tsAatMachines As TimeSpan)
                _lst = lst
                Me.TimeatMachines = tsAatMachines
            End Sub
            Friend ReadOnly Property LastMachinid As String
                Get
                    Return _lst.LastCmv.LastMachine
                End Get
            End Property
        End Class
        Private _parent As ServiceFuncs

        ''' <summary>
        ''' Rebuilt by Init with one entry per site; AddMovement drops notifications for site keys
        ''' that are not in it.
        ''' </summary>
        Private _dict As New Dictionary(Of Integer, SiteCardInoutHandler)
        Public Class SiteCardInoutHandler
            Private _parent As CardInoutHandler
            Private _cardClear As Date = #1/1/1900#
            Private _site As Site
            ''' <summary>
            ''' The 1900 sentinel makes the first Checkforalerts call run at once.
            ''' </summary>
            Private _lastCheck As Date = #1/1/1900#
            Public Sub New(parent As CardInoutHandler, site As Site)
                _site = site
                _parent = parent

            End Sub
            Public Sub RunOnMainThread(dtnow As Date)
                Checkforalerts(dtnow)
            End Sub
            Public Sub init()
            End Sub
            Public Sub AddMovement(md As Overriders.Temp.TMemberInfo, egmh As PMMachineInfoHandler.EGMHolder)
                ' All movement times come from the ServiceFuncs clock reached through the outer
                ' handler, not from the system clock.
                Dim dtnow As Date = _parent._parent.GetDate
                ' Notifications with an empty MemberId, and types other than CardIn and CardOut,
                ' are ignored.
                If md.MemberId <> "" Then
                    If md.NotifyType = NMPApp.NotifyTypes.CardIn Then
                        Dim cmv As CardMvtLogic = Nothing
                        ' When matching is enabled, a recent card-out for the same member and
                        ' machine is turned into the card-in. The bound passed is now minus
                        ' MaxMatchSeconds. If no card-out matches, a new card-in row is created
                        ' with the unknown status.
                        If _parent._si.MatchRecentCardouts Then
                            cmv = DAL.Serv.CardMovementSv.Inst.GetLastOutMovement(md.MemberId, md.MachineId, dtnow.AddSeconds(-_parent._si.MaxMatchSeconds))
                            If cmv IsNot Nothing Then
                                cmv.SetCardInSave(md, dtnow, _site.PrimaryKey)
                            End If
                        End If
                        ' Reached both when matching is turned off and when no recent card-out was
                        ' found.
                        If cmv Is Nothing Then
                            CardMvtLogic.CreateNewcardInSave(dtnow, md, _site.PrimaryKey)
                        End If
                    ElseIf md.NotifyType = NMPApp.NotifyTypes.CardOut Then

                        ' A card-out closes the member's last card-in on that machine if one
                        ' exists; otherwise a standalone card-out row is written.
                        Dim cmv As CardMovement = DAL.Serv.CardMovementSv.Inst.GetLastCardinMovement(md.MemberId, md.MachineId)
                        If cmv IsNot Nothing Then
                            cmv.SetCardOutSave(dtnow, md.MachineId, CInt(_site.PrimaryKey))
                        Else
                            CardMvtLogic.CreateNewCardOutOnlMvtSave(dtnow, md, CInt(_site.PrimaryKey))
                        End If
                    End If
                End If
            End Sub
            ''' <summary>
            ''' Loads the OK or incomplete direct movements and groups them by MemberId, skipping
            ''' rows whose MemberId is Nothing; an empty string is still used as a key. Rows for A,
            ''' B, A give A with the first and third rows and B with the second.
            ''' </summary>
            Private Function getMovementdict() As Dictionary(Of String, CMVList)
                Dim lst As List(Of CardMovementDirect) = DAL.Serv.CardMovementDirectSv.Inst.GetAllOkorIncomplete
                Dim dict As New Dictionary(Of String, CMVList)
                For Each cmv In lst
                    If cmv.MemberId IsNot Nothing Then

                        If Not dict.ContainsKey(cmv.MemberId) Then
                            dict.Add(cmv.MemberId, New CMVList(cmv))
                        Else
                            dict(cmv.MemberId).AddCMV(cmv)
                        End If
                    End If
                Next
                Return dict
            End Function
            Public Sub Checkforalerts(dtnow As Date)
                ' Runs at most once every 30 seconds of the passed clock.
                If _lastCheck.AddSeconds(30) < dtnow Then
                    _lastCheck = dtnow
                    Dim d As Dictionary(Of String, CMVList) = getMovementdict()
                End If
            End Sub
        End Class
        Public Sub New(parent As ServiceFuncs)
            _parent = parent
        End Sub
        ''' <summary>
        ''' Loaded in Init; ClearDataIfTime reads it, so it must be set before ClearDataIfTime is
        ''' first called.
        ''' </summary>
        Private _si As SiteConfigSetting
        Private _SiteCardInoutHandler As CardInoutHandler.SiteCardInoutHandler
        ''' <summary>
        ''' Clearing _dict first lets Init run again without duplicate keys in the Add below.
        ''' </summary>
        Public Sub Init()
            _si = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig
            ClearDataIfTime()
            _dict.Clear()
            For Each site As DAL.OBJ.Site In DAL.Serv.Sitesv.Inst.Getall
                _dict.Add(site.PrimaryKey, New SiteCardInoutHandler(Me, site))
            Next
        End Sub

        Public Sub AddMovement(md As Overriders.Temp.TMemberInfo, sitepk As Integer, egmh As PMMachineInfoHandler.EGMHolder)
            If _dict.ContainsKey(sitepk) Then
                _dict(sitepk).AddMovement(md, egmh)
            End If
        End Sub
        ''' <summary>
        ''' Clears at most once per calendar day, and only after the site opening time. With
        ''' LastCardClear on 5 May and opening at 06:00, nothing happens on 6 May at 05:59; at
        ''' 06:00:01 the new date is stored and every CardMovement row is deleted. Exactly 06:00:00
        ''' does not qualify, since the test is strictly greater.
        ''' </summary>
        Public Sub ClearDataIfTime()
            Dim d As Date = _parent.GetDate
            If _si.LastCardClear.Date < d.Date Then
                If d.TimeOfDay > _si.SiteOpeningDT.TimeOfDay Then
                    _si.LastCardClear = d
                    _si.SaveObjectOneprop(SiteConfigSetting.Prop.LastCardClear)
                    DAL.Serv.CardMovementSv.Inst.DeleteAll()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Each site is checked first, then the daily clear is tested on every pass.
        ''' </summary>
        Public Sub RunOnMainThread(dtnow As Date)
            For Each sitecardinout In _dict.Values
                sitecardinout.RunOnMainThread(dtnow)
            Next
            ClearDataIfTime()
        End Sub
    End Class
    Public Class ProtocolTranslater
        Public Shared Function GetData(ba As CR.Bytes.ByteAppender) As Protocoldata
            Return New Protocoldata(ba)

        End Function

        ''' <summary>
        ''' Prefixes EGM and keeps at most 8 characters before wrapping: Meter becomes EGMMeter and
        ''' MOP_EGMMeterData, while Status becomes EGMStatus, is cut to EGMStatu, and gives
        ''' MOP_EGMStatuData.
        ''' </summary>
        Public Shared Function GetTableName(msgname As String) As String
            msgname = "EGM" & msgname
            If msgname.Length > 8 Then
                Return "MOP_" & msgname.Substring(0, 8) & "Data"
            End If
            Return "MOP_" & msgname & "Data"
        End Function
        Public Class Protocoldata
            Public Ev As NMPApp.DataEvent
            Public ETXindex As Integer
            Public DataString As String = ""
            Public DTSent As Date
            ''' <summary>
            ''' Byte 0 is read without a length check, so the buffer must hold at least one byte. A
            ''' timestamp is only parsed when the buffer holds at least the LongDate length plus 2
            ''' bytes; when it is shorter or fails to parse, DTSent falls back to the local time
            ''' now.
            ''' </summary>
            Public Sub New(bas As CR.Bytes.ByteAppender)
                Dim b As Byte = bas.Buff(0)
                Me.Ev = b

                If bas.Length >= CR.DateFMT.LongDate.Length + 2 Then
                    If Not Date.TryParseExact(bas.GetStringAt(1, CR.DateFMT.LongDate.Length), CR.DateFMT.LongDate, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, DTSent) Then
                        Me.DTSent = Now
                    End If
                Else
                    Me.DTSent = Now
                End If
                If Ev = NMPApp.DataEvent.StDebug AndAlso bas.Length >= CR.DateFMT.LongDate.Length + 2 Then
                    ' For debug events, the text runs from just after the timestamp up to, but not
                    ' including, the final byte. With a 10 character format and a 15 byte buffer,
                    ' that is 3 bytes starting at index 11.
                    DataString = bas.GetStringAt(CR.DateFMT.LongDate.Length + 1, bas.Length - CR.DateFMT.LongDate.Length - 2)
                End If
                ' Position of the first byte with value 3, the ASCII end-of-text code.
                ETXindex = bas.IndexOf(3)
            End Sub
        End Class
    End Class
    Partial Public Class fdata
        Public namespacepath As String = ""
        Public [field] As String = ""
        Public parentpath As String = ""
        Public UniquePath As String = ""
        ''' <summary>
        ''' Plain concatenation with no separator, so namespacepath must already end in whatever
        ''' delimiter callers expect.
        ''' </summary>
        Public ReadOnly Property NameSpaceField As String
            Get
                Return namespacepath & [field]
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Maps field paths to PMFieldData primary keys. A lookup miss saves a new record, adds it to
    ''' the cache and hands it to the machine info handler through OnNewFDSaved; Init must run first
    ''' to load the records already stored.
    ''' </summary>
    Public Class FieldDataHolder
        Implements FdDictBase.INewFDSaved
        Implements CSVTranslater.IFielddataGetter

        Private _Parent As ServiceFuncs
        Private _undict As New UnDict(Me)
        Public Sub New(parent As ServiceFuncs)
            _Parent = parent
        End Sub
        Friend Sub Init()
            Dim fieldDataList As List(Of PMFieldData) = DAL.Serv.PMFieldDataSv.Inst.Getall
            _undict.Init(fieldDataList)
        End Sub
        Public ReadOnly Property PKName As String Implements CSVTranslater.IFielddataGetter.PKName
            Get

                ' A new PMFieldData is created only to read its primary key name.
                Return New PMFieldData().PrimaryKeyName
            End Get
        End Property

        Public Function GetPk(fd As fdata) As Integer
            Return _undict.GetPk(fd)
        End Function
        ''' <summary>
        ''' Caches PMFieldData by a path key chosen by the subclass through the two GetPathField
        ''' overloads; new records are saved and reported to the INewFDSaved owner.
        ''' </summary>
        Private MustInherit Class FdDictBase
            Private _infd As INewFDSaved
            Protected _dict As New Dictionary(Of String, PMFieldData)
            Protected MustOverride Function GetPathField(fd As fdata) As String
            Protected MustOverride Function GetPathField(fd As PMFieldData) As String
            Friend Sub New(infd As INewFDSaved)
                _infd = infd
            End Sub
            ''' <summary>
            ''' Records with an empty key are skipped and, for duplicate keys, the first record
            ''' kept. _dict is not cleared here, so a repeated Init only adds keys not yet present.
            ''' </summary>
            Public Sub Init(lst As List(Of PMFieldData))
                Dim PF As String
                For Each fd In lst
                    pf = GetPathField(fd)
                    If pf <> "" Then
                        If Not _dict.ContainsKey(pf) Then
                            _dict.Add(pf, fd)
                        End If
                    End If
                Next
            End Sub
            Public Function GetFD(pathfield As String) As PMFieldData
                If _dict.ContainsKey(pathfield) Then
                    Return _dict(pathfield)
                End If
                Return Nothing
            End Function

            Public Function GetPk(UniquePath As String, field As String) As Integer
                ' The key is UniquePath and field joined directly, so A.B. and X give A.B.X.
                Dim pf As String = UniquePath & field
                Dim fd As PMFieldData = GetFD(pf)

                Dim holder As New fdata
                If fd Is Nothing Then
                    holder.field = field
                    holder.UniquePath = UniquePath
                    fd = New PMFieldData
                    saveFDcopy(fd, holder)
                    _dict.Add(pf, fd)
                End If

                ' On a miss this is the key of the record saveFDcopy has just saved.
                Return fd.PrimaryKey
            End Function
            ''' <summary>
            ''' Same as the string overload, but the key comes from GetPathField, which UnDict reads
            ''' from UnField.
            ''' </summary>
            Public Function GetPk(fd As fdata) As Integer
                Dim fdhold As PMFieldData = GetFD(fd)
                If fdhold Is Nothing Then
                    fdhold = New PMFieldData
                    saveFDcopy(fdhold, fd)
                    _dict.Add(GetPathField(fd), fdhold)
                End If
                Return fdhold.PrimaryKey
            End Function
            Friend Sub saveFDcopy(UniquePath As String, field As String)


            End Sub
            ''' <summary>
            ''' The owner is told only after SaveObject, so it receives the saved record.
            ''' </summary>
            Friend Sub saveFDcopy(fdata As PMFieldData, fd As fdata)
                fdata.Field = fd.field
                fdata.UniquePath = fd.UniquePath
                DAL.Serv.PMFieldDataSv.Inst.SaveObject(fdata)
                _infd.OnNewFDSaved(fdata)
            End Sub
            Friend Overridable Function GetFD(fd As fdata) As PMFieldData
                Dim pf As String = GetPathField(fd)
                If _dict.ContainsKey(pf) Then
                    Return _dict(pf)
                End If
                Return Nothing
            End Function

            Public Interface INewFDSaved
                Sub OnNewFDSaved(pmf As PMFieldData)
            End Interface
        End Class
        ''' <summary>
        ''' Keys both cached records and lookups by their UnField value.
        ''' </summary>
        Private Class UnDict
            Inherits FdDictBase
            Private _parent As FieldDataHolder
            Public Sub New(parent As FieldDataHolder)
                MyBase.New(parent)
                _parent = parent
            End Sub

            Protected Overrides Function GetPathField(fd As PMFieldData) As String
                Return fd.Unfield
            End Function

            Protected Overrides Function GetPathField(fd As fdata) As String
                Return fd.UnField
            End Function

            Friend Overrides Function GetFD(fd As fdata) As PMFieldData
                Return MyBase.GetFD(fd)
            End Function
        End Class

        ''' <summary>
        ''' Passes each newly saved field record to the parent's PMMachineInfoHandler.
        ''' </summary>
        Public Sub OnNewFDSaved(pmf As PMFieldData) Implements FdDictBase.INewFDSaved.OnNewFDSaved
            _Parent._PMMachineInfoHandler.AddfieldData(pmf)
        End Sub

        Public Function GetPk(UniquePath As String, [field] As String) As Integer Implements CSVTranslater.IFielddataGetter.GetPk
            Return _undict.GetPk(UniquePath, [field])
        End Function
    End Class

    ''' <summary>
    ''' Keeps one reconnecting client socket per pass-through AMConnection and a thread queue of
    ''' byte buffers; SendToSockets sends each dequeued buffer to every enabled, running socket.
    ''' Init then ConnectandStart open them, and StopandClose shuts them down.
    ''' </summary>
    Friend Class PassThroughConnections
        Inherits CR.Logging.LoggingClass
        Protected _lst As New List(Of ClientSock)
        Protected Class ClientSock
            Inherits TComm.ANewHope.Client.SocClentWithReConnect

            Public Sub New(amcon As AMConnection)
                MyBase.New(amcon)
            End Sub
            Public ReadOnly Property AmCon As AMConnection
                Get
                    Return _settings
                End Get
            End Property

            Public Overrides Function OnReceiveBytes(ba As TComm.ANewHope.BawithSoc) As BawithSoc
            End Function
        End Class
        Protected _queue As baque
        Public Overrides Property Logger As CR.Logging.ALogBase
            Get
                Return MyBase.Logger

            End Get
            Set(value As CR.Logging.ALogBase)
                ' Pushes the logger to the queue and to every socket currently in the list;
                ' sockets created later by Init get SI.Logger instead.
                MyBase.Logger = value
                _queue.Logger = value
                For Each s In _lst
                    s.Logger = value
                Next

            End Set
        End Property
        Protected Class baque
            Inherits MivaLio.ThreadQueue.ThreadQueue(Of CR.Bytes.ByteAppender)
            Private _parent As PassThroughConnections

            ''' <summary>
            ''' del is run by the base queue for each buffer; PassThroughConnections passes
            ''' SendToSockets.
            ''' </summary>
            Public Sub New(del As Action(Of CR.Bytes.ByteAppender), parent As PassThroughConnections)
                MyBase.New(del)
                _parent = parent
            End Sub
            Protected Overrides ReadOnly Property Name As String
                Get
                    Return "Passthrough queue"
                End Get
            End Property
        End Class
        Public Sub New()
            ' The queue exists from construction on, so the Logger setter can reach it before
            ' Init.
            _queue = New baque(AddressOf SendToSockets, Me)
        End Sub

        Public Overridable Sub Init()
            _lst.Clear()
            ' Rebuilds the socket list, one per pass-through connection from the database.
            For Each amcon In DAL.Serv.AMConnectionSv.Inst.GetPassthroughConnections
                _lst.Add(New ClientSock(amcon))
                _lst.Last.Logger = SI.Logger
            Next
        End Sub
        Friend Overridable Sub AddtoOutputque(ba As CR.Bytes.ByteAppender)
            ' With no connections, buffers are dropped instead of queued, which matches
            ' ConnectandStart never starting the queue in that case.
            If _lst.Count > 0 Then
                _queue.AddToQue(ba)
            End If
        End Sub
        Public Overridable Sub ConnectandStart()
            For Each s In _lst
                s.Connect()
            Next
            ' The queue starts only when at least one socket exists.
            If _lst.Count > 0 Then _queue.Start()
        End Sub
        Public Overridable Sub StopandClose()
            For Each s In _lst
                s.Close()
            Next
            ' Sockets are closed first; the queue is closed only if it could have been started,
            ' with UseSyncronousClose set to False beforehand.
            If _lst.Count > 0 Then
                _queue.UseSyncronousClose = False
                _queue.Close()
            End If
        End Sub
        ''' <summary>
        ''' Called for each dequeued buffer; the same ByteAppender goes to each qualifying socket,
        ''' and disabled or disconnected ones are skipped.
        ''' </summary>
        Protected Overridable Sub SendToSockets(ba As CR.Bytes.ByteAppender)
            For Each s In _lst
                If s.AmCon.Enabled AndAlso s.IsConnectedandRunning Then
                    s.SendBuff(ba, False)
                End If
            Next
        End Sub

    End Class

End Class
