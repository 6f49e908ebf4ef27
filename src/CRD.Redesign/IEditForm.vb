''' <summary>
''' An add/edit dialog as EditFormBuilder drives it: the form, its save and exit buttons, the
''' layout group holding the editors and the binding source they are bound to.
''' </summary>
Public Interface IEditForm
    ReadOnly Property Frm As Form
    ReadOnly Property SaveBar As DevExpress.XtraBars.BarButtonItem
    ReadOnly Property ExitBar As DevExpress.XtraBars.BarButtonItem
    ReadOnly Property ControlGroup As DevExpress.XtraLayout.LayoutControlGroup
    ReadOnly Property BindingSource As BindingSource
End Interface
