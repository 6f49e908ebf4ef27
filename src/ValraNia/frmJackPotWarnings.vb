' Shows jackpot levels in an editable grid and writes each change to the warning percent back as
' it is made.
Imports DAL.OBJ
Imports DAL.Serv
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Public Class frmJackPotWarnings
    Private Sub BarExit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub frmJackPotWarnings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim lstEGMJL As List(Of EGMJackpotLevel) = EGMJackpotLevelSv.Inst.ZGetParentsWithMax()
        Me.EGMJackpotLevelBindingSource.DataSource = lstEGMJL
        Me.GridView1.RefreshData()
    End Sub

    Private Sub GridView1_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles GridView1.CellValueChanged
        ' Only edits to this column are saved; changes to any other column stay in the bound
        ' object.
        If e.Column Is colJackpotWarnPercent Then
            ' TryCast gives Nothing for a row that is not an EGMJackpotLevel, so that row is
            ' skipped instead of raising an error.
            Dim egmjp As EGMJackpotLevel = TryCast(GridView1.GetRow(e.RowHandle), EGMJackpotLevel)
            If egmjp IsNot Nothing Then
                egmjp.SaveOneProperty(EGMJackpotLevel.Prop.JackpotWarnPercent)
            End If
        End If
    End Sub
End Class
