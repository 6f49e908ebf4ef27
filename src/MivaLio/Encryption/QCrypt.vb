Namespace Encryption
Public Class QCrypt
    Private _key As String
    Sub New()
        _key = "QCRYPT_KEY_PLACEHOLDER"
    End Sub
    ''' <summary>
    ''' Leaves MarCrypt's optional cryptkey empty, so the default-key branch runs; _key is bound to
    ''' the ByRef error parameter.
    ''' </summary>
    Public Function Encrypt(str As String) As Byte()
        Return MarCrypt.EncryptAsByte(str, _key)
    End Function
    Public Function Decrypt(buff() As Byte) As String
        Return MarCrypt.DecryptasString(buff, _key)
    End Function
End Class
End Namespace
