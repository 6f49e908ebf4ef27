' Hands strings to MarCrypt.EncryptAsByte and byte arrays to MarCrypt.DecryptasString, passing the
' configured site name from Getsn as the last argument in both directions.
Imports MivaLio.Encryption

Namespace Encryption
Public Class BaseEncrypter
    Public Shared Function EncryptAsBytes(str As String) As Byte()
        Dim serr = ""


        Return MarCrypt.EncryptAsByte(str, serr, Getsn())
    End Function

    Private Shared Function Getsn() As String
        Dim sn = Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig().SiteName
        ' An empty site name falls back to a fixed one.
        If sn = "" Then
            sn = "Test Site"
        End If
        Return sn
    End Function

    Public Shared Function DecryptasString(buff As Byte()) As String
        Dim serr = ""
        Return MarCrypt.DecryptasString(buff, serr, Getsn())

    End Function

End Class
End Namespace
