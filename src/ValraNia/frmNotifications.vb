' Shows notifications in a DevExpress grid form. On load the form creates the nested Fgh helper,
' passing itself as the IGridForm whose properties hand over the add and delete buttons, grid view
' and binding source, and then calls Load on it. The helper takes its rows from NotificationSv's
' ZGetAllWithParent and builds editors through its own eb class.
Imports CRD.GridForm
Imports CRD
Public Class frmNotifications
  Implements GridForm.IGridForm
  Private _FormgridH As FormGridH(Of DAL.OBJ.Notification)


  Private Class Fgh
    Inherits FormGridH(Of DAL.OBJ.Notification)
    Private _eb As New eb()

    Public Sub New(ByVal frm As frmNotifications)
      ' The base receives a new eb instance, so editor list lookups go through eb's GetList
      ' override.
      MyBase.New(frm, DAL.Serv.NotificationSv.Inst, New eb(), False)
    End Sub

    Private ReadOnly Property frmlb As frmNotifications
      Get
        Return _frm
      End Get
    End Property

    Protected Overrides Function GetDataSource() As System.Collections.IList
      Return DAL.Serv.NotificationSv.Inst.ZGetAllWithParent
    End Function

    Private Class eb
      Inherits EditorBuilder

      ''' <summary>
      ''' Only the AMConnection parent property gets its list from GetConnections(True); every other
      ''' property falls back to the base lookup with the same service, name object and property
      ''' name.
      ''' </summary>
      Protected Overrides Function GetList(ByVal service As CR.IGetAllerByName, ByVal iname As CR.INameObject, ByVal sproperty As String) As System.Collections.IList
        Dim ls As IList
        If sproperty = DAL.OBJ.Notification.Prop.AMConnection_Parent Then
          ls = DAL.Serv.AMConnectionSv.Inst.GetConnections(True)
        Else
          ls = MyBase.GetList(service, iname, sproperty)
        End If
        Return ls
      End Function
    End Class
  End Class

  Public ReadOnly Property DeleteButton As DevExpress.XtraBars.BarButtonItem Implements IGridForm.DeleteButton
    Get
      Return Me.barDelete
    End Get
  End Property

  Public ReadOnly Property AddButton As DevExpress.XtraBars.BarButtonItem Implements IGridForm.AddButton
    Get
      Return Me.BarAdd
    End Get
  End Property


  Public ReadOnly Property GridView As DevExpress.XtraGrid.Views.Grid.GridView Implements IGridForm.GridView
    Get
      Return Me.GridView1
    End Get
  End Property

  Public ReadOnly Property BindingSource As System.Windows.Forms.BindingSource Implements IGridForm.BindingSource
    Get
      Return Me.NotificationBindingSource
    End Get
  End Property

  Public ReadOnly Property Form As System.Windows.Forms.Form Implements IGridForm.Form
    Get
      Return Me
    End Get
  End Property


  Private Sub frmNotifications_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' The helper is built in Load, after the designer controls returned by the IGridForm
    ' properties exist, and must be created before its Load runs.
    Me._FormgridH = New Fgh(Me)
    Me._FormgridH.Load()
    ' Hiding the control box removes the title-bar buttons, so barExit's handler is the form's own
    ' close action.
    Me.ControlBox = False
  End Sub


  Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
    Me.Close()
  End Sub
End Class
