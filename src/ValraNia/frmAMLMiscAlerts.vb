' Lists miscellaneous AML alerts in a grid and saves each row as soon as one of its cells is
' edited. The grid is bound through a binding source, loaded by the DB helper with the nested
' colour type as its type argument. Add and edit open an edit dialog and reload the whole list
' when it returns OK. Delete removes the record from the database and then from the bound list in
' place.
Imports CRD
Imports DAL.OBJ
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports NMPApp
Imports SQLLib

Public Class frmAMLMiscAlerts:Inherits Form
    Public Sub New()
        InitializeComponent()
        ' Each lookup editor gets its items from an enum type, one for the alert type and one for
        ' the machine alert type.
        Redesign.FormBuilderBB.relenumLookup.SetEnumLookup(Of AmlMiscAlertType)(RepositoryItemLookUpEdit1, Nothing)
        Redesign.FormBuilderBB.relenumLookup.SetEnumLookup(Of PlaySafe.MachineAlertTypes)(RepositoryItemLookUpEdit2, Nothing)
    End Sub

    Private Sub frmAMLMiscAlerts_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AMLMiscAlertBindingSource.DataSource = AMLMiscAlert.DB.GetAllByNameOf(Of AMLMisc)()

        ' The title bar shows no close button, so the Exit bar item is the visible way to close.
        Me.ControlBox = False
    End Sub


    Public Overridable Function GetFocusObject(Optional rowhandle As Integer = -1) As AMLMiscAlert
        ' A handle of -1 means the focused row; TryCast gives Nothing for any row that is not an
        ' alert.
        If rowhandle = -1 Then rowhandle = GridView1.FocusedRowHandle
        Return TryCast(GridView1.GetRow(rowhandle), AMLMiscAlert)
    End Function
    Protected Overridable Sub _gv_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles GridView1.CellValueChanged
        Dim Obj As AMLMiscAlert = GetFocusObject(e.RowHandle)
        ' Invalid rows are not saved and stay edited only in the grid.
        If Obj IsNot Nothing AndAlso Obj.IsValid Then
            Obj.SaveMe
        End If
    End Sub
    Private Sub BarExit_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    Private Sub BarAdd_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarAdd.ItemClick
        Using AddAlert = New frmAMLMiscEdit
        If AddAlert.ShowDialog = DialogResult.OK Then
            ' The dialog has done the saving, so the list is reloaded to pick up its changes.
            AMLMiscAlertBindingSource.DataSource = AMLMiscAlert.DB.GetAllByNameOf(Of AMLMisc)()
            GridView1.RefreshData
        End If
        End Using
    End Sub

    Private Sub BarDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarDelete.ItemClick
        Dim focus = TryCast(GridView1.FocusedRowObject,AMLMiscAlert)
        If focus IsNot Nothing Then
            AMLMiscAlert.DB.Delete(focus)
            ' The grid only updates here when the data source is an IList; otherwise the deleted
            ' row stays until the next reload.
            Dim c = TryCast(AMLMiscAlertBindingSource.DataSource, System.Collections.IList)
            If c IsNot Nothing Then
                c.Remove(focus)
                GridView1.RefreshData
            End If
        End If
    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        Dim focus = TryCast(GridView1.FocusedRowObject, AMLMiscAlert)
        If focus IsNot Nothing Then
            ' When focus moves to a row that is not an alert, the caption keeps the previous name.
            BarDelete.Caption = "Delete " & focus.AlertName   
        End If
    End Sub

    Private Sub barEdit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barEdit.ItemClick
        Dim focus = TryCast(GridView1.FocusedRowObject, AMLMiscAlert)
        If focus IsNot Nothing Then
            Using frm = New frmAMLMiscEdit(focus)
            If frm.ShowDialog = DialogResult.OK Then
                AMLMiscAlertBindingSource.DataSource = AMLMiscAlert.DB.GetAllByNameOf(Of AMLMisc)()
                GridView1.RefreshData
            End If
            End Using
        End If
    End Sub


    Public Class AMLMisc
        Inherits AMLMiscAlert
        ''' <summary>
        ''' The colour is stored as its ARGB integer, so Color.Red is kept as -65536
        ''' (&amp;HFFFF0000) and read back with FromArgb.
        ''' </summary>
        Public Property Colour As Color
            Get
                Return System.Drawing.Color.FromArgb(ColourValue)
            End Get
            Set(value As Color)
                ColourValue = value.ToArgb
            End Set
        End Property
    End Class
End Class
