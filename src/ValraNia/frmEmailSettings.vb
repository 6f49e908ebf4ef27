' Edits the single stored EmailSetting, loading it when the form is built and binding it through
' EmailSettingBindingSource. On load, an editor builder tied to the same service fills
' LayoutControlGroup2. Save commits pending edits, validates, stores and closes with OK. Test
' sends a message to the address typed in the bar, using the current unsaved values.
Imports CR
Imports CRD
Imports DevExpress.XtraBars
Imports System.Windows.Forms
Imports DAL.Serv
Imports DAL.OBJ
Imports SQLLib
Imports CyroRo.Emails

Public Class frmEmailSettings

	Public Sub New()
		MyBase.New()
		InitializeComponent()
		' GetOne may return Nothing when no setting is stored, so a new one is bound and the form
		' always has a data source.
		Dim Dc As EmailSetting = EmailSettingSv.Inst.GetOne()
		If Dc Is Nothing Then
			Dc = New EmailSetting
		End If

		EmailSettingBindingSource.DataSource = Dc

	End Sub 'New

	Private Sub frmCountMeEventEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
		Me.ControlBox = False 'Dose not work on Control of winform docking
		Dim Builder As New EditorBuilder

		Builder.SetService(EmailSettingSv.Inst)
		Builder.BuildEnumLookupandSpins(Of EmailSetting)(LayoutControlGroup2)


	End Sub

	Private Sub BarExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub barSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSave.ItemClick
		' EndEdit pushes the value still in an active editor into the bound object, otherwise the
		' last change would be missed.
		EmailSettingBindingSource.EndEdit()
		Dim setting As EmailSetting = CType(EmailSettingBindingSource.DataSource, EmailSetting)
		If setting.IsValid Then
			EmailSettingSv.Inst.SaveObject(setting)
			Me.DialogResult = Windows.Forms.DialogResult.OK
			Me.Close()
		Else
			MsgBox(setting)
		End If
	End Sub

	Private Sub barTestEmail_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barTestEmail.ItemClick
		EmailSettingBindingSource.EndEdit()
		Dim ES As EmailSetting = CType(EmailSettingBindingSource.DataSource, EmailSetting)
		Dim Err As String = ""
		' Settings are set on the shared creator first, so the test uses what is on screen, not
		' what was saved.
		AnEmailCreator.Inst.SetSettings(ES)
		If AnEmailCreator.Inst.SendTest("Test Site", CStr(BarMailAddress.EditValue), Err, "") Then
			MsgBox("Message sent OK")
		Else
			' A failed send with an empty error text shows no message.
			If Err <> "" Then
				MsgBox(Err)
			End If
		End If
	End Sub

	Private Sub BarExit_ItemClick_1(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
		Me.Close()
	End Sub
End Class
