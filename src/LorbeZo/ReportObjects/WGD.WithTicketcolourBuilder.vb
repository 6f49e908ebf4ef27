' Extends WatchGroupDataDirect rows with report values: running net totals, CSV rows, shared
' colours for linked ticket rows, session grouping with durations, and matching member records to
' sessions for one machine. Shared helpers walk a list of WGD in list order and stamp per-row
' state (running totals, cumulative games played, first row of a group, session object, colour
' builder), which the instance properties then read. Order matters: lists are expected sorted by
' UpdateTime, and UpdateSessionObjects must run before SetNetTotals because SetNetTotals reads
' IsLastOfMulti through IssObject. MemberDataFinderOneEGM is used by constructing it, then calling
' Init, SetMemberData and finally GetMd.
Imports DAL.Serv
Imports DAL.OBJ
Imports NMPApp
Imports System.Drawing

Namespace ReportObjects
Public Class WGD
    Inherits WatchGroupDataDirect
    Implements IComparable(Of WGD)

    ''' <summary>
    ''' Set only by TicketcolourBuilder.AddBackColourstoTickets; while it is Nothing the row has no
    ''' ticket colour and TicketBackgroundColour falls back to white.
    ''' </summary>
    Private _tb As TicketcolourBuilder
    ''' <summary>
    ''' Shared ten-entry palette; colour indices cycle through it, so the eleventh coloured row
    ''' reuses red.
    ''' </summary>
    Private Shared Colours() As Color = {Color.Red, Color.Green, Color.Blue, Color.Orange, Color.Purple, Color.Brown, Color.Cyan, Color.Magenta, Color.Yellow, Color.Gray} ' Array of background colors

    ''' <summary>
    ''' Running totals written by SetNetTotals after CLng rounding of decimal sums; read through the
    ''' Dec properties, which divide by 100.
    ''' </summary>
    Private NetTotalFundsIn As Int64
    Private NetWinLoss As Int64

    ''' <summary>
    ''' Accumulates over the list in its given order, so each row receives the total up to and
    ''' including itself. Win/loss adds GameAndSAPWon minus Turnover: rows with 50 and -20 get 50
    ''' and 30. Funds in: a row with a session adds AllFundsIn minus Funds_Out unless its session is
    ''' flagged last-of-multi, which adds nothing; a row without a session adds AllFundsIn alone.
    ''' CLng throws OverflowException if a sum leaves the Int64 range.
    ''' </summary>
    Public Shared Sub SetNetTotals(Of t As WGD)(lst As List(Of t))
        Dim count As Integer
        Dim FundsInSum As Decimal
        Dim WinsLosses As Decimal
        For Each wgd In lst
            If wgd.IssObject IsNot Nothing Then
                ' Example: AllFundsIn 1000 and Funds_Out 300 on a session not flagged last adds
                ' 700.
                If wgd.IssObject.IsLastOfMulti = False Then FundsInSum = FundsInSum + (wgd.AllFundsIn - wgd.Funds_Out)
            Else
                FundsInSum = FundsInSum + wgd.AllFundsIn
            End If
            WinsLosses = WinsLosses + (wgd.GameAndSAPWon - wgd.Turnover)

            ' Assigned inside the loop so every row keeps the prefix sum at its own position
            ' rather than the grand total.
            wgd.NetWinLoss = CLng(WinsLosses)

            wgd.NetTotalFundsIn = CLng(FundsInSum)

            count += 1
        Next
    End Sub

    ''' <summary>
    ''' The three leading empty columns and the field order must stay in step with GetCsv, or data
    ''' rows shift under the wrong headings.
    ''' </summary>
    Public Shared Function Getcolumns() As String
        Dim s As String = ",,,Update Time,"
        s += "Cash In,"
        s += "Ticketed Funds In,"
        s += "Electronic Funds In,"
        s += "Funds Out,"
        s += "GameAndSAPWon,"
        s += "Turnover,"
        s += "WinsMeter,"
        s += "Games Played,"
        s += "Session No"
        Return s
    End Function

    ''' <summary>
    ''' Values are written as stored, not divided by 100, and the three empty leading fields line up
    ''' with Getcolumns.
    ''' </summary>
    Public Function GetCsv() As String
        Dim s As String = ",,,"
        s += Format(UpdateTime, CR.DateFMT.LongDate)
        s += "," & Cash_In
        s += "," & TicketedFundsIn
        s += "," & ElectronicFundsIn
        s += "," & Funds_Out
        s += "," & GameAndSAPWon
        s += "," & Turnover
        s += "," & WinsMeter
        s += "," & Games_Played
        s += "," & ResetNo
        Return s
    End Function

    ''' <summary>
    ''' The two members a row needs from its session: the flag SetNetTotals reads and the duration
    ''' text shown in headers.
    ''' </summary>
    Public Interface ISessionObject
        Property IsLastOfMulti As Boolean
        ReadOnly Property SessionTimeString As String
    End Interface

    ''' <summary>
    ''' Holds a palette index; rows matched to a coloured row get a child builder with the same
    ''' index, so linked rows share one background.
    ''' </summary>
    Public Class TicketcolourBuilder
        Private _mycolourindex As Integer
        Private _children As List(Of TicketcolourBuilder)
        Private Sub AddChildren(tcb As TicketcolourBuilder)
            If _children Is Nothing Then _children = New List(Of TicketcolourBuilder)
            _children.Add(tcb)
        End Sub

        Public Sub New(colourindex As Integer)
            _mycolourindex = colourindex
        End Sub

        ''' <summary>
        ''' Two passes, in this order: the first gives every row with a nonzero PreviousWGD_ID a
        ''' fresh index; the second gives each row whose MatchedFundInWGD_ID equals the PrimaryKey
        ''' of a row coloured in the first pass a builder with that same index. Example: rows A and
        ''' B with previous IDs get 0 (red) and 1 (green); row C matched to B also gets 1. A match
        ''' that is absent from the list or uncoloured leaves the row unchanged.
        ''' </summary>
        Public Shared Sub AddBackColourstoTickets(wgdlist As List(Of WGD))
            Dim i As Integer = 0
            For Each wgd In wgdlist
                If wgd.PreviousWGD_ID <> 0 Then
                    wgd._tb = New TicketcolourBuilder(i)
                    ' Wraps after the last palette entry: indices run 0 to 9 and then back to 0.
                    If i < Colours.Count - 1 Then
                        i += 1
                    Else
                        i = 0
                    End If
                End If
            Next
            For Each wgd In wgdlist
                If wgd.MatchedFundInWGD_ID <> 0 Then
                    ' Linear search per matched row, so this pass costs time proportional to the
                    ' square of the list length.
                    Dim os = wgdlist.Find(Function(x) x.PrimaryKey = wgd.MatchedFundInWGD_ID)
                    If os IsNot Nothing AndAlso os._tb IsNot Nothing Then
                        wgd._tb = New TicketcolourBuilder(os._tb._mycolourindex)
                        os._tb.AddChildren(wgd._tb)
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Indices produced by AddBackColourstoTickets stay within 0 to 9; an index outside the
        ''' palette passed to the constructor throws here.
        ''' </summary>
        Public Function GetBackgroundColour() As Color
            Return Colours(_mycolourindex)
        End Function
    End Class

    ''' <summary>
    ''' Collects rows sharing one Session_ID and tracks their earliest and latest UpdateTime;
    ''' equality is by session id, ordering by first update time.
    ''' </summary>
    Public Class SessionObject
        Implements IComparable(Of SessionObject), IEquatable(Of SessionObject), IComparable, ISessionObject

        ''' <summary>
        ''' 1900-01-01 marks "no row added yet".
        ''' </summary>
        Private _firstUpdateTime As Date = New Date(1900, 1, 1)
        Private _lastUpdateTime As Date = New Date(1900, 1, 1)
        Private _sessionid As Long
        Private _IsLastOfMulti As Boolean
        Public Property IsLastOfMulti As Boolean Implements ISessionObject.IsLastOfMulti
            Get
                Return _IsLastOfMulti
            End Get
            Set(value As Boolean)
                _IsLastOfMulti = value
            End Set
        End Property
        Public Sub New(wgd As WGD)
            AddWGD(wgd)
        End Sub
        ''' <summary>
        ''' Accepts a row only if its Session_ID matches, or no id has been taken yet (0); other
        ''' rows are ignored without error. The first accepted row sets both bounds, later ones
        ''' widen either bound: times 10:05, 10:00, 10:20 give 10:00 to 10:20. Accepting also points
        ''' the row's Session at this object.
        ''' </summary>
        Public Sub AddWGD(wgd As WGD)
            If wgd.Session_ID = _sessionid Or _sessionid = 0 Then
                wgd.Session = Me
                _sessionid = wgd.Session_ID
                If _firstUpdateTime = New Date(1900, 1, 1) Then
                    _firstUpdateTime = wgd.UpdateTime
                    _lastUpdateTime = wgd.UpdateTime
                ElseIf wgd.UpdateTime < _firstUpdateTime Then
                    _firstUpdateTime = wgd.UpdateTime
                ElseIf wgd.UpdateTime > _lastUpdateTime Then
                    _lastUpdateTime = wgd.UpdateTime
                End If
            End If
        End Sub

        ''' <summary>
        ''' Two sessions starting at the same moment compare as 0 even with different ids, so this
        ''' ordering disagrees with Equals.
        ''' </summary>
        Public Function CompareTo(other As WGD.SessionObject) As Integer Implements IComparable(Of WGD.SessionObject).CompareTo
            If _firstUpdateTime > other._firstUpdateTime Then
                Return 1
            ElseIf _firstUpdateTime < other._firstUpdateTime Then
                Return -1
            Else
                Return 0
            End If
        End Function

        Public Overloads Function Equals(other As WGD.SessionObject) As Boolean Implements IEquatable(Of WGD.SessionObject).Equals
            If other Is Nothing Then Return False
            Return _sessionid = other._sessionid
        End Function

        ''' <summary>
        ''' The span is added to today's midnight to format it, so spans of 24 hours or more wrap:
        ''' 25h30m shows 01:30:00. Zero or negative spans give 00:00:00.
        ''' </summary>
        Public ReadOnly Property SessionTimeString As String Implements ISessionObject.SessionTimeString
            Get
                Dim s = _lastUpdateTime - _firstUpdateTime
                If s.Ticks > 0 Then
                    Return Format(Date.Now.Date + s, "HH:mm:ss")
                End If
                Return "00:00:00"
            End Get
        End Property
        ''' <summary>
        ''' Same formatting as SessionTimeString with a prefix; GetGroupHeaderString appends this
        ''' text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim s = _lastUpdateTime - _firstUpdateTime
            If s.Ticks > 0 Then
                Return " Session Time: " & Format(Date.Now.Date + s, "HH:mm:ss")
            End If
            Return " Session Time: 00:00:00"
        End Function

        ''' <summary>
        ''' For each row a candidate is built, whose constructor already points the row's Session at
        ''' it; IndexOf then finds an equal session by id. If one exists the row is added there,
        ''' repointing Session and widening that range; otherwise the candidate is kept. Afterwards
        ''' nwp is the session of the last row in list order, and it alone is flagged when more than
        ''' one session exists. Example: ids 5, 5, 7 give two sessions and session 7 is flagged.
        ''' </summary>
        Public Shared Sub UpdateSessionObjects(Of t As {WGD, New})(lstwg As List(Of t))
            Dim lst As New List(Of SessionObject)
            Dim nwp As SessionObject = Nothing
            For Each wg In lstwg
                nwp = New SessionObject(wg)

                Dim ix = lst.IndexOf(nwp)
                If ix >= 0 Then
                    nwp = lst(ix)
                    nwp.AddWGD(wg)
                Else
                    lst.Add(nwp)
                End If
            Next
            ' "Last" means the last row's session in list order, which is the latest in time only
            ' when the list is sorted.
            If nwp IsNot Nothing AndAlso lst.Count > 1 Then
                nwp.IsLastOfMulti = True
            End If
        End Sub

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other As SessionObject = TryCast(obj, SessionObject)
            If other IsNot Nothing Then
                Return Me.Equals(other)
            End If
            Return False
        End Function

        ''' <summary>
        ''' Nothing or a non-SessionObject sorts before this instance.
        ''' </summary>
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            Dim other As SessionObject = TryCast(obj, SessionObject)
            If other Is Nothing Then
                Return 1
            End If
            If _firstUpdateTime > other._firstUpdateTime Then
                Return 1
            ElseIf _firstUpdateTime < other._firstUpdateTime Then
                Return -1
            Else
                Return 0
            End If
        End Function

    End Class
    ''' <summary>
    ''' Overridable so a subclass can supply a session object other than Session.
    ''' </summary>
    Public Overridable ReadOnly Property IssObject As ISessionObject
        Get
            Return Session
        End Get
    End Property

    Public ReadOnly Property HasTicketColour As Boolean
        Get
            Return _tb IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Provides the background colour as is used in the grid
    ''' </summary>
    Public ReadOnly Property TicketBackgroundColour As Color
        Get
            If _tb IsNot Nothing Then
                Return _tb.GetBackgroundColour()
            End If
            Return Color.White
        End Get
    End Property

    ''' <summary>
    ''' Integer division by 100 through "/" yields a Double: 12345 becomes 123.45.
    ''' </summary>
    Public ReadOnly Property NetWinLossDec As Double
        Get
            Return NetWinLoss / 100
        End Get
    End Property

    Public ReadOnly Property NetTotalFundsInDec As Double
        Get
            Return NetTotalFundsIn / 100
        End Get
    End Property

    ''' <summary>
    ''' The same three funds are summed by AllFundsInDec and used by SetNetTotals.
    ''' </summary>
    Public Overridable ReadOnly Property AllFundsIn As Long
        Get
            Return Cash_In + TicketedFundsIn + ElectronicFundsIn
        End Get
    End Property

    ''' <summary>
    ''' Empty until UpdateSessionTimesFromId or UpdatesessionTimesSort has set _firstingroup. The
    ''' time comes from the group's first row, while GMID and ResetNo come from this row.
    ''' </summary>
    Public ReadOnly Property GroupandSortString As String
        Get
            If _firstingroup IsNot Nothing Then
                Return Format(_firstingroup.UpdateTime, CR.DateFMT.FiledateTime) & GMID & ResetNo
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Both shared objects are created lazily on first use.
    ''' </summary>
    Private Shared _Usorter As updattimesorter
    Private Shared _ExtraProp As ExtraProp
    Private Class updattimesorter
        Implements IComparer(Of WGD)

        Public Function Compare(x As WGD, y As WGD) As Integer Implements IComparer(Of WGD).Compare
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
    ''' Descending by UpdateTime, the reverse of updattimesorter.
    ''' </summary>
    Private Class ReverseSorter
        Implements IComparer(Of WGD)

        Public Function Compare(x As WGD, y As WGD) As Integer Implements IComparer(Of WGD).Compare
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
    ''' Each field holds its own name as text; most name properties declared on WGD, so renaming
    ''' such a property means changing the matching text here as well.
    ''' </summary>
    Public Class ExtraProp
        Inherits WatchGroupData.lProp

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

    ''' <summary>
    ''' Sorts a list of Wgd by Update time ascending.
    ''' </summary>
    Public Shared Sub Sortbyupdatetime(Of t As WGD)(lst As List(Of t))
        ' List.Sort is not stable, so rows with equal UpdateTime may change relative order.
        If _Usorter Is Nothing Then _Usorter = New updattimesorter
        lst.Sort(_Usorter)
    End Sub

    ''' <summary>
    ''' Set by UpdateGroupingProperties; read by SessionsFirstUpdateTime and SessionsFirstWGData_ID.
    ''' </summary>
    Private _SessionsFirstWgd As WGD
    Private _Wgdlist As List(Of WGD)

    Public UnallocatedCashOutFornextSession As Long
    Public Overridable Property Session As ISessionObject

    ''' <summary>
    ''' Only replaced through the write-only MemberData_List property.
    ''' </summary>
    Private _MemberData_List As New List(Of MemberDataDirect)

    ''' <summary>
    ''' One pass in list order: adds running games played, and starts a new group whenever
    ''' Session_ID differs from the previous row's, so a session split by other rows forms two
    ''' groups. The group's first row gets _Sessiontime as the span to the latest row seen, and
    ''' every row points _firstingroup at it. Example: ids 4, 4, 9 at 10:00, 10:30, 11:00 give the
    ''' first row 30 minutes and the third zero. Returns the same list instance.
    ''' </summary>
    Public Shared Function UpdateSessionTimesFromId(Of t As {WGD, New})(lstwg As List(Of t)) As List(Of t)
        Dim currentid As Long
        Dim firstwgdinsession As WGD = Nothing
        Dim GamesPlayedInc As Long
        For Each wg In lstwg
            GamesPlayedInc += wg.Games_Played
            wg.GamesPlayedInc = GamesPlayedInc

            If Not currentid = wg.Session_ID Then
                firstwgdinsession = wg
                ' Assigning Nothing to a TimeSpan gives TimeSpan.Zero.
                firstwgdinsession._Sessiontime = Nothing
            Else
                If firstwgdinsession IsNot Nothing Then
                    firstwgdinsession._Sessiontime = wg.UpdateTime - firstwgdinsession.UpdateTime
                End If
            End If
            wg._firstingroup = firstwgdinsession
            currentid = wg.Session_ID
        Next
        Return lstwg
    End Function


    ''' <summary>
    ''' Same pass as UpdateSessionTimesFromId, but groups break on ResetNo changes instead of
    ''' Session_ID.
    ''' </summary>
    Public Shared Function UpdatesessionTimesSort(Of t As {WGD, New})(lstwg As List(Of t), Optional sordesc As Boolean = False) As List(Of t)
        Dim currentid As Long
        Dim firstwgdinsession As WGD = Nothing

        Dim GamesPlayedInc As Long
        For Each wg In lstwg
            GamesPlayedInc += wg.Games_Played
            wg.GamesPlayedInc = GamesPlayedInc

            ' currentid starts at 0, so a first row with ResetNo 0 starts no group and keeps
            ' _firstingroup Nothing.
            If Not currentid = wg.ResetNo Then
                firstwgdinsession = wg
                firstwgdinsession._Sessiontime = Nothing
            Else
                If firstwgdinsession IsNot Nothing Then
                    firstwgdinsession._Sessiontime = wg.UpdateTime - firstwgdinsession.UpdateTime
                End If
            End If
            wg._firstingroup = firstwgdinsession
            currentid = wg.ResetNo
        Next
        Return lstwg
    End Function

    ''' <summary>
    ''' Created once on first read and shared by every caller.
    ''' </summary>
    Public Shared ReadOnly Property EProp As ExtraProp
        Get
            If _ExtraProp Is Nothing Then _ExtraProp = New ExtraProp
            Return _ExtraProp
        End Get
    End Property

    Private _firstingroup As WGD

    ''' <summary>
    ''' Throws NullReferenceException until UpdateGroupingProperties has set _SessionsFirstWgd.
    ''' </summary>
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

    Private _Sessiontime As TimeSpan

    ''' <summary>
    ''' Points each row at the most recent row that introduced a new Session_ID; that is the first
    ''' row of its own session when a session's rows are contiguous in the list. Contains is a
    ''' linear search, so cost grows with the square of the number of distinct sessions.
    ''' </summary>
    Public Shared Sub UpdateGroupingProperties(lst As IList(Of WGD))
        Dim wgd As WGD = Nothing
        Dim gids = New List(Of Long)
        For Each p In lst
            If Not gids.Contains(p.Session_ID) Then
                wgd = p
                gids.Add(p.Session_ID)
            End If
            p._SessionsFirstWgd = wgd
        Next
    End Sub

    ''' <summary>
    ''' Negated and divided by 100 so outflows display as negative amounts.
    ''' </summary>
    Public ReadOnly Property Funds_OutNeg As Double
        Get
            Return -Funds_Out / 100
        End Get
    End Property

    Public ReadOnly Property TurnoverNeg As Double
        Get
            Return -Turnover / 100
        End Get
    End Property

    ''' <summary>
    ''' Returns Cash_In only, not AllFundsIn.
    ''' </summary>
    Public ReadOnly Property Funds_In As Decimal
        Get
            Return Cash_In
        End Get
    End Property

    Public ReadOnly Property PosFunds_Out As Decimal
        Get
            Return CDec(Funds_OutDec)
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
    ''' Adds machine fields only for columns the grid does not already show, then the session
    ''' duration. Example: with MachineID and GMID shown, the result is " MachineType: X  Session
    ''' Time: 00:12:00".
    ''' </summary>
    Public Overridable Function GetGroupHeaderString(icc As MemberSessions.WGDMS.IcontainsColumn) As String
        Dim s As String = ""
        If Not icc.ContainsColumn("MachineID") Then
            s = s & "Machine ID " & MachineID
        End If
        If Not icc.ContainsColumn("MachineType") Then
            s = s & " MachineType: " & MachineType
        End If
        If Not icc.ContainsColumn("GMID") Then
            s = s & " GMID: " & GMID
        End If
        If s <> "" Then
            s &= " "
        End If
        If Session IsNot Nothing Then
            s &= Session.ToString()
        End If
        Return s
    End Function

    Public Overridable ReadOnly Property GroupHeaderString As String
        Get
            Return "MachineId " & MachineID & " MachineType " & MachineType & " Session Time: " & SessionTimeString & " GMID: " & GMID
        End Get
    End Property

    ''' <summary>
    ''' Shared across all instances, so flipping it changes GetTypeLookup for every WGD at once.
    ''' </summary>
    Private Shared _UseTempTableLookup As Boolean
    Public Shared Property UseTempTableLookup As Boolean
        Get
            Return _UseTempTableLookup
        End Get
        Set(value As Boolean)
            _UseTempTableLookup = value
        End Set
    End Property

    Public Overrides ReadOnly Property GetTypeLookup As Type
        Get
            If UseTempTableLookup Then Return GetType(TempWGDataDirect)
            Return GetType(WatchGroupDataDirect)
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return MachineID & " " & Session?.ToString()
    End Function

    ''' <summary>
    ''' Used by List.Sort with no comparer, as in the MemberDataFinderOneEGM constructor.
    ''' </summary>
    Public Overridable Function CompareTo(other As WGD) As Integer Implements IComparable(Of WGD).CompareTo
        Return Comparer.Default.Compare(UpdateTime, other.UpdateTime)
    End Function

    ''' <summary>
    ''' Recomputes only the running games count, leaving groups and session times untouched; needed
    ''' after a list is reordered or filtered.
    ''' </summary>
    Public Shared Sub RebuildCumulative(lst As List(Of WGD))
        Dim GamesPlayedInc As Long
        For Each wg In lst
            GamesPlayedInc += wg.Games_Played
            wg.GamesPlayedInc = GamesPlayedInc
        Next
    End Sub

    ''' <summary>
    ''' Linear filter that keeps list order.
    ''' </summary>
    Public Shared Function GetListAtoneReset(lst As List(Of WGD), resetno As Long) As List(Of WGD)
        Dim res As New List(Of WGD)
        For Each wg In lst
            If wg.ResetNo = resetno Then
                res.Add(wg)
            End If
        Next
        Return res
    End Function

    ''' <summary>
    ''' Works on the rows of one machine, whose EGM_ID is taken from the first row only. The
    ''' constructor sorts the caller's list in place by UpdateTime; Init builds a time window and a
    ''' chain of reset-based sessions; SetMemberData loads member records in that window and
    ''' rewrites the ResetNo of those falling inside a session; GetMd then returns the records for a
    ''' given row.
    ''' </summary>
    Public Class MemberDataFinderOneEGM

        Private _lst As List(Of WGD)
        Private _egmid As Integer
        Private _sd As SessionData
        Private _lstMd As List(Of MemberDataDirect)
        Private _reg As SiteConfigSetting

        ''' <summary>
        ''' The site configuration is read once here, and SetMemberData uses its
        ''' UseMemberDataCreationTime flag.
        ''' </summary>
        Public Sub New(ByVal lst As List(Of WGD))
            _lst = lst
            If lst.Count > 0 Then _egmid = lst(0).EGM_ID
            lst.Sort()
            _reg = SiteConfigSettingSv.Inst.ZGetSiteConfig()

        End Sub

        ''' <summary>
        ''' Requires SetMemberData to have loaded _lstMd, or the loop throws. Rows with a stored
        ''' session id match on Session_ID; other rows match on ResetNo, which SetMemberData may
        ''' have reassigned.
        ''' </summary>
        Public Function GetMd(ByVal wgd As WGD) As List(Of MemberDataDirect)
            Dim lst As New List(Of MemberDataDirect)
            If wgd.SessionIdRaw <> Nothing Then
                For Each md As MemberDataDirect In _lstMd
                    If md.Session_ID = wgd.Session_ID Then
                        lst.Add(md)
                    End If
                Next
            Else
                For Each md As MemberDataDirect In _lstMd
                    If md.ResetNo = wgd.ResetNo Then
                        lst.Add(md)
                    End If
                Next
            End If
            Return lst
        End Function

        ''' <summary>
        ''' Returns early when Init did not run or found no rows. Each record is offered first to
        ''' the loaded sessions, then to the reset-based chain, which assigns it to the reset whose
        ''' time range contains it.
        ''' </summary>
        Public Sub SetMemberData()
            If _sd Is Nothing Then  Exit Sub
            _lstMd = MemberDataDirectSv.Inst.ZGetBetweenDates(_sd.sesstart, _sd.sessend, _egmid, _reg.UseMemberDataCreationTime)
            For Each md In _lstMd
                If _sd._lstSessions IsNot Nothing Then
                    For Each itses In _sd._lstSessions
                        If itses.CheckUpdateSessionId(md, False) Then
                            Exit For
                        End If
                    Next
                End If
                If _sd._firstwgdSession IsNot Nothing AndAlso _sd._firstwgdSession.CheckUpdateSessionId(md) Then ' set resnumber to esssion that contains the member data.
                    Continue For
                End If
            Next
        End Sub

        ''' <summary>
        ''' An empty list leaves _sd Nothing, so SetMemberData does nothing afterwards.
        ''' </summary>
        Public Sub Init()
            If _lst.Count <= 0 Then Exit Sub
            _sd = New SessionData 'new sessiondata 
            Dim duallist = _sd.InitFromlist(_lst, _egmid)
            _sd.SetSessionLists(_lst, duallist)
        End Sub

        Private Class SessionData
            Friend sesstart As Date = CR.DateFMT.DATENOTSET
            Friend sessend As Date = CR.DateFMT.DATENOTSET
            Friend _lstSessions As New List(Of ItSession)
            Friend _firstwgdSession As asession

            ''' <summary>
            ''' Ends that lack a stored session id record their ResetNo. The window starts at the
            ''' first row and ends at the last; a reset-based start is moved back to the last row of
            ''' the previous reset, or 10 minutes earlier if it has none. Example: first row reset
            ''' 42 at 10:00, reset 41 ending at 09:40 gives 09:40; with no reset 41 rows, 09:50. The
            ''' end moves forward the same way. Relies on the list being sorted.
            ''' </summary>
            Public Function InitFromlist(ByVal _lst As List(Of WGD), ByVal _egmid As Integer) As Dualsessionlist
                Dim duallist As New Dualsessionlist
                With duallist
                    If _lst(0).SessionIdRaw = 0 Then
                        .firstReset = _lst(0).ResetNo
                    End If
                    If _lst.Last.SessionIdRaw = 0 Then
                        .lastreset = _lst.Last.ResetNo
                    End If
                    sesstart = _lst(0).UpdateTime
                    sessend = _lst.Last.UpdateTime
                    If .firstReset <> Nothing Then
                        ._prevsessionlst = WGDSv.Inst.WatchdataBetweenResets(Of WGD)(.firstReset - 1, .firstReset - 1, _egmid)
                        If ._prevsessionlst.Count > 0 Then
                            sesstart = ._prevsessionlst.Last.UpdateTime
                        Else
                            sesstart = sesstart.AddMinutes(-10)
                        End If
                    End If

                    If .lastreset <> Nothing Then
                        ._nextsessionlst = WGDSv.Inst.WatchdataBetweenResets(Of WGD)(.lastreset + 1, .lastreset + 1, _egmid)
                        If ._nextsessionlst.Count > 0 Then
                            sessend = ._nextsessionlst(0).UpdateTime
                        Else
                            sessend = sessend.AddMinutes(10)
                        End If
                    End If
                End With
                Return duallist
            End Function


            ''' <summary>
            ''' When either end is session-based, only rows without a stored session id go into
            ''' resetList, and sessions are fetched for the id range found; otherwise every row is
            ''' copied. Session-based ends take the window from the fetched sessions, while
            ''' reset-based ends are padded with the neighbouring reset's rows, and the chain is
            ''' built from the result.
            ''' </summary>
            Public Sub SetSessionLists(ByVal lst As List(Of WGD), ByVal dis As Dualsessionlist)

                Dim res = New cycleresult

                If dis.HasSessionwgd Then ' only populate ListSs if we need to
                    res.resetList = res.BuildallResetwgList(lst)
                    If res.Sessionsfound Then
                        _lstSessions = SessionSv.Inst.GetBetween(res.firstsessionid, res.lastsessionid)
                    End If
                Else
                    res.resetList = New List(Of WGD)(lst)
                End If

                ' Pad start with prev 
                If dis.firstReset = 0 Then
                    ' _lstSessions starts as an empty list, so Count is valid here even when no
                    ' sessions were fetched.
                    If _lstSessions.Count > 0 Then sesstart = _lstSessions(0).EarliestStart
                Else
                    res.resetList.InsertRange(0, dis._prevsessionlst)
                End If
                'Pad End with next Episode
                If dis.lastreset = 0 Then
                    If _lstSessions.Count > 0 Then sessend = _lstSessions.Last.LatestFinsh
                Else
                    res.resetList.AddRange(dis._nextsessionlst)
                End If

                _firstwgdSession = asession.Build(res.resetList)

            End Sub

            ''' <summary>
            ''' Carries what InitFromlist found at each end into SetSessionLists; each neighbour
            ''' list stays Nothing when its reset is 0 and is read only when that reset is nonzero.
            ''' </summary>
            Friend Class Dualsessionlist
                Friend _prevsessionlst As List(Of WGD)
                Friend _nextsessionlst As List(Of WGD)
                Friend firstReset As Long
                Friend lastreset As Long

                ''' <summary>
                ''' Comparing a Long with Nothing compares with 0, so this is true when at least one
                ''' end is not reset-based.
                ''' </summary>
                Public ReadOnly Property HasSessionwgd As Boolean
                    Get
                        Return firstReset = Nothing Or lastreset = Nothing
                    End Get
                End Property

            End Class

        End Class

        ''' <summary>
        ''' BuildallResetwgList returns the rows whose stored session id is 0 and records the first
        ''' and last nonzero ids in list order: ids 0, 12, 0, 15 return two rows, with first 12 and
        ''' last 15.
        ''' </summary>
        Private Class cycleresult
            Friend firstsessionid As Long
            Friend lastsessionid As Long
            Friend Sessionsfound As Boolean
            Friend resetList As List(Of WGD)
            Friend Function BuildallResetwgList(_lst As List(Of WGD))
                Dim lst As New List(Of WGD)
                For Each wgd In _lst
                    If wgd.SessionIdRaw <> 0 Then
                        If firstsessionid = 0 Then firstsessionid = wgd.SessionIdRaw
                        lastsessionid = wgd.SessionIdRaw
                        Sessionsfound = True
                    Else
                        lst.Add(wgd)
                    End If
                Next
                Return lst
            End Function
        End Class

        ''' <summary>
        ''' One node of a doubly linked chain, holding a run of consecutive rows that share a
        ''' ResetNo.
        ''' </summary>
        Friend Class asession
            Private _lst As New List(Of WGD)
            Friend Prev As asession
            Friend nextAS As asession

            Public Sub New(wgd As WGD)
                _lst.Add(wgd)
            End Sub

            ''' <summary>
            ''' Compares only with the node's first row; a refusal makes Build start the next node.
            ''' </summary>
            Friend Function Add(wgd As WGD) As Boolean
                If wgd.ResetNo = _lst(0).ResetNo Then
                    _lst.Add(wgd)
                    Return True
                End If
                Return False
            End Function

            Friend ReadOnly Property GetFirst As asession
                Get
                    If Prev Is Nothing Then Return Me
                    Return Prev.GetFirst
                End Get
            End Property

            ''' <summary>
            ''' Example: resets 3, 3, 4, 3 build three nodes [3,3], [4], [3], not two, because only
            ''' consecutive rows merge. Returns the head found by walking Prev back, or Nothing for
            ''' an empty list.
            ''' </summary>
            Friend Shared Function Build(ByVal lst As List(Of WGD)) As asession
                Dim ses As asession = Nothing
                For Each p In lst
                    If ses Is Nothing Then
                        ses = New asession(p)
                    Else
                        If ses.Add(p) = False Then
                            Dim nextses As New asession(p)
                            nextses.Prev = ses
                            ses.nextAS = nextses
                            ses = nextses
                        End If
                    End If
                Next
                If ses Is Nothing Then Return Nothing
                Return ses.GetFirst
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
            ''' Starts at the head and recurses along nextAS, skipping records of other machines.
            ''' ResetDown records fit after the previous node's last update and before this node's
            ''' last; the head also accepts up to 10 minutes before its first row. Other records fit
            ''' after this node's first update and before the next node's first, or, on the tail, up
            ''' to 10 minutes past its last. Example: nodes 10:00–10:30 and 10:45–11:00: a card at
            ''' 10:40 gets the first reset, one at 11:05 the second.
            ''' </summary>
            Public Function CheckUpdateSessionId(ByVal md As MemberDataDirect) As Boolean
                If md.EGM_ID <> _lst(0).EGM_Parent.PrimaryKey Then Return False
                If md.NotifyType = NotifyTypes.ResetDown Then ' if reset down it is only valid on the first session or two
                    If Prev IsNot Nothing Then
                        If md.CardTimePlus > Prev.LastUpdate Then
                            If md.CardTimePlus < LastUpdate Then
                                md.ResetNo = _lst(0).ResetNo
                                Return True
                            End If
                        End If
                    Else
                        If md.CardTimePlus >= FirstUpdate.AddMinutes(-10) Then
                            If md.CardTimePlus < LastUpdate Then
                                md.ResetNo = _lst(0).ResetNo
                                Return True
                            End If
                        End If
                    End If
                    ' if not resetdown 
                ElseIf md.CardTimePlus > FirstUpdate Then
                        If nextAS IsNot Nothing Then
                            If md.CardTimePlus < nextAS.FirstUpdate Then
                                md.ResetNo = _lst(0).ResetNo
                                Return True
                            End If
                        Else
                            If md.CardTimePlus < LastUpdate.AddMinutes(10) Then
                                md.ResetNo = _lst(0).ResetNo
                                Return True
                            End If
                        End If
                    End If
                If nextAS IsNot Nothing Then
                    Return nextAS.CheckUpdateSessionId(md)
                Else
                    Return False ' end reach and its not here
                End If
            End Function

        End Class

    End Class

    ''' <summary>
    ''' When the stored value reads as 0 and the row's table has a non-null Tickets_In column, that
    ''' column's value is returned instead.
    ''' </summary>
    Public Overrides Property TicketedFundsIn As Long
        Get
            Dim fi As Object = GetValue(Nothing, NameOf(TicketedFundsIn))
            If fi = 0 AndAlso dr.Table.Columns.Contains("Tickets_In") Then
                If dr("Tickets_In") IsNot DBNull.Value Then fi = dr("Tickets_In")
            End If
            Return fi
        End Get
        Set(value As Long)
            SetValue(value, NameOf(TicketedFundsIn))
        End Set
    End Property

    ''' <summary>
    ''' Example: Funds_Out 5000 and TicketsOut 2000 give 30.
    ''' </summary>
    Public Overridable ReadOnly Property FundWithdrawnDec As Double
        Get
            Return (Funds_Out - TicketsOut) / 100
        End Get
    End Property

    Public Overrides ReadOnly Property Funds_OutDec As Double
        Get
            Return MyBase.Funds_OutDec()
        End Get
    End Property

    Public ReadOnly Property TicketsOutDec As Double
        Get
            Return Math.Round(TicketsOut / 100, 2)
        End Get
    End Property

    ''' <summary>
    ''' Stored id with 0 as default and without the ResetNo fallback of Session_ID; the finder code
    ''' uses it to tell session-based rows from reset-based ones.
    ''' </summary>
    Public ReadOnly Property SessionIdRaw As Long
        Get
            Return GetValue(0, NameOf(Session_ID))
        End Get
    End Property

    ''' <summary>
    ''' Falls back to ResetNo when no session id is stored, so such rows group by reset number in
    ''' UpdateSessionObjects, UpdateSessionTimesFromId and UpdateGroupingProperties. The setter
    ''' writes the raw value only.
    ''' </summary>
    Public Overrides Property Session_ID As Long
        Get
            Dim reset As Long = GetValue(Nothing, NameOf(Session_ID))
            If reset = 0 Then
                Return ResetNo
            End If
            Return reset
        End Get
        Set(value As Long)
            SetValue(value, NameOf(Session_ID))
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 when the row's table lacks the column.
    ''' </summary>
    Public ReadOnly Property WatchGroupData_ID As Long
        Get
            If dr.Table.Columns.Contains(NameOf(WatchGroupData_ID)) Then Return dr(NameOf(WatchGroupData_ID))
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Meaningful only after one of the running passes has run over the list that contains this
    ''' row.
    ''' </summary>
    Public Property GamesPlayedInc As Long
    Public ReadOnly Property SiteName As String
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.SiteName
            End If
            Return ""
        End Get
    End Property
    Public ReadOnly Property Site As Site
        Get
            Return EGM_Parent?.Site_Parent
        End Get
    End Property

    ''' <summary>
    ''' Returning Nothing from an Integer property yields 0.
    ''' </summary>
    Public ReadOnly Property Site_ID As Integer
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.Site_ID
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Without an EGM parent this and the next two properties return the text "0".
    ''' </summary>
    Public Overridable ReadOnly Property MachineID As String
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.MachineID
            End If
            Return CStr(0)
        End Get
    End Property
    Public ReadOnly Property GMID As String
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.egmElectronicId
            End If
            Return CStr(0)
        End Get
    End Property

    Public ReadOnly Property MachineType As String
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.MachineTypeString
            End If
            Return CStr(0)
        End Get
    End Property

    Public WriteOnly Property MemberData_List As List(Of MemberDataDirect)
        Set(value As List(Of MemberDataDirect))
            _MemberData_List = value
        End Set
    End Property

    Public ReadOnly Property GameAndSAPWonColour As Color
        Get
            Return Color.Blue
        End Get
    End Property

    ''' <summary>
    ''' Empty when no session has been assigned.
    ''' </summary>
    Public Overridable ReadOnly Property SessionTimeString As String
        Get
            If Session IsNot Nothing Then
                Return Session.SessionTimeString
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Average Bet
    ''' </summary>
    Public ReadOnly Property AverageBet As Double
        Get
            If Games_Played = 0 Then Return 0
            Return Turnover / (Games_Played * 100)
        End Get
    End Property
    ''' <summary>
    ''' Same three amounts as AllFundsIn, divided by 100.
    ''' </summary>
    Public ReadOnly Property AllFundsInDec As Double
        Get
            Return (Cash_In + ElectronicFundsIn + TicketedFundsIn) / 100
        End Get
    End Property
    
    ''' <summary>
    ''' Unchanged TurnoverDec, the positive counterpart of TurnoverNeg.
    ''' </summary>
    Public ReadOnly Property PosTurnover As Double
        Get
            Return TurnoverDec
        End Get
    End Property
End Class

End Namespace
