Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports CRD.GridUtilities

Namespace GridForm
    ''' <summary>
    ''' What a list screen hands to FormGridH: its grid, the binding source behind it and its Add
    ''' and Delete buttons.
    ''' </summary>
    Public Interface IGridForm
        ReadOnly Property DeleteButton As BarButtonItem
        ReadOnly Property AddButton As BarButtonItem
        ReadOnly Property GridView As GridView
        ReadOnly Property BindingSource As BindingSource
        ReadOnly Property Form As Form
    End Interface

    ''' <summary>
    ''' Runs a list screen of T objects kept by a service: loads the rows, adds a new object, saves
    ''' a row when a cell is changed and the row passes the rules its class declares, and deletes
    ''' the focused row when the service allows it.
    ''' </summary>
    Public MustInherit Class FormGridH(Of T As {Class, New})
        Protected _frm As IGridForm
        ''' <summary>The object's SQL service (SaveObject, AllowDelete, Delete).</summary>
        Protected _service As Object
        Protected _eb As EditorBuilder
        Private ReadOnly _askBeforeDelete As Boolean
        Private WithEvents _gv As GridView
        Private WithEvents _add As BarButtonItem
        Private WithEvents _delete As BarButtonItem

        Public Sub New(frm As IGridForm, service As Object, eb As EditorBuilder, Optional askBeforeDelete As Boolean = False)
            _frm = frm
            _service = service
            _eb = eb
            _askBeforeDelete = askBeforeDelete
            If _eb IsNot Nothing Then _eb.SetService(service)
            CT = New GridViewcontext(Of T)(frm.GridView)
        End Sub

        ''' <summary>The buttons that act on the focused row.</summary>
        Public ReadOnly Property CT As GridViewcontext(Of T)

        Public ReadOnly Property ObjectList As List(Of T)
            Get
                Dim l As New List(Of T)
                Dim ds = TryCast(_frm.BindingSource.DataSource, IEnumerable)
                If ds IsNot Nothing Then l.AddRange(ds.OfType(Of T))
                Return l
            End Get
        End Property

        Protected MustOverride Function GetDataSource() As IList

        Public Sub Load()
            _gv = _frm.GridView
            _add = _frm.AddButton
            _delete = _frm.DeleteButton
            If _eb IsNot Nothing Then _eb.BuildGridLookups(Of T)(_gv)
            SetDataSourceRefresh()
        End Sub

        Public Sub SetDataSourceRefresh()
            Dim handle = _frm.GridView.FocusedRowHandle
            _frm.BindingSource.DataSource = GetDataSource()
            _frm.GridView.RefreshData()
            If handle >= 0 AndAlso handle < _frm.GridView.DataRowCount Then _frm.GridView.FocusedRowHandle = handle
            SetFocusData(-1)
        End Sub

        ''' <summary>The object of the given row, or of the focused row for -1; Nothing on no row.</summary>
        Public Function GetfocusObject(Optional rowindex As Integer = -1) As T
            If rowindex = -1 Then rowindex = _frm.GridView.FocusedRowHandle
            Return TryCast(_frm.GridView.GetRow(rowindex), T)
        End Function

        Public Sub SaveFocusObject()
            Dim obj = GetfocusObject(-1)
            If obj IsNot Nothing Then _service.SaveObject(obj)
        End Sub

        Protected Overridable Sub SetFocusData(Optional rowindex As Integer = -1)
            Dim obj = GetfocusObject(rowindex)
            OnLoadOrFocusChange(obj)
            Dim nobj = TryCast(obj, CR.INameObject)
            OnCaptionsSet(obj, If(nobj Is Nothing, "", nobj.Name))
        End Sub

        Protected Overridable Sub OnLoadOrFocusChange(obj As T)
            If _frm.DeleteButton IsNot Nothing Then _frm.DeleteButton.Enabled = obj IsNot Nothing
        End Sub

        Protected Overridable Sub OnCaptionsSet(obj As T, name As String)
            If _frm.DeleteButton IsNot Nothing Then _frm.DeleteButton.Caption = "Delete " & name
        End Sub

        Protected Overridable Function CreateNew() As T
            Return New T
        End Function

        ''' <summary>
        ''' Shows the new object in the list, saved when it passes the rules its class declares; else
        ''' it is saved by the first edit that makes it pass (OnValueChangedSave).
        ''' </summary>
        Protected Overridable Sub OnAddnew(obj As T)
            Dim valid = RuleErrors(obj) = ""
            If valid Then _service.SaveObject(obj)
            SetDataSourceRefresh()
            If Not valid Then
                _frm.BindingSource.Add(obj)
                _frm.GridView.RefreshData()
            End If
            Dim i = _frm.GridView.DataRowCount - 1
            For r = 0 To _frm.GridView.DataRowCount - 1
                If _frm.GridView.GetRow(r) Is obj Then i = r
            Next
            If i >= 0 Then _frm.GridView.FocusedRowHandle = i
            SetFocusData(-1)
        End Sub

        ''' <summary>Saves the object when it passes the rules its class declares, else shows their messages.</summary>
        Protected Overridable Sub OnValueChangedSave(obj As T)
            Dim msg = RuleErrors(obj)
            If msg <> "" Then
                MsgBox(msg, MsgBoxStyle.Exclamation)
                Return
            End If
            _service.SaveObject(obj)
        End Sub

        Private Shared Function RuleErrors(obj As T) As String
            Dim so = TryCast(obj, SQLLib.SqlObject)
            Return If(so Is Nothing, "", so.Error)
        End Function

        Public Overridable Function AllowDelete(obj As T) As CR.NMAllowDelete
            Return CType(_service.AllowDelete(obj), CR.NMAllowDelete)
        End Function

        Protected Overridable Sub AddButton_ItemClick(sender As Object, e As ItemClickEventArgs)
            OnAddnew(CreateNew())
        End Sub

        Protected Overridable Sub DeleteButton_ItemClick(sender As Object, e As ItemClickEventArgs)
            Dim obj = GetfocusObject(-1)
            If obj Is Nothing Then Return
            Dim ad = AllowDelete(obj)
            If Not ad.CanDelete Then
                MsgBox(ad.Reason, MsgBoxStyle.Exclamation)
                Return
            End If
            If _askBeforeDelete AndAlso MsgBox("Delete " & If(TryCast(obj, CR.INameObject)?.Name, "this row") & "?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Return
            _service.Delete(obj)
            SetDataSourceRefresh()
        End Sub

        Protected Overridable Sub GridView1_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs)
            Dim obj = GetfocusObject(e.RowHandle)
            If obj IsNot Nothing Then OnValueChangedSave(obj)
        End Sub

        Private Sub _gv_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles _gv.CellValueChanged
            GridView1_CellValueChanged(sender, e)
        End Sub

        Private Sub _gv_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles _gv.FocusedRowChanged
            SetFocusData(-1)
        End Sub

        Private Sub _add_ItemClick(sender As Object, e As ItemClickEventArgs) Handles _add.ItemClick
            AddButton_ItemClick(sender, e)
        End Sub

        Private Sub _delete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles _delete.ItemClick
            DeleteButton_ItemClick(sender, e)
        End Sub
    End Class

    ''' <summary>
    ''' FormGridH whose rows are shown as TPres, a class of the screen's own that extends T.
    ''' </summary>
    Public MustInherit Class FormGridHEx(Of T As {Class, New}, TPres As {T, New})
        Inherits FormGridH(Of T)

        Public Sub New(frm As IGridForm, service As Object, eb As EditorBuilder)
            MyBase.New(frm, service, eb)
        End Sub

        Protected Overrides Function CreateNew() As T
            Return New TPres
        End Function
    End Class
End Namespace
