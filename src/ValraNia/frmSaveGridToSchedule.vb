''' <summary>
''' Lists the stored reports of one report type and saves the column layout of the grid view passed
''' in by the caller into each report the user selects. The constructor loads the reports and
''' focuses the first row. Each selection change rewrites the save button caption with the selected
''' report names. Saving writes the layout to each selected report and closes the form.
''' </summary>
Public Class frmSaveGridToSchedule
    Private _rtype As NMPApp.Report.ReportTypes

    Private _gv As DevExpress.XtraGrid.Views.Grid.GridView

    Public Sub New(rtype As NMPApp.Report.ReportTypes, gv As DevExpress.XtraGrid.Views.Grid.GridView)
        ' This call is required by the designer.
        MyBase.New()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _rtype = rtype
        _gv = gv
        Dim lst = DAL.Serv.EReportSv.Inst.GetReportsBytype(rtype)
        EReportBindingSource.DataSource = lst
        GridView1.Appearance.FocusedRow.BackColor = Color.LightBlue
        ' The first row is focused only when there is at least one row to focus.
        If lst.Count > 0 Then GridView1.FocusedRowHandle = 0

    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()

    End Sub

    Private Sub BarSaveLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarSaveLayout.ItemClick
        Dim cnt As Integer
        For Each hx In GridView1.GetSelectedRows

            Dim er = TryCast(GridView1.GetRow(hx), DAL.OBJ.EReport)
            If er IsNot Nothing Then
                ' A fresh builder is made per report, and each one reads columns from the caller's
                ' grid, not from this form's list.
                Dim rf As New GridTools.ReportcolumnBuilder(_gv)
                rf.SaveErColumns(er)
                cnt += 1
            End If
        Next
        If cnt > 0 Then
            MsgBox("Saved " & cnt & " Layouts")
        End If
        ' The form closes even when nothing was saved; the message appears only for a nonzero
        ' count.
        Me.Close()
    End Sub

    Private Sub GridView1_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        Dim lst = Getselectedlist()
        Dim nam = ""
        For Each sr In lst
            ' Names are joined by commas, so selecting A and B gives "A,B"; with no selection the
            ' caption ends after "for ".
            If nam <> "" Then nam &= ","
            nam &= sr.ERName
        Next
        BarSaveLayout.Caption = "Save Layouts for " & nam
    End Sub

    Private Function Getselectedlist() As List(Of DAL.OBJ.EReport)
        Dim lst As New List(Of DAL.OBJ.EReport)
        For Each hx In GridView1.GetSelectedRows

            ' Rows whose object is not a report are left out of the list.
            Dim er = TryCast(GridView1.GetRow(hx), DAL.OBJ.EReport)
            If er IsNot Nothing Then
                lst.Add(er)
            End If
        Next
        Return lst
    End Function
End Class
