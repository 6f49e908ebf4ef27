''' <summary>
''' Shows every Splitter record in a grid and lets the user add or edit one. On load it creates the
''' nested Fgh helper, which gets its rows from SplitterSv and works through the buttons, grid view
''' and binding source this form exposes via IGridForm. Both adding and editing open
''' frmSpliitterEdit as a modal dialog: adding passes Nothing, editing passes the focused record.
''' The grid refreshes only when the dialog returns OK.
''' </summary>
Public Class frmSplitters
    Implements CRD.GridForm.IGridForm

    Private _FormgridH As CRD.GridForm.FormGridH(Of DAL.OBJ.Splitter)

    Private Class Fgh : Inherits CRD.GridForm.FormGridH(Of DAL.OBJ.Splitter)

        Public Sub New(frm As frmSplitters)
            MyBase.New(frm, DAL.Serv.SplitterSv.Inst,
                       New eb(), False)
        End Sub

        Private ReadOnly Property frmlb As frmSplitters
            Get
                ' _frm comes from the base class, so it is cast back to the concrete form to reach
                ' barEdit.
                Return CType(_frm, frmSplitters)
            End Get
        End Property

        Protected Overrides Function GetDataSource() As IList
            Return DAL.Serv.SplitterSv.Inst.Getall
        End Function

        Protected Overrides Sub OnCaptionsSet(obj As DAL.OBJ.Splitter, name As String)
            MyBase.OnCaptionsSet(obj, name)
            ' With no focused object the edit caption keeps its previous text.
            If obj IsNot Nothing Then
                frmlb.barEdit.Caption = "Edit " & obj.SplitName
            End If
        End Sub

        Private Class eb : Inherits CRD.EditorBuilder

        End Class
        ''' <summary>
        ''' Overrides the base add action so that new records are entered through the same editor,
        ''' opened with Nothing.
        ''' </summary>
        Protected Overrides Sub AddButton_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
            Dim frmE As frmSpliitterEdit = New frmSpliitterEdit(Nothing)
            If frmE.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                SetDataSourceRefresh()
            End If
        End Sub

    End Class

    Private Sub frmSplitters_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' _FormgridH stays Nothing until the form loads, so the edit handler depends on this
        ' running first.
        _FormgridH = New Fgh(Me)
        _FormgridH.Load()
        Me.ControlBox = False
    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub barEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barEdit.ItemClick
        ' The result is Nothing when no record is focused, and then no editor opens.
        Dim lb As DAL.OBJ.Splitter = _FormgridH.GetfocusObject(-1)
        If lb IsNot Nothing Then
            Dim frmE As frmSpliitterEdit = New frmSpliitterEdit(lb)
            If frmE.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                _FormgridH.SetDataSourceRefresh()
            End If

        End If
    End Sub


    ''' <summary>
    ''' These properties give the base grid helper access to this form's designer controls.
    ''' </summary>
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
            Return GridView1
        End Get
    End Property

    Public ReadOnly Property BindingSource As BindingSource Implements CRD.GridForm.IGridForm.BindingSource
        Get
            Return SplitterBindingSource
        End Get
    End Property

    Public ReadOnly Property Form As Form Implements CRD.GridForm.IGridForm.Form
        Get
            Return Me
        End Get
    End Property
End Class
