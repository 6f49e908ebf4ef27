' Shows all of one member's transactions in a grouped DevExpress grid for a chosen report period.
' The constructor titles the form from the member record and keeps the period's start date within
' the member's added and last-update times. It also restores the saved grid layout and builds a
' report maker from the member and the machine dictionary. The grid is filled only after Load sets
' _loaded, then again when the dates change or the view button is clicked. Printing passes the
' grid's current columns to the same report maker.
Imports LorbeZo
Imports LorbeZo.ReportObjects.MemberSessions
Imports LorbeZo.Reportmakers
Imports LorbeZo.DebugViews
Imports CRD
Imports MivaLio.DateTimes
Imports DAL.Serv
Imports DevReports
Imports DevExpress.Data
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports NMPApp.Reports
Imports DAL.OBJ

Public Class frmMemberAllTransactions
    Implements DateFinder.IPeriodHolder
    Private Class WGDLogic
        Inherits WGDMS


    End Class
    ''' <summary>
    ''' Machines loaded with their group and site parents. The copy built in the constructor is the
    ''' one handed to the report maker.
    ''' </summary>
    Private _dict As New Dictionary(Of Integer, EGM)

    Private _tmd As TempMemberBP
    Private _ReportcolumnBuilder As GridTools.ReportcolumnBuilder
    Private _rmaker As MemberTransReportMaker
    ''' <summary>
    ''' Stopes computation of the mess page before other data relating to it has been computed
    ''' </summary>
    ''' <remarks></remarks>
    Private _loaded As Boolean

    Public Sub New(tmd As TempMemberBP)


        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _tmd = tmd
        Me.Text = tmd.SiteName & " " & tmd.Member_Name & " Member Id " & tmd.MemberId & " Last Update Time " & tmd.TimeLastUpdate.AusLongDate & " First Update Time " & tmd.TimeAdded
        DateFinder1.PeriodHolder = Me
        ' Clamps the period start. If it is later than the last update, it moves back to that day.
        ' If it is earlier than the time added, it moves forward to that day. The second check
        ' runs last, so it wins if both apply.
        If DateFinder1.RDdates.ReportStartDate > tmd.TimeLastUpdate Then
            DateFinder1.RDdates.SetStartDate(tmd.TimeLastUpdate.Date)
        End If
        If DateFinder1.RDdates.ReportStartDate < tmd.TimeAdded Then
            DateFinder1.RDdates.SetStartDate(tmd.TimeAdded.Date)
        End If

        ' Restores the saved layout before the column builder and report maker are made from this
        ' grid.
        GridTools.GridLayoutSaver.RestoreLayout(Me.GridView1, Me)


        ' Set on PresMemberSession itself, before any report data is built, so session objects
        ' share the site's opening time of day.
        PresMemberSession.OpenTime = SiteConfigSettingSv.Inst.ZGetSiteConfig.OpeningTimeofDay
        WgdAllGetter.Inst.Init()


        _ReportcolumnBuilder = New GridTools.ReportcolumnBuilder(GridView1)


        _dict = EGMSv.Inst.GetAllDictPK(EGM.Prop.MachineGroup_Parent, MachineGroup.Prop.Site_Parent)

        ' ReportPeriods must be assigned before Init. It takes DateFinder's date object, which
        ' BarPrint assigns again before printing.
        _rmaker = New MemberTransReportMaker(_tmd, _dict)
        _rmaker.ReportPeriods = DateFinder1.RDdates
        _rmaker.Init()
        ' Only saving a layout is offered here. The delete button is hidden.
        Me.barDelLayout.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
    End Sub
    ''' <summary>
    ''' Replaces group captions. A member-session group shows its session header text, and a
    ''' DailyStartTime group shows the weekday name followed by day/month/year.
    ''' </summary>
    Protected Sub GridView1_CustomDrawGroupRow(sender As Object,
                                              e As RowObjectCustomDrawEventArgs) _
            Handles GridView1.CustomDrawGroupRow

        Dim gv = TryCast(sender, GridView)
        Dim info As GridGroupRowInfo = TryCast(e.Info, GridGroupRowInfo)
        ' Reads the first data row under the group. It carries the grouped value shared by the
        ' whole group.
        Dim wgd As WGDMS = gv.GetRow(gv.GetDataRowHandleByGroupRowHandle(e.RowHandle))
        If (info.Column.FieldName = WatchGroupDataDirect.Prop.MemberSession_ID) Then

            info.GroupText = wgd.CardTimeHeaderString

        End If
        If (info.Column.FieldName = "DailyStartTime") Then
            info.GroupText = Format(wgd.DailyStartTime, "dddd dd/MM/yyyy")
        End If


    End Sub

    Public Sub SetDatasource()
        ' Keeps data from being fetched until Load has run. The constructor can move the start
        ' date and raise DateChanged before then.
        If _loaded AndAlso True Then
            Me.WGDDirectBindingSource.DataSource = _rmaker.Getdatasource1()
            ' Rebinding collapses groups, so they are expanded again after every refresh.
            Me.GridView1.ExpandAllGroups()
        End If
    End Sub


    Public ReadOnly Property BarPeriodTimes As DevExpress.XtraBars.BarSubItem Implements DateFinder.IPeriodHolder.BarPeriodTimes
        Get
            Return Me.BarSubItem1
        End Get
    End Property

    Public ReadOnly Property BarStartDay As DevExpress.XtraBars.BarSubItem Implements DateFinder.IPeriodHolder.BarStartDay
        Get
            Return Me.barStart
        End Get
    End Property

    ''' <summary>
    ''' No next or previous buttons are given to DateFinder, so it has none to drive.
    ''' </summary>
    Public ReadOnly Property BarNext As DevExpress.XtraBars.BarButtonItem Implements DateFinder.IPeriodHolder.BarNext
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BarPrevious As DevExpress.XtraBars.BarButtonItem Implements DateFinder.IPeriodHolder.BarPrevious
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Form As System.Windows.Forms.Form Implements DateFinder.IPeriodHolder.Form
        Get
            Return Me
        End Get
    End Property

    Private Sub DateFinder1_DateChanged(sender As DateFinder,
                                        rd As ReportDates) _
            Handles DateFinder1.DateChanged

        SetDatasource()
    End Sub

    Private Sub barExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub


    Private Sub frmMemberSessDates_Load(sender As Object, e As EventArgs) _
            Handles MyBase.Load

        ' Reloads the machine dictionary. It then allows and performs the first grid fill.
        _dict = EGMSv.Inst.GetAllDictPK(EGM.Prop.MachineGroup_Parent, MachineGroup.Prop.Site_Parent)
        _loaded = True
        SetDatasource()
    End Sub


    Private Sub barViewMemberData_ItemClick(sender As Object,
                                            e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewMemberData.ItemClick

        SetDatasource()
    End Sub

    Private Sub BarPrint_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
            Handles BarPrint.ItemClick

        ' Gives the maker the current dates and the grid's present columns, so the printout
        ' matches what is on screen.
        _rmaker.ReportPeriods = DateFinder1.RDdates
        Dim rd1 As Dictionary(Of String, ERIColumn) = Me._ReportcolumnBuilder.BuildReportColumns2()


        _rmaker.SetColumns(rd1.Values.ToList)
        Using frm As New frmPSAReportPreview(_rmaker, AnUserSv.Inst.Getall, CyroRo.Emails.AnEmailCreator2.Inst) _
            With {.WindowState = FormWindowState.Maximized}
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Running sums for the AverageBet group summary, indexed by group level. The arrays hold
    ''' levels 0 and 1.
    ''' </summary>
    Private _totalgroupgp(1) As Long
    Private _totalgroupturn(1) As Double
    Private _totalreportgp As Double
    Private _totalreportturn As Double

    Private Sub GridView1_CustomSummaryCalculate(sender As Object,
                                                 e As CustomSummaryEventArgs) _
            Handles GridView1.CustomSummaryCalculate

        ' AverageBet is a weighted average: total turnover divided by total games played, not the
        ' mean of row values. For example, rows with 100 games and 200 turnover and with 50 games
        ' and 250 turnover give 450/150 = 3, where averaging the row values would give 3.5.
        If e.IsGroupSummary Then
            Dim item As GridSummaryItem = TryCast(e.Item, GridGroupSummaryItem)
            If item.FieldName = "AverageBet" Then
                Select Case e.SummaryProcess
                    Case CustomSummaryProcess.Start
                        _totalgroupgp(e.GroupLevel) = 0
                        _totalgroupturn(e.GroupLevel) = 0
                    Case CustomSummaryProcess.Calculate
                        Dim wgd As WGDMS = TryCast(e.Row, WGDMS)
                        If wgd IsNot Nothing Then
                            _totalgroupgp(e.GroupLevel) += wgd.Games_Played
                            _totalgroupturn(e.GroupLevel) += wgd.TurnoverDec
                        End If
                    Case CustomSummaryProcess.Finalize
                        ' A group with no games played gets 0 instead of dividing by zero.
                        If _totalgroupgp(e.GroupLevel) > 0 Then
                            e.TotalValue = _totalgroupturn(e.GroupLevel) / _totalgroupgp(e.GroupLevel)
                        Else
                            e.TotalValue = 0
                        End If
                    Case Else
                End Select
            End If
        End If

        ' Same weighted average over every row for the grand total. The sums are reset at Start
        ' each time the grid recalculates.
        If e.IsTotalSummary Then
            Dim item As GridColumnSummaryItem = TryCast(e.Item, GridColumnSummaryItem)
            If item.FieldName = "AverageBet" Then
                Select Case e.SummaryProcess
                    Case CustomSummaryProcess.Start
                        _totalreportgp = 0
                        _totalreportturn = 0
                    Case CustomSummaryProcess.Calculate
                        Dim wgd As WGDMS = TryCast(e.Row, WGDMS)
                        If wgd IsNot Nothing Then
                            _totalreportgp += wgd.Games_Played
                            _totalreportturn += wgd.TurnoverDec
                        End If
                    Case CustomSummaryProcess.Finalize
                        If _totalreportgp > 0 Then
                            e.TotalValue = _totalreportturn / _totalreportgp
                        Else
                            e.TotalValue = 0
                        End If
                    Case Else
                End Select
            End If
        End If
    End Sub

    Private Sub barSavelayout_ItemClick(sender As Object,
                                        e As DevExpress.XtraBars.ItemClickEventArgs) _
            Handles barSavelayout.ItemClick

        ' Saves under an empty layout name, the same name the delete button uses.
        GridTools.GridLayoutSaver.SaveLayout(Me.GridView1, Me, "")
    End Sub

    Private Sub barDelLayout_ItemClick(sender As Object,
                                       e As DevExpress.XtraBars.ItemClickEventArgs) _
            Handles barDelLayout.ItemClick

        GridTools.GridLayoutSaver.DeleteLayout(Me.GridView1, Me, "")
    End Sub
End Class
