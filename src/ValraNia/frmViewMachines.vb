' Shows machine records in a grid that reloads every two seconds, with each record's parent taken
' from a site table keyed by EGM id. Load binds the data, starts the timer and restores a saved
' grid layout, and each tick rebinds a fresh list. _IsnotLoading is cleared around every rebind,
' so the binding-source change handlers skip their body while the data is being swapped. A
' double-click or the history button opens a modal history window for the focused row, and toolbar
' buttons pause or restart the refresh and save the layout.
Imports DevExpress.XtraEditors.Controls
Imports CR.Delegates
Imports CyroRo
Imports DAL.OBJ
Public Class frmViewMachines
    Implements INewTwoPDelegatewithForm

    Public ReadOnly Property Form As System.Windows.Forms.Form Implements INewTwoPDelegatewithForm.Form
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Both arguments are cast to fixed types, so passing anything else throws
    ''' InvalidCastException; the second object is handed to the first's SetPMiValfrompd.
    ''' </summary>
    Public Sub ParamSub(obj As Object, obj2 As Object) Implements INewTwoPDelegate.ParamSub
        CType(obj, ServiceFuncs.PMMachineInfoHandler.EGMHolder.UpdateObject).SetPMiValfrompd(CType(obj2, ServiceFuncs.PMSLogic.UInfo))
    End Sub
    Private _del As New CR.Delegates.NewTwoPDelegate(Me)
    ''' <summary>
    ''' False until the first load finishes and again during each timer rebind; the binding-source
    ''' handlers check it before reading Current.
    ''' </summary>
    Private _IsnotLoading As Boolean
    Private Sub frmViewMachines_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        _IsnotLoading = False
        Call setdataSource()


        ' Set timer interval (for refresh)

        Timer1.Interval = 2000
        ' The timer is started only after the first bind, so ticks never run before data exists;
        ' 2000 ms gives one reload every two seconds.
        Timer1.Enabled = True


        ' A relative path resolved against the working directory; the file is the one written by
        ' the save-layout button.
        If IO.File.Exists("MachineView.xml") Then
            GridView1.RestoreLayoutFromXml("MachineView.xml")
        End If

        ' Hidden after the layout restore, so a saved layout cannot make this column visible
        ' again.
        colBalanceDiff.Visible = False
        Me.ControlBox = False
        _IsnotLoading = True
    End Sub
    Private Sub setdataSource()
        Dim ts As List(Of PMMachineInfo) = DAL.Serv.PMMachineInfoSv.Inst.GetEgmParentsforView
        Dim SessionID As New List(Of Long)
        Dim sitescol As Hashtable = DAL.Serv.EGMSv.Inst.ZGetSitesHT
        For Each machine As PMMachineInfo In ts
            If Not SessionID.Contains(machine.Session_ID) Then
                SessionID.Add(machine.Session_ID)
            End If
            ' A machine whose EGM_ID has no entry in the site table keeps the EGM_Parent it came
            ' with.
            If sitescol.ContainsKey(machine.EGM_ID) Then
                machine.EGM_Parent = sitescol(machine.EGM_ID)
            End If

        Next
        ' The whole list is replaced on each call, not merged, so edits to old rows are dropped at
        ' every refresh.
        PMMachineInfoBindingSource.DataSource = ts

        GridView1.RefreshData()
        ' Groups are expanded again after every rebind.
        GridView1.ExpandAllGroups()
    End Sub
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        _IsnotLoading = False
        Call setdataSource()

        _IsnotLoading = True
    End Sub

    Private Sub BarExit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub BarPause_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarPause.ItemClick

        ' The caption names the action the next click performs: while refresh runs it reads
        ' Restart after pausing.
        If Timer1.Enabled Then
            Me.BarPause.Caption = "Restart"
            Me.Timer1.Enabled = False

        Else
            Me.BarPause.Caption = "Pause"
            Me.Timer1.Enabled = True
        End If

    End Sub

    Private Sub PMMachineInfoBindingSource_DataSourceChanged(sender As Object, e As EventArgs) Handles PMMachineInfoBindingSource.DataSourceChanged
        If _IsnotLoading Then
            Dim machine As Object = Me.PMMachineInfoBindingSource.Current
        End If
    End Sub

    Private Sub PMMachineInfoBindingSource_ListChanged(sender As Object, e As System.ComponentModel.ListChangedEventArgs) Handles PMMachineInfoBindingSource.ListChanged
        If _IsnotLoading Then
            Dim machine As Object = Me.PMMachineInfoBindingSource.Current
        End If
    End Sub

    Private Sub PMMachineInfoBindingSource_DataMemberChanged(sender As Object, e As EventArgs) Handles PMMachineInfoBindingSource.DataMemberChanged
        If _IsnotLoading Then
            Dim machine As Object = Me.PMMachineInfoBindingSource.Current
        End If
    End Sub

    Private Sub PMMachineInfoBindingSource_CurrentItemChanged(sender As Object, e As EventArgs) Handles PMMachineInfoBindingSource.CurrentItemChanged
        If _IsnotLoading Then
            Dim machine As Object = Me.PMMachineInfoBindingSource.Current
        End If
    End Sub

    Private Sub BarButtonItem1_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarSaveLayout.ItemClick

        GridView1.SaveLayoutToXml("MachineView.xml")
    End Sub

    Private Sub GridView1_DoubleClick(sender As Object, e As EventArgs) Handles GridView1.DoubleClick

        Call showhistory()
    End Sub

    Private Sub showhistory()
        ' With no data row focused, such as on a group row, there is no machine and nothing opens.
        Dim machine As PMMachineInfo = GridView1.GetRow(GridView1.FocusedRowHandle)
        If machine IsNot Nothing Then
            ' The history window gets the parent and ResetNo; it is modal and owned by this form.
            Dim frmoport As New MachinesHistory.frmMachineHistoryFromView(machine.EGM_Parent, machine.ResetNo, Nothing) With {.WindowState = FormWindowState.Maximized}
            frmoport.ShowDialog(Me)
        End If
    End Sub

    Private Sub BarButtonItem1_ItemClick_1(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarHistory.ItemClick
        Call showhistory()
    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        Dim machine As PMMachineInfo = GridView1.GetRow(GridView1.FocusedRowHandle)
        If machine Is Nothing Then Return
        ' For example, MachineId 12 and egmElectronicId 340 give "History MachineId 12 EGM id 340
        ' " followed by the type text.
        BarHistory.Caption = "History MachineId " & machine.MachineId & " EGM id " & machine.egmElectronicId & " " & machine.MachineTypeString

    End Sub

    Private Sub GridControl1_Click(sender As Object, e As EventArgs) Handles GridControl1.Click

    End Sub
End Class
