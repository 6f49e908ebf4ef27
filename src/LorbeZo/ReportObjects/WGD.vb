' Extends the watch group data row type with report values: amounts divided by 100, running
' totals, grouping keys, machine details taken from the parent EGM, and per-column background
' colours. Several values are only meaningful after shared list routines have run over the rows.
' UpdateSessionTimesFromId or UpdatesessionTimesSort fill each row's group-first row and
' cumulative games. UpdateGroupingProperties fills the per-session first row.
' SessionObject.UpdateSessionObjects attaches the session objects that SetNetTotals and the
' sort-time comparer read, and Ticketcolours.AddBackColourstoTickets links ticket-in rows with
' ticket-out rows for colouring. MemberDataFinderOneEGM takes one machine's rows, builds a time
' window and a chain of reset runs, loads member data for that window and stamps each record with
' a reset number so GetMd can return a row's records.
Imports System.Collections.Generic
Imports System.Drawing
Imports LorbeZo.ReportObjects.MemberSessions
Imports DAL.Serv
Imports DAL.OBJ
Imports NMPApp
Imports SQLLib
Namespace ReportObjects
Public Class WGD
    Inherits DAL.OBJ.WatchGroupDataDirect
    Implements System.IComparable(Of WGD)
    ''' <summary>
    ''' Colour group in which this row is the ticket-in side. Only Ticketcolours sets it, and it
    ''' stays Nothing for an unmatched row.
    ''' </summary>
    Private _tcin As Ticketcolours
    ''' <summary>
    ''' Colour group in which this row is a ticket-out. Only Ticketcolours.AddTicketsOut sets it.
    ''' </summary>
    Private _tcout As Ticketcolours
    ''' <summary>
    ''' The sorters are shared and created lazily on first use, so every list sort reuses one
    ''' comparer instance.
    ''' </summary>
    Private Shared _Ssorter As Sortimesorter
    Private Shared _Usorter As UpdateTimeSorter
    Private Shared _ExtraProp As ExtraProp
    ''' <summary>
    ''' Set only by UpdateGroupingProperties. The SessionsFirst properties dereference it, so they
    ''' fail until that routine has run over a list containing this row.
    ''' </summary>
    Private _SessionsFirstWgd As WGD
    Private _Wgdlist As List(Of WGD)
    Public UnallocatedCashOutFornextSession As Long
    Private _GamesPlayedInc As Long
    ''' <summary>
    ''' Nine palette entries. A colour group picks its entry by colour index Mod 9, so group 9
    ''' reuses the first colour.
    ''' </summary>
    Public Shared Colours() As System.Drawing.Color = New System.Drawing.Color() {System.Drawing.Color.FromArgb(150, 200, 255), System.Drawing.Color.FromArgb(255, 200, 120), System.Drawing.Color.FromArgb(200, 150, 255), System.Drawing.Color.FromArgb(255, 150, 150), System.Drawing.Color.FromArgb(150, 255, 255), System.Drawing.Color.FromArgb(255, 150, 255), System.Drawing.Color.FromArgb(255, 255, 150), System.Drawing.Color.FromArgb(255, 220, 190), System.Drawing.Color.FromArgb(150, 255, 150)}
    ''' <summary>
    ''' Light grey, used for a ticket amount that is above zero but belongs to no colour group.
    ''' </summary>
    Public Shared Unmatchedcolour As Color = Color.FromArgb(220, 220, 220)
    ''' <summary>The report names of the FundsOut and GamesPlayed columns (Funds_Out, Games_Played).</summary>
    Public Overridable Property Funds_Out As Long
        Get
            Return FundsOut
        End Get
        Set(value As Long)
            FundsOut = value
        End Set
    End Property
    Public Overridable Property Games_Played As Long
        Get
            Return GamesPlayed
        End Get
        Set(value As Long)
            GamesPlayed = value
        End Set
    End Property
    Public Overridable ReadOnly Property IssObject As ISessionObject
        Get
            Return Session
        End Get
    End Property
    ''' <summary>
    ''' Returns a cell colour for only the two ticket columns. A matched row asks its group. An
    ''' unmatched row with a positive amount gets grey, and an unmatched row with no amount gets
    ''' white. Any other column name leaves result at the default, empty Color.
    ''' </summary>
    Default ReadOnly Property TicketBackground(columnname As String) As System.Drawing.Color
        Get
            Dim result As Color
            If columnname = EProp.TicketedFundsInDec Then
                If _tcin IsNot Nothing Then
                    result = _tcin.GetBackgroundColour(columnname, Me)
                ElseIf TicketedFundsIn > 0 Then
                    result = Unmatchedcolour
                Else
                    result = Color.White
                End If
            ElseIf columnname = EProp.TicketsOutDec Then
                If _tcout IsNot Nothing Then
                    result = _tcout.GetBackgroundColour(columnname, Me)
                ElseIf TicketsOutDec > 0 Then
                    result = Unmatchedcolour
                Else
                    result = Color.White
                End If
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Running total, written only by SetNetTotals. It is zero until that routine has processed the
    ''' list.
    ''' </summary>
    Dim NetTotalFundsIn As Long
    Public ReadOnly Property NetWinLossDec As Double
        Get
            ' Stored totals are whole numbers divided by 100 here. For example, a running total of
            ' -900 reads as -9.0.
            Return NetWinLoss / 100
        End Get
    End Property
    Dim NetWinLoss As Long
    Public ReadOnly Property NetTotalFundsInDec As Double
        Get
            Return NetTotalFundsIn / 100
        End Get
    End Property
    ''' <summary>
    ''' Sums the three funds-in sources and includes the TicketedFundsIn override, which may fall
    ''' back to a Tickets_In column.
    ''' </summary>
    Public Overridable ReadOnly Property AllFundsIn As Long
        Get
            Return Cash_In + TicketedFundsIn + ElectronicFundsIn
        End Get
    End Property
    ''' <summary>
    ''' Walks the list in its current order and writes running totals into each row, so the caller
    ''' sorts first. Funds in adds AllFundsIn minus Funds_Out for a row with a session, nothing for
    ''' the last session of a multi-session list, and plain AllFundsIn for a row without a session.
    ''' Example: row A has no session, 1000 in, 300 won and 500 turnover, so the totals are in 1000
    ''' and win/loss -200. Row B has a session, 2000 in, 500 out, 0 won and 700 turnover, so the
    ''' totals become 2500 and -900.
    ''' </summary>
    Public Shared Sub SetNetTotals(Of t As WGD)(lst As List(Of t))
        Dim cnt As Integer
        Dim dnettotalin As Decimal
        Dim dnettotalout As Decimal
        For Each wg In lst
            If wg.IssObject IsNot Nothing Then
                ' IsLastOfMulti is set by SessionObject.UpdateSessionObjects, so sessions must be
                ' attached before this runs.
                If Not wg.IssObject.IsLastOfMulti Then
                    dnettotalin += CDec(wg.AllFundsIn - wg.Funds_Out)
                End If
            Else
                dnettotalin += CDec(wg.AllFundsIn)
            End If

            ' Win/loss accumulates for every row whatever its session state.
            dnettotalout += CDec(wg.GameAndSAPWon - wg.Turnover)
            wg.NetWinLoss = dnettotalout
            wg.NetTotalFundsIn = dnettotalin
            cnt += 1
        Next
    End Sub
    ''' <summary>
    ''' Header row matching GetCsv: three leading empty fields and then ten named columns in the
    ''' same order.
    ''' </summary>
    Public Shared Function Getcolumns() As String
        Return ",,," & "Update Time," & _
                "Cash In," & _
                "Ticketed Funds In," & _
                "Electronic Funds In," & _
                "Funds Out," & _
                "GameAndSAPWon," & _
                "Turnover," & _
                "WinsMeter," & _
                "Games Played," & _
                "Session No"
    End Function
    Public Function GetCsv() As String
        ' The Session No column is filled with ResetNo, not with Session_ID.
        Return ",,," & Format(UpdateTime, CR.DateFMT.LongDate) & "," & _
            CStr(Cash_In) & "," & _
            CStr(TicketedFundsIn) & "," & _
            CStr(ElectronicFundsIn) & "," & _
            CStr(Funds_Out) & "," & _
            CStr(GameAndSAPWon) & "," & _
            CStr(Turnover) & "," & _
            CStr(WinsMeter) & "," & _
            CStr(Games_Played) & "," & _
            ResetNo

    End Function
    Private _Session As ISessionObject
    Public Overridable Property Session As ISessionObject
        Get
            Return _Session
        End Get
        Set(value As ISessionObject)
            _Session = value
        End Set
    End Property
    ''' <summary>
    ''' Key shared by every row with the same group-first row: first row's time, then GMID, then
    ''' ResetNo. It is empty until an UpdateSessionTimes routine has set _firstingroup.
    ''' </summary>
    Public ReadOnly Property GroupandSortString As String
        Get
            If _firstingroup IsNot Nothing Then
                Return Format(_firstingroup.UpdateTime, CR.DateFMT.FiledateTime) & GMID & CStr(ResetNo)
            Else
                Return ""
            End If
        End Get
    End Property


    ''' <summary>
    ''' Orders by the attached session's SortTime (its last update) and then by UpdateTime, so
    ''' sessions should be attached first.
    ''' </summary>
    Shared Sub SortbySortTime(Of t As WGD)(lst As List(Of t))
        If _Ssorter Is Nothing Then _Ssorter = New Sortimesorter

        lst.Sort(_Ssorter)
    End Sub
    Shared Sub SortbyUpdateTime(Of t As WGD)(lst As List(Of t))
        If _Usorter Is Nothing Then _Usorter = New UpdateTimeSorter

        lst.Sort(_Usorter)
    End Sub
    ''' <summary>
    ''' Groups consecutive rows by Session_ID, which falls back to ResetNo when no session id is
    ''' stored. Every row points at the first row of its run, and that first row holds the elapsed
    ''' time to the run's latest row. GamesPlayedInc is a running total over the whole list and does
    ''' not restart per run. Because lastid starts at 0, leading rows whose Session_ID is 0 get no
    ''' first row.
    ''' </summary>
    Public Shared Function UpdateSessionTimesFromId(Of t As {WGD, New})(lstwg As List(Of t)) As List(Of t)
        Dim lastid As Long
        Dim lastction As Long
        Dim GamesPlayedIncr As Long
        Dim firstone As WGD = Nothing

        For Each wg As WGD In lstwg
            GamesPlayedIncr += wg.Games_Played
            wg.GamesPlayedInc = GamesPlayedIncr
            ' A change of id starts a new run. Resetting the span to zero covers a run with a
            ' single row.
            If lastid <> wg.Session_ID Then 'Last wgd has a finish time if there is no Action(telnet) it has an action time if there is
                firstone = wg
                firstone._Sessiontime = New TimeSpan
            ElseIf firstone IsNot Nothing Then
                firstone._Sessiontime = wg.UpdateTime - firstone.UpdateTime
            End If
            wg._firstingroup = firstone
            lastid = wg.Session_ID
            lastction = wg.UpdateTime.Second
        Next
        Return lstwg
    End Function
    ''' <summary>
    ''' Same walk as UpdateSessionTimesFromId, except that runs are split where ResetNo changes, so
    ''' a reset made of several sessions forms one group.
    ''' </summary>
    Public Shared Function UpdatesessionTimesSort(Of t As {WGD, New})(lstwg As List(Of t), Optional sordesc As Boolean = False) As List(Of t)
        Dim lastid As Long
        Dim lastction As Date
        Dim GamesPlayedIncr As Long

        Dim firstone As WGD = Nothing
        For Each wg As WGD In lstwg
            GamesPlayedIncr += wg.Games_Played
            wg.GamesPlayedInc = GamesPlayedIncr
            If lastid <> wg.ResetNo Then 'Last wgd has a finish time if there is no Action(telnet) it has an action time if there is
                firstone = wg
                firstone._Sessiontime = New TimeSpan
            ElseIf firstone IsNot Nothing Then
                firstone._Sessiontime = wg.UpdateTime - firstone.UpdateTime
            End If
            wg._firstingroup = firstone
            lastid = wg.ResetNo
            lastction = wg.UpdateTime
        Next
        Return lstwg

    End Function
    ''' <summary>
    ''' Shared property-name table, created on first access and used as column keys by
    ''' TicketBackground and Ticketcolours.
    ''' </summary>
    Public Shared ReadOnly Property EProp As ExtraProp
        Get
            If _ExtraProp Is Nothing Then _ExtraProp = New ExtraProp
            Return _ExtraProp
        End Get
    End Property
    Public ReadOnly Property SessionsFirstUpdateTime As Date
        Get
            Return _SessionsFirstWgd.UpdateTime
        End Get
    End Property
    Public ReadOnly Property SessionsFirstWGData_ID As Long
        Get
            Return _SessionsFirstWgd.WatchGroupData_ID
        End Get
    End Property
    ''' <summary>
    ''' Each row gets the row that most recently introduced an unseen Session_ID. For a list whose
    ''' sessions lie in contiguous runs, that is the first row of its own session. The list of ids
    ''' seen makes a repeated id not start a new entry.
    ''' </summary>
    Public Shared Sub UpdateGroupingProperties(lst As IList(Of WGD))
        Dim previous As WGD = Nothing
        Dim previousSesid As New List(Of Long)

        For Each wg As WGD In lst
            If Not previousSesid.Contains(wg.Session_ID) Then
                previous = wg
                previousSesid.Add(wg.Session_ID)
            End If
            wg._SessionsFirstWgd = previous
        Next
    End Sub
    Public ReadOnly Property Funds_OutNeg As Double
        Get
            ' Negated and divided by 100. For example, Funds_Out 2500 gives -25.0.
            Return (-Funds_Out) / 100
        End Get
    End Property
    Public ReadOnly Property TurnoverNeg As Double
        Get
            Return (-Turnover) / 100
        End Get
    End Property
    ''' <summary>
    ''' Only Cash_In is returned here; ticketed and electronic funds are not included.
    ''' </summary>
    Public ReadOnly Property Funds_In As Decimal
        Get
            Return CDec(Cash_In)
        End Get
    End Property
    Public ReadOnly Property PosFunds_Out As Decimal
        Get
            Return CDec(Funds_OutDec)
        End Get
    End Property
    Public Overridable ReadOnly Property ActualPrimaryKey As Long
        Get
            ' PrimaryKey is converted to Long so that Ticketcolours can compare it with
            ' PreviousWGD_ID and MatchedFundInWGD_ID.
            Return CLng(PrimaryKey)
        End Get
    End Property
    Public Property Wgdlist As List(Of WGD)
        Get
            Return _Wgdlist
        End Get
        Set(value As List(Of WGD))
            _Wgdlist = value
        End Set
    End Property
    ''' <summary>
    ''' Adds machine, type and GMID only for columns the report is not already showing, and then
    ''' appends the session text. With only MachineID shown, the result is " MachineType: X GMID: Y
    ''' " followed by the session text.
    ''' </summary>
    Public Overridable Function GetGroupHeaderString(icc As WGDMS.IcontainsColumn) As String
        Dim st As String = ""
        If Not icc.ContainsColumn("MachineID") Then
            st &= "Machine ID " & MachineID
        End If
        If Not icc.ContainsColumn("MachineType") Then
            st &= " MachineType: " & MachineType
        End If
        If Not icc.ContainsColumn("GMID") Then
            st &= " GMID: " & GMID
        End If
        If st <> "" Then st &= " "
        If Session IsNot Nothing Then
            st &= Session.ToString
        End If
        Return st
    End Function
    Public Overridable ReadOnly Property GroupHeaderString As String
        Get
            Return "MachineId " & MachineID & " MachineType " & MachineType & " Session Time: " & SessionTimeString & " GMID: " & GMID
        End Get
    End Property

    ''' <summary>
    ''' When the stored TicketedFundsIn is zero and the row's table has a non-null Tickets_In
    ''' column, that value is returned instead. The fallback is read-only; the setter writes only
    ''' TicketedFundsIn.
    ''' </summary>
    Public Overrides Property TicketedFundsIn As Long
        Get
            Dim ans = GetValue(Nothing, "TicketedFundsIn")
            If ans = 0 Then
                If dr.Table.Columns.Contains("Tickets_In") Then
                    If dr.Item("Tickets_In") IsNot DBNull.Value Then
                        ans = dr.Item("Tickets_In")
                    End If
                End If
            End If
            Return ans
        End Get
        Set(value As Long)
            SetValue(value, "TicketedFundsIn")
        End Set
    End Property
    Public Overridable ReadOnly Property FundWithdrawnDec As Double
        Get
            ' Withdrawals other than tickets. For example, Funds_Out 2500 and TicketsOut 1000 give
            ' 15.0.
            Return (Funds_Out - TicketsOut) / 100
        End Get
    End Property
    Public Overrides ReadOnly Property Funds_OutDec As Double
        Get
            Return MyBase.Funds_OutDec
        End Get
    End Property
    Public ReadOnly Property TicketsOutDec As Double
        Get
            ' Rounded to two decimals. This is the value TicketBackground tests against zero for
            ' the ticket-out column.
            Return Math.Round(TicketsOut / 100, 2)
        End Get
    End Property
    ''' <summary>
    ''' The stored session id with no fallback. MemberDataFinderOneEGM uses it to tell rows with a
    ''' session from rows identified only by reset.
    ''' </summary>
    Public ReadOnly Property SessionIdRaw As Long
        Get
            Return CLng(GetValue(0, "Session_ID"))
        End Get
    End Property
    ''' <summary>
    ''' A stored Session_ID of 0 is replaced by ResetNo, so grouping code keyed on Session_ID still
    ''' separates reset-only rows.
    ''' </summary>
    Public Overrides Property Session_ID As Long
        Get
            Dim id As Long = GetValue(Nothing, "Session_ID")
            If id = 0 Then
                Return ResetNo
            Else
                Return id

            End If
        End Get
        Set(value As Long)
            SetValue(value, "Session_ID")
        End Set
    End Property

    Public ReadOnly Property WatchGroupData_ID As Long
        Get
            ' Returns 0 when the underlying table has no WatchGroupData_ID column.
            If dr.Table.Columns.Contains("WatchGroupData_ID") Then
                Return CLng(dr.Item("WatchGroupData_ID"))
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Cumulative games played up to and including this row. The UpdateSessionTimes routines and
    ''' RebuildCumulative set it.
    ''' </summary>
    Public Property GamesPlayedInc As Long
        Get
            Return _GamesPlayedInc
        End Get
        Set(value As Long)
            _GamesPlayedInc = value
        End Set
    End Property

    Public ReadOnly Property SiteName As String
        Get
            ' Without a parent EGM, the site-related members return an empty string, Nothing or 0.
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.SiteName
            Else
                Return ""
            End If

        End Get
    End Property
    Public ReadOnly Property Site As DAL.OBJ.Site
        Get
            Return EGM_Parent?.Site_Parent

        End Get
    End Property
    Public ReadOnly Property Site_ID As Integer
        Get

            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.Site_ID
            Else
                Return 0
            End If

        End Get
    End Property

    Public Overridable ReadOnly Property MachineID As String
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.MachineID
            Else
                ' With no parent, the integer 0 is converted to the string "0". GMID and
                ' MachineType below do the same.
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property GMID As String
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.egmElectronicId
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property MachineType As String
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.MachineTypeString
            Else
                Return 0
            End If
        End Get
    End Property
    Dim _MemberData_List As New List(Of MemberDataDirect)
    Public WriteOnly Property MemberData_List As List(Of MemberDataDirect)
        Set(value As List(Of MemberDataDirect))
            _MemberData_List = value
        End Set
    End Property

    Public ReadOnly Property GameAndSAPWonColour As Drawing.Color
        Get
            Return Color.Blue
        End Get
    End Property
    ''' <summary>
    ''' First row of this row's run, set by the UpdateSessionTimes routines and read by
    ''' GroupandSortString.
    ''' </summary>
    Dim _firstingroup As WGD
    ''' <summary>
    ''' Only a run's first row holds the elapsed time from that row to the latest row of the run.
    ''' </summary>
    Dim _Sessiontime As TimeSpan
    Public Overridable ReadOnly Property SessionTimeString As String
        Get
            ' The call is resolved late, so the attached session object must expose a
            ' SessionTimeString member, as SessionObject does.
            If Session IsNot Nothing Then Return CObj(Session).SessionTimeString
            Return ""
        End Get
    End Property

    Public ReadOnly Property AverageBet As Double
        Get
            If Games_Played = 0 Then
                Return 0
            Else
                ' Turnover per game divided by 100. For example, 5000 over 25 games gives 2.0.
                ' With no games played it returns 0 to avoid dividing by zero.
                Return Turnover / (Games_Played * 100)
            End If
        End Get
    End Property


    ''' <summary>
    ''' The shared switch affects every instance: when set, the lookup type becomes the temp-table
    ''' type.
    ''' </summary>
    Public Shared Property UseTempTableLookup As Boolean
    Public Overrides ReadOnly Property GetTypeLookup As System.Type
        Get
            If UseTempTableLookup Then
                Return GetType(TempWGDataDirect)
            Else
                Return GetType(WatchGroupDataDirect)
            End If
        End Get
    End Property
    Public Overrides Function ToString() As String
        Return MachineID & " " & Session?.ToString
    End Function
    Public Overridable Function CompareTo(other As WGD) As Integer Implements IComparable(Of WGD).CompareTo
        ' Natural order is by UpdateTime. MemberDataFinderOneEGM relies on this when it calls Sort
        ' with no comparer.
        Return Comparer.Default.Compare(UpdateTime, other.UpdateTime)
    End Function
    ''' <summary>
    ''' Recomputes GamesPlayedInc as a running total in the list's current order, for example after
    ''' filtering or re-sorting.
    ''' </summary>
    Public Shared Sub RebuildCumulative(lst As List(Of WGD))
        Dim GamesPlayedIncr As Long
        For Each wg As WGD In lst
            GamesPlayedIncr += wg.Games_Played
            wg.GamesPlayedInc = GamesPlayedIncr
        Next
    End Sub
    ''' <summary>
    ''' Returns rows with the given ResetNo in their existing order. An empty list comes back when
    ''' none match.
    ''' </summary>
    Public Shared Function GetListAtoneReset(lst As List(Of WGD), resetno As Long) As List(Of WGD)
        Dim res As New List(Of WGD)
        For Each wg As WGD In lst
            If wg.ResetNo = resetno Then
                res.Add(wg)
            End If
        Next
        Return res
    End Function
    Public ReadOnly Property AllFundsInDec As Double
        Get
            Return (Cash_In + ElectronicFundsIn + TicketedFundsIn) / 100
        End Get
    End Property
    Public ReadOnly Property PosTurnover As Double
        Get
            Return TurnoverDec
        End Get
    End Property


    ''' <summary>
    ''' Attributes member data records to one machine's rows. The calls must come in this order:
    ''' New, Init, SetMemberData, then GetMd. SetMemberData stamps each record with a ResetNo, which
    ''' GetMd then filters on.
    ''' </summary>
    Class MemberDataFinderOneEGM
        Dim _lst As List(Of WGD)
        Dim _egmid As Integer
        Public Sub New(lst As List(Of WGD))
            _lst = lst
            If lst.Count > 0 Then
                ' The EGM is taken from the first row, so every row is expected to come from that
                ' machine.
                _egmid = lst(0).EGM_ID
            End If
            ' Sorts the caller's list in place by UpdateTime, because the window and the reset
            ' chain both read the first and last items as the earliest and latest.
            lst.Sort()
            _reg = SiteConfigSettingSv.Inst.ZGetSiteConfig

        End Sub

        Public Sub Init()
            ' With an empty list no SessionData is built, and SetMemberData then does nothing.
            If _lst.Count > 0 Then
                _sd = New SessionData
                Dim dis As SessionData.Dualsessionlist = _sd.InitFromlist(_lst, _egmid)
                _sd.SetSessionLists(_lst, dis)
            End If
        End Sub

        Private _sd As SessionData
        'What sort of session is it?
        Public Function GetMd(wgd As WGD) As List(Of MemberDataDirect)
            Dim lst As New List(Of MemberDataDirect)
            If wgd.SessionIdRaw <> 0 Then
                For Each md In _lstMd
                    If md.Session_ID = wgd.Session_ID Then
                        lst.Add(md)
                    End If
                Next
            Else
                For Each md In _lstMd
                    If md.ResetNo = wgd.ResetNo Then
                        lst.Add(md)
                    End If
                Next
            End If
            Return lst

        End Function
        Private _lstMd As List(Of MemberDataDirect)
        Private _reg As SiteConfigSetting
        Public Sub SetMemberData()
            If _sd Is Nothing Then
                Exit Sub
            End If
            ' Loads this machine's records between the window bounds worked out in SessionData.
            ' The site setting decides which member data time is used.
            _lstMd = MemberDataDirectSv.Inst.ZGetBetweenDates(_sd.sesstart, _sd.sessend, _egmid, _reg.UseMemberDataCreationTime)
            For Each md In _lstMd
                If _sd._lstSessions IsNot Nothing Then
                    ' Offers the record to each session loaded between the first and last session
                    ' ids, stopping at the first session that accepts it.
                    For Each ses In _sd._lstSessions
                        If ses.CheckUpdateSessionId(md, False) Then Exit For
                    Next
                End If

                'Find the wgd for this time period.-if after startof member data and before latest update
                If _sd._firstwgdSession IsNot Nothing AndAlso _sd._firstwgdSession.CheckUpdateSessionId(md) Then Continue For

            Next ' each member data
        End Sub

        ''' <summary>
        ''' Holds the member data time window, the sessions that cover the rows, and the head of the
        ''' chain of reset runs.
        ''' </summary>
        Private Class SessionData
            Friend sesstart As Date = CR.DateFMT.DATENOTSET
            Friend sessend As Date = CR.DateFMT.DATENOTSET
            Friend _lstSessions As New List(Of itSession)
            Friend _firstwgdSession As asession

            ''' <summary>
            ''' Needs a non-empty list sorted by time. An end row with no stored session id records
            ''' its ResetNo. The window starts as the first and last update times.
            ''' </summary>
            Public Function InitFromlist(_lst As List(Of WGD), _egmid As Integer) As Dualsessionlist
                Dim dis As New Dualsessionlist
                With dis
                    If _lst(0).SessionIdRaw = 0 Then
                        .firstReset = _lst(0).ResetNo
                    End If
                    If _lst.Last.SessionIdRaw = 0 Then
                        .lastreset = _lst.Last.ResetNo
                    End If
                    sesstart = _lst(0).UpdateTime
                    sessend = _lst.Last.UpdateTime
                    ' A non-zero first reset widens the start back to the last row of the
                    ' preceding reset. For example, first reset 7 loads reset 6, and if that ends
                    ' at 09:40 the window starts at 09:40. If reset 6 has no rows, the start moves
                    ' 10 minutes earlier.
                    If .firstReset Then
                        'If no member data to the last reset but previous reset set the start time lower
                        'Find the last wgd of the preceeding session
                        ._prevsessionlst = WGDSv.Inst.WatchdataBetweenResets(Of WGD)(.firstReset - 1, .firstReset - 1, _egmid) 'Changed to 1 as we are now counting resets from 1 instead of 0
                        If ._prevsessionlst.Count > 0 Then
                            sesstart = ._prevsessionlst.Last.UpdateTime
                        Else
                            sesstart = sesstart.AddMinutes(-10)
                        End If
                    End If
                    ' Likewise, the end is widened to the first row of the next reset, or to 10
                    ' minutes later when that reset has no rows.
                    If .lastreset Then
                        ._nextsessionlst = WGDSv.Inst.WatchdataBetweenResets(Of WGD)(.lastreset + 1, .lastreset + 1, _egmid) 'Changed +1 as we are now counting resets from 1 instead of 0
                        If ._nextsessionlst.Count > 0 Then
                            sessend = ._nextsessionlst(0).UpdateTime
                        Else
                            sessend = sessend.AddMinutes(10)
                        End If
                    End If
                End With
                Return dis
            End Function

            ''' <summary>
            ''' When either end row has a stored session id, the rows are split: session rows give
            ''' the first and last session ids for loading sessions, and reset-only rows go into the
            ''' chain. Otherwise every row goes into the chain.
            ''' </summary>
            Public Sub SetSessionLists(lst As List(Of WGD), dis As Dualsessionlist)
                Dim cres As New cycleresult
                If dis.HasSessionwgd Then
                    cres.resetList = cres.BuildallResetwgList(lst)
                    If cres.Sessionsfound Then
                        _lstSessions = SessionSv.Inst.GetBetween(cres.firstsessionid, cres.lastsessionid)
                    End If
                Else
                    cres.resetList = New List(Of WGD)(lst)
                End If
                ' With a session at the start, the window starts at that session's earliest start.
                ' Otherwise the preceding reset's rows, already fetched by InitFromlist, are put
                ' at the front so the chain covers the gap before the first row.
                If dis.firstReset = 0 Then
                    ' _lstSessions starts as an empty list, so this count is safe when no sessions
                    ' were fetched.
                    If _lstSessions.Count > 0 Then
                        sesstart = _lstSessions(0).EarliestStart
                    End If
                Else
                    cres.resetList.InsertRange(0, dis._prevsessionlst)
                End If
                ' The end is handled in the same way: the last session's latest finish, or the
                ' next reset's rows appended.
                If dis.lastreset = 0 Then
                    If _lstSessions.Count > 0 Then
                        sessend = _lstSessions.Last.LatestFinsh
                    End If
                Else
                    cres.resetList.AddRange(dis._nextsessionlst)
                End If
                ' Builds the chain from the combined rows and keeps its first node.
                _firstwgdSession = asession.Build(cres.resetList)
            End Sub

            Class Dualsessionlist
                Friend _prevsessionlst As List(Of WGD)
                Friend _nextsessionlst As List(Of WGD)
                Friend firstReset, lastreset As Long
                ReadOnly Property HasSessionwgd As Boolean
                    Get
                        ' True when either end row carries a stored session id; a zero reset marks
                        ' such an end.
                        Return firstReset = 0 Or lastreset = 0
                    End Get
                End Property
            End Class

        End Class
        Private Class cycleresult
            Friend firstsessionid As Long
            Friend lastsessionid As Long
            Friend Sessionsfound As Boolean
            Friend resetList As List(Of WGD)
            ''' <summary>
            ''' Returns the rows that have no stored session id. Along the way it records the
            ''' session ids of the first and last rows that have one, in list order, and whether any
            ''' were found.
            ''' </summary>
            Friend Function BuildallResetwgList(_lst As List(Of WGD))
                Dim lst As New List(Of WGD)
                For Each wg In _lst
                    If wg.SessionIdRaw Then 'Store first and last sessionid for later interogation
                        If Me.firstsessionid = 0 Then
                            Me.firstsessionid = wg.SessionIdRaw
                        End If
                        lastsessionid = wg.SessionIdRaw
                        Sessionsfound = True
                    Else
                        lst.Add(wg)
                    End If
                Next
                Return lst
            End Function
        End Class
        ''' <summary>
        ''' One node of a doubly linked chain. Each node holds a run of consecutive rows with the
        ''' same ResetNo.
        ''' </summary>
        Friend Class asession
            Private _lst As New List(Of WGD)
            Friend Prev As asession 'To find most recent data where sesson ambiguous
            Friend nextAS As asession 'To find most recent data where sesson ambiguous
            Public Sub New(wgd As WGD)
                _lst.Add(wgd)
            End Sub
            Friend Function Add(wgd As WGD) As Boolean
                ' Accepts a row only when its ResetNo equals the node's first row's ResetNo.
                If wgd.ResetNo = _lst(0).ResetNo Then
                    _lst.Add(wgd)
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Walks the Prev links back to the head of the chain.
            ''' </summary>
            Friend ReadOnly Property GetFirst As asession
                Get
                    Dim pr = Me.Prev

                    If pr Is Nothing Then Return Me
                    Return pr.GetFirst
                End Get
            End Property
            ''' <summary>
            ''' Starts a new node whenever ResetNo changes from the previous row, so a reset that
            ''' reappears later in the list becomes a separate node. An empty list gives Nothing.
            ''' </summary>
            Friend Shared Function Build(lst As List(Of WGD)) As asession
                Dim res As asession = Nothing
                For Each wg In lst
                    If res Is Nothing Then
                        res = New asession(wg)
                    ElseIf Not res.Add(wg) Then
                        Dim newas As New asession(wg)
                        newas.Prev = res
                        res.nextAS = newas
                        res = newas
                    End If
                Next
                If res Is Nothing Then Return Nothing
                Return res.GetFirst
            End Function
            Private ReadOnly Property LastUpdate As Date
                Get
                    Return _lst.Last.UpdateTime
                End Get
            End Property
            Private ReadOnly Property FirstUpdate As Date
                Get
                    Return _lst(0).UpdateTime
                End Get
            End Property

            ''' <summary>
            ''' Tries this node and then each following node in turn. On a match it sets the
            ''' record's ResetNo to the node's reset. Example with nodes reset 5 (10:00 to 10:30)
            ''' and reset 6 (10:35 to 11:00): an ordinary record at 10:32 falls after 10:00 and
            ''' before 10:35, so it gets reset 5. A SiteUnKnown record at 10:32 is not before 10:30,
            ''' but it falls after 10:30 and before 11:00, so it gets reset 6.
            ''' </summary>
            Public Function CheckUpdateSessionId(md As MemberDataDirect) As Boolean
                ' A record from a different machine is rejected straight away, and later nodes are
                ' not tried.
                If md.EGM_ID <> _lst(0).EGM_Parent.PrimaryKey Then Return False
                If md.NotifyType = NotifyTypes.SiteUnKnown Then

                    If Prev IsNot Nothing Then
                        If md.CardTimePlus > Prev.LastUpdate AndAlso md.CardTimePlus < Me.LastUpdate Then
                            md.ResetNo = _lst(0).ResetNo
                            Return True
                        End If
                    Else 'Is first one
                        ' The first node also accepts unknown-site records from up to 10 minutes
                        ' before its first row.
                        If md.CardTimePlus >= Me.FirstUpdate.AddMinutes(-10) AndAlso md.CardTimePlus < Me.LastUpdate Then
                            md.ResetNo = _lst(0).ResetNo
                            Return True
                        End If
                    End If
                ElseIf md.CardTimePlus > Me.FirstUpdate Then
                    If nextAS IsNot Nothing Then 'If last one use end time of last wgd
                        If md.CardTimePlus < nextAS.FirstUpdate Then
                            md.ResetNo = _lst(0).ResetNo
                            Return True
                        End If
                    ElseIf md.CardTimePlus < Me.LastUpdate.AddMinutes(10) Then
                        md.ResetNo = _lst(0).ResetNo
                        Return True
                    End If
                End If
                If nextAS IsNot Nothing Then Return nextAS.CheckUpdateSessionId(md)
                Return False
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Groups one ticket-in row with the ticket-out rows that match it, so that they share a
    ''' palette colour.
    ''' </summary>
    Public Class Ticketcolours
        Private _TicketInparent As WGD
        Public Sub New(parent As WGD)
            _TicketInparent = parent
        End Sub
        Private _SamePreviousId As New List(Of WGD)
        Private _dictTicketsout As New Dictionary(Of Long, WGD)
        Private mycolourindex As Integer = 0
        Private _SecondaryColourindex As Integer = 0
        ''' <summary>
        ''' Shared counter handing out colour indexes. AddBackColourstoTickets resets it, so colours
        ''' restart for each list.
        ''' </summary>
        Private Shared _colourindex As Integer = 0

        Public ReadOnly Property HasTwoColours As Boolean
            Get
                ' True when the group has both ticket-outs and extra ticket-in rows with the same
                ' PreviousWGD_ID.
                Return _dictTicketsout.Count > 0 And _SamePreviousId.Count > 0
            End Get
        End Property
        ''' <summary>
        ''' A group with two kinds of members sets the flag and returns grey. Otherwise the group's
        ''' colour is returned when it has ticket-outs, and grey when it has none.
        ''' </summary>
        Public Function GetBackgroundColourIn(wgd As WGD, ByRef twocolours As Boolean) As Color
            If HasTwoColours Then
                twocolours = True
                Return Unmatchedcolour
            End If
            If _dictTicketsout.Count > 0 Then
                Return Colours(mycolourindex Mod Colours.Length)
            Else
                Return Unmatchedcolour
            End If
        End Function
        Public Function GetBackgroundColour(columnname As String, wgd As WGD) As Color
            ' The ticket-in cell is coloured only when some ticket-out was matched to it; every
            ' other column gets the group's colour.
            If columnname = EProp.TicketedFundsInDec Then
                If _dictTicketsout.Count > 0 Then
                    Return Colours(mycolourindex Mod Colours.Length)
                Else
                    Return Unmatchedcolour
                End If
            End If
            Return Colours(mycolourindex Mod Colours.Length)
        End Function

        Public Sub AddSamePreviousId(wgd As WGD)
            _SamePreviousId.Add(wgd)
            ' The row's own new group is replaced by this one, so all ticket-ins with the same
            ' PreviousWGD_ID show the same colour.
            wgd._tcin = Me
        End Sub

        Public Sub AddTicketsOut(wgd As WGD)
            ' Keyed by primary key, so adding the same row twice to one group throws.
            _dictTicketsout.Add(wgd.ActualPrimaryKey, wgd)
            wgd._tcout = Me
        End Sub
        Public Sub IncrementColourIndex()
            ' Takes the next shared index. Groups therefore get colours in the order this is
            ' called.
            mycolourindex = _colourindex
            _colourindex += 1

        End Sub
        Public Function ParentwgIsmatchedfundsinid(wgd As WGD) As Boolean
            Return _TicketInparent.ActualPrimaryKey = wgd.MatchedFundInWGD_ID
        End Function
        ''' <summary>
        ''' Scans a list of withdrawels(tickets)
        ''' to link them to tickets in if matched
        ''' </summary>
        ''' <param name="wgdlist"></param>
        ''' <remarks></remarks>

        Public Shared Sub AddBackColourstoTickets(wgdlist As List(Of WGD))
            ' Runs four passes. First, each row with a PreviousWGD_ID becomes a ticket-in group
            ' keyed by that id. Second, rows whose key is such an id join that group as
            ' ticket-outs. Third, rows carrying a MatchedFundInWGD_ID join the group whose
            ' ticket-in row has that key. Finally, leftovers create a group on the matching
            ' ticket-in row. Keyed groups get colours first, then the groups created last.
            _colourindex = 0
            Dim dic As New Dictionary(Of Integer, Ticketcolours)
            For Each wg In wgdlist
                If wg.PreviousWGD_ID Then  'I=Inwgd
                    wg._tcin = New Ticketcolours(wg)
                    'Add ins to dictionary
                    If Not dic.ContainsKey(wg.PreviousWGD_ID) Then
                        dic.Add(wg.PreviousWGD_ID, wg._tcin)
                    Else ' Duplicate previousId add it to the list of tickets that belong to the duplicate in
                        ' Later ticket-ins with the same PreviousWGD_ID join the first group and
                        ' do not get their own entry.
                        dic(wg.PreviousWGD_ID).AddSamePreviousId(wg)
                    End If
                End If
            Next
            Dim matchedOut As New List(Of WGD)
            For Each wg In wgdlist
                ' A row is the ticket-out of a group when its key equals that group's
                ' PreviousWGD_ID.
                If dic.ContainsKey(wg.ActualPrimaryKey) Then
                    dic.Item(wg.ActualPrimaryKey).AddTicketsOut(wg)
                Else
                    If wg.MatchedFundInWGD_ID Then
                        matchedOut.Add(wg)
                    End If
                End If
            Next
            'Match them up again for duplicate matches
            Dim secondary As New List(Of WGD)
            Dim mcount As Boolean = False
            ' A row goes to the secondary list when no keyed group's ticket-in row has the key it
            ' names.
            For Each wg In matchedOut
                mcount = False
                For Each t In dic.Values
                    If t.ParentwgIsmatchedfundsinid(wg) Then
                        t.AddTicketsOut(wg)
                        mcount = True
                        Exit For
                    End If
                Next
                If Not mcount Then
                    secondary.Add(wg)
                End If

            Next
            Dim tclist As New List(Of Ticketcolours)
            For Each wg In secondary
                'find matching wgd in and add tickets out to that
                For Each wdg2 In wgdlist
                    ' Scans every row, so a ticket-out may attach to a ticket-in row that has no
                    ' PreviousWGD_ID.
                    If wdg2.ActualPrimaryKey = wg.MatchedFundInWGD_ID Then
                        If wdg2._tcin Is Nothing Then
                            wdg2._tcin = New Ticketcolours(wdg2)
                            tclist.Add(wdg2._tcin)
                        End If
                        wdg2._tcin.AddTicketsOut(wg)
                    End If
                Next
            Next
            For Each tc In dic.Values
                tc.IncrementColourIndex()
            Next
            For Each tc In tclist
                tc.IncrementColourIndex()
            Next
        End Sub

        ''' <summary>
        ''' Row 4 is a ticket-in whose PreviousWGD_ID is 2. Row 2 joins row 4's group by key in the
        ''' second pass, and row 3 joins through MatchedFundInWGD_ID 4 in the third. All three get
        ''' colour index 0, which is the first palette colour, and row 1 stays unmatched. The loop
        ''' then reads both ticket columns through the default indexer.
        ''' </summary>
        Public Shared Sub Createtestdata()
            Dim lst As New List(Of WGD)
            Dim testwgd As New wgdI
            testwgd.PrimaryKey = 1
            testwgd.Cash_In = 500
            lst.Add(testwgd)

            testwgd = New wgdI
            testwgd.PrimaryKey = 2
            testwgd.TicketsOut = 100
            testwgd.MatchedFundInWGD_ID = 4
            lst.Add(testwgd)
            testwgd = New wgdI
            testwgd.PrimaryKey = 3
            testwgd.TicketsOut = 100
            testwgd.MatchedFundInWGD_ID = 4
            lst.Add(testwgd)

            testwgd = New wgdI
            testwgd.PrimaryKey = 4
            testwgd.TicketedFundsIn = 200
            testwgd.PreviousWGD_ID = 2
            lst.Add(testwgd)

            Ticketcolours.AddBackColourstoTickets(lst)

            For Each wg As wgdI In lst
                Dim b = wg(EProp.TicketedFundsInDec)
                Dim c = wg(EProp.TicketsOutDec)
            Next
        End Sub
        Public Overrides Function ToString() As String
            Return _TicketInparent.ToString
        End Function
        Private Class wgdI
            Inherits WGD

            Public Overrides Function ToString() As String
                Return MyBase.PrimaryKey & " tickets out " & TicketsOut & " tickets in " & MyBase.TicketedFundsIn & " PreviousWGD_ID " & PreviousWGD_ID & " MatchedFundInWGD_ID " & MatchedFundInWGD_ID
            End Function
        End Class
    End Class

    Public Interface ISessionObject
        Property IsLastOfMulti As Boolean
        ReadOnly Property SortTime As DateTime
    End Interface
    ''' <summary>
    ''' Gathers rows sharing one Session_ID and tracks their earliest and latest UpdateTime. It
    ''' compares by latest update time and tests equality by session id.
    ''' </summary>
    Public Class SessionObject
        Implements IComparable(Of SessionObject)
        Implements IEquatable(Of SessionObject)
        Implements IComparable
        Implements ISessionObject


        ''' <summary>
        ''' A fixed sentinel date marking times that have not yet been set.
        ''' </summary>
        Dim _firstUpdateTime As Date = New Date(599266080000000000)
        Dim _lastUpdateTime As Date = New Date(599266080000000000)

        Private _sessionid As Long
        Private _IsLastOfMulti As Boolean
        Public Sub New(wgd As WGD)
            AddWGD(wgd)
        End Sub
        Public ReadOnly Property SortTime As Date Implements ISessionObject.SortTime
            Get
                Return _lastUpdateTime
            End Get
        End Property
        Public Property IsLastOfMulti As Boolean Implements ISessionObject.IsLastOfMulti
            Get
                Return _IsLastOfMulti
            End Get
            Set(value As Boolean)
                _IsLastOfMulti = value
            End Set
        End Property
        Public Sub AddWGD(wgd As WGD)
            ' The first row sets the session id. Later rows are taken only if their Session_ID
            ' matches, and each accepted row's Session points at this object.
            If wgd.Session_ID = _sessionid Or _sessionid = 0 Then
                wgd.Session = Me
                _sessionid = wgd.Session_ID
                If _lastUpdateTime < wgd.UpdateTime Then
                    _lastUpdateTime = wgd.UpdateTime
                End If
                If _firstUpdateTime = New Date(599266080000000000) Then 'Can this happen no access to sort property
                    _firstUpdateTime = wgd.UpdateTime
                ElseIf wgd.UpdateTime < _firstUpdateTime Then
                    _firstUpdateTime = wgd.UpdateTime
                ElseIf wgd.UpdateTime > _lastUpdateTime Then
                    'End time
                End If
            End If
        End Sub
        Public Function CompareTo(other As SessionObject) As Integer Implements IComparable(Of SessionObject).CompareTo
            If _lastUpdateTime > other._lastUpdateTime Then
                Return 1
            ElseIf _lastUpdateTime < other._lastUpdateTime Then
                Return -1
            Else
                Return 0
            End If
        End Function
        Public Overloads Function Equals(other As SessionObject) As Boolean Implements IEquatable(Of SessionObject).Equals
            If other Is Nothing Then
                Return False
            Else
                Return _sessionid = other._sessionid
            End If
        End Function
        ''' <summary>
        ''' Shows the span from earliest to latest update as HH:mm:ss by adding it to today's
        ''' midnight. For example, 1 h 5 min 3 s shows as 01:05:03, and a zero span shows as
        ''' 00:00:00.
        ''' </summary>
        Public ReadOnly Property SessionTimeString As String
            Get
                Dim sessiontime As TimeSpan = _lastUpdateTime - _firstUpdateTime
                If sessiontime.Ticks > 0 Then
                    Return Format(Now.Date + sessiontime, "HH:mm:ss")

                End If
                Return "00:00:00"
            End Get
        End Property
        Public Overrides Function ToString() As String
            Dim sessiontime As TimeSpan = _lastUpdateTime - _firstUpdateTime
            If sessiontime.Ticks > 0 Then
                Return " Session Time: " & Format(Now.Date + sessiontime, "HH:mm:ss")

            Else
                Return " Session Time: 00:00:00"

            End If
        End Function

        ''' <summary>
        ''' Gives every row a shared SessionObject per Session_ID. Equality by session id lets
        ''' IndexOf find an existing object for the id.
        ''' </summary>
        Public Shared Sub UpdateSessionObjects(Of t As {WGD, New})(lstwg As List(Of t))
            Dim lstso As New List(Of SessionObject)
            Dim sessobj As SessionObject = Nothing
            For Each wg In lstwg
                ' The constructor points the row at this temporary object. If an object already
                ' exists, AddWGD below points the row at that one instead and the temporary is
                ' dropped.
                sessobj = New SessionObject(wg)
                Dim i = lstso.IndexOf(sessobj)
                If i >= 0 Then
                    sessobj = lstso(i)
                    sessobj.AddWGD(wg)
                Else
                    lstso.Add(sessobj)
                End If
            Next
            ' After the loop, sessobj is the object of the list's last row. When more than one
            ' distinct session was seen, that session is marked so SetNetTotals leaves it out of
            ' funds in.
            If sessobj IsNot Nothing AndAlso lstso.Count > 1 Then
                sessobj.IsLastOfMulti = True
            End If
        End Sub
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, SessionObject)
            If other IsNot Nothing Then

                Return Equals(other)
            Else
                Return False
            End If
        End Function
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            Dim other = TryCast(obj, SessionObject)
            If other Is Nothing Then Return 1
            If _lastUpdateTime > other._lastUpdateTime Then
                Return 1
            ElseIf _lastUpdateTime < other._lastUpdateTime Then
                Return -1
            Else
                Return 0
            End If
        End Function
    End Class
    ''' <summary>
    ''' Rows are ordered by their session's last update time and then by their own UpdateTime. When
    ''' x has no session, only UpdateTime is compared.
    ''' </summary>
    Private Class Sortimesorter
        Implements IComparer(Of WGD)

        Function Compare(x As WGD, y As WGD) As Integer Implements IComparer(Of WGD).Compare
            If x.Session Is Nothing Then
                If x.UpdateTime > y.UpdateTime Then
                    Return 1
                ElseIf x.UpdateTime = y.UpdateTime Then
                    Return 0
                Else
                    Return -1
                End If
            Else
                If x.Session.SortTime > y.Session.SortTime Then
                    Return 1
                ElseIf x.Session.SortTime = y.Session.SortTime Then
                    If x.UpdateTime > y.UpdateTime Then
                        Return 1
                    ElseIf x.UpdateTime = y.UpdateTime Then
                        Return 0
                    Else
                        Return -1
                    End If
                Else
                    Return -1
                End If
            End If
        End Function
    End Class
    ''' <summary>
    ''' Plain ascending order by UpdateTime, used by SortbyUpdateTime.
    ''' </summary>
    Private Class UpdateTimeSorter
        Implements IComparer(Of WGD)

        Function Compare(x As WGD, y As WGD) As Integer Implements IComparer(Of WGD).Compare
            If x.UpdateTime > y.UpdateTime Then
                Return 1
            ElseIf x.UpdateTime = y.UpdateTime Then
                Return 0
            Else
                Return -1
            End If
        End Function

    End Class
    ''' <summary>
    ''' Descending order by UpdateTime, newest first.
    ''' </summary>
    Private Class ReverseSorter
        Implements IComparer(Of WGD)

        Function Compare(x As WGD, y As WGD) As Integer Implements IComparer(Of WGD).Compare
            If x.UpdateTime > y.UpdateTime Then
                Return -1
            ElseIf x.UpdateTime = y.UpdateTime Then
                Return 0
            Else
                Return 1
            End If
        End Function

    End Class
    ''' <summary>
    ''' Property-name strings extending the base name table. TicketBackground and Ticketcolours
    ''' compare column names against these fields.
    ''' </summary>
    Public Class ExtraProp
        Inherits DAL.OBJ.WatchGroupData.lProp
        Public AllFundsInDec As String = "AllFundsInDec"
        Public Cash_InDec As String = "Cash_InDec"
        Public TurnoverDec As String = "TurnoverDec"
        Public TicketedFundsInDec As String = "TicketedFundsInDec"
        Public ElectronicFundsInDec As String = "ElectronicFundsInDec"
        Public Funds_OutDec As String = "Funds_OutDec"
        Public GameAndSAPWonDec As String = "GameAndSAPWonDec"
        Public WinsMeterDec As String = "WinsMeterDec"
        Public CashableDec As String = "CashableDec"
        Public MachineID As String = "MachineID"
        Public GMID As String = "GMID"


        Public GroupandSortString As String = "GroupandSortString"
        Public SiteName As String = "SiteName"
        Public SessionTimeString As String = "SessionTimeString"
        Public AverageBet As String = "AverageBet"
        Public MachineType As String = "MachineType"
        Public TicketsOutDec As String = "TicketsOutDec"
        Public Session As String = "Session"
        Public FundWithdrawnDec As String = "FundWithdrawnDec"

    End Class

End Class
End Namespace
