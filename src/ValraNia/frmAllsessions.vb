' Loads session rows into a grid and the alert list into a lookup, then runs an alert test against
' chosen sessions. On load, buidsortobj gets the dictionary with the EGMSv hash table, and only
' then are the dictionary's values bound to the grid. The alert chosen in the bar lookup becomes
' the layout control's source. The test button sends either several selected rows with their
' distinct session ids, or the focused row's so.SessionidList, to CheckNonMemberAlertsTest.
Imports DAL
Imports DAL.OBJ
Imports DAL.Serv
Imports DevExpress.XtraGrid
Imports NMPApp
Imports CyroRo
Imports CyroRo.ServiceFuncs
Imports PSDAL
Imports PSDAL.OBJ
Imports PSDAL.Serv
Public Class frmAllsessions
    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub frmAllsessions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ht = EGMSv.Inst.GetAllHashTable()

        Dim dic = AACurrentMeterData.DB.GetByPk(Of ValraNia.AlertTest.AmcPres)()
        ' Runs before binding, so the grid shows dic as buidsortobj leaves it.
        AlertTest.AmcPres.buidsortobj(dic, ht)
        Me.AMCBindingSource.DataSource = dic.Values.ToList
        GridView1.RefreshData()


        GridView1.ExpandAllGroups()

        Dim lst = PSAlertSv.Inst.GetAllByName()
        Me.PSAlertBindingSource.DataSource = lst
        ' With no alerts, BarAlert stays unset and the layout control gets no source.
        If lst.Count > 0 Then
            Me.BarAlert.EditValue = lst(0)

        End If
        ' One row more than the list, e.g. 3 alerts give 4 drop-down rows.
        reAlert.DropDownRows = lst.Count + 1
        Me.RepositoryItemLookUpEdit1.DropDownRows = lst.Count + 1
    End Sub

    Private Sub BarAlert_EditValueChanged(sender As Object, e As EventArgs) Handles BarAlert.EditValueChanged
        Me.DataLayoutControl1.DataSource = BarAlert.EditValue
        Me.DataLayoutControl1.Refresh()
    End Sub

    Private Sub BarTestLongsession_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarTestLongsession.ItemClick
        Dim psal = TryCast(BarAlert.EditValue, PSAlert)
        Dim inds = GridView1.GetSelectedRows()
        ' One or no selected row falls through to the focused row instead.
        If inds.Count > 1 Then
            Dim ls As New List(Of AlertTest.AmcPres)
            Dim t As AlertTest.AmcPres
            Dim sessionIds As New List(Of Long)
            For Each ind In inds
                t = TryCast(GridView1.GetRow(ind), AlertTest.AmcPres)
                If t IsNot Nothing Then
                    ls.Add(t)
                    ' Rows sharing a session are all kept in ls, but the id appears once, e.g. two
                    ' rows with 7 give {7}.
                    If Not sessionIds.Contains(t.Session_ID) Then
                        sessionIds.Add(t.Session_ID)
                    End If

                End If

            Next
            ' With no alert chosen, the selection is ignored and no test runs.
            If psal IsNot Nothing Then
                PMMachineInfoHandler.EGMHolder.ADLHolder.CheckNonMemberAlertsTest(sessionIds, psal.AlertType, ls)
            End If
        Else
            Dim cp = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), AlertTest.AmcPres)
            If cp IsNot Nothing Then
                If psal IsNot Nothing Then
                    PMMachineInfoHandler.EGMHolder.ADLHolder.CheckNonMemberAlertsTest(Of AlertTest.AmcPres)(cp.so.SessionidList, psal.AlertType, Nothing)
                End If

            End If

        End If
    End Sub
End Class
