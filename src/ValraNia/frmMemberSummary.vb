' Shows a grid of member summary rows for a chosen period and lets the user save named grid
' layouts, print, schedule the report and open one member's sessions. The constructor connects the
' date finder and layout menu, then builds the nested report maker and loads its saved settings.
' Date changes, the update button, Load and the machine-type toggle all go through SetDatasource,
' which takes the rows from the report maker. Print and schedule first copy the grid's current
' columns and filter into the report maker. A nested calculator works out the grid's AverageBet
' total as total turnover divided by total games played.
Imports DevReports
Imports LorbeZo
Imports CRD.DateFinder
Imports DAL.Serv
Imports DAL.OBJ
Imports CRD
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports LorbeZo.DebugViews
Imports LorbeZo.Reportmakers
Imports CRD.GridUtilities
Imports DevExpress.Data
Imports DevReports.Columns
Imports DevReports.Columns.TableColumnBuilder
Imports SQLLib
Imports ValraNia.GridTools
Imports ValraNia.ReportPresLogic

Public Class frmMemberSummary
    Implements IPeriodHolder

    Public Sub New()

        InitializeComponent()
        Me.Text = "Member Summary"

        ' The date finder gets this form as its IPeriodHolder, so it uses the bar items that the
        ' properties below return.
        DateFinder1.PeriodHolder = Me

        'now set grid layout
        MultiGridLayoutSaver.InitLayoutlist(Me, GridView1)

        'load layouts to menu
        MultiGridLayoutSaver.BuildBarSubItem(Me, GridView1, BarLayouts, BarManager1)

        'restore from last saved, if any
        MultiGridLayoutSaver.RestoreFromLastChosen(Me, GridView1, BarLayouts)
        ' This runs after the restore so the layout caption and the save and delete buttons match
        ' whether any layouts exist.
        SetEnables()

        'see and set open time of day
        PresMemberSession.OpenTime = SiteConfigSettingSv.Inst.ZGetSiteConfig.OpeningTimeofDay

        _ReportcolumnBuilder = New ReportcolumnBuilder(GridView1)
        _tt = TempTableDataSv.Inst.GetTT
        _ct = New CRD.GridUtilities.GridViewcontext(Of ReportMemSessSum)(GridView1)
        _ct.AddButtons(True, barViewMemberSessions, False)
        _ct.AddButtons(False, barScheduleReport, False)
        _ct.AddButtons(False, BarPrint, False)
        _ct.AddButtons(False, barUpdateGrid, False)
        ' The report maker starts with the date finder's periods, and Deserialise then replaces
        ' its settings with the saved ones when any exist.
        Dim rm As New msReportMaker(Me)
        rm.ReportPeriods = DateFinder1.RDdates
        rm.Init()
        Dim serr As String = ""
        rm.Deserialise(Me, serr)
        ' The field is set only after Deserialise has run. Deserialise sets
        ' BarBreakByMachineType.Checked, and BarBreakByMachineType_CheckedChanged returns early
        ' while _rmaker is still Nothing.
        _rmaker = rm
    End Sub

    Dim _dict As New Dictionary(Of Integer, EGM)
    Dim _ReportcolumnBuilder As GridTools.ReportcolumnBuilder
    Dim _tt As TempTableData
    Dim _ct As GridViewcontext(Of ReportMemSessSum)
    Dim _rmaker As msReportMaker
    ''' <summary>
    ''' Links a member-summary EReportPres to this form. Each constructor, Deserialise and every
    ''' read of ERI set the report type and RMaker back on whichever EReportPres it holds.
    ''' </summary>
    Public Class msReportMaker
        Inherits MemberSummaryReportmaker
        Dim _frm As frmMemberSummary
        Dim _totGp As Long
        Dim _totTurn As Double
        Sub New(ri As EReportPres, frm As frmMemberSummary)
            MyBase.New(ri, Nothing)
            _ri.ERepType = NMPApp.Report.ReportTypes.MemberSummary
            _frm = frm
            ri.RMaker = Me
        End Sub

        Sub New(frm As frmMemberSummary)
            MyBase.New(New EReportPres, Nothing)
            _ri.ERepType = NMPApp.Report.ReportTypes.MemberSummary
            Me.ERI.RMaker = Me
            _frm = frm
        End Sub

        ''' <summary>
        ''' When nothing saved is found, the current settings stay. Otherwise the loaded EReportPres
        ''' is given this report type and owner, and its machine-type breakdown flag is applied to
        ''' the toggle and the column.
        ''' </summary>
        Public Sub Deserialise(frm As Form, ByRef serr As String)
            Dim eri As EReportPres = EReportPres.Deserialise(frm, serr)
            If eri IsNot Nothing Then
                _ri = eri
                eri.ERepType = NMPApp.Report.ReportTypes.MemberSummary
                eri.RMaker = Me
                _frm.BarBreakByMachineType.Checked = eri.BreakDownByMachineType
                _frm.colMachineType.Visible = eri.BreakDownByMachineType
            End If

        End Sub
        ''' <summary>
        ''' Returns Nothing when _ri is not an EReportPres, so callers check for that before using
        ''' it.
        ''' </summary>
        Public ReadOnly Property ERI As EReportPres
            Get
                Dim reri = TryCast(_ri, EReportPres)
                If reri IsNot Nothing Then reri.RMaker = Me
                Return reri
            End Get
        End Property

        ''' <summary>
        ''' When bSaveonly is False, the column visibility and flag are updated but nothing is
        ''' persisted. When it is True, the flag is set and serialised and the column is left alone.
        ''' The form's toggle handler passes False.
        ''' </summary>
        Public Sub SetbarBreakSerialise(bval As Boolean, frm As Form, ByRef serr As String, bSaveonly As Boolean)
            Dim eri = Me.ERI
            If eri IsNot Nothing Then
                If Not bSaveonly Then
                    _frm.colMachineType.Visible = bval
                End If
                eri.BreakDownByMachineType = bval
                If bSaveonly Then
                    eri.Serialise(frm, serr)
                End If

            End If
        End Sub

        Public Sub Serialise(frm As Form, ByRef serr As String)
            Dim eri = Me.ERI
            If eri IsNot Nothing Then
                eri.Serialise(frm, serr)
            End If
        End Sub


    End Class
