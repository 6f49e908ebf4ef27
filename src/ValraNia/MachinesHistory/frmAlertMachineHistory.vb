' Shows the machine history behind one alert. A report maker, chosen from the alert type and the
' registry report style, supplies WGD rows that are bound to a grouped grid, and a second grid
' lists member data for the focused row's session. The constructor picks the maker and may
' initialise it so the caption can use its Header. Load then attaches this form as the parameter
' source for older makers, calls Init, builds the nested HistoryBuilder over the grid and binds
' the rows. Rows whose UpdateTime is at or before the alert's updatedTime are drawn in the alert's
' colour in cells, group rows and footers, and the form also offers printing and a hidden debug
' view.
Imports AMReportLogic.HistoryIncTemp
Imports LorbeZo
Imports LorbeZo.ReportObjects
Imports NMPApp
Imports AMReportLogic
Imports DAL

Namespace MachinesHistory
Public Class frmAlertMachineHistory
    Implements WatchdataReport.IParameters, frmhistoryBuilder.IFormReturner

    ''' <summary>
    ''' Alert being reviewed; its type picks the maker, and its updatedTime and colour drive every
    ''' custom-draw handler.
    ''' </summary>
    Private _ad As ADLogic
    Dim _dict As New Dictionary(Of Integer, DAL.OBJ.EGM)
    ''' <summary>
    ''' Shared source of rows, member data, header text and the printable report for all handlers.
    ''' </summary>
    Private _RptMaker As IHistoryDataReport


    Public Sub New(ad As ADLogic)


        _ad = ad
        ' The registry has to exist before the Select below reads AMLReportStyle, and Load reads
        ' it again.
        _amreg = New AmRegistry
        InitializeComponent()


        ' Picks the report maker from the alert type and the registry report style. NewMoreModern
        ' always gets the newer maker for AML and ILGA, and unknown types fall to it too. FundsOut
        ' leaves the caption at its designer text.
        Select Case ad.AlertType
            Case NMPApp.AlertdataType.AML
                If _amreg.AMLReportStyle = NMPApp.Report.AMLReportStyles.NewMoreModern Then
                    'This is the new ALM.

                    _RptMaker = New LorbeZo.Reportmakers.AMLReportMaker(ad)
                    Me.Text = _RptMaker.Header
                Else
                    ' In older style, Init runs here so Header is ready for the caption; Load
                    ' calls Init again after parameters are attached.
                    If ad.IsMultiSession Then
                        Dim mWreport As New MultiWatchREport(ad, DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig)
                        _RptMaker = mWreport
                        _ad = ad
                        _RptMaker.Init()
                        Me.Text = _RptMaker.Header
                    Else
                        _RptMaker = New WatchdataReport(ad, DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig)
                        _ad = ad
                        _RptMaker.Init()
                        Me.Text = _RptMaker.Header
                    End If
                End If
            Case NMPApp.AlertdataType.ILGA
                If _amreg.AMLReportStyle = NMPApp.Report.AMLReportStyles.NewMoreModern Then
                    'This is the new ALM.

                    _RptMaker = New LorbeZo.Reportmakers.AMLReportMaker(ad)
                    Me.Text = _RptMaker.Header
                Else
                    _RptMaker = New IlgaWatchDataReport(ad, DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig)
                    _ad = ad
                    _RptMaker.Init()

                End If
                ' This caption line also covers the new-style branch, which already set it.
                Me.Text = _RptMaker.Header
            Case NMPApp.AlertdataType.FundsOut
                _RptMaker = New LorbeZo.Reportmakers.FundsoutReportMakerALM(ad)

            Case Else
                _RptMaker = New LorbeZo.Reportmakers.AMLReportMaker(ad)
                Me.Text = _RptMaker.Header
        End Select

        ' One editor feeds both MinutesBefore and MinutesAfter, so 15 here means a 15 minute
        ' window on each side.
        BaMinutesBeforeafter.EditValue = 15
        ' Stays hidden until Shift+F5 toggles it in the KeyDown handler.
        barViewDebug.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
    End Sub

    Public ReadOnly Property ToggleSortOrderButton As DevExpress.XtraBars.BarButtonItem _
        Implements frmhistoryBuilder.IFormReturner.ToggleSortOrderButton
        Get
            Return BarToggleSort
        End Get
    End Property


    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Close()
        Return
    End Sub

    Private Sub Barshowall_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles Barshowall.CheckedChanged

    End Sub

    Dim _amreg As AmRegistry
    Dim _Isloaded As Boolean
    Private Sub frmWatches_Load(sender As System.Object, e As EventArgs) Handles Me.Load
        Dim lstwgd As List(Of WGD)

        ' Checked must be true before Init below, since the maker reads ShowAll through this form.
        Barshowall.Checked = True 'Need to set this for now otherwise we can get a null report.
        'Initiate the report maker
        If _amreg.AMLReportStyle = NMPApp.Report.AMLReportStyles.OldandUgly Then
            Select Case _ad.AlertType
                Case NMPApp.AlertdataType.FundsOut
                Case NMPApp.AlertdataType.AML
                    If _ad.IsMultiSession = True Then
                        'n/a
                    Else
                        ' TryCast returns Nothing for any other maker type, so the assignment is
                        ' skipped instead of failing.
                        Dim direct = TryCast(_RptMaker, AMReportLogic.HistoryIncTemp.WatchdataReport)
                        If direct IsNot Nothing Then direct.Paramaters = Me
                    End If

                Case NMPApp.AlertdataType.ILGA
                    Dim direct = TryCast(_RptMaker, AMReportLogic.HistoryIncTemp.IlgaWatchDataReport)
                    If direct IsNot Nothing Then
                        direct.Paramaters = Me
                    End If

            End Select
        End If

        ' Order matters: Init, then fetch rows, then build the grid helper, and only then bind, so
        ' the builder's columns exist when data arrives.
        _RptMaker.Init()
        lstwgd = _RptMaker.Getdatasource
        _frmHB = New HistoryBuilder(gvGroupData, GridControl1, Me)
        _frmHB.Init()

        SetdataSource(lstwgd)
        _Isloaded = True
    End Sub


    Private _frmHB As HistoryBuilder

    ''' <summary>
    ''' Passing nothing makes it fetch a fresh list from the maker; Load passes the list it already
    ''' fetched.
    ''' </summary>
    Private Sub SetdataSource(Optional lstwgd As List(Of WGD) = Nothing)
        If lstwgd Is Nothing Then
            lstwgd = _RptMaker.Getdatasource
        End If


        ' Replacing the binding source's list is what GDList and ShowDebug read back later.
        WatchGroupDataBindingSource.DataSource = lstwgd
        gvGroupData.RefreshData()

        'Try showing all data
        gvGroupData.ExpandAllGroups()
        Return
    End Sub

    ''' <summary>
    ''' The setter discards its value, so show-all is controlled only by the bar checkbox.
    ''' </summary>
    Public Property ShowAll As Boolean Implements WatchdataReport.IParameters.ShowAll
        Get
            Return Barshowall.Checked
        End Get
        Set(value As Boolean)
            Return
        End Set
    End Property

    Public Property MinutesBefore As Integer Implements WatchdataReport.IParameters.MinutesBefore
        Get
            ' CInt of an empty EditValue gives 0, which would mean a zero-minute window.
            Return CInt(BaMinutesBeforeafter.EditValue)
        End Get
        Set(value As Integer)
        End Set
    End Property

    Public Property MinutesAfter As Integer Implements WatchdataReport.IParameters.MinutesAfter
        Get
            Return CInt(BaMinutesBeforeafter.EditValue)
        End Get
        Set(value As Integer)
        End Set
    End Property

    Private Sub barprintReport_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barprintReport.ItemClick
        ' BuildReport must run before the preview reads the maker's report.
        _RptMaker.BuildReport()
        Dim r = _RptMaker.Rpt
        Dim rpti As New frmReportPreview(_RptMaker)

        rpti.WindowState = FormWindowState.Maximized
        ' ShowDialog blocks until the preview closes, so Dispose and ClearAttachments only run
        ' afterwards.
        rpti.ShowDialog()
        rpti.Dispose()
        _RptMaker.ClearAttachments()

        Return
    End Sub

    Private Sub GridControl1_Click(sender As Object, e As EventArgs) Handles GridControl1.Click

    End Sub

    Private Sub gvGroupData_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvGroupData.FocusedRowChanged
        Dim gvGD = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        ' When no data row is focused the cast gives Nothing and the member grid keeps its
        ' previous contents.
        Dim crrow = CType(gvGD.GetRow(gvGD.FocusedRowHandle), WGD)
        If crrow IsNot Nothing Then
            ' Member rows are looked up by the focused row's session within the whole bound list.
            MemberDataDirectBindingSource.DataSource = _RptMaker.GetMemberdata(crrow.Session_ID, WatchGroupDataBindingSource.DataSource)
            gvMemberData.RefreshData()
        End If
    End Sub


    Private Sub gvGroupData_CustomDrawGroupRow(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventArgs) Handles gvGroupData.CustomDrawGroupRow
        Dim gv = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        ' A group row has no data of its own, so the first data row under it decides the colour.
        Dim wg = CType(gv.GetRow(gv.GetDataRowHandleByGroupRowHandle(e.RowHandle)), WGD)
        If wg IsNot Nothing Then
            ' With updatedTime 10:00, a row updated at 09:55 is coloured and one at 10:05 keeps
            ' the default.
            If wg.UpdateTime <= _ad.updatedTime Then
                e.Appearance.ForeColor = _ad.GetColor
            End If
        End If
    End Sub

    Private Sub GridViewPress_CustomDrawRowFooterCell(sender As Object, e As DevExpress.XtraGrid.Views.Grid.FooterCellCustomDrawEventArgs) Handles gvGroupData.CustomDrawRowFooterCell
        Dim gv = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        ' Uses the same rule as group rows so footers match their group's colour.
        Dim wg = CType(gv.GetRow(gv.GetDataRowHandleByGroupRowHandle(e.RowHandle)), WGD)
        If wg Is Nothing Then Return
        If wg.UpdateTime <= _ad.updatedTime Then
            e.Appearance.ForeColor = _ad.GetColor
        End If
    End Sub
