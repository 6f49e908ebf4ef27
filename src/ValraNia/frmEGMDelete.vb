' Lists a caller-supplied set of EGM records, then deletes each through the EGM service and
' returns OK, or returns Cancel without deleting.
Imports SQLLib.Serv

Public Class frmEGMDelete

    Sub New(lst As Generic.List(Of DAL.OBJ.EGM))

        ' This call is required by the designer.
        InitializeComponent()
        ' The delete handler casts this data source back to the same list type.
        PMSiteEGMBindingSource.DataSource = lst
    End Sub

    Private Sub frmEGMDelete_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ControlBox = False
    End Sub

    Private Sub barExit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BarRunDelete_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarRunDelete.ItemClick
        ' Deletes run one by one; if one throws, the earlier deletions are not undone here and the
        ' form stays open.
        For Each egm As DAL.OBJ.EGM In CType(PMSiteEGMBindingSource.DataSource, Generic.List(Of DAL.OBJ.EGM))
            DAL.Serv.EGMSv.Inst.Delete(egm)
        Next
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