#Region "layout"
    Private Sub BarSaveLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSavelayout.ItemClick
        ' When the caption is the placeholder, no named layout is chosen, so there is nothing to
        ' overwrite.
        If BarLayouts.Caption = BarLayoutsNoItemsCaption Then
            Return
        Else
            MultiGridLayoutSaver.SaveOneLayout(Me, BarLayouts.Caption, GridView1)
            SetEnables()

        End If

    End Sub
    Private Const BarLayoutsNoItemsCaption As String = "No Layouts Saved"
    Private Sub barSaveLayoutAs_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSaveLayoutAs.ItemClick
        Dim res As New frmLayoutName
        Dim dr = res.ShowDialog(Me)
        If dr = DialogResult.OK Then
            BarLayouts.Caption = res.LayoutName
            ' The menu is rebuilt so the new name appears in it.
            MultiGridLayoutSaver.SaveOneLayout(Me, res.LayoutName, GridView1)
            MultiGridLayoutSaver.BuildBarSubItem(Me, GridView1, BarLayouts, BarManager1)
            SetEnables()
        End If
    End Sub
    Private Sub SetEnables()
        Dim lcount = BarLayouts.LinksPersistInfo.Count
        ' With zero layouts the caption becomes the placeholder, which BarSaveLayout_ItemClick
        ' tests before saving.
        If lcount = 0 Then BarLayouts.Caption = BarLayoutsNoItemsCaption
        barSavelayout.Enabled = lcount > 0
        barDeletelayout.Enabled = lcount > 0
    End Sub
    Private Sub barDeletelayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barDeletelayout.ItemClick
        ' After a delete, the menu is rebuilt and the last chosen layout is restored, so the grid
        ' does not keep a layout that was removed.
        MultiGridLayoutSaver.DeleteOneLayout(Me, GridView1, BarLayouts.Caption)
        MultiGridLayoutSaver.BuildBarSubItem(Me, GridView1, BarLayouts, BarManager1)
        MultiGridLayoutSaver.RestoreFromLastChosen(Me, GridView1, BarLayouts)
        SetEnables()
    End Sub
    Private Sub GridView1_CustomSummaryCalculate(sender As Object, e As DevExpress.Data.CustomSummaryEventArgs)
        ' Only the total summary of the AverageBet column goes to the calculator, because a plain
        ' sum of per-row averages would be wrong.
        If e.IsTotalSummary AndAlso TryCast(e.Item, DevExpress.XtraGrid.GridColumnSummaryItem).FieldName = "AverageBet" Then
            _avbBetCalcerReport.Handle(e)
        End If

    End Sub
    Public ReadOnly Property BarPeriodTimes As DevExpress.XtraBars.BarSubItem Implements IPeriodHolder.BarPeriodTimes
        Get
            Return BarSubItem1
        End Get
    End Property

    Public ReadOnly Property BarStartDay As DevExpress.XtraBars.BarSubItem Implements IPeriodHolder.BarStartDay
        Get
            Return barStart
        End Get
    End Property

    ''' <summary>
    ''' No next or previous buttons are given to the date finder.
    ''' </summary>
    Public ReadOnly Property BarNext As DevExpress.XtraBars.BarButtonItem Implements IPeriodHolder.BarNext
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BarPrevious As DevExpress.XtraBars.BarButtonItem Implements IPeriodHolder.BarPrevious
        Get
            Return Nothing
        End Get
    End Property


    Public ReadOnly Property Form As System.Windows.Forms.Form Implements IPeriodHolder.Form
        Get
            Return Me
        End Get
    End Property

    Private Sub DateFinder1_DateChanged(sender As CRD.DateFinder, rd As MivaLio.DateTimes.ReportDates)
        SetDatasource()
    End Sub

    Private Sub barExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub
    Public Sub SetDatasource()
        ' The rows come from the report maker, so its current settings, such as the machine-type
        ' breakdown, decide what the grid shows.
        ReportMemSessSumBindingSource.DataSource = _rmaker.Getdatasource1
        GridView1.RefreshData()
    End Sub
#End Region
    Private Sub frmMemberSessDates_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _dict = EGMSv.Inst.GetAllDictPK(EGM.Prop.MachineGroup_Parent, MachineGroup.Prop.Site_Parent)
        barDeletelayout.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        _loaded = True
        SetDatasource()
        ' With the control box hidden, the form is closed through barExit.
        Me.ControlBox = False
    End Sub

    Private Sub barViewMemberData_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barUpdateGrid.ItemClick
        SetDatasource()
    End Sub
    Private Sub BarPrint_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarPrint.ItemClick
        ' The periods, visible columns and active filter are copied into the report maker so the
        ' preview matches what the grid shows.
        _rmaker.ReportPeriods = DateFinder1.RDdates
        Dim rcols = _ReportcolumnBuilder.BuildReportColumns2
        _rmaker.SetColumns(rcols.Values.ToList)
        _rmaker.Filter = GridView1.ActiveFilterString
        ' Splitting on "[" drops each bracket, so it is added back. For example, "[A] = 1 And [B]
        ' > 2" splits into "", "A] = 1 And " and "B] > 2". The empty part is skipped, giving
        ' filters "[A] = 1 And " at index 0 and "[B] > 2" at index 1.
        Dim ss As String() = GridView1.ActiveFilterString.Split("["c)
        Dim fs As New List(Of sFilter)
        For Each s In ss
            If s <> "" Then
                fs.Add(New sFilter("[" & s))   ' cause last line split s lost it
                fs.Last.Index = fs.Count - 1
            End If
        Next
        Dim af As New sFilter("[" & ss(0))
        Dim frm As New frmPSAReportPreview(_rmaker, AnUserSv.Inst.Getall, CyroRo.Emails.AnEmailCreator2.Inst)
        frm.WindowState = FormWindowState.Maximized
        frm.ShowDialog()
    End Sub
    Private Sub BarBreakByMachineType_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBreakByMachineType.CheckedChanged
        If _rmaker Is Nothing Then Return
        Dim serr As String = ""
        ' The flag is changed but not saved, and the grid is reloaded so the breakdown shows at
        ' once.
        _rmaker.SetbarBreakSerialise(BarBreakByMachineType.Checked, Me, serr, False)
        SetDatasource()
    End Sub

    Private Sub barScheduleReport_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barScheduleReport.ItemClick
        ' The same columns and filter as printing are copied in before the report settings are
        ' edited for scheduling.
        Dim rcols = _ReportcolumnBuilder.BuildReportColumns2
        _rmaker.SetColumns(rcols.Values.ToList)
        _rmaker.Filter = GridView1.ActiveFilterString
        Dim frm As New frmGridReportAddEdit(_rmaker.ERI, True)
        frm.ShowDialog()
    End Sub

    Private Sub barViewMemberSessions_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewMemberSessions.ItemClick
        ' GetRow gives Nothing, or a row that is not a ReportMemSessSum, when no data row is
        ' focused, and then no window opens.
        Dim rm = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), ReportMemSessSum)
        If rm IsNot Nothing Then

            Dim frmMemSess As New frmMemberSessDates(rm.TempMember_ID, DateFinder1.RDdates)
            frmMemSess.ShowDialog()
        End If
    End Sub

    Private _loaded As Boolean
    Dim _totaltsgroup As TimeSpan
    Dim _totaltsreport As TimeSpan
    Private _avbBetCalcerReport As New avbBetCalcer
    ''' <summary>
    ''' The grid calls Handle in phases. Start clears the totals, Calculate adds games played and
    ''' turnover for each row, and Finalize divides them.
    ''' </summary>
    Private Class avbBetCalcer
        Dim _totalgp As Long
        Dim _totalturnover As Long
        Public Sub Handle(e As CustomSummaryEventArgs)
            Select Case e.SummaryProcess
                Case CustomSummaryProcess.Start
                    _totalgp = 0
                    _totalturnover = 0
                Case CustomSummaryProcess.Calculate
                    Dim rms As ReportMemSessSum = TryCast(e.Row, ReportMemSessSum)
                    If rms IsNot Nothing Then
                        _totalgp += rms.Games_Played
                        _totalturnover += rms.Turnover
                    End If
                Case CustomSummaryProcess.Finalize
                    ' A nonzero Long counts as True. For example, turnover 1000 over 3 games gives
                    ' 333.333, and zero games gives 0 instead of dividing by zero.
                    If _totalgp Then e.TotalValue = Math.Round(_totalturnover / _totalgp, 3) Else e.TotalValue = 0
            End Select
        End Sub
    End Class


End Class
