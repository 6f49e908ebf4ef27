Namespace Global.CR.Encryption

''' <summary>
''' The launcher's name for the encryption of the SQL password in HKLM\SOFTWARE\ValraNia\DataBase:
''' the same work as MivaLio.Encryption.NonSiteencrypter, through which NMPApp.AmRegistry.DataBaseSettings
''' reads and writes that value, so a password saved by either is read by the other. It stands here,
''' beside the class it hands on to, because CR cannot reference MivaLio.
''' </summary>
Public Class BasicEncryter
    Inherits MivaLio.Encryption.NonSiteencrypter

    Public Function Encrypt(ByVal text As String) As String
        Return EncryptAsString(text)
    End Function

    Public Function Decrypt(ByVal encrypted As String) As String
        Return DecryptStringtoString(encrypted)
    End Function

End Class

End Namespace
