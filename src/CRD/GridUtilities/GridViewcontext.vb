Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid

Namespace GridUtilities
    ''' <summary>
    ''' Keeps toolbar buttons in step with the focused row of a grid: each button holds the row
    ''' object it acts on, and a button that needs a row is enabled only while there is one.
    ''' </summary>
    Public Class GridViewcontext(Of T As Class)
        Protected WithEvents _gv As GridView
        Protected _lstbt As New List(Of ButtonObject)

        ''' <summary>A button and the row object it acts on.</summary>
        Public Class ButtonObject
            Private ReadOnly _ctx As GridViewcontext(Of T)
            Public ReadOnly Property Button As BarButtonItem
            Public ReadOnly Property NeedsObject As Boolean
            Public ReadOnly Property IsDelete As Boolean
            Public ReadOnly Property Obj As T

            Public Sub New(ctx As GridViewcontext(Of T), bt As BarButtonItem, bneedsobject As Boolean, bisdelete As Boolean)
                _ctx = ctx
                Button = bt
                NeedsObject = bneedsobject
                IsDelete = bisdelete
            End Sub

            Public Sub SetObject(obj As T)
                _Obj = obj
                Dim bhasoverriden As Boolean
                Dim benable = _ctx.ShouldEnableorAdd(Button, obj, bhasoverriden)
                If Not bhasoverriden Then benable = Not NeedsObject OrElse obj IsNot Nothing
                Button.Enabled = benable
            End Sub
        End Class

        Public Sub New(gv As GridView)
            _gv = gv
        End Sub

        ''' <summary>
        ''' Adds a button. bneedsobject: enabled only while a row is focused. bisdelete: the button
        ''' removes the row it acts on.
        ''' </summary>
        Public Sub AddButtons(bneedsobject As Boolean, bt As BarButtonItem, Optional bisdelete As Boolean = False)
            If bt Is Nothing Then Return
            Dim bo As New ButtonObject(Me, bt, bneedsobject, bisdelete)
            _lstbt.Add(bo)
            bo.SetObject(FocusedObject())
        End Sub

        ''' <summary>
        ''' Whether bt is enabled for obj; set bhasoverriden to have the answer used instead of the
        ''' row rule.
        ''' </summary>
        Public Overridable Function ShouldEnableorAdd(bt As BarButtonItem, obj As T, ByRef bhasoverriden As Boolean) As Boolean
            Return True
        End Function

        ''' <summary>The row object of the clicked button, or Nothing.</summary>
        Public Function Getobject(e As ItemClickEventArgs) As T
            For Each bo In _lstbt
                If bo.Button Is e.Item Then Return If(bo.Obj, FocusedObject())
            Next
            Return FocusedObject()
        End Function

        Private Function FocusedObject() As T
            Return TryCast(_gv.GetRow(_gv.FocusedRowHandle), T)
        End Function

        Protected Overridable Sub _gv_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles _gv.FocusedRowChanged
            Dim obj = FocusedObject()
            For Each bo In _lstbt
                bo.SetObject(obj)
            Next
        End Sub
    End Class
End Namespace
