Imports System.Security.Cryptography
Imports System.Text

Namespace Encryption

''' <summary>
''' Reversible encryption of a short text, such as the SQL password kept in the registry:
''' AES with a fresh IV in front of the cipher text, given back as Base64 so that it can be
''' stored as a string or as ASCII bytes.
''' </summary>
Public Class BasicEncryter

    Private Const Passphrase As String = "CR.Encryption.BasicEncryter"
    Private Shared ReadOnly Salt As Byte() = Encoding.ASCII.GetBytes("CodeRepository")

    Private Shared Function NewAes() As Aes
        Dim aes As Aes = Aes.Create()
        Using derive As New Rfc2898DeriveBytes(Passphrase, Salt, 1000)
            aes.Key = derive.GetBytes(32)
        End Using
        Return aes
    End Function

    Public Function Encrypt(ByVal text As String) As String
        Using aes As Aes = NewAes()
            aes.GenerateIV()
            Dim plain As Byte() = Encoding.UTF8.GetBytes(If(text, ""))
            Using enc As ICryptoTransform = aes.CreateEncryptor()
                Dim cipher As Byte() = enc.TransformFinalBlock(plain, 0, plain.Length)
                Return Convert.ToBase64String(aes.IV.Concat(cipher).ToArray())
            End Using
        End Using
    End Function

    ''' <summary>Throws when the text is not something Encrypt gave.</summary>
    Public Function Decrypt(ByVal encrypted As String) As String
        Dim all As Byte() = Convert.FromBase64String(encrypted.Trim())
        Using aes As Aes = NewAes()
            If all.Length <= aes.BlockSize \ 8 Then Throw New CryptographicException("the encrypted text is too short")
            aes.IV = all.Take(aes.BlockSize \ 8).ToArray()
            Using dec As ICryptoTransform = aes.CreateDecryptor()
                Dim plain As Byte() = dec.TransformFinalBlock(all, aes.IV.Length, all.Length - aes.IV.Length)
                Return Encoding.UTF8.GetString(plain)
            End Using
        End Using
    End Function

End Class

End Namespace
