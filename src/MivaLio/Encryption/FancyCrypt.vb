Imports CR.Bytes
Namespace Encryption
''' <summary>
''' Uses the site name taken from the holder as the encryption key, so the key changes with the site
''' name.
''' </summary>
Public Class SiteEncrypter
    Inherits NonSiteencrypter
    Protected _sitename As String = ""

    Public Sub New()

    End Sub
    Public Sub New(ByVal SiteNameHolder As ISiteNameHolder)
        _sitename = SiteNameHolder.SiteName
    End Sub

    Protected Overrides ReadOnly Property EncryptionKey() As String
        Get
            Return _sitename
        End Get
    End Property


End Class
Public Class FancyCrypt
    ''' <summary>
    ''' Shared byte table, loaded by whichever of encryption or decryption runs first, that both
    ''' chooses where data bytes go and substitutes their values.
    ''' </summary>
    Protected Shared _encbytes As Byte()
    ''' <summary>
    ''' Random source shared by all encryptions; each block starts as random filler, so positions
    ''' that hold no data carry noise.
    ''' </summary>
    Private Shared _rgb As RandBytegetter

    ''' <summary>
    ''' Size of every encrypted block: positions 0 to 255 hold scattered data, and positions above
    ''' 255 hold the length and randomizer bytes.
    ''' </summary>
    Public Const MAXENCRYPTEDBYTES As Integer = 356
    ''' <summary>
    ''' ASCII encoding turns characters outside ASCII into question marks, so they do not survive a
    ''' round trip.
    ''' </summary>
    Public Shared Function EncryptStringToBytes(ByVal str As String, Optional ByVal encryptionkey As String = "") As Byte()
        Return EncryptBytes(Text.Encoding.ASCII.GetBytes(str), encryptionkey)
    End Function
    ''' <summary>
    ''' Plaintext bytes per block; longer input is split into blocks of this size, and each becomes
    ''' MAXENCRYPTEDBYTES bytes.
    ''' </summary>
    Private Const MAXTARGETBYTES = 150
    Public Shared Function EncryptBytes(ByVal buff As Byte(), Optional ByVal encryptionkey As String = "") As Byte()
        If buff.Length <= MAXTARGETBYTES Then
            Return lEncryptBytes(buff, encryptionkey)
        Else
            Dim encbytetotal As New ByteAppender
            Dim getb As New ByteAppender(buff)
            Dim gb As Byte()
            Dim bytestoget As Integer
            Dim encbytes As Byte()
            Dim cnter = 0
            ' Runs once per block: for 400 input bytes Ceiling gives 3, the bound is 300, and i
            ' takes 0, 150 and 300, reading 150, 150 and 100 bytes and producing 1068 output
            ' bytes.
            For i As Integer = 0 To CInt(Math.Ceiling(buff.Length / MAXTARGETBYTES) - 1) * MAXTARGETBYTES Step MAXTARGETBYTES

                bytestoget = Math.Min(buff.Length - i, MAXTARGETBYTES)
                gb = getb.GetBuffAt(i, bytestoget)

                ' The block index goes in as counter and is folded into the stored length byte, so
                ' decryption must handle blocks in the same order to subtract the same index.
                encbytes = lEncryptBytes(gb, encryptionkey, cnter)
                cnter += 1
                encbytetotal.Append(encbytes)

            Next
            Return encbytetotal.Buff
        End If


    End Function

    Public Shared Function DecryptAsString(ByVal buff As Byte(), Optional ByVal encryptionkey As String = "") As String
        If buff IsNot Nothing Then
            buff = DecryptBytes(buff, encryptionkey)
            Return Text.Encoding.ASCII.GetString(buff)
        End If

        Return ""

    End Function

    Public Shared Function DecryptBytes(ByVal buff As Byte(), Optional ByVal encryptionkey As String = "") As Byte()
        If buff Is Nothing Then
            Return {}
        ElseIf buff.Length <= MAXENCRYPTEDBYTES Then
            Return lDecryptBytes(buff, encryptionkey)
        Else
            Dim encbytetotal As New ByteAppender
            Dim getb As New ByteAppender(buff)
            Dim gb As Byte()
            Dim bytestoget As Integer
            Dim encbytes As Byte()
            Dim cnter = 0
            ' Splits the input into MAXENCRYPTEDBYTES pieces, matching the split in EncryptBytes;
            ' a trailing piece shorter than a block decrypts to an empty array.
            For i As Integer = 0 To CInt(Math.Ceiling(buff.Length / MAXENCRYPTEDBYTES) - 1) * MAXENCRYPTEDBYTES Step MAXENCRYPTEDBYTES

                bytestoget = Math.Min(buff.Length - i, MAXENCRYPTEDBYTES)
                gb = getb.GetBuffAt(i, bytestoget)

                encbytes = lDecryptBytes(gb, encryptionkey, cnter)
                cnter += 1
                encbytetotal.Append(encbytes)

            Next
            Return encbytetotal.Buff
        End If
    End Function

    Private Shared Function lEncryptBytes(ByVal buff As Byte(), Optional ByVal encryptionkey As String = "", Optional ByVal counter As Integer = 0) As Byte()
        If _rgb Is Nothing Then
            _rgb = New RandBytegetter
            _rgb.ResetRand = 5
        End If
        Dim ek As New EncKeyData(encryptionkey)


        Dim retstr() As Byte = _rgb.GetRandBytes(MAXENCRYPTEDBYTES)

        If _encbytes Is Nothing Then
            _encbytes = DorbezoCrypt.get256Bytes()
        End If


        Dim prevb As Integer
        ' The randomizer byte is read from the filler, so it changes between calls and the same
        ' input gives different output; it stays in place for the decryptor to read back.
        Dim rb As Integer = retstr(ek.RandomizeBytePos)
        Dim tchar As Integer
        For i As Integer = 0 To buff.Length - 1
            tchar = buff(i)

            ' Byte i goes to the table entry at (i + EncStartPos + rb) mod 256, so data lands only
            ' in positions 0 to 255.
            prevb = GetAddByte(i, ek.EncStartPos + rb)
            prevb = _encbytes(prevb)
            ' The stored value is the table entry at (byte + rb) mod 256.
            retstr(prevb) = _encbytes(GetAddByte(tchar, rb))
        Next
        ' Stores (length + counter + rb) mod 256; for a 100-byte second block (counter 1) with rb
        ' 200, this is 45.
        tchar = GetAddByte(buff.Length + counter, rb)
        retstr(ek.LengthStringPos) = CByte(tchar)

        Return retstr

    End Function

    Private Shared Function GetAddByte(ByVal i As Integer, ByVal rb As Integer) As Byte
        Return CByte((i + rb) Mod 256)
    End Function
    ''' <summary>
    ''' Reverses GetAddByte by subtracting rb and wrapping below zero, so btfound 10 with rb 200
    ''' gives 66.
    ''' </summary>
    Private Shared Function GetreversBT(ByVal btfound As Byte, ByVal rb As Integer) As Byte
        If btfound - rb < 0 Then
            btfound = CByte(256 + (btfound - rb))
        ElseIf btfound - rb = 0 Then
            btfound = 0
        Else
            btfound = CByte((btfound - rb) Mod 256)
        End If
        Return btfound
    End Function
    Friend Class RandBytegetter
        Private _randBytes As Byte()
        Private _counter As Long

        Friend Overridable Function GetRandBytes(Optional ByVal bytecount As Integer = 256) As Byte()

            Dim bts As Byte() = New Byte(bytecount - 1) {}
            For i As Integer = 0 To bytecount - 1
                bts(i) = CByte(_rnd.Next(0, 256))
            Next
            Return bts
        End Function
        Private _rnd As New System.Random
        Public Sub New()
            ResetRand = 50
        End Sub
        Friend Property ResetRand() As Integer
            Get
                Return _ResetRand
            End Get
            Set(ByVal Value As Integer)
                _ResetRand = Value
            End Set
        End Property

        Private _ResetRand As Integer

    End Class

    ''' <summary>
    ''' Derives three positions from the key; the encryptor and decryptor agree on them only when
    ''' both use the same key.
    ''' </summary>
    Private Class EncKeyData
        Private _encryptionkey As String
        ''' <summary>
        ''' XOR of the key's character codes, or a fixed value when there is no key; it offsets
        ''' every scatter position.
        ''' </summary>
        Friend EncStartPos As Integer
        Public Sub New(ByVal encryptionkey As String)
            _encryptionkey = encryptionkey
            If _encryptionkey <> "" Then
                Dim tot As Integer
                For i As Integer = 1 To Len(_encryptionkey)
                    tot = tot Xor (Asc(Mid(_encryptionkey, i, 1)))
                Next

                EncStartPos = tot
            Else
                EncStartPos = 253
            End If
        End Sub
        ''' <summary>
        ''' Always in 256..305: the last key character's code mod 50, plus 256.
        ''' </summary>
        Public ReadOnly Property LengthStringPos() As Integer
            Get
                If _encryptionkey <> "" Then
                    Return (Asc(_encryptionkey(_encryptionkey.Length - 1)) Mod 50) + 256
                Else
                    Return 270
                End If
            End Get
        End Property
        ''' <summary>
        ''' Always in 306..355, so it never collides with LengthStringPos and stays inside the
        ''' block.
        ''' </summary>
        Public ReadOnly Property RandomizeBytePos() As Integer
            Get
                If _encryptionkey <> "" Then
                    Return ((EncStartPos Mod 50) + 50) + 256
                Else
                    Return 320
                End If
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Reverses lEncryptBytes for one block; a buffer too short to reach either stored position
    ''' returns an empty array.
    ''' </summary>
    Public Shared Function lDecryptBytes(ByVal buff As Byte(), Optional ByVal encryptionkey As String = "", Optional ByVal counter As Integer = 0) As Byte()
        Dim ek As New EncKeyData(encryptionkey)
        If _encbytes Is Nothing Then
            _encbytes = DorbezoCrypt.get256Bytes()
        End If
        If buff.Length <= ek.LengthStringPos Then
            Return {}

        ElseIf buff.Length <= ek.RandomizeBytePos Then
            Return {}
        Else


            Dim rb As Integer = buff(ek.RandomizeBytePos)

            ' Subtracts the block counter first; the double Mod keeps the result in 0..255 because
            ' Mod in VB keeps the sign of a negative dividend.
            Dim stlen As Integer = GetreversBT(CByte(((buff(ek.LengthStringPos) - counter) Mod 256 + 256) Mod 256), rb)
            Dim retbytes(stlen - 1) As Byte
            Dim Ctr2 As Integer
            Dim btfound As Byte
            Dim prevb As Integer
            For Ctr2 = 0 To stlen - 1

                prevb = GetAddByte(Ctr2, ek.EncStartPos + rb)
                prevb = _encbytes(prevb)

                btfound = buff(prevb)
                ' Finds the byte's index in the table to undo the substitution; this gives back
                ' the original byte only when each value appears once in the table, since IndexOf
                ' returns the first match.
                prevb = CByte(Array.IndexOf(_encbytes, btfound))
                prevb = GetreversBT(CByte(prevb), rb)

                retbytes(Ctr2) = CByte(prevb)
            Next


            Return retbytes

        End If

    End Function

End Class
End Namespace
