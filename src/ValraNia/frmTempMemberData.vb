''' <summary>
''' Shows the 30 latest temp member data records in a grid, refreshing every two seconds unless
''' paused. On load it caches EGM objects by integer primary key, and each refresh links every
''' record to its cached EGM before binding. The pause button's caption serves as the only pause
''' state the timer reads.
''' </summary>
Public Class frmTempMemberData
    Dim _dict As New Dictionary(Of Integer, DAL.OBJ.EGM)

    Private Sub barExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub frmTempMemberData_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        For Each egm In DAL.Serv.EGMSv.Inst.Getall()
            ' Duplicate keys are skipped so the first EGM wins, since Add would throw on a
            ' repeated key.
            If Not _dict.ContainsKey(CInt(egm.PrimaryKey)) Then
                _dict.Add(CInt(egm.PrimaryKey), egm)
            End If
        Next

        ' Interval is in milliseconds, so the grid refreshes every two seconds.
        Timer1.Interval = 2000
        Timer1.Enabled = True

        Me.ControlBox = False


    End Sub

    Private Sub setDataSource()
        Dim latest = DAL.Serv.TempMemDatasSv.Inst.GetLatest(30)

        For Each tempmem In latest
            ' Records whose EGM_ID is not cached keep whatever EGM_Parent they already had.
            If _dict.ContainsKey(tempmem.EGM_ID) Then
                tempmem.EGM_Parent = _dict.Item(tempmem.EGM_ID)
            End If
        Next

        TempMemDataBindingSource.DataSource = latest
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The caption reads "Pause" while running, so refreshes stop once it shows "Resume".
        If BarPause.Caption = "Pause" Then
            setDataSource()
        End If
    End Sub

    Private Sub BarPause_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarPause.ItemClick
        If BarPause.Caption = "Pause" Then
            BarPause.Caption = "Resume"
        Else
            BarPause.Caption = "Pause"
        End If
    End Sub

    Private Sub GridControl1_DoubleClick(sender As Object, e As EventArgs) Handles GridControl1.DoubleClick

    End Sub
End Class
