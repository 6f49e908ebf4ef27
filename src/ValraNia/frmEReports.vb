' Shows e-reports in a DevExpress grid and opens the editor that matches each report's type. The
' nested Fgh helper binds the grid to the EReportSv service and takes its rows from
' GetScheduledreports as EReportPres objects. The Load handler builds the helper, fills the user
' and site lookup lists, then loads the grid. The edit handlers work on the focused row and reload
' the grid only when a dialog returns OK. The IGridForm properties hand this form's buttons, grid
' view and binding source to code that works through that interface.
Imports CRD.GridForm
Imports NMPApp.Report
Imports ValraNia.ReportPresLogic
Public Class frmEReports
    Implements IGridForm

    ''' <summary>
    ''' Grid helper for EReport items shown as EReportPres rows; its constructor gets this form, so
    ''' it can use the IGridForm members below.
    ''' </summary>
    Private Class Fgh
        Inherits FormGridHEx(Of DAL.OBJ.EReport, EReportPres)
        Public Sub New(frm As frmEReports)
            MyBase.New(frm, DAL.Serv.EReportSv.Inst, New eb())
            ' Adds the filter and edit buttons to the helper's button set through CT.
            CT.AddButtons(True, frm.barFilter)
            CT.AddButtons(True, frm.barEdit)
        End Sub

        Private ReadOnly Property frmlb As frmEReports
            Get
                Return _frm
            End Get
        End Property


        ''' <summary>
        ''' Rows come from GetScheduledreports as EReportPres objects.
        ''' </summary>
        Protected Overrides Function GetDataSource() As System.Collections.IList
            Return DAL.Serv.EReportSv.Inst.GetScheduledreports(Of EReportPres)
        End Function

        Private Class eb
            Inherits CRD.EditorBuilder
            Public Sub New()
            End Sub
        End Class

    End Class
    ''' <summary>
    ''' Stays Nothing until the Load handler runs, so no handler that uses it can run before Load.
    ''' </summary>
    Private _FormgridH As FormGridH(Of DAL.OBJ.EReport)

    Private Sub frmEReports_Load(sender As Object, e As EventArgs) Handles Me.Load
        _FormgridH = New Fgh(Me)
        Dim l = DAL.Serv.AnUserSv.Inst.GetReportEmailUsers
        ' One drop-down row per user, so five users give five visible rows.
        RepositoryItemCheckedComboBoxEdit1.DropDownRows = l.Count
        AnUserBindingSource.DataSource = l



        Dim lSites As List(Of DAL.OBJ.Site) = DAL.Serv.Sitesv.Inst.GetAllByName

        SiteBindingSource.DataSource = lSites
        ' One more row than there are sites, so four sites give five rows.
        riccbeSites.DropDownRows = lSites.Count + 1

        ' Runs after both lookup lists are bound.
        _FormgridH.Load()
        ' Hides the title-bar buttons, so the form is closed through barExit.
        Me.ControlBox = False
    End Sub
    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()

    End Sub

    Private Sub barFilter_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barFilter.ItemClick


    End Sub

    Private Sub barEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barEdit.ItemClick
        ' With no focused row the result is Nothing and the handler does nothing.
        Dim ep = Me._FormgridH.GetfocusObject(-1)
        If (ep Is Nothing) Then
            Return
        End If


        ' Picks the editor by report type; a type not handled here does nothing.
        If (ep.ERepType = ReportTypes.amlReport) Then
            Dim amlf As New frmAmlReportEdit(ep)

            If amlf.ShowDialog = Windows.Forms.DialogResult.OK Then
                _FormgridH.SetDataSourceRefresh()
            End If
            Return
        ElseIf (ep.ERepType = ReportTypes.PlayerAlertReport) Then
            Dim amlf As New frmPlayerAlertReportEdit(ep)

            If amlf.ShowDialog = Windows.Forms.DialogResult.OK Then
                _FormgridH.SetDataSourceRefresh()
            End If
            Return
        End If

        If ep.ERepType = ReportTypes.memSummary Then
            ' The second argument is False here.
            Dim mseditg As New frmGridReportAddEdit(ep, False)
            If mseditg.ShowDialog = Windows.Forms.DialogResult.OK Then
                _FormgridH.SetDataSourceRefresh()

            End If
            Return
        End If
    End Sub

    Private Sub BarEditGrid_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarEditGrid.ItemClick
        Dim ep = Me._FormgridH.GetfocusObject

        ' Only memSummary rows open the grid editor; other rows are ignored.
        If ((ep IsNot Nothing) AndAlso (ep.ERepType = ReportTypes.memSummary)) Then

            Dim mseditg As New frmMemsummaryEditGrid(ep)
            If mseditg.ShowDialog = Windows.Forms.DialogResult.OK Then
                _FormgridH.SetDataSourceRefresh()

            End If

        End If

    End Sub


    ''' <summary>
    ''' The members below return this form's own controls to IGridForm callers.
    ''' </summary>
    Public ReadOnly Property DeleteButton As DevExpress.XtraBars.BarButtonItem Implements IGridForm.DeleteButton
        Get
            Return Me.barDelete
        End Get
    End Property

    Public ReadOnly Property AddButton As DevExpress.XtraBars.BarButtonItem Implements IGridForm.AddButton
        Get
            Return Me.BarAdd
        End Get
    End Property

    Public ReadOnly Property GridView As DevExpress.XtraGrid.Views.Grid.GridView Implements IGridForm.GridView
        Get
            Return Me.GridView1
        End Get
    End Property


    Public ReadOnly Property BindingSource As BindingSource Implements IGridForm.BindingSource
        Get
            Return Me.EReportBindingSource
        End Get
    End Property


    Public ReadOnly Property Form As Form Implements IGridForm.Form
        Get
            Return Me
        End Get
    End Property
End Class
