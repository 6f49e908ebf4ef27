' Shows the watch-group history of one EGM from a given reset number, in a grid of group data and
' a second grid of member data for the focused row. The constructor binds the EGM and passes the
' group grid and view to a frmhistoryBuilder helper, which handles hiding group rows, member
' lookups and returning to a parent form. Load then toggles the group rows and fills the grid
' through SetDatasource. The refresh button calls SetDatasource again, reusing the same binding
' sources.
Imports LorbeZo.ReportObjects
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace MachinesHistory
Public Class frmMachineHistoryFromView
    Implements CRD.DateFinder.IPeriodHolder
    Implements frmhistoryBuilder.IFormReturner
    ''' <summary>
    ''' Created in the constructor, and every toolbar handler and the focus handler depend on it, so
    ''' it must exist before Load runs.
    ''' </summary>
    Private _frmHB As frmhistoryBuilder
    ''' <summary>
    ''' Passed to GetFromReset2 on every reload, so all reloads show the same reset.
    ''' </summary>
    Private _resetNo As Long
    Public ReadOnly Property BarPeriodTimes As DevExpress.XtraBars.BarSubItem Implements CRD.DateFinder.IPeriodHolder.BarPeriodTimes
        Get
            Return BarPeriod1
        End Get
    End Property
    Public ReadOnly Property BarStartDay As DevExpress.XtraBars.BarSubItem Implements CRD.DateFinder.IPeriodHolder.BarStartDay
        Get
            Return barStartdate1
        End Get
    End Property

    Public ReadOnly Property Form As System.Windows.Forms.Form Implements CRD.DateFinder.IPeriodHolder.Form
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing, so the period holder gets no next or previous button from this form.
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


    ''' <summary>
    ''' When parent is Nothing, the back-to-top button is hidden because there is no form to return
    ''' to.
    ''' </summary>
    Public Sub New(ByVal egm As DAL.OBJ.EGM, ByVal resetno As Long, Optional ByVal parent As frmhistoryBuilder.IFormReturner = Nothing)

        ' This call is required by the designer.
        InitializeComponent()
        _resetNo = resetno
        EGMBindingSource.DataSource = egm
        Me.Text = egm.Description
        ' The helper receives this form as its IFormReturner, so it can read GDList and
        ' ToggleSortOrderButton back from here.
        _frmHB = New frmhistoryBuilder(Me.gvGroupData, Me.gcGroupData, Me)
        _frmHB.Init()
        If parent Is Nothing Then
            BarBackToTop.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Else
            BarBackToTop.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        End If
        ReturnParent = parent
        BarSaveTotest.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
    End Sub

    Private Sub BarExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub


    ''' <summary>
    ''' Reads back the EGM stored in the constructor, relying on implicit conversion from Object.
    ''' </summary>
    Private ReadOnly Property EGMLBS As DAL.OBJ.EGM
        Get
            Return EGMBindingSource.DataSource
        End Get
    End Property


    Public ReadOnly Property Frm As System.Windows.Forms.Form Implements frmhistoryBuilder.IFormReturner.Frm
        Get
            Return Me
        End Get
    End Property

    Public Property ReturnParent As frmhistoryBuilder.IFormReturner Implements frmhistoryBuilder.IFormReturner.ReturnParent
    Public Sub SetDatasource()
        ' The list is swapped into the binding source, then the view is refreshed and its groups
        ' expanded, so groups start open after each reload.
        Dim fl = LorbeZo.TempMainArchived.AllWatchGroupData.Inst.GetFromReset2(Of WGD)(Me._resetNo, EGMLBS, 3)
        WatchGroupDataBindingSource.DataSource = fl.Lst
        Me.gvGroupData.RefreshData()
        Me.gvGroupData.ExpandAllGroups()
    End Sub
    Private Sub frmMachineHistory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before the data loads, so the grid opens with the helper's group-row state already
        ' flipped from whatever Init set.
        toggleGrouprows()

        SetDatasource()
        ' Removing the control box leaves BarExit as the way to close the form.
        Me.ControlBox = False
    End Sub


    Private Sub BarUpdateview_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarUpdateview.ItemClick
        SetDatasource()
    End Sub

    Private Sub BarToggleHideGroupSummaries_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarToggleHideGroupSummaries.ItemClick
        toggleGrouprows()
    End Sub
    Private Sub toggleGrouprows()

        _frmHB.TogglegroupRowShowing()

        ' The caption describes the action the next click will take, and the grid is refreshed
        ' only when rows become visible again.
        If _frmHB.AreGroupRowsHidden Then
            BarToggleHideGroupSummaries.Caption = "Show Group Sum"
        Else
            BarToggleHideGroupSummaries.Caption = "Hide Group Sum"
            gcGroupData.Refresh()
        End If
    End Sub

    Private Sub gvGroupData_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvGroupData.FocusedRowChanged
        Dim wgd As LorbeZo.ReportObjects.WGD
        Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = sender


        ' GetRow gives Nothing for group rows, so focusing a group row leaves the member grid
        ' unchanged.
        wgd = gv.GetRow(gv.FocusedRowHandle)

        If wgd IsNot Nothing Then

            ' Member rows are looked up by the session id of the focused group-data row.
            Dim lst = _frmHB.GetMemberdata(wgd.Session_ID)


            MemberDataDirectBindingSource.DataSource = lst

            gvMemberData.RefreshData()
        End If
    End Sub

    Private Sub BarBackToTop_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBackToTop.ItemClick
        _frmHB.BacktoTop()
    End Sub

    Public ReadOnly Property GDList As List(Of LorbeZo.ReportObjects.WGD) Implements frmHistoryBuilder.IFormReturner.GDList
        Get

            ' This is the list assigned in SetDatasource, returned through an implicit conversion.
            Return Me.WatchGroupDataBindingSource.DataSource
        End Get
    End Property

    Public ReadOnly Property ToggleSortOrderButton As DevExpress.XtraBars.BarButtonItem Implements frmHistoryBuilder.IFormReturner.ToggleSortOrderButton
        Get
            Return barToggleSorting
        End Get
    End Property

    Private Sub gcGroupData_Click(sender As Object, e As EventArgs) Handles gcGroupData.Click

    End Sub

    Private Sub BarSaveTotest_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarSaveTotest.ItemClick
        ' Copies the current group list into the test data, although the constructor hides this
        ' button.
        CyroRo.TestData.WGLIst = Me.GDList
    End Sub
End Class
End Namespace
