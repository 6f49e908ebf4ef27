' Stand-in for the AESThenHMAC helper that MivaLio.Encryption.MarCrypt calls: written here from its
' callers. A message is encrypted with AES-256-CBC under a random IV and authenticated with
' HMAC-SHA256; the text form is Base64 of payload + IV + cipher text + tag.
Imports System.Security.Cryptography

Public Class AESThenHMAC
    Private Const TagLen As Integer = 32
    Private Const IvLen As Integer = 16

    Public Shared Function SimpleEncrypt(secretMessage As String, cryptKey As Byte(), authKey As Byte(), ByRef serr As String, Optional nonSecretPayload As Byte() = Nothing) As String
        serr = ""
        Try
            Dim payload = If(nonSecretPayload, New Byte() {})
            Dim cipher As Byte()
            Dim iv As Byte()
            Using aes As Aes = Aes.Create()
                ' The key length is not checked here, so a 16- or 24-byte key quietly gives
                ' AES-128 or AES-192, and the exception it raises for a bad key ends up in serr;
                ' the public AESThenHMAC throws ArgumentException for any key that is not 32
                ' bytes.
                aes.Key = cryptKey
                aes.GenerateIV()
                iv = aes.IV
                Using enc = aes.CreateEncryptor()
                    Dim plain = Text.Encoding.UTF8.GetBytes(secretMessage)
                    cipher = enc.TransformFinalBlock(plain, 0, plain.Length)
                End Using
            End Using
            Dim body = payload.Concat(iv).Concat(cipher).ToArray()
            Using hmac As New HMACSHA256(authKey)
                Return Convert.ToBase64String(body.Concat(hmac.ComputeHash(body)).ToArray())
            End Using
        Catch ex As Exception
            serr = ex.Message
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing, with serr set, when the text is not well formed or its tag does not match.
    ''' </summary>
    Public Shared Function SimpleDecrypt(encryptedMessage As String, cryptKey As Byte(), authKey As Byte(), ByRef serr As String, Optional nonSecretPayloadLength As Integer = 0) As String
        serr = ""
        Try
            Dim all = Convert.FromBase64String(encryptedMessage)
            If all.Length < nonSecretPayloadLength + IvLen + TagLen Then
                serr = "encrypted message too short"
                Return Nothing
            End If
            Dim body = all.Take(all.Length - TagLen).ToArray()
            Dim tag = all.Skip(all.Length - TagLen).ToArray()
            Using hmac As New HMACSHA256(authKey)
                Dim expected = hmac.ComputeHash(body)
                Dim diff = 0
                For i = 0 To TagLen - 1
                    diff = diff Or (expected(i) Xor tag(i))
                Next
                If diff <> 0 Then
                    serr = "encrypted message failed authentication"
                    Return Nothing
                End If
            End Using
            Using aes As Aes = Aes.Create()
                aes.Key = cryptKey
                aes.IV = body.Skip(nonSecretPayloadLength).Take(IvLen).ToArray()
                Dim cipher = body.Skip(nonSecretPayloadLength + IvLen).ToArray()
                Using dec = aes.CreateDecryptor()
                    Return Text.Encoding.UTF8.GetString(dec.TransformFinalBlock(cipher, 0, cipher.Length))
                End Using
            End Using
        Catch ex As Exception
            serr = ex.Message
            Return Nothing
        End Try
    End Function
End Class