#Region "Implements IFormAccessotBuilder Interface"

    Public ReadOnly Property Frm As Form Implements frmhistoryBuilder.IFormReturner.Frm
        Get
            Return Me
        End Get
    End Property

    Public Property ReturnParent As frmhistoryBuilder.IFormReturner Implements frmhistoryBuilder.IFormReturner.ReturnParent

    Public ReadOnly Property GDList As List(Of WGD) Implements frmhistoryBuilder.IFormAccessor.GDList
        Get
            ' Hands the builder the list currently bound, which is the one SetdataSource last set.
            Return CType(WatchGroupDataBindingSource.DataSource, List(Of WGD))
        End Get
    End Property

#End Region

    Private Sub frmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyData
            ' KeyData must equal exactly Shift plus F5; other modifiers held with them do not
            ' match.
            Case Keys.Shift Or Keys.F5
                If barViewDebug.Visibility = DevExpress.XtraBars.BarItemVisibility.Never Then
                    barViewDebug.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    barViewDebug.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                End If

        End Select
    End Sub

    Private Sub barViewDebug_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barViewDebug.ItemClick
        ShowDebug()
    End Sub
    ''' <summary>
    ''' Summarises every bound row into distinct machine IDs, distinct session IDs and the earliest
    ''' and latest UpdateTime for the debug form.
    ''' </summary>
    Private Function ShowDebug()
        Dim lstmid As New List(Of Integer)
        ' Starting at the extremes lets the first row set both bounds; rows at 09:00, 09:30 and
        ' 09:10 give 09:00 and 09:30. With no rows the extremes are passed on unchanged.
        Dim minSessStart As DateTime = DateTime.MaxValue
        Dim maxSessEnd As DateTime = DateTime.MinValue
        Dim lstSessions As New List(Of Long)

        For Each wg As WGD In WatchGroupDataBindingSource.DataSource
            ' List.Contains keeps each ID once, at the cost of a scan per row.
            If Not lstmid.Contains(wg.EGM_ID) Then
                lstmid.Add(wg.EGM_ID)
            End If
            If Not lstSessions.Contains(wg.Session_ID) Then
                lstSessions.Add(wg.Session_ID)
            End If
            If minSessStart > wg.UpdateTime Then minSessStart = wg.UpdateTime
            If maxSessEnd < wg.UpdateTime Then maxSessEnd = wg.UpdateTime
        Next
        Dim frmDebug As New frmAMCDebug(lstmid, minSessStart, maxSessEnd, lstSessions)
        frmDebug.Show()
    End Function

    ''' <summary>
    ''' Only a MultiWatchREport can report multiple machines; any other maker gives False.
    ''' </summary>
    Private ReadOnly Property IsMultiMachine As Boolean
        Get
            Dim mr = TryCast(_RptMaker, AMReportLogic.MultiWatchREport)
            If mr IsNot Nothing Then
                Return mr.IsMultiMachine
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Grid helper that keeps a typed reference to the owning form so it can read the form's
    ''' private alert data.
    ''' </summary>
    Private Class HistoryBuilder
        Inherits frmhistoryBuilder
            Private _frmh As frmAlertMachineHistory

            Public Sub New(gridView1 As DevExpress.XtraGrid.Views.Grid.GridView, gridControl1 As DevExpress.XtraGrid.GridControl, frm As frmAlertMachineHistory)
                MyBase.New(gridView1, gridControl1, frm)
                _frmh = frm

            End Sub
            Protected Overrides ReadOnly Property DefaultGroupsort As DevExpress.Data.ColumnSortOrder
                Get
                    ' Groups start in ascending order; the form exposes a toggle button for
                    ' changing it.
                    Return DevExpress.Data.ColumnSortOrder.Ascending
                End Get

            End Property

            '''This method trys to draw the groupheader differently to normal.
            Protected Overrides Sub DrawGroupHeader(wg As WGD, info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo)
                ' Group text comes from the row's own GroupHeaderString, not from this builder's
                ' default property.
                info.GroupText = wg.GroupHeaderString
            End Sub


            '''Possible related to the DrawGroupHeader Method but determines if the criteria is met, and therefore forces the colour to the forcecolor
            Protected Overrides Sub gvGroupData_CustomDrawCell(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs)
                Dim gv = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
                Dim wg = CType(gv.GetRow(e.RowHandle), WGD)
                Dim frm = _frmh
                If wg IsNot Nothing Then
                    ' Same alert-time rule as the form's group-row and footer handlers, applied
                    ' cell by cell.
                    If wg.UpdateTime <= frm._ad.updatedTime Then
                        e.Appearance.ForeColor = frm._ad.GetColor
                    End If
                End If

            End Sub

            Protected Overrides Function GetColbuilder() As ColumnBuilder
                ' Each call returns a new column builder tied to this helper, so it can reach the
                ' form's IsMultiMachine.
                Return New Cb(Me)
            End Function

            Protected Overrides Sub Buildgridcolumns()
                MyBase.Buildgridcolumns()

            End Sub

            Default Public Overridable ReadOnly Property GroupHeaderString(wg As WGD) As String
                Get
                    ' For GMID 12 and MachineID 34 this yields "GMID: 12 MachineId 34 Session
                    ' Time: " followed by the session time text.
                    Return "GMID: " & wg.GMID & " MachineId " & wg.MachineID & " Session Time: " & wg.SessionTimeString

                End Get
            End Property


            Public Class Cb
            Inherits ColumnBuilder

            Dim _hb As HistoryBuilder

            Public Sub New(hb As HistoryBuilder)
                _hb = hb
            End Sub


            Protected Overrides ReadOnly Property ShowsiteNames As Boolean
                Get
                    ' Hides site name columns in this grid.
                    Return False
                End Get
            End Property

            Public Overrides Function GetColinfos() As List(Of CRD.GridUtilities.ColumnBuilderBase.ColInfo)
                Dim lstplaceholder As New List(Of CRD.GridUtilities.ColumnBuilderBase.ColInfo)

                ' With several machines, GMID and MachineID columns come first so rows can be told
                ' apart; otherwise only the base columns appear.
                If _hb._frmh.IsMultiMachine Then
                    lstplaceholder.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(WType.Int, prop.GMID))
                    lstplaceholder.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(WType.Int, prop.MachineID))
                End If

                For Each cl In MyBase.GetColinfos
                    lstplaceholder.Add(cl)
                Next

                Return lstplaceholder
            End Function
        End Class
        End Class
End Class
End Namespace
