' Collects watch group data rows for a session, session list, long session, member session or
' machine and date range from three places: the current meter table, any archive tables whose
' dates overlap the request, and the main WatchGroupDatas table. Each query shape comes from a
' small builder class that adds its own Where clause and parameters to a shared "Select table.*
' From table" text, so callers can append further "and" conditions and an Order By. Rows from the
' current table are read first, and the smallest WatchGroupData_ID among them becomes a cutoff for
' the archive and main queries. All rows are then merged and sorted by UpdateTime. The singleton's
' ArchHolder must be initialised before archive tables are consulted, which the public getters do
' on first use.
Imports System.Data.SqlClient
Imports SQLLib.ObjectBased

Public Class WgdAllGetter
    ''' <summary>
    ''' Keeps the list of known archive tables and whether each one is present in the archive
    ''' database; the list is filled only by Init.
    ''' </summary>
    Public Class ArchHolder
        Friend _ArchOledbHelper As SQLLib.Archiving.ArchOledbHelper

        ''' <summary>
        ''' False when no archive settings were read, in which case the getters skip archive tables
        ''' entirely.
        ''' </summary>
        Friend ReadOnly Property HasSettings() As Boolean
            Get
                Return _regarch.HasSettings()
            End Get
        End Property


        ''' <summary>
        ''' One archive table entry; its start date comes from the table name and its end date from
        ''' the inherited EndDate.
        ''' </summary>
        Public Class WGD_ArchLogic
            Inherits DAL.OBJ.WGD_ArchTable
            Private _Exists As Boolean
            ''' <summary>
            ''' Set to True only by Init, when the archive database lists a table with this name.
            ''' </summary>
            Public Property Exists As Boolean
                Get
                    Return _Exists
                End Get
                Set(ByVal value As Boolean)
                    _Exists = value
                End Set
            End Property
            ''' <summary>
            ''' Overlap test of the table's span [start, EndDate] against the requested days. For a
            ''' table covering 1 to 31 March, a request of 28 Feb to 2 Mar returns True, and 1 to 5
            ''' April returns False.
            ''' </summary>
            Public Function ShouldCheck(startdate As Date, enddate As Date) As Boolean
                Dim st = GetstartDate()
                ' The 1/1/1900 sentinel means the name held no date, so such tables are never
                ' queried.
                If st = #1/1/1900# Then Return False
                If EndDate < startdate.Date Then Return False
                If st > enddate.Date Then Return False
                Return True
            End Function
            Public Overrides Function ToString() As String
                Return GetstartDate.ToShortDateString() & " to " & EndDate.ToShortDateString
            End Function
            ''' <summary>
            ''' Reads year, month and day from parts 1 to 3 of the name split on "_". For example,
            ''' "X_2021_04_30" gives 30 April 2021. Fewer than four parts, or a non-numeric part,
            ''' gives the 1/1/1900 sentinel.
            ''' </summary>
            Private Function GetstartDate() As Date
                Dim lst() = ArchTableName.Split("_")
                If lst.Count > 3 Then
                    For i = 1 To 3
                        If IsNumeric(lst(i)) = False Then Return #1/1/1900#
                    Next
                    ' Numeric parts that are not a real date, such as a month of 13, make the Date
                    ' constructor throw here.
                    Return New Date(CInt(lst(1)), CInt(lst(2)), CInt(lst(3)))
                Else
                    Return #1/1/1900#
                End If
            End Function
        End Class
        ''' <summary>
        ''' Keyed by archive table name; when a name repeats, the first entry read is kept.
        ''' </summary>
        Protected _dict As New Dictionary(Of String, WGD_ArchLogic)
        Private _regarch As NMPApp.ArchiveSettings
        ''' <summary>
        ''' Archive settings are read once, when the holder is created together with the singleton.
        ''' </summary>
        Public Sub New()
            If _regarch Is Nothing Then
                _regarch = New NMPApp.ArchiveSettings
                _regarch.ReadAll()
            End If
        End Sub
        Public ReadOnly Property Dict As Dictionary(Of String, WGD_ArchLogic)
            Get
                Return _dict
            End Get
        End Property
        ''' <summary>
        ''' The main watch group data service, passed to the archive helper in Init.
        ''' </summary>
        Protected Function getMainService() As SQLLib.Serv.SQLService(Of DAL.OBJ.WatchGroupDataDirect)
            Return DAL.Serv.WGDSv.Inst
        End Function

        Protected Sub BuildandCheckAchiveTables()
        End Sub
        ''' <summary>
        ''' Rebuilds the table list from scratch. It leaves the dictionary empty when there are no
        ''' settings or the archive connection test fails, so later lookups then use only the
        ''' current and main tables.
        ''' </summary>
        Friend Sub Init()
            Dim er As String = ""
            _dict.Clear()
            If _regarch.HasSettings() AndAlso DAL.Serv.BPArchService.Inst.TestConnection(Nothing, er) Then
                _ArchOledbHelper = New SQLLib.Archiving.ArchOledbHelper(getMainService(), DAL.Serv.BPArchService.Inst.FindCondata())
                ' Entries are loaded as WGD_ArchLogic so each carries its own date parsing and
                ' overlap test.
                For Each item In DAL.OBJ.WGD_ArchTable.DB.GetAllArchTables(Of WGD_ArchLogic)().Values
                    If _dict.ContainsKey(item.ArchTableName) = False Then
                        _dict.Add(item.ArchTableName, item)
                    End If
                Next
                ' Names of tables actually present in the archive; if the call returns Nothing,
                ' every entry keeps Exists False and is skipped.
                Dim lst = _ArchOledbHelper.GetTables("WGD", SQLLib.Archiving.ArchOledbHelper.Connections.Archive)
                If lst IsNot Nothing Then
                    For Each item In _dict.Values
                        If lst.Contains(item.ArchTableName) Then
                            item.Exists = True
                        End If
                    Next
                End If
            End If

        End Sub
    End Class
    Public ReadOnly Property ArchTableHolder() As ArchHolder
        Get
            Return _ArchHolder
        End Get
    End Property
    ''' <summary>
    ''' Created with the instance, so the archive settings are read on first access to Inst.
    ''' </summary>
    Dim _ArchHolder As New ArchHolder
    Private Class OneSessionBuilder
        Inherits OneSqlCommandBuilderBase
        Private prop As ReportObjects.WGD.ExtraProp = ReportObjects.WGD.EProp
        Private _sessionid As Long
        Public Sub New(sessionid As Long)
            _sessionid = sessionid
        End Sub
        Protected Overrides Function AddToParamaters(cmd As SqlClient.SqlCommand) As SqlClient.SqlCommand
            Dim cprm = New SqlClient.SqlParameter("@sessionid", _sessionid)
            cmd.Parameters.Add(cprm)
            Return cmd
        End Function
        Protected Overrides Function AddTosql(sql As String, cmd As SqlClient.SqlCommand) As String
            sql += " Where " & prop.Session_ID & " = @sessionid"
            Return sql
        End Function
    End Class
    ''' <summary>
    ''' Filters by a list of session ids written straight into the SQL text, so this builder adds no
    ''' parameters.
    ''' </summary>
    Private Class SesstionListBuilder
        Inherits OneSqlCommandBuilderBase
        Private prop As ReportObjects.WGD.ExtraProp = ReportObjects.WGD.EProp
        Private _lstses As List(Of Long)
        Public Sub New(lstsess As List(Of Long))
            _lstses = lstsess

        End Sub
        Protected Overrides Function AddToParamaters(cmd As SqlClient.SqlCommand) As SqlClient.SqlCommand
            Return cmd
        End Function
        ''' <summary>
        ''' The counter places commas between ids only, so {5, 7} becomes " Where &lt;Session_ID&gt;
        ''' in  (5,7) ".
        ''' </summary>
        Protected Overrides Function AddTosql(sql As String, cmd As SqlClient.SqlCommand) As String
            sql += " Where " & prop.Session_ID & " in  ("
            Dim i As Integer
            For Each item In _lstses
                If i > 0 Then
                    sql += ","
                End If
                sql += CStr(item)
                i += 1
            Next
            sql += ") "
            Return sql
        End Function
    End Class
    Private Class LongsessionBuilder
        Inherits OneSqlCommandBuilderBase
        Private prop As ReportObjects.WGD.ExtraProp = ReportObjects.WGD.EProp
        Private _longsessionid As Long
        Public Sub New(longsessionid As Long)
            _longsessionid = longsessionid
        End Sub
        Protected Overrides Function AddToParamaters(cmd As SqlClient.SqlCommand) As SqlClient.SqlCommand
            Dim cprm = New SqlClient.SqlParameter("@longsessionid", _longsessionid)
            cmd.Parameters.Add(cprm)
            Return cmd
        End Function
        Protected Overrides Function AddTosql(sql As String, cmd As SqlClient.SqlCommand) As String
            sql += " Where " & prop.LongSession_ID & " = @longsessionid"
            Return sql
        End Function
    End Class

    Private Class OnemebembersessionBuilder
        Inherits OneSqlCommandBuilderBase
        Private prop As ReportObjects.WGD.ExtraProp = ReportObjects.WGD.EProp
        Private _membersessionid As Long
        Public Sub New(membersessionid As Long)
            _membersessionid = membersessionid
        End Sub
        Protected Overrides Function AddToParamaters(cmd As SqlClient.SqlCommand) As SqlClient.SqlCommand
            Dim cprm = New SqlClient.SqlParameter("@membersessionid", _membersessionid)
            cmd.Parameters.Add(cprm)
            Return cmd
        End Function
        Protected Overrides Function AddTosql(sql As String, cmd As SqlClient.SqlCommand) As String
            sql += " Where " & prop.MemberSession_ID & " = @membersessionid"
            Return sql
        End Function
    End Class
    ''' <summary>
    ''' Filters on UpdateTime between the two dates, with both ends included.
    ''' </summary>
    Private Class DateCommandBuilder
        Inherits OneSqlCommandBuilderBase
        Private prop As ReportObjects.WGD.ExtraProp = ReportObjects.WGD.EProp
        Private _datestart As DateTime
        Private _dateend As DateTime
        Public Sub New(datestart As DateTime, dateend As DateTime)
            _datestart = datestart
            _dateend = dateend
        End Sub
        Protected Overrides Function AddToParamaters(cmd As SqlClient.SqlCommand) As SqlClient.SqlCommand
            Dim cprm = New SqlClient.SqlParameter("@datestart", _datestart)
            cmd.Parameters.Add(cprm)
            cprm = New SqlClient.SqlParameter("@dateend", _dateend)
            cmd.Parameters.Add(cprm)
            Return cmd
        End Function
        Protected Overrides Function AddTosql(sql As String, cmd As SqlClient.SqlCommand) As String
            sql += " Where " & prop.UpdateTime & ">= @datestart"
            sql += " and " & prop.UpdateTime & "<= @dateend"
            Return sql
        End Function
    End Class
    ''' <summary>
    ''' Adds an EGM_ID match to the date range filter.
    ''' </summary>
    Private Class DateAndegmBuilder
        Inherits DateCommandBuilder
        Private _egmid As Integer
        Public Sub New(datestart As DateTime, dateend As DateTime, egmid As Integer)
            MyBase.New(datestart, dateend)
            _egmid = egmid
        End Sub
        Protected Overrides Function AddToParamaters(cmd As SqlClient.SqlCommand) As SqlClient.SqlCommand
            ' Base parameters are added first so that the command carries all three.
            cmd = MyBase.AddToParamaters(cmd)
            Dim cprm = New SqlParameter("@egmid", _egmid)
            cmd.Parameters.Add(cprm)
            Return cmd
        End Function

        Protected Overrides Function AddTosql(sql As String, cmd As SqlClient.SqlCommand) As String
            ' The base text supplies the Where, so this condition must start with "and".
            sql = MyBase.AddTosql(sql, cmd)
            sql += " and EGM_ID= @egmid"
            Return sql
        End Function
    End Class
    ''' <summary>
    ''' Every subclass's AddTosql adds a Where clause, so callers may append " and ..." and an Order
    ''' By to the returned text.
    ''' </summary>
    Private MustInherit Class OneSqlCommandBuilderBase
        Protected MustOverride Function AddToParamaters(cmd As SqlClient.SqlCommand) As SqlClient.SqlCommand
        Protected MustOverride Function AddTosql(sql As String, cmd As SqlClient.SqlCommand) As String

        ''' <summary>
        ''' Parameters are attached before the text is built; the table name is the only part that
        ''' changes between the current, archive and main queries.
        ''' </summary>
        Friend Overridable Function GetSQLCommand(tableName As String) As SqlCommand
            Dim cmd As New SqlCommand
            cmd = AddToParamaters(cmd)
            Dim sql As String = ""
            sql = "Select "
            sql += tableName & ".* From  " & tableName
            sql = AddTosql(sql, cmd)
            cmd.CommandText = sql
            Return cmd
        End Function
        ''' <summary>
        ''' Loads rows into new objects of type t and appends them to lst. It also lowers firstid to
        ''' the smallest WatchGroupData_ID seen, so the caller can cut off later queries.
        ''' </summary>
        Friend Sub Addtolist(Of t As {New, ReportObjects.WGD})(cmd As SqlClient.SqlCommand, lst As List(Of ReportObjects.WGD), ByRef firstid As Long, service As SQLLib.ObjectBased.Serv.BPSqlService)
            Dim tb = service.GetDataTable(cmd, Nothing)
            If tb IsNot Nothing Then
                For Each rw In tb.Rows
                    Dim wgd As New t
                    wgd.SqlData(Of t)().SetCurrentvalues(rw, wgd)
                    lst.Add(wgd)
                    ' Zero means no id has been seen yet, so the first row sets it and later rows
                    ' can only lower it.
                    If firstid = 0 Then
                        firstid = wgd.WatchGroupData_ID
                    Else
                        firstid = Math.Min(firstid, wgd.WatchGroupData_ID)
                    End If
                Next
            End If

        End Sub
        ''' <summary>
        ''' Same loading as the overload above but without tracking an id; used for the archive and
        ''' main tables.
        ''' </summary>
        Friend Sub Addtolist(Of t As {New, ReportObjects.WGD})(cmd As SqlClient.SqlCommand, lst As List(Of ReportObjects.WGD), service As SQLLib.ObjectBased.Serv.BPSqlService)
            Dim tb = service.GetDataTable(cmd, Nothing)
            If tb IsNot Nothing Then
                For Each rw In tb.Rows
                    Dim wgd As New t
                    wgd.SqlData(Of t)().SetCurrentvalues(rw, wgd)
                    lst.Add(wgd)
                Next
            End If

        End Sub
    End Class
    ''' <summary>
    ''' Builds plain SQL text (no parameters) for a list of ids, matched against a column whose name
    ''' defaults to MemberSession_ID.
    ''' </summary>
    Private Class SessionListSqlBuilder
        Private _lstsession As List(Of Long)
        Private _sessidName As String = "MemberSession_ID"
        Public Sub New(lstsession As List(Of Long), Optional sessidName As String = "MemberSession_ID")
            _lstsession = lstsession
            _sessidName = sessidName
        End Sub
        ''' <summary>
        ''' Splits the ids into statements of at most 50 ids each. For example, 120 ids give three
        ''' statements holding 50, 50 and 20 ids, and an empty list gives no statements at all.
        ''' </summary>
        Friend Function GetSQLList(tableName As String) As List(Of String)
            Dim rval As New List(Of String)

            Dim sql As String = ""
            For i = 0 To _lstsession.Count - 1
                ' At every 50th id the statement in progress is closed and stored before the next
                ' one is started.
                If i Mod 50 = 0 AndAlso sql <> "" Then
                    sql += " )"
                    rval.Add(sql)
                    sql = ""
                End If
                If i Mod 50 = 0 Then
                    sql = "Select "
                    sql += tableName & ".* From  " & tableName
                    sql += " Where " & tableName & "." & _sessidName & " In ("
                Else
                    sql += ","
                End If
                sql += _lstsession(i).ToString

            Next
            ' Closes and stores the final, partly filled statement.
            If sql <> "" Then
                sql += " )"
                rval.Add(sql)
            End If
            Return rval
        End Function
        ''' <summary>
        ''' Like the command-based overload, it lowers firstid while loading rows, but the first row
        ''' seeds it from PrimaryKey.
        ''' </summary>
        Friend Sub Addtolist(Of t As {New, IOverridesCashAndFundsOut, ReportObjects.WGD})(sql As String, lst As List(Of ReportObjects.WGD), ByRef firstid As Long, service As SQLLib.ObjectBased.Serv.BPSqlService)
            Dim tb = service.GetDataTableFromsql(sql, Nothing)

            For Each rw In tb.Rows
                Dim wgd As New t
                wgd.SqlData(Of t)().SetCurrentvalues(rw, wgd)
                lst.Add(wgd)
                If firstid = 0 Then
                    firstid = wgd.PrimaryKey
                Else
                    firstid = Math.Min(firstid, wgd.WatchGroupData_ID)
                End If
            Next

        End Sub
        ''' <summary>
        ''' Loads rows from raw SQL text without tracking an id.
        ''' </summary>
        Friend Sub Addtolist(Of t As {New, ReportObjects.WGD})(sql As String, lst As List(Of ReportObjects.WGD), service As SQLLib.ObjectBased.Serv.BPSqlService)
            Dim tb = service.GetDataTableFromsql(sql, Nothing)

            For Each rw In tb.Rows
                Dim wgd As New t
                wgd.SqlData(Of t)().SetCurrentvalues(rw, wgd)
                lst.Add(wgd)
            Next

        End Sub
    End Class
    ''' <summary>
    ''' Orders rows by UpdateTime ascending. List.Sort is not stable, so rows with equal times may
    ''' come out in any order.
    ''' </summary>
    Private Class wgdsorter
        Implements System.Collections.Generic.IComparer(Of ReportObjects.WGD)

        Public Function Compare(x As ReportObjects.WGD, y As ReportObjects.WGD) As Integer Implements System.Collections.Generic.IComparer(Of ReportObjects.WGD).Compare
            If x.UpdateTime > y.UpdateTime Then Return 1
            If x.UpdateTime = y.UpdateTime Then Return 0
            Return -1
        End Function
    End Class
    ''' <summary>
    ''' Same ascending UpdateTime order for WGDMS rows.
    ''' </summary>
    Private Class wgdirectsorter
        Implements System.Collections.Generic.IComparer(Of ReportObjects.MemberSessions.WGDMS)

        Public Function Compare(x As ReportObjects.MemberSessions.WGDMS, y As ReportObjects.MemberSessions.WGDMS) As Integer Implements System.Collections.Generic.IComparer(Of ReportObjects.MemberSessions.WGDMS).Compare
            If x.UpdateTime > y.UpdateTime Then Return 1
            If x.UpdateTime = y.UpdateTime Then Return 0
            Return -1
        End Function
    End Class
    ''' <summary>
    ''' Looks up the alert's sessions by Session_ID within one day either side of the alert time,
    ''' then wraps the sorted rows in a FirstLastWgd.
    ''' </summary>
    Public Function GetFromAlert2(Of t As {New, ReportObjects.MemberSessions.WGDMS}, C As {New, ReportObjects.WGD, IOverridesCashAndFundsOut})(ad As DAL.OBJ.AlertData, Optional showall As Boolean = True) As LorbeZo.TempMainArchived.AllWatchGroupData.FirstLastWgd(Of ReportObjects.WGD)
        Dim lst As List(Of ReportObjects.WGD) = GetAllfromSessions(Of t, C)(ad.SessionPkList, ad.updatedTime.AddDays(-1), ad.updatedTime.AddDays(1), DAL.OBJ.WatchGroupDataDirect.Prop.Session_ID)
        Return New TempMainArchived.AllWatchGroupData.FirstLastWgd(Of ReportObjects.WGD)(lst)
    End Function
    ''' <summary>
    ''' List-based form of GetgenericAllfrom. The date range is used only to choose archive tables;
    ''' the rows themselves are matched by session id alone.
    ''' </summary>
    Public Function GetAllfromSessions(Of t As {New, ReportObjects.MemberSessions.WGDMS}, C As {New, ReportObjects.WGD, IOverridesCashAndFundsOut})(lstsession As List(Of Long), startdate As Date, enddate As Date, Optional sessidName As String = "MemberSession_ID") As List(Of ReportObjects.WGD)
        If _wasinitialised = False Then
            _ArchHolder.Init()
        End If
        Dim builder As New SessionListSqlBuilder(lstsession, sessidName)
        Dim sqllst As List(Of String)
        Dim firstid As Long
        ' Current rows are loaded as C into their own list and added to the result only after the
        ' archive and main rows.
        sqllst = builder.GetSQLList("AACurrentMeterData")
        Dim sql As String
        Dim rslt As New List(Of ReportObjects.WGD)
        For Each sql In sqllst
            sql += " Order By MeterData_ID asc"
            builder.Addtolist(Of C)(sql, rslt, firstid, DAL.Serv.BPService.Inst)
        Next

        Dim rval As New List(Of ReportObjects.WGD)
        ' Only archive tables that exist and overlap the dates are queried, in dictionary order.
        If _ArchHolder.HasSettings Then
            For Each wgdarc In _ArchHolder.Dict.Values
                If wgdarc.Exists AndAlso wgdarc.ShouldCheck(startdate, enddate) Then
                    sqllst = builder.GetSQLList(wgdarc.ArchTableName)
                    For Each sql In sqllst
                        ' The cutoff is appended right after the closing " )", which still gives
                        ' valid SQL.
                        If firstid > 0 Then
                            sql += "and  WatchGroupData_ID < " & firstid.ToString
                        End If

                        sql += " Order By WatchGroupData_ID asc"
                        builder.Addtolist(Of t)(sql, rval, DAL.Serv.BPArchService.Inst)
                    Next
                End If
            Next
        End If
        ' The main table is always queried, with the same cutoff as the archive tables.
        sqllst = builder.GetSQLList("WatchGroupDatas")

        For Each sql In sqllst
            If firstid > 0 Then
                sql += "and  WatchGroupData_ID < " & firstid.ToString
            End If

            sql += " Order By WatchGroupData_ID asc"
            builder.Addtolist(Of t)(sql, rval, DAL.Serv.BPService.Inst)
        Next


        For Each item In rslt
            rval.Add(item)
        Next
        ' The final sort by UpdateTime decides the output order, whatever order the per-table
        ' queries returned.
        rval.Sort(New wgdsorter())
        Return rval
    End Function
    ''' <summary>
    ''' The search window is one day either side of the card start time, and it is used only to
    ''' choose archive tables.
    ''' </summary>
    Public Function GetFrompkAnddateStart(Of t As {New, ReportObjects.WGD}, C As {New, ReportObjects.WGD, IOverridesCashAndFundsOut})(msid As Long, CardTimeStart As Date) As List(Of ReportObjects.WGD)
        Dim builder As New OnemebembersessionBuilder(msid)

        Return GetgenericAllfrom(Of t, C)(builder, CardTimeStart.AddDays(-1), CardTimeStart.AddDays(1))
    End Function
    ''' <summary>
    ''' Uses the temporary member session's key and card start time; the overload below does the
    ''' same for TempMemberSession.
    ''' </summary>
    Public Function GetFromMembersessions(Of t As {New, ReportObjects.WGD}, C As {New, ReportObjects.WGD, IOverridesCashAndFundsOut})(tms As DAL.OBJ.TempMemSessDirect) As List(Of ReportObjects.WGD)
        Dim builder As New OnemebembersessionBuilder(tms.PrimaryKey)

        Return GetgenericAllfrom(Of t, C)(builder, tms.CardTimeStart.AddDays(-1), tms.CardTimeStart.AddDays(1))
    End Function
    Public Function GetFromMembersessions(Of t As {New, ReportObjects.WGD}, C As {New, ReportObjects.WGD, IOverridesCashAndFundsOut})(tms As DAL.OBJ.TempMemberSession) As List(Of ReportObjects.WGD)
        Dim builder As New OnemebembersessionBuilder(tms.PrimaryKey)

        Return GetgenericAllfrom(Of t, C)(builder, tms.CardTimeStart.AddDays(-1), tms.CardTimeStart.AddDays(1))
    End Function
    ''' <summary>
    ''' Rows are filtered on the exact times, while the day-wider window only chooses which archive
    ''' tables to search.
    ''' </summary>
    Public Function GetForEgmAtDates(Of t As {New, ReportObjects.WGD}, C As {New, ReportObjects.WGD, IOverridesCashAndFundsOut})(egmid As Integer, StartTime As DateTime, endTime As DateTime) As List(Of ReportObjects.WGD)
        Dim builder As New DateAndegmBuilder(StartTime, endTime, egmid)

        Return GetgenericAllfrom(Of t, C)(builder, StartTime.AddDays(-1), endTime.AddDays(1))
    End Function
    ''' <summary>
    ''' When temponly is True only the current meter table is read and the dates are ignored.
    ''' </summary>
    Public Function GetFromLongSession(Of t As {New, ReportObjects.WGD}, C As {New, ReportObjects.WGD, IOverridesCashAndFundsOut})(longsessionid As Long, StartTime As DateTime, endTime As DateTime, temponly As Boolean) As List(Of ReportObjects.WGD)
        Dim builder As New LongsessionBuilder(longsessionid)
        If temponly Then
            Return GetgenericAllfromTemp(Of t, C)(builder)
        Else
            Return GetgenericAllfrom(Of t, C)(builder, StartTime.AddDays(-1), endTime.AddDays(1))
        End If

    End Function
    ''' <summary>
    ''' Widens the range by one day on each side before archive tables are chosen.
    ''' </summary>
    Public Function GetFromsessionList(Of t As {New, ReportObjects.WGD}, C As {New, ReportObjects.WGD, IOverridesCashAndFundsOut})(lst As List(Of Long), StartTime As DateTime, endTime As DateTime) As List(Of ReportObjects.WGD)
        Dim builder As New SesstionListBuilder(lst)
        Return GetgenericAllfrom(Of t, C)(builder, StartTime.AddDays(-1), endTime.AddDays(1))
    End Function
    ''' <summary>
    ''' Single-session form, with the same day-wider window for archive selection.
    ''' </summary>
    Public Function GetFromOnesession(Of t As {New, ReportObjects.WGD}, C As {New, ReportObjects.WGD, IOverridesCashAndFundsOut})(sessionid As Long, StartTime As DateTime, endTime As DateTime) As List(Of ReportObjects.WGD)
        Dim builder As New OneSessionBuilder(sessionid)
        Return GetgenericAllfrom(Of t, C)(builder, StartTime.AddDays(-1), endTime.AddDays(1))
    End Function
    ''' <summary>
    ''' Required of the current-table row type C by every getter.
    ''' </summary>
    Public Interface IOverridesCashAndFundsOut
        Property Cash_In As Long
        ReadOnly Property ElectronicFundsInDec As Double
        ReadOnly Property TicketedFundsInDec As Double
        ReadOnly Property FundWithdrawnDec As Double
        ReadOnly Property Cash_InDec As Double


        Property Funds_Out As Long
        ReadOnly Property Funds_OutDec As Double

        Property Games_Played As Long
    End Interface
    ''' <summary>
    ''' Reads only the current meter table, so it needs no archive initialisation; firstid is
    ''' tracked but not used afterwards.
    ''' </summary>
    Private Function GetgenericAllfromTemp(Of t As {New, ReportObjects.WGD}, C As {New, ReportObjects.WGD, IOverridesCashAndFundsOut})(builder As OneSqlCommandBuilderBase) As List(Of ReportObjects.WGD)
        Dim lstcurr As New List(Of ReportObjects.WGD)

        Dim firstid As Long
        Dim cmd = builder.GetSQLCommand("AACurrentMeterData") 'use the object to create the basic sql 
        cmd.CommandText += " Order By MeterData_ID asc"
        builder.Addtolist(Of C)(cmd, lstcurr, firstid, DAL.Serv.BPService.Inst)
        lstcurr.Sort(New wgdsorter())
        Return lstcurr

    End Function
    ''' <summary>
    ''' The shared lookup. Current rows are read first, ordered by UpdateTime, to set the id cutoff.
    ''' Then archive and main rows with smaller ids are read, everything is merged and sorted by
    ''' UpdateTime.
    ''' </summary>
    Private Function GetgenericAllfrom(Of t As {New, ReportObjects.WGD}, C As {New, ReportObjects.WGD, IOverridesCashAndFundsOut})(builder As OneSqlCommandBuilderBase, startdate As Date, enddate As Date) As List(Of ReportObjects.WGD)
        If _wasinitialised = False Then
            _ArchHolder.Init()
            _wasinitialised = True
        End If
        Dim lstcurr As New List(Of ReportObjects.WGD)

        Dim firstid As Long
        ' The builder supplies the Where clause and parameters; only the table name differs
        ' between the three queries.
        Dim cmd = builder.GetSQLCommand("AACurrentMeterData") 'use the object to create the basic sql 
        cmd.CommandText += " Order By " & DAL.OBJ.AACurrentMeterData.Prop.UpdateTime.PropName & " asc "
        builder.Addtolist(Of C)(cmd, lstcurr, firstid, DAL.Serv.BPService.Inst)

        Dim lst As New List(Of ReportObjects.WGD)
        ' With no archive settings, or when Init found no tables, only the current and main tables
        ' are read.
        If _ArchHolder.HasSettings Then
            For Each item In _ArchHolder.Dict.Values
                If item.Exists AndAlso item.ShouldCheck(startdate, enddate) Then
                    Dim cmdArch = builder.GetSQLCommand(item.ArchTableName)  'use the object to create the basic sql 
                    ' Zero means the current table returned nothing, and then archive rows are not
                    ' limited by id.
                    If firstid > 0 Then
                        cmdArch.CommandText += " and  WatchGroupData_ID < " & firstid.ToString
                    End If

                    cmdArch.CommandText += " Order By " & DAL.OBJ.WatchGroupData.Prop.UpdateTime & " asc "
                    builder.Addtolist(Of t)(cmdArch, lst, DAL.Serv.BPArchService.Inst)
                End If
            Next
        End If

        ' A new command is built per table because each SqlCommand gets its own parameter objects.
        Dim cmdMain = builder.GetSQLCommand("WatchGroupDatas") 'use the object to create the basic sql 
        If firstid > 0 Then
            cmdMain.CommandText += " and  WatchGroupData_ID < " & firstid.ToString
        End If

        cmdMain.CommandText += " Order By " & DAL.OBJ.WatchGroupData.Prop.UpdateTime & " asc "
        builder.Addtolist(Of t)(cmdMain, lst, DAL.Serv.BPService.Inst)

        ' Current rows go in after the historical ones; the sort below interleaves them by time.
        For Each item In lstcurr
            lst.Add(item)
        Next
        lst.Sort(New wgdsorter())
        Return lst
    End Function

    ''' <summary>
    ''' Private so that the shared Inst property is the only way to get an instance.
    ''' </summary>
    Private Sub New()

    End Sub
    ''' <summary>
    ''' Created lazily on first access to Inst.
    ''' </summary>
    Private Shared _inst As WgdAllGetter
    Public Shared ReadOnly Property Inst As WgdAllGetter
        Get
            If _inst Is Nothing Then
                _inst = New WgdAllGetter
            End If
            Return _inst
        End Get
    End Property
    Private _wasinitialised As Boolean = False
    ''' <summary>
    ''' Reloads the archive table list and marks the getter as initialised, so the lazy Init in
    ''' GetgenericAllfrom is skipped afterwards.
    ''' </summary>
    Public Sub Init()
        _ArchHolder.Init()
        _wasinitialised = True
    End Sub
End Class
