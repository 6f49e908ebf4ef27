Namespace Reg
    ''' <summary>
    ''' Settings kept under HKLM\RegPath, read and written one value at a time. Encrypted values use
    ''' the non-site key, as RegLm does.
    ''' </summary>
    Public MustInherit Class RegAccessLocalMachine
        Inherits RegAccesslm

        Protected Overrides Function GetEncryptedBytes(value As String) As Byte()
            Return New Encryption.NonSiteencrypter().EncryptAsBytes(value)
        End Function

        ''' <summary>
        ''' A value may be stored as binary or as a string; a missing one gives "".
        ''' </summary>
        Protected Overrides Function DecryptFromReg(KeyName As String) As String
            Dim val = ReadFromReg(KeyName)
            If val Is Nothing Then Return ""
            Dim sit As New Encryption.NonSiteencrypter
            If TypeOf val Is Byte() Then Return sit.DecryptBytestoString(CType(val, Byte()))
            Return sit.DecryptStringtoString(val.ToString)
        End Function
    End Class
End Namespace
