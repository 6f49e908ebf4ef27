''' <summary>
''' Dialog that edits a PSAlert, working on a separate object bound to PsAlertBindingSource: a new
''' alert, or the copy that DBCloneMe returns for the caller's alert. Defaults are applied at
''' construction, and the form's Load builds lookup and spin editors for LayoutControlGroup2. Saving
''' validates, copies the edits back into the caller's alert, persists them and returns OK, while
''' Exit returns Cancel.
''' </summary>
Public Class frmLRAlert
    Private _OldPsAlert As PSDAL.OBJ.PSAlert
    Public Sub New(ByVal PsAlert As PSDAL.OBJ.PSAlert)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _OldPsAlert = PsAlert
        If PsAlert Is Nothing Then
            Dim PS As New PSDAL.OBJ.PSAlert
            PsAlertBindingSource.DataSource = PS
        Else
            ' Edits stay out of the caller's alert until barEdit copies them back, so Cancel
            ' leaves it unchanged.
            Dim PS As PSDAL.OBJ.PSAlert = PsAlert.DBCloneMe
            PsAlertBindingSource.DataSource = PS
        End If

        Dim pAlert As PSDAL.OBJ.PSAlert = PsAlertBindingSource.DataSource
        pAlert.SetDefaults()
        Me.Text = "Edit Alert " & pAlert.AlertName

        ' Visibility is set only here, so toggling AllowMutiSession later does not show or hide
        ' this field.
        If (pAlert.AllowMutiSession) Then
            ItemForMinMemberSessBreakTimeMinutes.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            ItemForMinMemberSessBreakTimeMinutes.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If

    End Sub

    Private Sub frmCountMeEventEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ControlBox = False
        Dim ED As New CRD.EditorBuilder
        ED.SetService(PSDAL.Serv.PSAlertSv.Inst)
        ED.BuildEnumLookupandSpins(Of PSDAL.OBJ.PSAlert)(LayoutControlGroup2)
    End Sub

    Private Sub BarExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub barEdit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barEdit.ItemClick
        Dim PSA As PSDAL.OBJ.PSAlert = PsAlertBindingSource.DataSource
        If PSA.IsValid Then
            ' A new alert has no original to copy into, so only the bound object is saved.
            If _OldPsAlert IsNot Nothing Then PSA.DBCopymeToTarget(_OldPsAlert)
            PSDAL.Serv.PSAlertSv.Inst.SaveObject(PSA)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MsgBox(PSA)
        End If


    End Sub
End Class
