''' <summary>
''' Edits an alert through a working copy bound to the form, so the caller's object is untouched
''' until save. On save, a valid copy's values are written back onto the original (when one was
''' passed) and the copy goes to the alert service. Exit just closes with Cancel.
''' </summary>
Public Class frmFundsinAlert
    Private _OldPsAlert As PSDAL.OBJ.PSAlert
    Sub New(ByVal PsAlert As PSDAL.OBJ.PSAlert)
        InitializeComponent()

        _OldPsAlert = PsAlert
        Dim HoldMe As PSDAL.OBJ.PSAlert
        If PsAlert Is Nothing Then
            HoldMe = New PSDAL.OBJ.PSAlert
            PsAlertBindingSource.DataSource = HoldMe
        Else
            HoldMe = PsAlert.DBCloneMe
        End If

        PsAlertBindingSource.DataSource = HoldMe
        ' Defaults are applied after binding, to new and cloned alerts alike.
        HoldMe.SetDefaults()
        Text = "Edit Alert " & HoldMe.AlertName

        ' The break-time field's visibility is set once here and does not follow later changes to
        ' the multi-session setting.
        If HoldMe.AllowMutiSession = True Then
            ItemForMinMemberSessBreakTimeMinutes.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            ItemForMinMemberSessBreakTimeMinutes.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If

    End Sub

    Private Sub frmCountMeEventEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Me.ControlBox = False
        Dim Editor As New CRD.EditorBuilder
        Editor.SetService(PSDAL.Serv.PSAlertSv.Inst)
        Editor.BuildEnumLookupandSpins(Of PSDAL.OBJ.PSAlert)(LayoutControlGroup2)
    End Sub


    Private Sub BarExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub barEdit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barEdit.ItemClick
        Dim SelectMe As PSDAL.OBJ.PSAlert
        SelectMe = PsAlertBindingSource.DataSource

        If SelectMe.IsValid = True Then
            If _OldPsAlert IsNot Nothing Then
                ' Writing back onto the original lets the caller see the edits.
                SelectMe.DBCopymeToTarget(_OldPsAlert)
            End If
            PSDAL.Serv.PSAlertSv.Inst.SaveObject(SelectMe)
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        Else
            ' The dialog stays open so the input can be corrected.
            MsgBox(SelectMe)
        End If

    End Sub


End Class
