Namespace MachinesHistory
    Partial Public Class frmhistoryBuilder
        ''' <summary>A screen that shows machine history rows.</summary>
        Public Interface IFormAccessor
            ReadOnly Property GDList As List(Of LorbeZo.ReportObjects.WGD)
        End Interface

        ''' <summary>
        ''' A history screen opened from another one, which Back to Top returns along (ReturnParent).
        ''' </summary>
        Public Interface IFormReturner
            Inherits IFormAccessor
            ReadOnly Property Frm As Form
            Property ReturnParent As IFormReturner
            ReadOnly Property ToggleSortOrderButton As DevExpress.XtraBars.BarButtonItem
        End Interface
    End Class
End Namespace
