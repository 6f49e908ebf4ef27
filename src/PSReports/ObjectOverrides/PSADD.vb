Namespace ObjectOverrides
    ''' <summary>
    ''' An alert snapshot (PSAlertDataDir) as the alert reports show it: the site comes from the
    ''' alert's machine when no site object is attached.
    ''' </summary>
    Public Class PSADD
        Inherits PSDAL.OBJ.PSAlertDataDir

        Public Overrides ReadOnly Property SiteName As String
            Get
                If Site_Parent Is Nothing AndAlso EGM IsNot Nothing Then Return EGM.SiteName
                Return MyBase.SiteName
            End Get
        End Property
    End Class
End Namespace
