''' <summary>
''' Shows and edits, in a grid, the import columns of one import spec, leaving loading, adding and
''' deleting to a shared grid helper. The constructor keeps the spec. On Load, a nested helper is
''' built with this form as its IGridForm, and it reaches the buttons, grid view and binding source
''' through the interface properties. The helper fetches rows for the kept spec and makes it the
''' parent of each new row.
''' </summary>
Public Class frmImportColumns
    Implements CRD.GridForm.IGridForm
    Private _FormgridH As CRD.GridForm.FormGridH(Of DAL.OBJ.ImportCol)
    Dim _spec As DAL.OBJ.ImportSpec
    Public Sub New(spec As DAL.OBJ.ImportSpec)
        InitializeComponent()
        _spec = spec
        ' The column-type column's bound field name is taken from the spec, so which property it
        ' shows depends on the spec passed in.
        colColType.FieldName = _spec.ImportColumTypeName
    End Sub

    Public ReadOnly Property DeleteButton As DevExpress.XtraBars.BarButtonItem Implements CRD.GridForm.IGridForm.DeleteButton
        Get
            Return barDelete
        End Get
    End Property

    Public ReadOnly Property AddButton As DevExpress.XtraBars.BarButtonItem Implements CRD.GridForm.IGridForm.AddButton
        Get
            Return BarAdd
        End Get
    End Property

    Public ReadOnly Property GridView As DevExpress.XtraGrid.Views.Grid.GridView Implements CRD.GridForm.IGridForm.GridView
        Get
            Return GridView1
        End Get
    End Property

    Public ReadOnly Property BindingSource As BindingSource Implements CRD.GridForm.IGridForm.BindingSource
        Get
            Return ImportColBindingSource
        End Get
    End Property

    Public ReadOnly Property Form As Form Implements CRD.GridForm.IGridForm.Form
        Get
            Return Me
        End Get
    End Property

    Private Sub frmImportCols_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The helper reads this form's controls through the IGridForm properties above.
        _FormgridH = New Fgh(Me)
        _FormgridH.Load()
        ' With the control box hidden, the exit bar button closes the form.
        Me.ControlBox = False

    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub barcheckFile_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barcheckFile.ItemClick

    End Sub

    Private Class Fgh
        Inherits CRD.GridForm.FormGridH(Of DAL.OBJ.ImportCol)
        Public Sub New(frm As frmImportColumns)
            MyBase.New(frm, DAL.Serv.ImportColSv.Inst, New eb, False)
        End Sub
        Private ReadOnly Property frmlb As frmImportColumns
            Get
                Return _frm
            End Get
        End Property
        Protected Overrides Function GetDataSource() As IList
            ' Only the columns of the form's spec are loaded as rows.
            Return DAL.Serv.ImportColSv.Inst.GetFromSpec(frmlb._spec)
        End Function
        Protected Overrides Sub OnAddnew(obj As DAL.OBJ.ImportCol)
            ' Each new column is linked to the form's spec before the base add runs.
            obj.ImportSpec_Parent = frmlb._spec
            MyBase.OnAddnew(obj)
        End Sub
        Private Class eb
            Inherits CRD.EditorBuilder
        End Class
    End Class

End Class
