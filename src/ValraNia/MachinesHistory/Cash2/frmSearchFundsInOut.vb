' Shows a list of WGD rows in a grid and lets the user pick one to open its cash track history.
' The constructor binds the list, stores field names to hide, copies the return parent from the
' WatchInfo and wraps the grid view in a context helper. Loading the form adds the toolbar buttons
' to that helper's menu and hides the listed columns. Double-clicking the grid or pressing the
' history button closes the form and passes the focused row to the WatchInfo.
Imports DevExpress.XtraEditors
Imports LorbeZo.ReportObjects
Imports DevExpress.Utils.Menu
Imports CRD.GridUtilities

Namespace MachinesHistory.Cash2
Public Class frmSearchFundsInOut
    Implements frmhistoryBuilder.IFormReturner
    Dim _invisibleprops() As String
    Private _wi As WatchInfo
    Sub New(props As String(), lst As List(Of WGD), wi As WatchInfo)

        ' This call is required by the designer.
        _invisibleprops = props
        InitializeComponent()
        WatchGroupDataBindingSource.DataSource = lst
        _wi = wi
        Me.ReturnParent = _wi.Returnparent
        ' Add any initialization after the InitializeComponent() call.
        _cm = New CRD.GridUtilities.GridViewcontext(Of LorbeZo.ReportObjects.WGD)(Me.gvGroupData)

    End Sub
    Private _cm As CRD.GridUtilities.GridViewcontext(Of LorbeZo.ReportObjects.WGD)
    Public ReadOnly Property Frm As System.Windows.Forms.Form Implements frmhistoryBuilder.IFormReturner.Frm
        Get
            Return Me
        End Get
    End Property

    Public Property ReturnParent As frmhistoryBuilder.IFormReturner Implements frmhistoryBuilder.IFormReturner.ReturnParent
    Public ReadOnly Property ToggleSortOrderButton As DevExpress.XtraBars.BarButtonItem Implements frmhistoryBuilder.IFormReturner.ToggleSortOrderButton
        Get
            ' This form offers no sort toggle, so callers get Nothing.
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property GDList As List(Of WGD) Implements frmhistoryBuilder.IFormReturner.GDList
        Get
            ' Gives back the same list the constructor bound, cast from the binding source.
            Return CType(WatchGroupDataBindingSource.DataSource, List(Of WGD))
        End Get
    End Property


    Private Sub frmSearchFundsInOut_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _cm.AddButtons(True, Me.barShowHistory, False)
        _cm.AddButtons(False, Me.BarBackToTop, False)
        ' Each name is compared exactly with every column's FieldName, so a name matching no
        ' column simply changes nothing.
        For Each s As String In _invisibleprops
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In Me.gvGroupData.Columns
                If col.FieldName = s Then col.Visible = False
            Next
        Next
    End Sub
    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub BarBackToTop_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBackToTop.ItemClick
        frmhistoryBuilder.BacktoTop(Me)
    End Sub

    Private Sub barShowHistory_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barShowHistory.ItemClick
        ShowHistory(Me.gvGroupData.FocusedRowHandle)

    End Sub

    Private Sub ShowHistory(rowhandle As Integer)
        Dim selectedRow As WGD = CType(Me.gvGroupData.GetRow(rowhandle), WGD)
        ' If the focused handle yields no row, the click does nothing and the form stays open.
        If selectedRow IsNot Nothing Then
            ' Closing first means the history view is opened after this search form is gone.
            Me.Close()
            _wi.ShowCashTracksAddToList(selectedRow)
        End If

    End Sub


    ''' <summary>
    ''' This handles DoubleClick despite its name, and it takes the same path as the history button.
    ''' </summary>
    Private Sub gcGroupData_Click(sender As Object, e As EventArgs) Handles gcGroupData.DoubleClick
        ShowHistory(Me.gvGroupData.FocusedRowHandle)
    End Sub
End Class
End Namespace
