Namespace ObjectOverrides
    ''' <summary>
    ''' The row type the alert reports are laid out for: an alert snapshot (PSAlertDataDir).
    ''' </summary>
    Public Class PSADD
        Inherits PSDAL.OBJ.PSAlertDataDir
    End Class
End Namespace
