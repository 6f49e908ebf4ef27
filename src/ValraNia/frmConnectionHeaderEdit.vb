''' <summary>
''' Loads the header for a given connection, or starts a new one, binds it to the form, and saves it
''' when the save button is pressed.
''' </summary>
Public Class frmConnectionHeaderEdit
    Public Sub New(ByVal con As DAL.OBJ.AMConnection)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Dim head As DAL.OBJ.AMConHeader


        head = DAL.Serv.AMConHeaderSv.Inst.Getonewithparent(con)
        ' No header exists yet for this connection, so a blank one is created.
        If head Is Nothing Then
            head = New DAL.OBJ.AMConHeader
        End If
        ' Set in both cases, so that a new header is linked to its connection before it is saved.
        head.AMConnection_Parent = con

        Me.AMConHeaderBindingSource.DataSource = head

        ' Fills the site lookup from the site service, so the header's parent site can be picked.
        Call New CRD.Redesign.EditForm.Solo.SQLObjectLookupBuilderLookUpEdit(Me.Site_ParentLookup).CreateDatasource(Of DAL.OBJ.Site)(DAL.Serv.Sitesv.Inst)

    End Sub


    Private Sub barExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub BarSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarSave.ItemClick
        Dim head As DAL.OBJ.AMConHeader
        head = TryCast(Me.AMConHeaderBindingSource.DataSource, DAL.OBJ.AMConHeader)
        If head IsNot Nothing Then
            head.SaveMe()
        End If

        ' OK is returned after any save click, while the exit button closes without setting a
        ' result.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
