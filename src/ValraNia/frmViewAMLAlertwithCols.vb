' Shows alerts for the period picked in DateFinder1, links each to its AML misc alert record,
' colours every grid cell by its alert, and offers history, report, AML settings, schedule and
' log-file actions. The constructor loads the ILGA settings before Load runs. Load registers the
' buttons, makes the form the date finder's period holder and fills the grid. The nested ctx
' decides when BarTestAml applies, and SalmR builds the report from the on-screen grid's columns.
Imports System.IO
Imports System.Windows.Forms
Imports LorbeZo.ReportObjects
Imports CR.Logging
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports NMPApp
Imports CyroRo
Imports CyroRo.Logging
Imports CRD.GridUtilities
Imports MivaLio.DateTimes


Public Class frmViewAMLAlertwithCols
    Inherits Form
    Implements CRD.DateFinder.IPeriodHolder


    ''' <summary>
    ''' Grid context that registers the toolbar buttons and picks the current row; built once in the
    ''' constructor around GridView1.
    ''' </summary>
    Private _ctx As ctx
    ''' <summary>
    ''' Settings read once at construction; their ViewILGAAlerts flag filters both the grid query
    ''' and the report.
    ''' </summary>
    Private _regIlga As DAL.OBJ.ILGASetting


    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ExtraInit()
        _ctx = New ctx(GridView1, Me)
        ' Restores the saved grid layout after the context is attached, so it uses the layout that
        ' BarSaveLayout stored.
        GridTools.GridLayoutSaver.RestoreLayout(GridView1, Me)
        _regIlga = DAL.OBJ.ILGASetting.DB.GetSettings
    End Sub

    Private Sub ExtraInit()
        ' Wraps the grid view's Begin/EndInit in a suspended layout pass, then forces one layout
        ' before restoring the saved layout.
        CType(GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        CType(GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
        GridTools.GridLayoutSaver.RestoreLayout(GridView1, Me)
    End Sub


    Public ReadOnly Property BarPeriodTimes As BarSubItem Implements CRD.DateFinder.IPeriodHolder.BarPeriodTimes
        Get
            Return BarPeriod
        End Get
    End Property

    Public ReadOnly Property BarStartDay As BarSubItem Implements CRD.DateFinder.IPeriodHolder.BarStartDay
        Get
            Return barStartdates
        End Get
    End Property

    Public ReadOnly Property Form As Form Implements CRD.DateFinder.IPeriodHolder.Form
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' The form supplies no next/previous period buttons to the date finder, so both properties
    ''' return Nothing.
    ''' </summary>
    Public ReadOnly Property BarNext As BarButtonItem Implements CRD.DateFinder.IPeriodHolder.BarNext
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BarPrevious As BarButtonItem Implements CRD.DateFinder.IPeriodHolder.BarPrevious
        Get
            Return Nothing
        End Get
    End Property


    Private Sub frmViewAlarms_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'addbut
        _ctx.AddButtons(True, BarviewHistory, False)
        ' For BarTestAml, the context's ShouldEnableorAdd below returns True only when the row is
        ' an AML alert.
        _ctx.AddButtons(True, barReport, False)
        _ctx.AddButtons(True, BarTestAml, False)

        ' Set before setDataSource so RDdates is read from a date finder already bound to this
        ' form.
        DateFinder1.PeriodHolder = Me
        setDataSource()
        ControlBox = False
    End Sub


    Private Sub BarExit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarExit.ItemClick
        Close()
    End Sub


    Private Sub setDataSource()
        Dim rd As ReportDates = DateFinder1.RDdates
        ' The date range comes from the date finder, and the ILGA flag comes from the settings
        ' loaded in the constructor.
        Dim l = DAL.Serv.AlertDataSv.Inst.AlertDataBetweenDesc(Of ADLogic)(rd.ReportStartDate, rd.ReportEndDate, Nothing, Nothing, _regIlga.ViewILGAAlerts)
        Dim amld = DAL.OBJ.AMLMiscAlert.DB.GetDictAll(Of DAL.OBJ.AMLMiscAlert)()
        For Each it In l
            ' Attaches the parent record by ID, for example an alert with AMLMiscAlert_ID 7 gets
            ' amld(7). Alerts whose ID is not in the dictionary keep the parent they already had.
            If amld.ContainsKey(it.AMLMiscAlert_ID) Then
                it.AMLMiscAlert_Parent = amld(it.AMLMiscAlert_ID)
            End If
        Next

        AlertDataBindingSource.DataSource = l
        GridView1.RefreshData()
    End Sub


    Private Sub barStart_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barShowAlerts.ItemClick
        setDataSource()
    End Sub

    Private Sub BarviewHistory_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarviewHistory.ItemClick
        Dim ad = CType((_ctx.Getobject(e)), ADLogic)
        If ad IsNot Nothing Then
            ShowAlertmachineHistory(ad)
        End If
    End Sub

    Private Sub ShowAlertmachineHistory(ad As ADLogic)
        Using fr As New frmAlertmachineHistoryTest(ad)
            fr.ShowDialog()
        End Using
    End Sub

    Private Sub GridControl1_DoubleClick(sender As Object, e As EventArgs) Handles GridControl1.DoubleClick
        ' TryCast returns Nothing when no row is focused or the row is not an ADLogic, so a
        ' double-click on empty space opens nothing.
        Dim ad = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), ADLogic)
        If ad IsNot Nothing Then
            ShowAlertmachineHistory(ad)
        End If
    End Sub

    Private Sub GridView1_CustomDrawCell(sender As Object, e As RowCellCustomDrawEventArgs) Handles GridView1.CustomDrawCell
        Dim ad = CType(CType(sender, GridView).GetRow(e.RowHandle), ADLogic)
        ' Each cell's text colour comes from its row's alert, so every cell in a row is drawn in
        ' the same colour.
        e.Appearance.ForeColor = ad.GetColor()
    End Sub


    Private Sub barReport_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barReport.ItemClick
        Dim rp = New SalmR(DateFinder1.RDdates, Me)
        ' The grid's filter is copied only while it is active, so a filter the user has switched
        ' off does not narrow the report.
        If GridView1.ActiveFilterEnabled Then
            rp.Filter = GridView1.ActiveFilterString
        End If
        rp.BuildReport()
        Dim preview As New frmReportPreview(rp)
        preview.WindowState = FormWindowState.Maximized
        preview.ShowDialog()
        ' ShowDialog blocks, so attachments are cleared only after the preview closes.
        rp.ClearAttachments()
    End Sub

    Private Sub BarTestAml_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarTestAml.ItemClick
        Dim ad = CType((_ctx.Getobject(e)), ADLogic)
        ' AndAlso short-circuits, so the access prompt appears only for a selected AML alert.
        If ad IsNot Nothing AndAlso ad.AlertType = NMPApp.AlertdataType.AMLAlert AndAlso frmLogin.ShowmeGetAccess(UserAcess.AMLSettings) Then
            Dim fr As New frmAmlSettingEdit2(ad)
            fr.ShowDialog()
        End If

    End Sub

    Private Sub BarSaveLayout_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarSaveLayout.ItemClick
        GridTools.GridLayoutSaver.SaveLayout(GridView1, Me, "")
    End Sub


    Private Class ctx
        Inherits GridViewcontext(Of DAL.OBJ.AlertData)
        Private _frm As frmViewAMLAlertwithCols

        Sub New(gv As GridView, frm As frmViewAMLAlertwithCols)
            MyBase.New(gv)
            _frm = frm
        End Sub


        ''' <summary>
        ''' For BarTestAml with a row, this sets bhasoverriden and returns True only for AML alerts.
        ''' For any other button, or no row, it returns True and leaves the flag untouched.
        ''' </summary>
        Public Overrides Function ShouldEnableorAdd(bt As BarButtonItem, obj As DAL.OBJ.AlertData, ByRef bhasoverriden As Boolean) As Boolean
            If bt Is _frm.BarTestAml AndAlso obj IsNot Nothing Then
                'check if aml alert
                bhasoverriden = True
                If obj.AlertType = NMPApp.AlertdataType.AMLAlert Then
                    bhasoverriden = True
                    Return True
                End If
                Return False
            End If
            Return True
        End Function

    End Class

    ''' <summary>
    ''' Report maker whose columns mirror GridView1 and whose ILGA filtering matches the grid.
    ''' </summary>
    Private Class SalmR
        Inherits AMReportLogic.Reportmakers.ScheduledALMListReportmaker
        Private _parent As frmViewAMLAlertwithCols

        Sub New(rd As ReportDates, ByVal parent As frmViewAMLAlertwithCols)
            MyBase.New(rd)
            _parent = parent
            ' Copies the form's ILGA flag so the report lists the same alerts as the grid.
            ViewILGAAlerts = parent._regIlga.ViewILGAAlerts
        End Sub

        Protected Shared prop As ADLogic.sprop = ADLogic.ExProp

        Public Overrides Sub SetColsFromRi()
            ' When VenueId or SiteName is present, it becomes group level 0 with VisibleIndex -1,
            ' so it groups the rows instead of printing as a column.
            Dim d = New GridTools.ReportcolumnBuilder(_parent.GridView1).BuildReportColumns2
            If d IsNot Nothing Then
                If d.ContainsKey(prop.VenueId) Then
                    d(prop.VenueId).GroupIndex = 0
                    d(prop.VenueId).VisibleIndex = -1
                End If
                If d.ContainsKey(prop.SiteName) Then
                    d(prop.SiteName).GroupIndex = 0
                    d(prop.SiteName).VisibleIndex = -1
                End If
                SetColumns(d.Values.ToList)
            End If
        End Sub
    End Class

    Public Class RcolumnBuilder
        Inherits GridTools.ReportcolumnBuilder
        Sub New(gv As GridView)
            MyBase.New(gv)
        End Sub
    End Class

    Private Sub BarUpdateCols_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarUpdateCols.ItemClick

        ' The schedule dialog opens only when at least one scheduled report of this type exists;
        ' otherwise the click does nothing.
        Dim rs = DAL.Serv.EReportSv.Inst.GetReportsBytype(NMPApp.Report.ReportTypes.SeptXAlarmlogXXX_Scheduled)
        If rs.Count > 0 Then
            Dim fr As New frmSaveGridToSchedule(Report.ReportTypes.SeptXAlarmlogXXX_Scheduled, GridView1)
            fr.ShowDialog()
        End If
    End Sub


    Private Sub BarViewToday_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarViewToday.ItemClick
        ' Builds the log file path for the current time and opens it in Notepad, or shows a
        ' message if the file is absent.
        Dim fp = AMLLogger.Inst.GetChangingFileName(Now, "")
        If File.Exists(fp) Then
            Process.Start("NotePad.exe", fp)
        Else
            MsgBox("file does not exist")
        End If
        fp = AMLLogger.Inst.GetChangingFileName(Now, "")

    End Sub

    Private Sub barOpenAny_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barOpenAny.ItemClick
        Dim dg As New OpenFileDialog
        Dim rs = AMLLogger.Inst.GetChangingFileName(Now, "")
        ' The dialog starts in the logger's directory, and whichever file the user picks opens in
        ' Notepad.
        dg.InitialDirectory = AMLLogger.Inst.Directorypath
        If dg.ShowDialog = DialogResult.OK Then
            Process.Start("NotePad.exe", dg.FileName)
        End If
    End Sub
End Class
