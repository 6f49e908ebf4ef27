''' <summary>
''' Caches the full site list in a shared field on first use, then reports whether more than one
''' site exists and, if so, the configured site name.
''' </summary>
Public Class SiteDataHoder
    Private Shared _siteList As List(Of OBJ.Site)


    Private Shared Sub init()
        ' Loads only while the field is still Nothing; later reads reuse the cached list.
        If _siteList Is Nothing Then _siteList = Serv.Sitesv.Inst.Getall()

    End Sub

    Public Shared ReadOnly Property HasMoreThanOnesite As Boolean
        Get
            init()

            Return _siteList.Count > 1
        End Get
    End Property

    Public Shared ReadOnly Property GetSiteEncrytionName As String
        Get
            init()
            Dim siteName As String
            If _siteList.Count > 1 Then
                siteName = Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig().SiteName
            ElseIf _siteList.Count = 1 Then

            End If
            Return siteName
        End Get
    End Property
End Class
