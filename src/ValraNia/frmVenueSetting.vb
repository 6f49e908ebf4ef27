''' <summary>
''' Edits the venue setting loaded into a binding source at construction, with the window's control
''' box hidden so it closes only through Save, which stores the current record first, or Exit.
''' </summary>
Public Class frmVenueSetting
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        VenueSettingBindingSource.DataSource = DAL.OBJ.VenueSetting.DB.GetVenuesetting(Of DAL.OBJ.VenueSetting)()
    End Sub


    Private Sub frmVenueSetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ControlBox = False
    End Sub

    Private Sub barSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSave.ItemClick
        ' SaveMe runs on the record the binding source currently holds, before the form closes.
        TryCast(VenueSettingBindingSource.Current, DAL.OBJ.VenueSetting).SaveMe()
        Me.Close()
    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub
End Class
