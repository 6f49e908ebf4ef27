''' <summary>
''' Shows a grid for editing a member-summary report definition, and saves the grid filter and the
''' machine-type breakdown setting back to that report. The constructor builds the grid columns from
''' the report. It also sets the date picker to a recent full period and matches the machine-type
''' toggle and column to the report. The form acts as the date finder's period holder by exposing
''' its own bar items. Toggling the breakdown updates the column and the in-memory report at once,
''' but nothing is persisted until Save is clicked.
''' </summary>
Public Class frmMemsummaryEditGrid
    Implements CRD.DateFinder.IPeriodHolder

    Private _ReportcolumnBuilder As GridTools.ReportcolumnBuilder
    Private _rmaker As LorbeZo.Reportmakers.MemberSummaryReportmaker
    Private _loaded As Boolean
    Private _er As DAL.OBJ.EReport
    Private _dict As Dictionary(Of String, DAL.OBJ.ERIColumn)
    Public Sub New(ByVal er As DAL.OBJ.EReport)
        _er = er
        ' This call is required by the designer.
        InitializeComponent()
        Me.Text = "Member Summarym  Edit"
        _ReportcolumnBuilder = New GridTools.ReportcolumnBuilder(Me.GridView1)
        _dict = _ReportcolumnBuilder.CreategridColumns(Of DAL.OBJ.ERIColumn)(Me.ReportMemSessSumGridControl, er)

        Dim rd As MivaLio.DateTimes.ReportDates = _
            MivaLio.DateTimes.ReportDates.GetLastFullPeriod(er.StartDateTime, er.Interval, Now.Date, 3)
        Me.DateFinder1.SetStartEndDate(rd.ReportStartDate, rd.ReportEndDate)

        _rmaker = New LorbeZo.Reportmakers.MemberSummaryReportmaker(er, Nothing)

        Me.BarBreakByMachineType.Checked = er.BreakDownByMachineType
        Dim c As DevExpress.XtraGrid.Columns.GridColumn = Getcol(DAL.OBJ.EGM.Prop.MachineType)

        ' The grid may have no machine-type column, so its visibility is set only when the lookup
        ' finds one.
        If (Not c Is Nothing) Then
            c.Visible = er.BreakDownByMachineType
        End If

        ' This flag is set last because the CheckedChanged handler does nothing until it is True.
        ' Assigning the toggle from the report above therefore cannot act on the report during
        ' construction.
        _loaded = True
    End Sub

    ''' <summary>
    ''' Looks up a grid column by field name, and callers treat a Nothing result as the column being
    ''' absent.
    ''' </summary>
    Private Function Getcol(ByVal fieldname As String) As DevExpress.XtraGrid.Columns.GridColumn
        Return Me.GridView1.Columns(fieldname)
    End Function

    Public ReadOnly Property BarPeriodTimes As DevExpress.XtraBars.BarSubItem Implements CRD.DateFinder.IPeriodHolder.BarPeriodTimes
        Get
            Return BarSubItem1
        End Get
    End Property

    Public ReadOnly Property BarStartDay As DevExpress.XtraBars.BarSubItem Implements CRD.DateFinder.IPeriodHolder.BarStartDay
        Get
            Return barStart
        End Get
    End Property

    ''' <summary>
    ''' No next or previous buttons are offered to the date finder, so both properties return
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property BarNext As DevExpress.XtraBars.BarButtonItem Implements CRD.DateFinder.IPeriodHolder.BarNext
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BarPrevious As DevExpress.XtraBars.BarButtonItem Implements CRD.DateFinder.IPeriodHolder.BarPrevious
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Form As System.Windows.Forms.Form Implements CRD.DateFinder.IPeriodHolder.Form
        Get
            Return Me
        End Get
    End Property


    Private Sub DateFinder1_DateChanged(ByVal sender As CRD.DateFinder, ByVal rd As MivaLio.DateTimes.ReportDates) Handles DateFinder1.DateChanged

    End Sub



    Private Sub barExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub BarBreakByMachineType_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBreakByMachineType.CheckedChanged
        If (_loaded) Then
            Dim col As DevExpress.XtraGrid.Columns.GridColumn = Getcol(DAL.OBJ.EGM.Prop.MachineType)
            If (Not col Is Nothing) Then
                col.Visible = BarBreakByMachineType.Checked
            End If
            ' Only the in-memory report changes here, and it is written to storage when Save is
            ' clicked.
            _er.BreakDownByMachineType = Me.BarBreakByMachineType.Checked
        End If
    End Sub

    Private Sub barSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSave.ItemClick
        ' The grid's current filter expression is stored as text so it is saved along with the
        ' report.
        _er.ActiveFilter = Me.GridView1.ActiveFilterString
        _er.BreakDownByMachineType = Me.BarBreakByMachineType.Checked
        DAL.Serv.EReportSv.Inst.SaveObject(_er)
    End Sub
End Class
