''' <summary>
''' Shows watch-data rows through a binding source: the EGM lookup is loaded once at startup, then
''' rows are fetched on load and on each timer tick, each row linked to its EGM by ID.
''' </summary>
Public Class frmWatchData

    Private Sub BarExit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub
    Dim dict As Generic.Dictionary(Of Integer, DAL.OBJ.EGM)
    Private Sub frmWatchData_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        dict = DAL.Serv.EGMSv.Inst.GetAllDictPK("", "")
        updatedatasource()
        ' Started after dict is filled, because every refresh reads it.
        Timer1.Enabled = True
        Me.ControlBox = False

    End Sub

    Private Sub updatedatasource()
        Dim l = DAL.Serv.PmWatchdataDirectSv.Inst.GetTop500(-1)
        For Each d In l
            ' Rows whose EGM_ID has no entry keep their EGM_Parent unchanged.
            If dict.ContainsKey(d.EGM_ID) Then
                d.EGM_Parent = dict(d.EGM_ID)
            End If
        Next
        PMWatchDataBindingSource.DataSource = l
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        updatedatasource()
    End Sub
End Class
