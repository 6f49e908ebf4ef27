''' <summary>
''' Edits a connection in a form bound to the result of DBCloneMe, keeping the passed object for the
''' save step. The constructor also fills the splitter and enum lookups, Exit closes with Cancel,
''' and Save passes the original to DBCopymeToTarget, then saves the bound object and closes with
''' OK.
''' </summary>
Public Class frmInputConnectionEdit
	Private _AMConnectionOld As DAL.OBJ.AMConnection

	Public Sub New(ByVal AMConnection As DAL.OBJ.AMConnection)

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.

		Me.Text = "Edit " & AMConnection.AMName
		_AMConnectionOld = AMConnection
		Dim AMConnectionClone As SQLLib.SqlObject = AMConnection.DBCloneMe
		AMConnectionBindingSource.DataSource = AMConnectionClone
		Dim SplitterSetUper As New CRD.Redesign.EditForm.Solo.SQLObjectLookupBuilderLookUpEdit(Splitter_ParentLookUpEdit)
		SplitterSetUper.CreateDatasource(Of DAL.OBJ.Splitter)(DAL.Serv.SplitterSv.Inst)

		Dim sLookUpBuilder As New CRD.Redesign.EditForm.Solo.SoloEnumLookupBuilder(Me.SocketTypeLookUpEdit)
		sLookUpBuilder.UpdateLookup(Of NMPApp.SocketTypes)(Nothing)

		Dim NotifyTypeBuilder As New CRD.Redesign.EditForm.Solo.SoloEnumLookupBuilder(Me.DefaultNotifyTypeLookUpEdit)
		NotifyTypeBuilder.UpdateLookup(Of NMPApp.NotifyTypes)(Nothing)

	End Sub

	Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
		' Cancel lets the caller tell an exit from a save, which returns OK.
		Me.DialogResult = DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub barSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSave.ItemClick
		' TryCast gives Nothing if the data source is not an AMConnection; then, as when IsValid
		' is false, nothing is saved and the form stays open.
		Dim ConnectionClone As DAL.OBJ.AMConnection = TryCast(Me.AMConnectionBindingSource.DataSource, DAL.OBJ.AMConnection)
		If ConnectionClone IsNot Nothing AndAlso ConnectionClone.IsValid Then
			ConnectionClone.DBCopymeToTarget(_AMConnectionOld)
			DAL.Serv.AMConnectionSv.Inst.SaveObject(ConnectionClone)
			Me.DialogResult = DialogResult.OK
			Me.Close()
		End If
	End Sub

End Class
