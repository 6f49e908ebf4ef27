' Lists jackpot level rows from a service, shows the machines linked to the focused row, and lets
' a user delete that row's parent machine. Load builds the grid context, binds the data and starts
' the timer. Each focus change reloads the linked-machine list and enables delete only for rows
' last updated over six months ago. Delete runs from barDelete through DeleteEGM, which asks for
' Cleanup access unless _secretkeypressed is already True. It then goes to Rundelete, which
' removes the machine's records and drops the row from the bound list.
Imports System.Windows.Forms
Imports CRD.GridUtilities
Imports DAL.OBJ
Imports DAL.Serv
Imports DAL.Serv.JCLinkMachineSv
Imports NMPApp
Imports NMPApp.PlaySafe
Imports PSDAL
Public Class frmControllJackpotLinks
    Dim _ct As GridViewcontext(Of EGMJackpotLevel)
    Dim _shiftf5Pressed As Boolean
    ''' <summary>
    ''' Passed ByRef into DeleteEGM, so frmLogin.ShowmeGetAccess can change this form's field as
    ''' well.
    ''' </summary>
    Dim _secretkeypressed As Boolean
    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub
    ''' <summary>
    ''' Replaces the grid's binding with the list the service returns. Rundelete can only remove
    ''' rows locally when this source is a List(Of EGMJackpotLevel).
    ''' </summary>
    Private Sub SetDataSource()
        Dim tablesource = DAL.Serv.EGMJackpotLevelSv.Inst.GetControlllersMachineGroupSite()
        EGMJackpotLevelBindingSource.DataSource = tablesource
    End Sub
    Private Sub frmJackpotLevels_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' 5000 ms, so a tick every five seconds.
        Timer1.Interval = 5000
        Timer1.Enabled = True
        _ct = New GridViewcontext(Of EGMJackpotLevel)(GVEjl)
        _ct.AddButtons(True, barDelete, True)
        SetDataSource()
        ControlBox = False

    End Sub


    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
    End Sub


    Private Sub BarPause_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarPause.ItemClick
        ' The pause state lives only in the caption text, which flips between the two words.
        If BarPause.Caption = "Pause" Then
            BarPause.Caption = "Resume"
        Else
            BarPause.Caption = "Pause"

        End If
    End Sub
    Private Function Getejl() As EGMJackpotLevel
        Return TryCast(GVEjl.GetRow(GVEjl.FocusedRowHandle), EGMJackpotLevel)
    End Function

    Private Sub GVEjl_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GVEjl.FocusedRowChanged
        Dim ejl = Getejl()
        If ejl IsNot Nothing Then
            Dim linkedmachines = JCLinkMachineSv.Inst.GetFromEJL(ejl)
            barLinkCount.Caption = "Link Count = " & linkedmachines.Count
            JCLinkMachineBindingSource.DataSource = linkedmachines
            ' Example: a row updated two months ago is later than six months back, so delete is
            ' disabled.
            If ejl.LastUpdateTime > Now.AddMonths(-6) Then
                barDelete.Enabled = False
            Else
                barDelete.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shared twin of Getejl so the Shared Rundelete can read the focused row without a form
    ''' instance.
    ''' </summary>
    Private Shared Function Getejlfromgv(GVEjl As DevExpress.XtraGrid.Views.Grid.GridView) As EGMJackpotLevel
        Return TryCast(GVEjl.GetRow(GVEjl.FocusedRowHandle), EGMJackpotLevel)
    End Function
    Private Shared Sub Rundelete(GVEjl As DevExpress.XtraGrid.Views.Grid.GridView, EGMJackpotLevelBindingSource As BindingSource)

        Dim ejl = Getejlfromgv(GVEjl)
        If ejl Is Nothing Then Exit Sub
        Dim egm = ejl.EGM_Parent
        If egm IsNot Nothing Then
            ' The six-month guard is repeated because DeleteEGM is Public Shared and any caller's
            ' grid can reach here.
            If ejl.LastUpdateTime > Now.AddMonths(-6) Then
                MsgBox(" Cannot delete a recently updated machine as it has recent jackpots")
                Exit Sub
            End If
            ' Searches archived data back five years. A found record means the EGM has
            ' transactions, so the user must confirm first.
            Dim etd = LorbeZo.TempMainArchived.AllWatchGroupData.Inst.FindEGM(CInt(egm.PrimaryKey), Now.AddYears(-5))

            If etd IsNot Nothing Then
                If MsgBox("This EGM has transactions are you sure you want to delete it", vbOKCancel) = MsgBoxResult.Ok Then
                    Dim errormessage = ""
                    ' Alert data goes first. If the table delete then reports an error, the method
                    ' stops with the grid unchanged.
                    PSDAL.Serv.PSAlertDataSv.Inst.DeletFromEGM(egm)
                    EGMSv.Inst.DeletFromallTables(egm, errormessage)
                    If errormessage <> "" Then
                        MsgBox(errormessage)
                        Exit Sub
                    End If

                    ' If the source is not a List, the row stays visible even though the machine
                    ' was deleted.
                    Dim source = TryCast(EGMJackpotLevelBindingSource.DataSource, List(Of EGMJackpotLevel))

                    If source IsNot Nothing Then
                        source.Remove(ejl)
                        GVEjl.RefreshData()
                    End If
                    MsgBox("Machine deleted")
                End If

            Else
                ' With no archived transactions found, the same delete runs without a confirmation
                ' prompt.
                Dim errormessage = ""
                PSDAL.Serv.PSAlertDataSv.Inst.DeletFromEGM(egm)
                EGMSv.Inst.DeletFromallTables(egm, errormessage)
                If errormessage <> "" Then
                    MsgBox(errormessage)
                    Exit Sub
                End If

                Dim source = TryCast(EGMJackpotLevelBindingSource.DataSource, List(Of EGMJackpotLevel))

                If source IsNot Nothing Then
                    source.Remove(ejl)
                    GVEjl.RefreshData()
                End If
                MsgBox("Machine deleted")
            End If

        End If
    End Sub
    Public Shared Sub DeleteEGM(GVEjl As DevExpress.XtraGrid.Views.Grid.GridView, EGMJackpotLevelBindingSource As BindingSource, ByRef secretkeypressed As Boolean)

        ' Only an unset flag triggers the access prompt, and Rundelete runs only if access is
        ' granted.
        If Not secretkeypressed Then
            If frmLogin.ShowmeGetAccess(UserAcess.Cleanup, secretkeypressed) Then
                Rundelete(GVEjl, EGMJackpotLevelBindingSource)
            End If
        Else
            Rundelete(GVEjl, EGMJackpotLevelBindingSource)
        End If

    End Sub

    Private Sub barDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barDelete.ItemClick
        DeleteEGM(GVEjl, EGMJackpotLevelBindingSource, _secretkeypressed)
    End Sub
End Class
