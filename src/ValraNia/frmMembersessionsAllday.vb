' Shows a member's sessions for one day in a DevExpress grid, grouped by member session, with
' per-session group summaries and report totals. The constructor wires HistoryBuilder to the
' form's grid and creates MemsessionBuilder from the passed psad, egmdict and session lists. On
' Load, MemsessionBuilder links each WGDMS row to its session object and machine, and the rows are
' bound to the grid. HistoryBuilder supplies the columns through cb and the summary items, while
' csd and its calculators produce the custom summary values. The caption must be read after
' Getdatasource, because that call is what accumulates the total time at machines.
Imports NMPApp
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DAL.Serv
Imports LorbeZo
Imports LorbeZo.Membersessions
Imports LorbeZo.ReportObjects
Imports LorbeZo.ReportObjects.MemberSessions
Imports NMPApp.MemSess
Imports NMPApp.Alerts
Imports CyroRo
Imports DAL.OBJ
Imports DAL.OBJ.WatchGroupDataDirect.Prop
Imports AMReportLogic
Imports PSLogic
Imports ValraNia.MachinesHistory
Imports CRD.GridUtilities

Public Class frmMembersessionsAllday
    Private _builder As MemsessionBuilder
    Private _HistoryBuilder As HistoryBuilder

    Public Sub New(ByVal psad As PSApp.IPSAData, ByVal egmdict As PlaySafe.IEgmdict,
                  ByVal lstd As LorbeZo.Membersessions.SessionDataGetter.ListAndDates(Of LorbeZo.ReportObjects.MemberSessions.WGDMS))

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _HistoryBuilder = New HistoryBuilder(GridView1, MemSessionDataDirGridControl, Me, psad)
        ' HistoryBuilder is set up against the grid before any rows exist; data is only bound
        ' later, in the Load handler.
        _HistoryBuilder.Init()
        Me.Text = "Member All Day Session Data"


        _builder = New MemsessionBuilder(psad, egmdict, lstd)

        ' The grid is display-only, so bound WGDMS rows are never edited through it.
        GridView1.OptionsBehavior.Editable = False

    End Sub

    Private Sub frmMembersessions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Getdatasource is the one place that adds to the total time at machines, so it has to run
        ' before FulDescription is read on the next lines.
        Dim lst As List(Of LorbeZo.ReportObjects.MemberSessions.WGDMS) = _builder.Getdatasource()
        MemSessionDataDirBindingSource.DataSource = lst
        Me.barFullDescription.Caption = _builder.FulDescription

        ' Expanding runs after binding, so every session group is open on first display.
        GridView1.ExpandAllGroups()

    End Sub

    Protected Sub GridView1_CustomDrawGroupRow(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventArgs) Handles GridView1.CustomDrawGroupRow
        Dim view As GridView = TryCast(sender, GridView)
        Dim info As GridGroupRowInfo = TryCast(e.Info, GridGroupRowInfo)

        ' The row is fetched before the column check. GetDataRowHandleByGroupRowHandle gives the
        ' first data row under the group, and that row's WGDMS supplies the header text.
        Dim wg As WGDMS = view.GetRow(view.GetDataRowHandleByGroupRowHandle(e.RowHandle))

        ' Only group rows on the session column get custom text, taken from the first WGDMS in that
        ' group.
        If (info.Column.FieldName = DAL.OBJ.WatchGroupDataDirect.Prop.MemberSession_ID) Then
            info.GroupText = wg.GroupHeaderString

        End If

    End Sub

    Private Sub BarExit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub GridView1_CustomDrawCell(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles GridView1.CustomDrawCell


    End Sub

    Public Class HistoryBuilder

        Inherits FrmHistoryBuilderBase

        Protected _psad As PSApp.IPSAData

        Public Sub New(ByVal gridView1 As GridView,
                       ByVal gridControl1 As GridControl,
                       ByVal frm As Form,
                       ByVal psad As PSApp.IPSAData)
            MyBase.New(gridView1, gridControl1, frm)
            _psad = psad

        End Sub

        ''' <summary>
        ''' The parameterless constructor is used, so this builder's _psad is not passed on to cb.
        ''' </summary>
        Protected Overrides Function GetColbuilder() As ColumnBuilder

            Return New cb

        End Function

        ''' <summary>
        ''' Chooses one summary per column. Games_Played is summed with no decimals (12345 shows as
        ''' "12,345"). AverageBet, TimeatMachine, UpdateTime and the two net columns are Custom
        ''' items whose values come from the dictionary that GetCustomSummaydict returns. Every
        ''' other column is summed with two decimals unless the base class lists it in
        ''' ExcludedSummaries.
        ''' </summary>
        Protected Overrides Sub AddGroupSummaryItems()

            Dim grsi As GridGroupSummaryItem

            For Each col As GridColumn In gvGroupData.Columns
                Select Case col.FieldName
                    Case prop.Games_Played
                        grsi = New GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, col.FieldName, col, "{0:#,0}")
                        gvGroupData.GroupSummary.Add(grsi)
                    Case prop.AverageBet
                        grsi = New GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Custom, col.FieldName, col, "{0:0.000}")
                        gvGroupData.GroupSummary.Add(grsi)
                    ' These columns deliberately get no group summary at all.
                    Case prop.ResetNo, prop.GMID, prop.MachineID, prop.CashableDec

                    Case "TimeatMachine"
                        grsi = New GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Custom, col.FieldName, col, "")
                        gvGroupData.GroupSummary.Add(grsi)
                    Case prop.UpdateTime
                        ' A format with no placeholder shows only the fixed label, so this cell
                        ' reads "Totals" in each group footer.
                        grsi = New GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Custom, col.FieldName, col, "Totals")
                        gvGroupData.GroupSummary.Add(grsi)
                    Case "NetTotalFundsInDec", "NetWinLossDec"
                        grsi = New GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Custom, col.FieldName, col, "{0:#,0.00}")
                        gvGroupData.GroupSummary.Add(grsi)
                    Case Else
                        If Not ExcludedSummaries.Contains(col.FieldName) Then
                            grsi = New GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, col.FieldName, col, "{0:#,0.00}")
                            gvGroupData.GroupSummary.Add(grsi)
                        End If
                End Select
            Next
        End Sub

        ''' <summary>
        ''' Builds the report-total footer with the same split as the group summaries, except the
        ''' UpdateTime label reads "Report Totals".
        ''' </summary>
        Protected Overrides Sub AddEndTotals()

            For Each col As GridColumn In gvGroupData.Columns
                Select Case col.FieldName
                    Case prop.Games_Played
                        col.Summary.Add(New GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, col.FieldName, "{0:#,0}"))

                    Case prop.AverageBet
                        col.Summary.Add(New GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom, col.FieldName, "{0:#,0.000}"))
                    Case prop.ResetNo, prop.GMID, prop.MachineID, prop.CashableDec
                    Case prop.UpdateTime
                        col.Summary.Add(New GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom, col.FieldName, "Report Totals"))
                    Case "TimeatMachine"
                        col.Summary.Add(New GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom, col.FieldName, ""))

                    Case "NetTotalFundsInDec", "NetWinLossDec"

                        col.Summary.Add(New GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom, col.FieldName, "{0:#,0.00}"))
                    ' Unlike the group summaries, ExcludedSummaries is not consulted here, so
                    ' every remaining column gets a two-decimal sum (1234.5 shows as "1,234.50").
                    Case Else
                        col.Summary.Add(New GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, col.FieldName, "{0:#,0.00}"))

                End Select
            Next
        End Sub

        ''' <summary>
        ''' Sets the group header from the first row's header string, the same text the form's
        ''' CustomDrawGroupRow handler writes for session groups.
        ''' </summary>
        Protected Overrides Sub DrawGroupHeader(ByVal wg As WGD, ByVal info As GridGroupRowInfo)
            info.GroupText = wg.GroupHeaderString

        End Sub

        Public Overrides Function GetCustomSummaydict() As CustomSummaryDict
            ' The base result is discarded, so the custom summaries shown are only those that csd
            ' defines.
            MyBase.GetCustomSummaydict()

            Return New csd(gvGroupData)

        End Function


        Class cb

            Inherits ColumnBuilder

            Private _psad As PSApp.IPSAData

            Public Sub New()
            End Sub

            Public Sub New(ByVal psad As PSApp.IPSAData)
                _psad = psad
            End Sub

            ''' <summary>
            ''' Right-aligns TimeatMachine cells and records the group and UpdateTime columns in the
            ''' base fields colGroup and colUpdateTime.
            ''' </summary>
            Protected Overrides Sub OnSetColumn(ByVal col As GridColumn, ByVal ci As CRD.GridUtilities.ColumnBuilderBase.ColInfo)
                If ci.Name = "TimeatMachine" Then
                    col.AppearanceCell.Options.UseTextOptions = True
                    col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far

                End If
                If ci.Name = GroupField Then
                    colGroup = col
                    ' Leaving here means the UpdateTime check below is skipped for the group
                    ' column. The two cannot coincide, since GroupField is MemberSession_ID.
                    Exit Sub
                End If

                If ci.Name = prop.UpdateTime Then
                    colUpdateTime = col

                End If
            End Sub
            Protected Overrides ReadOnly Property ShowsiteNames As Boolean
                Get
                    Return False
                End Get
            End Property

            ''' <summary>
            ''' The base value is read but ignored. Grouping is always by MemberSession_ID, which is
            ''' the column the form's CustomDrawGroupRow handler tests for.
            ''' </summary>
            Friend Overrides ReadOnly Property GroupField As String
                Get
                    Dim fld = MyBase.GroupField()
                    GroupField = prop.MemberSession_ID
                End Get
            End Property

            ''' <summary>
            ''' Columns are returned in this fixed order. MemberSession_ID must stay in the list,
            ''' because it is the GroupField.
            ''' </summary>
            Public Overrides Function GetColinfos() As System.Collections.Generic.List(Of CRD.GridUtilities.ColumnBuilderBase.ColInfo)

                Return New List(Of CRD.GridUtilities.ColumnBuilderBase.ColInfo) From
                        {
                         New CRD.GridUtilities.ColumnBuilderBase.ColInfo(78, prop.GMID),
                         New CRD.GridUtilities.ColumnBuilderBase.ColInfo(78, prop.MachineID),
                         New CRD.GridUtilities.ColumnBuilderBase.ColInfo(78, prop.MachineType),
                         New CRD.GridUtilities.ColumnBuilderBase.ColInfo(167, prop.UpdateTime),
                         New CRD.GridUtilities.ColumnBuilderBase.ColInfo(78, prop.MemberSession_ID),
                         New CRD.GridUtilities.ColumnBuilderBase.ColInfo(98, prop.Cash_InDec, "Cash In"),
                         New CRD.GridUtilities.ColumnBuilderBase.ColInfo(140, prop.TicketedFundsInDec, "TicketedFundsIn"),
                         New CRD.GridUtilities.ColumnBuilderBase.ColInfo(123, prop.ElectronicFundsInDec, "Electronic Funds In"),
                         New CRD.GridUtilities.ColumnBuilderBase.ColInfo(102, prop.Funds_OutDec, "Funds Out"),
                         New CRD.GridUtilities.ColumnBuilderBase.ColInfo(102, prop.TurnoverDec, "Turnover"),
                         New CRD.GridUtilities.ColumnBuilderBase.ColInfo(115, prop.GameAndSAPWonDec, "GameAndSAPWon"),
                         New CRD.GridUtilities.ColumnBuilderBase.ColInfo(115, prop.Games_Played, "Games Played"),
                         New CRD.GridUtilities.ColumnBuilderBase.ColInfo(105, prop.CashableDec, "Cashable"),
                         New CRD.GridUtilities.ColumnBuilderBase.ColInfo(105, prop.AverageBet, "Average Bet")
                     }

            End Function

        End Class

        Public Class csd
            Inherits CustomSummaryDict

            Public Sub New(ByVal gv As GridView)
                MyBase.New(gv)
            End Sub

            Protected Overrides Function Getdicts() As CustomSummaryDict.SummaryDicts

                Dim result As New SummaryDicts

                ' Registers AverageBet together with TurnoverDec and Games_Played for group
                ' summaries and again for totals. How these are combined is up to SummaryDicts.
                result.AddGroupSummary(prop.AverageBet,
                                   prop.TurnoverDec,
                                   prop.Games_Played)

                result.AddTotalSummary(prop.AverageBet,
                                       prop.TurnoverDec,
                                       prop.Games_Played)

                ' The two net columns get calculators only in the total dictionary, keyed by the
                ' field names that AddEndTotals uses.
                result._dicttotal.Add("NetTotalFundsInDec", New NetfundsinSummary)
                result._dicttotal.Add("NetWinLossDec", New NetWinLosSummary)

                Return result
            End Function

            ''' <summary>
            ''' Start clears the row, each Incvalues call overwrites it, and getvalue reads it. The
            ''' total is therefore the NetTotalFundsInDec of the last row the grid passed in, not a
            ''' sum, or "" when no row was a WGDMS.
            ''' </summary>
            Private Class NetfundsinSummary
                Implements ISummaryCalcer

                Dim _wgd As WGDMS

                Public Function getvalue() As Object Implements ISummaryCalcer.getvalue

                    If _wgd IsNot Nothing Then
                        Return _wgd.NetTotalFundsInDec
                    Else
                        Return ""
                    End If

                End Function

                Sub Incvalues(ByVal view As GridView, ByVal e As DevExpress.Data.CustomSummaryEventArgs) Implements ISummaryCalcer.Incvalues
                    _wgd = TryCast(e.Row, WGDMS)
                End Sub

                Sub Start() Implements ISummaryCalcer.Start
                    _wgd = Nothing
                End Sub
            End Class

            ''' <summary>
            ''' Same last-row pattern as NetfundsinSummary, reporting NetWinLossDec of the final row
            ''' seen, or "" if none.
            ''' </summary>
            Private Class NetWinLosSummary
                Implements ISummaryCalcer

                Dim _wgd As WGDMS


                Public Function getvalue() As Object Implements ISummaryCalcer.getvalue
                    If _wgd IsNot Nothing Then
                        Return _wgd.NetWinLossDec
                    Else
                        Return ""
                    End If
                End Function

                Sub Incvalues(ByVal view As GridView, ByVal e As DevExpress.Data.CustomSummaryEventArgs) Implements ISummaryCalcer.Incvalues
                    _wgd = TryCast(e.Row, WGDMS)
                End Sub

                Sub Start() Implements ISummaryCalcer.Start
                    _wgd = Nothing
                End Sub
            End Class
        End Class
    End Class

    ''' <summary>
    ''' Prepares the grid rows: it wraps sessions in MSObject, attaches member and machine data to
    ''' each WGDMS, and keeps the total time used by the caption.
    ''' </summary>
    Private Class MemsessionBuilder

        Private _dict As New Dictionary(Of Long, MemberSessionsDir)
        Dim _psad As PSApp.IPSAData
        Dim _egmdict As PlaySafe.IEgmdict
        ''' <summary>
        ''' Keyed by MemberSession_ID. It is filled in Getdatasource and used to attach each row to
        ''' its session.
        ''' </summary>
        Dim _dictmso As New Dictionary(Of Long, MSObject)
        Dim _lstd As SessionDataGetter.ListAndDates(Of WGDMS)

        Public ReadOnly Property PSAD As PSApp.IPSAData
            Get
                Return _psad
            End Get
        End Property

        Public Sub New(
                        ByVal psad As PSApp.IPSAData,
                        ByVal egmdict As PlaySafe.IEgmdict,
                         ByVal lstd As SessionDataGetter.ListAndDates(Of WGDMS))
            _psad = psad
            _egmdict = egmdict
            _lstd = lstd

        End Sub

        Public ReadOnly Property FulDescription As String
            Get
                Dim p = _psad
                Dim result As String = ""
                ' With a MemberId the caption reads, for example, " MemberId :123 Name Total Time
                ' at Machines :01:30:00". Otherwise it is empty.
                If p.MemberId <> "" Then

                    result &= " MemberId :" & p.MemberId & " " & p.MemberName
                    result &= " Total Time at Machines :" & TotalTimeatMachines
                End If
                Return result
            End Get
        End Property

        Public Function Getdatasource() As List(Of WGDMS)

            ' Dictionary.Add throws on a repeated MemberSession_ID, so duplicates in msList, or a
            ' second call to this method, raise an exception.
            For Each ms As NMPApp.MemSess.IMemberSessionEx In _lstd.msList
                _dictmso.Add(ms.MemberSession_ID, New MSObject(ms))
                ' Sessions whose CardTimeFinish is still DATENOTSET add nothing to the total time.
                ' Finished sessions add finish minus start.
                If ms.CardTimeFinish <> CR.DateFMT.DATENOTSET Then _TotTimeatMachines += ms.CardTimeFinish - ms.CardTimeStart
            Next
            ' Session totals are set across all MSObjects before any row is linked to them.
            MSObject.SetSessionTotals(_dictmso)

            If _dictmso.Count > 0 Then
                If _dictmso.Values.Count > 1 Then
                    _dictmso.Values.Last.IsLastOfMulti = True 'If the last session of the memberrepeats from the previous screen,lets show that
                End If

                ' The member is looked up once, from the first session's TempMember_ID, and that
                ' same member is assigned to every session object.
                Dim TempMember_ID = _dictmso.Values(0).TempMember_ID
                Dim mem = MemberSv.Inst.GetFromPk(TempMember_ID)
                For Each mso In _dictmso.Values
                    mso.Member = mem
                Next
            End If
            For Each wgd In _lstd.Lst
                ' Rows whose session id is not among the sessions keep their existing MSObject.
                ' Every row still gets its EGM_Parent from egmdict.
                If _dictmso.ContainsKey(wgd.MemberSession_ID) Then
                    wgd.MSObject = _dictmso(wgd.MemberSession_ID)

                End If


                wgd.EGM_Parent = _egmdict.GetEgm(wgd.EGM_ID)
            Next

            ' Net totals are set on the same list instance held in _lstd, which is then returned
            ' and bound, so the grid shows these in-place changes.
            WGD.SetNetTotals(_lstd.Lst)
            Return _lstd.Lst



        End Function

        ''' <summary>
        ''' Accumulated only inside Getdatasource. It stays zero until that method has run.
        ''' </summary>
        Dim _TotTimeatMachines As TimeSpan

        Friend ReadOnly Property TotalTimeatMachines As String
            Get
                Try

                    ' Adds the span to midnight and keeps only the time, so 1h30m gives
                    ' "01:30:00". A total of 24 hours or more wraps, so 25h gives "01:00:00".
                    Return Format(Now.Date + _TotTimeatMachines, "HH:mm:ss")

                Catch ex As Exception
                    ' Returned when building the date throws, for example when the span pushes
                    ' past the DateTime range.
                    Return "00:00:00"
                End Try
            End Get

        End Property

    End Class

End Class
