' Shows one member's sessions between two report dates in a grouped grid, with custom time and
' average-bet summaries and a printable report. A constructor stores the member, sets the window
' title, narrows the start date to the member's recorded range and registers this form as the date
' finder's period holder. Load fills the EGM lookup and sets the loaded flag. After that,
' SetDatasource runs on Load, on every date change and on the view button: it fetches the
' sessions, attaches each session's EGM parent from the lookup and binds the result. The summary
' handlers keep their running totals in form fields, which are reset at each Start step.
Imports CRD.GridUtilities
Imports LorbeZo
Imports CyroRo
Imports ValraNia.GridTools
Imports DevReports
Imports DAL

Public Class frmMemberSessDates
    Implements CRD.DateFinder.IPeriodHolder
    ''' <summary>
    ''' EGMs keyed by EGM id. Filled in Load and used to attach parents in SetDatasource; the same
    ''' dictionary is passed to the report maker.
    ''' </summary>
    Private _dict As New Dictionary(Of Integer, DAL.OBJ.EGM)
    Private _tmd As OBJ.TempMemberBP
    Private _ReportcolumnBuilder As ReportcolumnBuilder
    Private _tt As OBJ.TempTableData
    Private _ct As GridViewcontext(Of LorbeZo.DebugViews.PresMemberSession)

    ''' <summary>
    ''' Loads the member by primary key. If no row is found, Initortherstuff is skipped and _tmd
    ''' stays Nothing. The given dates are applied afterwards, so they replace any start date
    ''' Initortherstuff chose.
    ''' </summary>
    Public Sub New(ByVal tmpk As Long, rd As MivaLio.DateTimes.ReportDates)
        InitializeComponent()
        Dim x = OBJ.TempMemberBP.DB.GetoneofPK(Of frmMembers.TMemb)(tmpk)
        If x Is Nothing = False Then Initortherstuff(x)
        DateFinder1.RDdates.SetStartDatenoUpdate(rd.ReportStartDate)
        DateFinder1.RDdates.SetendDatenoUpdate(rd.ReportEndDate)

    End Sub
    Public Sub New(ByVal tmd As OBJ.TempMemberBP)
        InitializeComponent()
        Initortherstuff(tmd)
    End Sub

    ''' <summary>
    ''' Shared setup for both constructors; it must run before Load, because SetDatasource and
    ''' printing read _tmd.
    ''' </summary>
    Private Sub Initortherstuff(tmd As OBJ.TempMemberBP)
        _tmd = tmd
        Me.Text = tmd.SiteName & " " & tmd.Member_Name & " Member Id " & tmd.MemberId _
            & " Last Update Time " & tmd.TimeLastUpdate.AusLongDate & " First Update Time " & tmd.TimeAdded

        DateFinder1.PeriodHolder = Me

        ' Moves the start date into the member's range. A start after the last update moves back
        ' to the last update's midnight, and a start before the time added moves up to the added
        ' day's midnight. These checks run in that order, so the second one wins when both apply.
        If DateFinder1.RDdates.ReportStartDate > tmd.TimeLastUpdate Then DateFinder1.RDdates.SetStartDate(tmd.TimeLastUpdate.Date)
        If DateFinder1.RDdates.ReportStartDate < tmd.TimeAdded Then DateFinder1.RDdates.SetStartDate(tmd.TimeAdded.Date)
        GridLayoutSaver.RestoreLayout(Me.GridView1, Me)

        ' Sets OpenTime on the session type itself from the site config, so every session instance
        ' sees the same value.
        LorbeZo.DebugViews.PresMemberSession.OpenTime = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig().OpeningTimeofDay
        _ReportcolumnBuilder = New ReportcolumnBuilder(Me.GridView1)
        _tt = DAL.Serv.TempTableDataSv.Inst.GetTT()
        _ct = New GridViewcontext(Of LorbeZo.DebugViews.PresMemberSession)(Me.GridView1)
        _ct.AddButtons(True, Me.barViewsessiondata, False)


    End Sub

    Protected Sub GridView1_CustomDrawGroupRow(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventArgs) Handles GridView1.CustomDrawGroupRow
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo = TryCast(e.Info, DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo)
        ' A group row holds no data, so the data row handle it maps to supplies the session whose
        ' CardStartDate becomes the header, written as weekday name and then day/month/year.
        Dim Pres = TryCast(view.GetRow(view.GetDataRowHandleByGroupRowHandle(e.RowHandle)), LorbeZo.DebugViews.PresMemberSession)

        If Pres Is Nothing = False Then
            If info.Column.FieldName = "CardStartDate" Then info.GroupText = Format(Pres.CardStartDate, "dddd dd/MM/yyyy")
        End If
    End Sub

    Private Sub barViewsessiondata_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewsessiondata.ItemClick
        Dim Pres = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), LorbeZo.DebugViews.PresMemberSession)
        Dim frm As New frmWGDSessFromemberData(Pres)
        frm.Show()

    End Sub


    Public ReadOnly Property BarPeriodTimes() As DevExpress.XtraBars.BarSubItem Implements CRD.DateFinder.IPeriodHolder.BarPeriodTimes
        Get
            Return BarSubItem1
        End Get
    End Property
    Public ReadOnly Property BarStartDay() As DevExpress.XtraBars.BarSubItem Implements CRD.DateFinder.IPeriodHolder.BarStartDay
        Get
            Return barStart
        End Get
    End Property


    ''' <summary>
    ''' The form supplies no next or previous buttons to the date finder.
    ''' </summary>
    Public ReadOnly Property BarNext() As DevExpress.XtraBars.BarButtonItem Implements CRD.DateFinder.IPeriodHolder.BarNext
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BarPrevious() As DevExpress.XtraBars.BarButtonItem Implements CRD.DateFinder.IPeriodHolder.BarPrevious
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Form() As System.Windows.Forms.Form Implements CRD.DateFinder.IPeriodHolder.Form
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Each period change from the date finder reloads the grid.
    ''' </summary>
    Private Sub DateFinder1_DateChanged(sender As CRD.DateFinder, rd As MivaLio.DateTimes.ReportDates) Handles DateFinder1.DateChanged
        SetDatasource()
    End Sub

    Dim _loaded As Boolean

    Public Sub SetDatasource()
        ' Ignores calls made before Load has finished, so sessions are never bound before _dict
        ' holds the EGMs.
        If _loaded = False Then Exit Sub
        Dim rd = Me.DateFinder1.RDdates
        Dim sessions As List(Of LorbeZo.DebugViews.PresMemberSession)
        sessions = Serv.TempMemSessDirectSv.Inst.GetBetweenDates(Of LorbeZo.DebugViews.PresMemberSession)(rd.ReportStartDate, rd.ReportEndDate, _tmd, -1L)
        For Each l In sessions
            ' Sessions whose EGM id is not in the dictionary keep whatever parent they already
            ' had.
            If _dict.ContainsKey(l.EGM_ID) Then
                l.EGM_Parent = _dict(l.EGM_ID)
            End If
        Next
        TempMemSessDirectBindingSource.DataSource = sessions

        ' Rebinding collapses the grouping, so every group is expanded again after each load.
        GridView1.ExpandAllGroups()
    End Sub

    Private Sub barExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub frmMemberSessDates_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Loads each EGM together with its MachineGroup_Parent and Site_Parent properties.
        _dict = Serv.EGMSv.Inst.GetAllDictPK(OBJ.EGM.Prop.MachineGroup_Parent, OBJ.MachineGroup.Prop.Site_Parent)
        'This was problematic, most likely not needed since temp member sessions were reformed
        colMemberSession_ID.Visible = False
        barDeletelayout.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

        _loaded = True

        SetDatasource()
    End Sub

    Private Sub barViewMemberData_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewMemberData.ItemClick
        SetDatasource()
    End Sub

    Private Sub BarPrint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarPrint.ItemClick
        ' The report uses the same member, EGM lookup and current date range as the grid. Its
        ' columns come from the grid's current layout through the column builder.
        Dim reportmaker As New LorbeZo.Reportmakers.MemberSesionsPeriodRMaker(_tmd, _dict) With {.ReportPeriods = Me.DateFinder1.RDdates}
        Dim x = _ReportcolumnBuilder.BuildReportColumns2()
        reportmaker.SetColumns(x.Values.ToList)
        ' Opens the preview as a modal window; Using disposes it once the preview is closed.
        Using fr As New frmPSAReportPreview(reportmaker, Serv.AnUserSv.Inst.Getall(), Emails.AnEmailCreator2.Inst) With {.WindowState = FormWindowState.Maximized}
            fr.ShowDialog()
        End Using

    End Sub

    ''' <summary>
    ''' Group and total average-bet summaries each get their own calculator, so their running sums
    ''' never mix.
    ''' </summary>
    Dim _avbBetCalcergroup As New avbBetCalcer, _avbBetCalcerReport As New avbBetCalcer

    ''' <summary>
    ''' The grid calls this in Start, Calculate (once per row) and Finalize steps for each summary.
    ''' Group and total summaries use separate accumulators. Example: rows of 1:30:00 and 0:45:00
    ''' add up to a 2:15:00 TimeSpan, which hhmmssString formats.
    ''' </summary>
    Private Sub GridView1_CustomSummaryCalculate(sender As Object, e As DevExpress.Data.CustomSummaryEventArgs) Handles GridView1.CustomSummaryCalculate
        If e.IsGroupSummary = True Then
            ' If the item is not a group summary item, the TryCast gives Nothing and the FieldName
            ' check cannot run.
            Dim summaryItem As DevExpress.XtraGrid.GridGroupSummaryItem = TryCast(e.Item, DevExpress.XtraGrid.GridGroupSummaryItem)
            If summaryItem.FieldName = "TimeAtMachineString" Then

                Select Case e.SummaryProcess
                    Case DevExpress.Data.CustomSummaryProcess.Start
                        _totaltsgroup = New TimeSpan(0, 0, 0)
                    Case DevExpress.Data.CustomSummaryProcess.Calculate
                        Dim _x = TryCast(e.Row, LorbeZo.DebugViews.PresMemberSession)
                        ' Rows that are not sessions add nothing to the total.
                        If _x Is Nothing Then Exit Sub
                        _totaltsgroup += _x.TimeAtMachine
                    Case DevExpress.Data.CustomSummaryProcess.Finalize
                        e.TotalValue = _totaltsgroup.hhmmssString()
                End Select
            ElseIf summaryItem.FieldName = "AverageBet" Then
                _avbBetCalcergroup.Handle(e)

            End If
        ElseIf e.IsTotalSummary = True Then
            Dim summaryItem As DevExpress.XtraGrid.GridColumnSummaryItem = TryCast(e.Item, DevExpress.XtraGrid.GridColumnSummaryItem)
            If summaryItem.FieldName = "TimeAtMachineString" Then

                Select Case e.SummaryProcess
                    Case DevExpress.Data.CustomSummaryProcess.Start
                        _totaltsreport = New TimeSpan(0, 0, 0)
                    Case DevExpress.Data.CustomSummaryProcess.Calculate
                        Dim _x = TryCast(e.Row, LorbeZo.DebugViews.PresMemberSession)
                        If _x Is Nothing Then Exit Sub
                        _totaltsreport += _x.TimeAtMachine
                    Case DevExpress.Data.CustomSummaryProcess.Finalize
                        e.TotalValue = _totaltsreport.hhmmssString()

                End Select
            ElseIf summaryItem.FieldName = "AverageBet" Then
                _avbBetCalcerReport.Handle(e)
            End If
        End If
    End Sub

    Private Sub barSavelayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSavelayout.ItemClick
        GridLayoutSaver.SaveLayout(Me.GridView1, Me, "")

    End Sub

    Private Sub barDeletelayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barDeletelayout.ItemClick
        GridLayoutSaver.DeleteLayout(Me.GridView1, Me, "")
    End Sub

    ''' <summary>
    ''' Running time totals for the group and total summaries, reset at each Start step.
    ''' </summary>
    Dim _totaltsgroup, _totaltsreport As TimeSpan

    ''' <summary>
    ''' Works out an average bet as total turnover divided by total games played, then by 100.
    ''' Example: turnover 5000 over 20 games gives 250 / 100 = 2.5.
    ''' </summary>
    Private Class avbBetCalcer
        Dim _totalgp As Long, _totalturnover As Long
        Public Sub Handle(e As DevExpress.Data.CustomSummaryEventArgs)
            Select Case e.SummaryProcess
                Case DevExpress.Data.CustomSummaryProcess.Start
                    _totalgp = 0
                    _totalturnover = 0
                Case DevExpress.Data.CustomSummaryProcess.Calculate
                    Dim _x = TryCast(e.Row, LorbeZo.DebugViews.PresMemberSession)
                    If _x Is Nothing Then Exit Sub
                    _totalgp += _x.GamesPlayed
                    _totalturnover += _x.Turnover
                Case DevExpress.Data.CustomSummaryProcess.Finalize
                    ' A Long used as a condition is True when it is nonzero, so zero games played
                    ' gives 0 instead of a division by zero. Because "/" on Longs returns a
                    ' Double, the average is not truncated.
                    If _totalgp Then
                        e.TotalValue = (_totalturnover / _totalgp) / 100
                    Else
                        e.TotalValue = 0
                    End If
            End Select
        End Sub
    End Class


End Class
