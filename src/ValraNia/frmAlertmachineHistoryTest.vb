' Shows alert history rows (WGD) in a grouped grid and, for the focused group row, that session's
' member rows in a second grid. The constructor picks a report maker from the alert type and the
' registry's AML report style. The Load handler restores the grid layout, calls Init and binds the
' rows from Getdatasource. Cells, footers and group rows whose UpdateTime is at or before
' _ad.updatedTime are drawn in _ad.GetColor. Toolbar items print a report preview, open a debug
' window, and save or reset the grid layout and the AML report columns.
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports LorbeZo.ReportObjects.MemberSessions.WGDMS
Imports LorbeZo.Reportmakers
Imports ValraNia.GridTools
Imports ValraNia.NewColumnBuilder
Imports DAL.Serv
Imports DAL.OBJ
Imports LorbeZo.ReportObjects
Imports LorbeZo
Imports AMReportLogic
Imports AMReportLogic.HistoryIncTemp
Public Class frmAlertmachineHistoryTest
    Implements LorbeZo.ReportObjects.MemberSessions.WGDMS.IcontainsColumn
    Private _ad As ReportObjects.ADLogic
    Private _dict As New Dictionary(Of Integer, EGM)
    ''' <summary>
    ''' Chosen once in the constructor; supplies the group rows, the member rows, the form caption
    ''' and the printable report.
    ''' </summary>
    Private _RptMaker As IHistoryDataReport
    Private _amreg As NMPApp.AmRegistry
    Private _Isloaded As Boolean
    ''' <summary>
    ''' GetRow gives Nothing when a group row is focused, so the member grid then keeps its previous
    ''' rows.
    ''' </summary>
    Private Sub gvGroupData_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles gvGroupData.FocusedRowChanged
        Dim view = DirectCast(sender, GridView)
        Dim rowData = DirectCast(view.GetRow(view.FocusedRowHandle), WGD)
        If rowData IsNot Nothing Then
            ' Passes the focused session ID together with the whole bound group list to the report
            ' maker.
            MemberDataDirectBindingSource.DataSource = _RptMaker.GetMemberdata(rowData.Session_ID, WatchGroupDataBindingSource.DataSource)
            Me.gvMemberData.RefreshData()
        End If
    End Sub
    Private Sub GridViewPress_CustomDrawRowFooterCell(ByVal sender As Object, ByVal e As FooterCellCustomDrawEventArgs) Handles gvGroupData.CustomDrawRowFooterCell
        Dim view = DirectCast(sender, GridView)
        Dim rowData = DirectCast(view.GetRow(e.RowHandle), WGD)
        If rowData IsNot Nothing Then
            ' Rows updated at or before the cutoff get the highlight colour. With a cutoff of
            ' 10:00, a row at 09:55 is coloured and a row at 10:05 keeps the default colour.
            If rowData.UpdateTime <= _ad.updatedTime Then
                e.Appearance.ForeColor = _ad.GetColor
            End If

        End If

    End Sub

    Private Sub gvGroupData_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvGroupData.CustomDrawCell
        Dim view = DirectCast(sender, GridView)
        Dim rowData = DirectCast(view.GetRow(e.RowHandle), WGD)

        If rowData IsNot Nothing Then
            ' Same cutoff rule as the footer cells, so cells and footers use matching colours.
            If rowData.UpdateTime <= _ad.updatedTime Then
                e.Appearance.ForeColor = _ad.GetColor
            End If

        End If
    End Sub


    ''' <summary>
    ''' A column that exists but is hidden counts as absent, and an unknown name gives False.
    ''' </summary>
    Public Function ContainsColumn(colname As String) As Boolean Implements IcontainsColumn.ContainsColumn
        Dim col = gvGroupData.Columns(colname)
        If col IsNot Nothing Then
            Return col.Visible
        End If
        Return False

    End Function

    ''' <summary>
    ''' Column builder that also writes the group header text and applies the same cutoff colour to
    ''' group rows.
    ''' </summary>
    Private Class dcb
        Inherits DefaultColumnBuilder
        Private _ad As ReportObjects.ADLogic
        Public Sub New(gv As GridView, gc As GridControl, ad As LorbeZo.ReportObjects.ADLogic)
            MyBase.New(gv, gc)
            _ad = ad
        End Sub

        Protected Overrides Sub gvGroupData_CustomDrawGroupRow(sender As Object, e As RowObjectCustomDrawEventArgs)
            ' Group row handles have no row object of their own, so the handle is mapped to a data
            ' row in that group to read its values.
            Dim rowData = TryCast(gvGroupData.GetRow(gvGroupData.GetDataRowHandleByGroupRowHandle(e.RowHandle)), WGD)
            If rowData IsNot Nothing Then
                Dim hinfo = TryCast(e.Info, GridGroupRowInfo)
                If hinfo IsNot Nothing Then
                    hinfo.GroupText = rowData.GetGroupHeaderString(CType(Me, IcontainsColumn))
                End If

                If rowData.UpdateTime <= _ad.updatedTime Then
                    e.Appearance.ForeColor = _ad.GetColor
                End If

            End If

        End Sub


        ''' <summary>
        ''' Returns the base column layout unchanged.
        ''' </summary>
        Protected Overrides Function GetcolumnsInfo(ByRef totrelwidth As Double) As List(Of PresColinfo)
            Return MyBase.GetcolumnsInfo(totrelwidth)
        End Function

    End Class

    Sub New(ad As ReportObjects.ADLogic)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _ad = ad
        _amreg = New NMPApp.AmRegistry
        Dim cb As DefaultColumnBuilder
        ' Columns are built before the report maker is chosen, so column building does not depend
        ' on _RptMaker.
        cb = New dcb(Me.gvGroupData, Me.GridControl1, _ad)
        cb.Buildgridcolumns(Me)
        ' AML hits and ILGA events use AMLReportMaker when the registry style is New, and one of
        ' the HistoryIncTemp makers otherwise. FundOut always uses FundsoutReportMakerALM, and any
        ' other type uses AMLReportMaker.
        Select Case _ad.AlertType
            Case NMPApp.AlertdataType.AmlHit

                If _amreg.AMLReportStyle = NMPApp.Report.AMLReportStyles.[New] Then
                    Dim arm = New LorbeZo.Reportmakers.AMLReportMaker(ad)
                    Me._RptMaker = arm
                    Me.Text = Me._RptMaker.Header
                Else
                    If ad.IsMultiSession Then
                        Dim mr = New MultiWatchREport(ad, SiteConfigSettingSv.Inst.ZGetSiteConfig())
                        Me._RptMaker = mr
                        Me._ad = ad
                        ' For the older makers Init runs here so Header is ready for the caption.
                        ' The Load handler calls Init again before fetching data.
                        Me._RptMaker.Init()
                        Me.Text = Me._RptMaker.Header
                    Else
                        Me._RptMaker = New HistoryIncTemp.WatchdataReport(ad, SiteConfigSettingSv.Inst.ZGetSiteConfig())
                        Me._ad = ad
                        Me._RptMaker.Init()
                        Me.Text = Me._RptMaker.Header
                    End If

                End If

            Case NMPApp.AlertdataType.IlgaEvent
                If _amreg.AMLReportStyle = NMPApp.Report.AMLReportStyles.[New] Then
                    Dim arm = New LorbeZo.Reportmakers.AMLReportMaker(ad)
                    Me._RptMaker = arm
                    Me.Text = Me._RptMaker.Header
                Else
                    Me._RptMaker = New HistoryIncTemp.IlgaWatchDataReport(ad, SiteConfigSettingSv.Inst.ZGetSiteConfig())
                    Me._ad = ad
                    Me._RptMaker.Init()
                End If
                ' Sets the caption after either branch. The FundOut case sets no caption.
                Me.Text = Me._RptMaker.Header
            Case NMPApp.AlertdataType.FundOut
                Me._RptMaker = New FundsoutReportMakerALM(ad)
            Case Else
                Dim arm = New LorbeZo.Reportmakers.AMLReportMaker(ad)
                Me._RptMaker = arm
                Me.Text = Me._RptMaker.Header
        End Select
        ' Default window of 15 minutes.
        Me.BaMinutesBeforeafter.EditValue = 15
        ' The debug button stays hidden until Shift+F5 toggles it.
        barViewDebug.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
    End Sub
    Private ReadOnly Property IsMultiMachine As Boolean
        Get
            ' Only a MultiWatchREport can report multiple machines; every other maker gives False.
            Dim mr = TryCast(Me._RptMaker, MultiWatchREport)
            If mr IsNot Nothing Then
                Return mr.IsMultiMachine
            End If
            Return False
        End Get
    End Property


    Private Sub BarExit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub frmWatches_Load(sender As Object, e As EventArgs) Handles Me.Load
        Barshowall.Checked = True

        ' The saved layout is restored before the rows are bound.
        ValraNia.GridTools.GridLayoutSaver.RestoreLayout(gvGroupData, Me)
        ' Init must run before Getdatasource so the maker starts from fresh state.
        _RptMaker.Init()
        Dim lst = _RptMaker.Getdatasource()

        SetdataSource(lst)

        _Isloaded = True
    End Sub


    ''' <summary>
    ''' Passing Nothing makes the method fetch the rows from the report maker again.
    ''' </summary>
    Private Sub SetdataSource(Optional lstwgd As List(Of WGD) = Nothing)
        If lstwgd Is Nothing Then
            lstwgd = _RptMaker.Getdatasource()
        End If
        WatchGroupDataBindingSource.DataSource = lstwgd
        gvGroupData.RefreshData()
        ' Groups are expanded after the refresh so every row is visible at once.
        gvGroupData.ExpandAllGroups()
    End Sub

    Private Sub barprintReport_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barprintReport.ItemClick

        ' BuildReport has to run before the preview, which reads the report from the maker.
        _RptMaker.BuildReport()
        Dim rpt = _RptMaker.Rpt
        Dim frmprev = New frmReportPreview(_RptMaker)
        frmprev.WindowState = FormWindowState.Maximized
        frmprev.ShowDialog()
        frmprev.Dispose()

        ' Attachments are cleared only after the modal preview has closed.
        _RptMaker.ClearAttachments()
    End Sub
    Private Sub GridControl1_Click(sender As Object, e As EventArgs) Handles GridControl1.Click

    End Sub
    Public ReadOnly Property GDList As List(Of WGD)
        Get
            Return Me.WatchGroupDataBindingSource.DataSource
        End Get
    End Property

    Private Sub frmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' KeyData holds the full key combination, so only Shift+F5 matches, not F5 alone.
        Select Case e.KeyData
            Case Keys.Shift Or Keys.F5
                If barViewDebug.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing Then
                    barViewDebug.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    barViewDebug.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
                End If
        End Select

    End Sub

    Private Sub barViewDebug_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barViewDebug.ItemClick
        ShowDebug()
    End Sub
    ''' <summary>
    ''' Collects the distinct machine IDs, the distinct session IDs and the earliest and latest
    ''' UpdateTime from the bound rows, then opens the debug form with them. For rows at 09:00 and
    ''' 11:30, start is 09:00 and end is 11:30. With no rows, start stays Date.MaxValue and end
    ''' stays Date.MinValue.
    ''' </summary>
    Private Sub ShowDebug()

        Dim eglist = New List(Of Integer)
        Dim startdt = Date.MaxValue
        Dim enddt = Date.MinValue
        Dim sessid = New List(Of Int64)
        For Each rowData As WGD In WatchGroupDataBindingSource.DataSource
            If Not eglist.Contains(rowData.EGM_ID) Then
                eglist.Add(rowData.EGM_ID)
            End If
            If Not sessid.Contains(rowData.Session_ID) Then
                sessid.Add(rowData.Session_ID)
            End If
            If startdt > rowData.UpdateTime Then
                startdt = rowData.UpdateTime
            End If
            If enddt < rowData.UpdateTime Then
                enddt = rowData.UpdateTime
            End If


        Next

        Dim frmdebug = New frmAMCDebug(eglist, startdt, enddt, sessid)

        frmdebug.Show()

    End Sub

    Private Sub barSaveLayout_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barSaveLayout.ItemClick

        ValraNia.GridTools.GridLayoutSaver.SaveLayout(gvGroupData, Me, "")
        MsgBox("From layout saved")
    End Sub


    Private Sub BarSaveamlReportLayout_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarSaveamlReportLayout.ItemClick
        Dim aml As EReport = Nothing
        ' Reuses the first stored AML report if there is one and otherwise creates a new one.
        Dim ers = EReportSv.Inst.getamlreports

        If ers.Count > 0 Then
            aml = ers(0)
        Else
            aml = New EReport()

        End If
        aml.ERName = "AML Alert"
        aml.ERepType = NMPApp.Report.ReportTypes.AML
        aml.ReportActivationType = NMPApp.Report.ActivationTypes.Personal

        ' Saved before its column dictionary is read, so a newly created report is stored first.
        EReportSv.Inst.SaveObject(aml)
        Dim dict = ERIColumnSv.Inst.GetdictFromRI(Of ERIColumn)(aml, False)
        Dim pg = New ValraNia.GridTools.ReportcolumnBuilder(gvGroupData)
        ' Stores the grid's current columns as the report's columns.
        pg.SaveErColumns(dict, aml)

        ' Re-initialises the maker so it uses the columns just saved.
        _RptMaker.Init()
    End Sub

    Private Sub BarResetLayout_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarResetLayout.ItemClick
        ' Restores the saved layout, then rebuilds the columns with the same builder the
        ' constructor uses.
        ValraNia.GridTools.GridLayoutSaver.RestoreLayout(gvGroupData, Me)
        Dim cb As DefaultColumnBuilder
        cb = New dcb(Me.gvGroupData, Me.GridControl1, _ad)
        cb.Buildgridcolumns(Me)
    End Sub
End Class
