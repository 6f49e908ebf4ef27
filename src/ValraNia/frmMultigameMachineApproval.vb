' Displays approval specs in a DevExpress grid whose behaviour is delegated to a
' CRD.GridForm.FormGridH helper. The form implements IGridForm so the helper can reach the form,
' its add and delete bar buttons, its grid view and its binding source through the interface
' properties. On load, the nested Fgh subclass is built with the ApprovalSpecSv service instance,
' supplies that service's full list as its data source, and then has Load called on it.
Imports DAL.OBJ
Imports DAL.Serv
Imports DevExpress.XtraEditors.Repository

Public Class frmMultigameMachineApproval
    Implements CRD.GridForm.IGridForm

    ''' <summary>
    ''' Stays Nothing until the form's Load handler runs.
    ''' </summary>
    Private _FormgridH As CRD.GridForm.FormGridH(Of ApprovalSpec)

    Public ReadOnly Property DeleteButton As DevExpress.XtraBars.BarButtonItem Implements CRD.GridForm.IGridForm.DeleteButton
        Get
            Return Me.barDelete
        End Get
    End Property

    Public ReadOnly Property AddButton As DevExpress.XtraBars.BarButtonItem Implements CRD.GridForm.IGridForm.AddButton
        Get
            Return Me.BarAdd
        End Get
    End Property

    Public ReadOnly Property GridView As DevExpress.XtraGrid.Views.Grid.GridView Implements CRD.GridForm.IGridForm.GridView
        Get
            Return Me.GridView1
        End Get
    End Property

    Public ReadOnly Property BindingSource As System.Windows.Forms.BindingSource Implements CRD.GridForm.IGridForm.BindingSource
        Get
            Return Me.ApprovalSpecBindingSource
        End Get
    End Property

    Public ReadOnly Property Form As System.Windows.Forms.Form Implements CRD.GridForm.IGridForm.Form
        Get
            Return Me
        End Get
    End Property

    Private Class Fgh
        Inherits CRD.GridForm.FormGridH(Of ApprovalSpec)

        Public Sub New(ByVal frm As frmMultigameMachineApproval)
            ' Passes this form as the IGridForm the helper works with, together with the same
            ' service that GetDataSource reads from.
            MyBase.New(frm, ApprovalSpecSv.Inst, New eb, False)
        End Sub

        Private ReadOnly Property frmlb As frmAllEgms
            Get
                Return _frm
            End Get
        End Property

        ''' <summary>
        ''' Returns every record from the service, unfiltered.
        ''' </summary>
        Protected Overrides Function GetDataSource() As IList
            Return ApprovalSpecSv.Inst.Getall
        End Function


        Private Class eb
            Inherits CRD.EditorBuilder
            Public Sub New()

            End Sub

        End Class

    End Class

    Private Sub frmApprovalSpecs_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The helper is built here rather than in a constructor so the designer controls already
        ' exist when it reads them through the interface properties.
        _FormgridH = New Fgh(Me)
        _FormgridH.Load()
        ' With the title-bar control box hidden, the Exit bar button is the way to close the form.
        Me.ControlBox = False
    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

End Class
