' The designer's control fields, which the designer file lacks (one per
' control that InitializeComponent creates).
Partial Class rptILGA3
    Private components As System.ComponentModel.IContainer
End Class
