' Dialog for creating or editing an alert. The constructor binds either a new alert or the
' DBCloneMe result of the one passed in, load builds lookup and spin editors over the layout
' group, and the edit button validates, hands changes back to the original when there is one, and
' saves.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid


Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Controls

Public Class frmFundsOutAlert

    ''' <summary>
    ''' Alert passed by the caller; Nothing means create mode, and in that case nothing is copied
    ''' back on save.
    ''' </summary>
    Private _OldPsAlert As PSDAL.OBJ.PSAlert

    Sub New(PsAlert As PSDAL.OBJ.PSAlert)

        ' This call is required by the designer.
        InitializeComponent()
        _OldPsAlert = PsAlert

        Dim localPsAlert As PSDAL.OBJ.PSAlert
        If PsAlert Is Nothing Then
            localPsAlert = New PSDAL.OBJ.PSAlert()
            Me.PsAlertBindingSource.DataSource = localPsAlert

        Else

            localPsAlert = PsAlert.DBCloneMe
        End If
        Me.PsAlertBindingSource.DataSource = localPsAlert
        localPsAlert.SetDefaults()

        Me.Text = "Edit Alert " & localPsAlert.AlertName

    End Sub

    Private Sub frmCountMeEventEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The window's close box is hidden, so the toolbar buttons set the dialog result.
        Me.ControlBox = False

        Dim builder As New CRD.EditorBuilder()
        builder.SetService(PSDAL.Serv.PSAlertSv.Inst)
        builder.BuildEnumLookupandSpins(Of PSDAL.OBJ.PSAlert)(Me.LayoutControlGroup2)

    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarExit.ItemClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub barEdit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barEdit.ItemClick
        Dim obj As PSDAL.OBJ.PSAlert
        obj = DirectCast(Me.PsAlertBindingSource.DataSource, PSDAL.OBJ.PSAlert)
        ' An invalid alert is neither saved nor closed; the dialog stays open after the message.
        If (obj.IsValid) Then
            If _OldPsAlert IsNot Nothing Then
                ' The original is the target of DBCopymeToTarget, but the bound object is what
                ' gets saved.
                obj.DBCopymeToTarget(_OldPsAlert)
            End If
            PSDAL.Serv.PSAlertSv.Inst.SaveObject(obj)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MsgBox(obj)

        End If

    End Sub


End Class
