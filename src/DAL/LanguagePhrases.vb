''' <summary>Captions shown on screens.</summary>
Public Class LanguagePhrases
    Public ReadOnly Property SiteNameHeader As String = "Site Name"
End Class
