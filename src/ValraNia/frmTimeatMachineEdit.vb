' Provides a dialog for creating or editing an alert. The constructor binds either a new alert or
' the object returned by DBCloneMe for the given one, applies SetDefaults, and shows the session
' break-time field only when multi-session is allowed. Save validates, passes edits to the
' original, saves through the alert service, and returns OK; exit returns Cancel.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports PSDAL

Public Class frmTimeatMachineEdit

  ''' <summary>
  ''' Nothing when creating a new alert; edits are bound to a separate object and only reach this
  ''' one on save.
  ''' </summary>
  Private _OldPsAlert As PSDAL.OBJ.PSAlert
  Public Sub New(ByVal PsAlert As PSDAL.OBJ.PSAlert)

    ' This call is required by the designer.
    InitializeComponent()

    _OldPsAlert = PsAlert

    Dim lPsAlert As PSDAL.OBJ.PSAlert
    If PsAlert Is Nothing Then
      lPsAlert = New PSDAL.OBJ.PSAlert

      PsAlertBindingSource.DataSource = lPsAlert
    Else
      lPsAlert = CType(PsAlert.DBCloneMe, OBJ.PSAlert)

    End If

    PsAlertBindingSource.DataSource = lPsAlert
    lPsAlert.SetDefaults()
    Me.Text = "Edit Alert " + lPsAlert.AlertName
    If lPsAlert.AllowMutiSession Then
      ItemForMinMemberSessBreakTimeMinutes.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
    Else
      ItemForMinMemberSessBreakTimeMinutes.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

    End If
  End Sub

  Private Sub frmCountMeEventEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ControlBox = False
    Dim lED As New CRD.EditorBuilder
    lED.SetService(PSDAL.Serv.PSAlertSv.Inst)
    ' Generates enum lookup and spin editors for alert properties inside LayoutControlGroup2.
    lED.BuildEnumLookupandSpins(Of OBJ.PSAlert)(LayoutControlGroup2)

  End Sub

  Private Sub BarExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
    DialogResult = System.Windows.Forms.DialogResult.Cancel
    Close()
  End Sub

  Private Sub barEdit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barEdit.ItemClick
    Dim lPsAlert As PSDAL.OBJ.PSAlert = PsAlertBindingSource.DataSource

    ' An invalid alert is not saved and the dialog stays open.
    If (lPsAlert.IsValid) Then
      If _OldPsAlert IsNot Nothing Then
        ' When editing, the edited values go to the caller's original before the edited object is
        ' saved.
        lPsAlert.DBCopymeToTarget(_OldPsAlert)
      End If
      PSDAL.Serv.PSAlertSv.Inst.SaveObject(lPsAlert)
      DialogResult = System.Windows.Forms.DialogResult.OK
      Close()
    Else
      MsgBox(lPsAlert)
    End If
  End Sub

End Class
