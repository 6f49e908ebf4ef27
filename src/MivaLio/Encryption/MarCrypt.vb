Namespace Encryption
Public Class MarCrypt
    ''' <summary>
    ''' Wraps one shared Random instance, so NextBytes, GetBuff and GetBuff256 all draw from the
    ''' same sequence.
    ''' </summary>
    Public Class RandomGenerator
        Public Shared rand As New Random

        Public Shared Sub NextBytes(ByVal buff() As Byte)
            rand.NextBytes(buff)
        End Sub

        Public Sub seed()
            rand.Next(0, 127)
        End Sub

    End Class

    Private Shared _sbuff() As Byte
    ''' <summary>
    ''' Index in the 256-byte buffer where EncryptAsByte stores the payload length and
    ''' DecryptasString reads it back. Both scatter loops skip this index, so no payload character
    ''' lands on it.
    ''' </summary>
    Private Shared LENPOS As Byte = 192
    ''' <summary>
    ''' Fixed index order used to scatter and gather payload characters. EncryptAsByte and
    ''' DecryptasString must walk it identically, so editing it makes earlier buffers unreadable.
    ''' </summary>
    Public Shared Function getRand256Bytes() As Byte()
        Return {36, 20, 245, 71, 117, 202, 212, 155, 169, 30, 127, 98, 164, 106, 147, 69, 247, 165, 3, _
            122, 10, 237, 0, 51, 186, 195, 75, 163, 214, 190, 157, 78, 84, 150, 136, 22, 254, 166, 74, 76, 233, _
            199, 53, 1, 196, 14, 229, 17, 234, 90, 151, 191, 198, 239, 152, 148, 101, 246, 135, 86, 100, 4, 217, _
            181, 230, 42, 13, 133, 194, 187, 189, 44, 173, 179, 244, 223, 255, 142, 38, 114, 124, 73, 184, 131, _
            209, 61, 93, 183, 128, 177, 149, 172, 220, 67, 103, 66, 2, 200, 96, 242, 92, 107, 45, 60, 83, 231, _
            159, 115, 31, 77, 249, 9, 188, 11, 6, 81, 203, 59, 153, 180, 178, 7, 35, 132, 238, 52, 216, 240, _
            24, 21, 58, 206, 174, 129, 85, 219, 160, 243, 154, 79, 201, 141, 99, 121, 33, 87, 102, 168, 18, _
            205, 23, 105, 37, 123, 62, 218, 113, 32, 126, 41, 95, 26, 50, 248, 192, 108, 48, 140, 109, 94, 227, _
            156, 112, 138, 72, 253, 104, 49, 137, 55, 241, 193, 120, 39, 228, 28, 185, 125, 97, 252, 56, 119, _
            158, 88, 250, 143, 211, 57, 226, 5, 19, 251, 89, 221, 8, 27, 139, 16, 68, 134, 207, 29, 43, 204, _
            161, 144, 46, 91, 210, 162, 25, 111, 167, 222, 232, 176, 146, 70, 236, 208, 235, 47, 215, 171, 82, _
            63, 175, 80, 225, 15, 213, 197, 116, 12, 182, 65, 118, 145, 54, 64, 34, 130, 224, 40, 110, 170}

    End Function
    Public Shared Function get256Bytes2() As Byte()
        Return {0, 142, 80, 25, 69, 30, 110, 26, 189, 85, 255, 168, 167, 9, 205, 45, 94, 120, 112, 251, 78, 38, 118, 109, 63, 157, 192, 126, 83, 186, 217, 92, 239, 185, 70, 250, 16, 90, 136, 154, 169, 82, 21, _
                114, 252, 131, 233, 4, 48, 2, 242, 207, 176, 47, 27, 32, 148, 128, 237, 172, 221, 116, 11, 211, 234, 3, 147, 158, 219, 195, 236, 86, 129, 208, 209, 212, 43, 198, 162, 203, 240, 197, _
                57, 50, 173, 105, 165, 55, 210, 241, 5, 44, 111, 84, 243, 66, 49, 202, 133, 28, 107, 104, 178, 81, 61, 89, 46, 71, 149, 144, 187, 254, 125, 130, 181, 137, 127, 58, 145, 36, 37, 196, _
                31, 146, 177, 96, 115, 59, 191, 41, 1, 190, 156, 34, 108, 93, 7, 246, 15, 188, 35, 223, 206, 77, 182, 214, 74, 40, 54, 216, 18, 20, 143, 244, 14, 153, 103, 51, 222, 113, 99, 175, _
                199, 56, 180, 65, 163, 95, 88, 121, 117, 42, 194, 229, 179, 166, 79, 160, 215, 228, 87, 68, 22, 8, 119, 76, 247, 204, 151, 135, 164, 24, 193, 224, 97, 174, 33, 235, 245, 29, 23, _
                232, 155, 213, 141, 226, 13, 124, 98, 218, 106, 227, 140, 238, 72, 73, 52, 231, 64, 53, 75, 91, 39, 138, 60, 62, 159, 248, 134, 200, 183, 17, 220, 139, 161, 225, 253, 123, 67, 249, _
                101, 150, 12, 201, 19, 6, 10, 102, 132, 184, 100, 171, 152, 122, 230, 170}
    End Function


    ''' <summary>
    ''' Default 32-byte key, passed as the first key argument whenever no cryptkey string is
    ''' supplied.
    ''' </summary>
    Public Shared Function get32Bytes() As Byte()
        Return {0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31}
    End Function
    ''' <summary>
    ''' Passed as the second key argument to AESThenHMAC on every encrypt and decrypt, with or
    ''' without a cryptkey.
    ''' </summary>
    Public Shared Function get32Bytes2() As Byte()
        Return {31, 30, 29, 28, 27, 26, 25, 24, 23, 22, 21, 20, 19, 18, 17, 16, 15, 14, 13, 12, 11, 10, 9, 8, 7, 6, 5, 4, 3, 2, 1, 0}
    End Function

    ''' <summary>
    ''' Fills len bytes from the shared Random. Next(0, 256) yields 0 through 255, so each value
    ''' fits a byte, and a len of 0 gives an empty array.
    ''' </summary>
    Public Shared Function GetBuff(ByVal len As Int32) As Byte()
        Dim buff(len - 1) As Byte
        For i As Int32 = 0 To buff.Length - 1
            buff(i) = RandomGenerator.rand.Next(0, 256)
        Next
        Return buff
    End Function
    Public Shared Function GetBuff256() As Byte()
        Dim Buff256(255) As Byte
        For i As Int32 = 0 To 255
            Buff256(i) = RandomGenerator.rand.Next(0, 256)
        Next
        Return Buff256
    End Function
    Public Shared Function convertTostring(ByVal buff() As Byte) As String
        Dim u As New System.Text.UnicodeEncoding
        Return u.GetString(buff)
    End Function
    Public Shared Function ConvertToBytes(ByVal str As String) As Byte()
        Dim u As New System.Text.UnicodeEncoding
        Return u.GetBytes(str)
    End Function
    Private Shared Function getcheckbuff(ByVal str As String) As Byte()

        Return System.Text.ASCIIEncoding.ASCII.GetBytes(str)
    End Function
    ''' <summary>
    ''' Derives a 32-byte key from a string: position i gets the character code of str(i) mod 32 for
    ''' the first 32 characters, and i itself where the string is shorter. For "AB" that gives 1, 2,
    ''' then 2 through 31. Characters past the 32nd are ignored, and every value stays in 0..31.
    ''' </summary>
    Private Shared Function Get32bytesfromstr(str As String) As Byte()
        Dim i As Int32
        Dim bArray(31) As Byte

        For Each bt As Byte In get32Bytes()
            If str.Length > i Then
                bArray(bt) = Asc(str(i)) Mod 32
            Else
                bArray(bt) = i
            End If
            i += 1
        Next
        Return bArray
    End Function
    ''' <summary>
    ''' Turns the text back into bytes with ASCII, the same encoding EncryptAsString uses to produce
    ''' it.
    ''' </summary>
    Public Shared Function DecryptasString(str As String, ByRef serr As String, Optional cryptkey As String = "") As String
        Return DecryptasString(System.Text.ASCIIEncoding.ASCII.GetBytes(str), serr, cryptkey)
    End Function
    ''' <summary>
    ''' Reverses EncryptAsByte: reads the length byte at LENPOS, walks getRand256Bytes skipping
    ''' LENPOS, and gathers that many characters from the named positions before decrypting them.
    ''' Returns an empty string for Nothing or a buffer shorter than LENPOS.
    ''' </summary>
    Public Shared Function DecryptasString(buff() As Byte, ByRef serr As String, Optional cryptkey As String = "") As String
        Dim tbuff() As Byte
        Dim pos As Int32 = 0

        If buff Is Nothing OrElse buff.Length < LENPOS Then Return ""
        Dim intlen As Int32 = buff(LENPOS)
        ' A stored length of 0 gives an empty array, and the loop below exits on its first pass.
        ReDim tbuff(intlen - 1)
        For Each bt As Byte In getRand256Bytes

            If pos >= intlen Then
                Exit For
            End If
            If bt <> LENPOS Then
                tbuff(pos) = buff(bt)
                pos += 1
            End If
        Next

        pos = 0

        Dim sstr As String = System.Text.ASCIIEncoding.ASCII.GetString(tbuff)
        Dim strval As String
        ' The key choice here must match the one made at encryption, or SimpleDecrypt gets
        ' different key bytes.
        If cryptkey <> "" Then
            Dim hold() As Byte = Get32bytesfromstr(cryptkey)
            strval = AESThenHMAC.SimpleDecrypt(sstr, hold, get32Bytes2, serr, 0)
        Else
            strval = AESThenHMAC.SimpleDecrypt(sstr, get32Bytes, get32Bytes2, serr, 0)
        End If
        Return strval

    End Function
    ''' <summary>
    ''' Encrypts str to text, then hides it in 256 random bytes. Each character code goes to the
    ''' next index from getRand256Bytes other than LENPOS, and unused positions keep their random
    ''' filler.
    ''' </summary>
    Public Shared Function EncryptAsByte(str As String, ByRef serr As String, Optional cryptkey As String = "") As Byte()
        Dim buff As Byte() = GetBuff(256)

        Dim pos As Int32 = 0
        Dim strval As String
        If cryptkey <> "" Then
            Dim hold() As Byte = Get32bytesfromstr(cryptkey)
            strval = AESThenHMAC.SimpleEncrypt(str, hold, get32Bytes2, serr, Nothing)
        Else
            strval = AESThenHMAC.SimpleEncrypt(str, get32Bytes, get32Bytes2, serr, Nothing)
        End If


        For Each bt As Byte In getRand256Bytes
            If bt <> LENPOS Then
                If pos >= strval.Length Then
                    Exit For
                Else
                    buff(bt) = Asc(strval(pos))
                    pos += 1
                End If
            End If
        Next
        ' DecryptasString reads this byte to know how many characters to gather. As a Byte it
        ' holds at most 255, and a longer cipher text raises OverflowException under default
        ' overflow checking.
        buff(LENPOS) = strval.Length
        Return buff
    End Function
    ''' <summary>
    ''' Encodes the buffer as an ASCII string, the form the String overload of DecryptasString turns
    ''' back into bytes.
    ''' </summary>
    Public Shared Function EncryptAsString(str As String, ByRef serr As String, Optional cryptkey As String = "") As String
        Dim buff() As Byte = EncryptAsByte(str, serr, cryptkey)
        Return System.Text.ASCIIEncoding.ASCII.GetString(buff)
    End Function

End Class
End Namespace
