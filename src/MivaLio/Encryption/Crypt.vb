Namespace Encryption
''' <summary>
''' Allows you to encrypt a buffer.
''' </summary>
''' <remarks>You can decypt the buffer by calling <see cref="MivaLio.Encryption.DorbezoCrypt.DecyptBytes"/></remarks>
Public Class DorbezoCrypt
    ''' <summary>
    ''' Size of the filler buffer and of the substitution table. It is also the modulus that wraps
    ''' write positions in GetRandLocal, which keeps every index between 0 and 255.
    ''' </summary>
    Public Const BUFSIZE As Integer = 256
    ''' <summary>
    ''' Substitution table shared by every call. It is filled lazily from get256Bytes on the first
    ''' EncryptBytes or DecyptBytes call, and both methods must read the same table for decryption
    ''' to reverse encryption.
    ''' </summary>
    Protected Shared _encbytes() As Byte
    ''' <summary>
    ''' Single shared source of filler bytes. Its call counter and buffer persist across all
    ''' EncryptBytes calls in the process.
    ''' </summary>
    Private Shared _rgb As New RandBytegetter
    ''' <summary>
    ''' Builds a new 256-entry table on each call, one entry for each possible byte value, so
    ''' EncryptBytes can index it directly with any input byte. DecyptBytes reverses a lookup by
    ''' searching this table for a value, so a byte only round-trips if its substituted value sits
    ''' at a single index.
    ''' </summary>
    Public Shared Function get256Bytes() As Byte()

        Dim bte(255) As Byte

        bte(0) = 36
        bte(1) = 20
        bte(2) = 245
        bte(3) = 71
        bte(4) = 117
        bte(5) = 202
        bte(6) = 212
        bte(7) = 155
        bte(8) = 169
        bte(9) = 30
        bte(10) = 127
        bte(11) = 98
        bte(12) = 164
        bte(13) = 106
        bte(14) = 147
        bte(15) = 69
        bte(16) = 247
        bte(17) = 165
        bte(18) = 3
        bte(19) = 122
        bte(20) = 10
        bte(21) = 237
        bte(22) = 0
        bte(23) = 51
        bte(24) = 186
        bte(25) = 195
        bte(26) = 75
        bte(27) = 163
        bte(28) = 214
        bte(29) = 190
        bte(30) = 157
        bte(31) = 78
        bte(32) = 84
        bte(33) = 150
        bte(34) = 136
        bte(35) = 22
        bte(36) = 254
        bte(37) = 166
        bte(38) = 74
        bte(39) = 76
        bte(40) = 233
        bte(41) = 199
        bte(42) = 53
        bte(43) = 1
        bte(44) = 196
        bte(45) = 14
        bte(46) = 229
        bte(47) = 17
        bte(48) = 234
        bte(49) = 90
        bte(50) = 151
        bte(51) = 191
        bte(52) = 198
        bte(53) = 239
        bte(54) = 152
        bte(55) = 148
        bte(56) = 101
        bte(57) = 246
        bte(58) = 135
        bte(59) = 86
        bte(60) = 100
        bte(61) = 4
        bte(62) = 217
        bte(63) = 181
        bte(64) = 230
        bte(65) = 42
        bte(66) = 13
        bte(67) = 133
        bte(68) = 194
        bte(69) = 187
        bte(70) = 189
        bte(71) = 44
        bte(72) = 173
        bte(73) = 179
        bte(74) = 244
        bte(75) = 223
        bte(76) = 255
        bte(77) = 142
        bte(78) = 38
        bte(79) = 114
        bte(80) = 124
        bte(81) = 73
        bte(82) = 184
        bte(83) = 131
        bte(84) = 209
        bte(85) = 61
        bte(86) = 93
        bte(87) = 183
        bte(88) = 128
        bte(89) = 177
        bte(90) = 149
        bte(91) = 172
        bte(92) = 220
        bte(93) = 67
        bte(94) = 103
        bte(95) = 66
        bte(96) = 2
        bte(97) = 200
        bte(98) = 96
        bte(99) = 242
        bte(100) = 92
        bte(101) = 107
        bte(102) = 45
        bte(103) = 60
        bte(104) = 83
        bte(105) = 231
        bte(106) = 159
        bte(107) = 115
        bte(108) = 31
        bte(109) = 77
        bte(110) = 249
        bte(111) = 9
        bte(112) = 188
        bte(113) = 11
        bte(114) = 6
        bte(115) = 81
        bte(116) = 203
        bte(117) = 59
        bte(118) = 153
        bte(119) = 180
        bte(120) = 178
        bte(121) = 7
        bte(122) = 35
        bte(123) = 132
        bte(124) = 238
        bte(125) = 52
        bte(126) = 216
        bte(127) = 240
        bte(128) = 24
        bte(129) = 21
        bte(130) = 58
        bte(131) = 206
        bte(132) = 174
        bte(133) = 129
        bte(134) = 85
        bte(135) = 219
        bte(136) = 160
        bte(137) = 243
        bte(138) = 154
        bte(139) = 79
        bte(140) = 201
        bte(141) = 141
        bte(142) = 99
        bte(143) = 121
        bte(144) = 33
        bte(145) = 87
        bte(146) = 102
        bte(147) = 168
        bte(148) = 18
        bte(149) = 205
        bte(150) = 23
        bte(151) = 105
        bte(152) = 37
        bte(153) = 123
        bte(154) = 62
        bte(155) = 218
        bte(156) = 113
        bte(157) = 32
        bte(158) = 126
        bte(159) = 41
        bte(160) = 95
        bte(161) = 26
        bte(162) = 50
        bte(163) = 248
        bte(164) = 192
        bte(165) = 108
        bte(166) = 48
        bte(167) = 140
        bte(168) = 109
        bte(169) = 252
        bte(170) = 227
        bte(171) = 156
        bte(172) = 112
        bte(173) = 138
        bte(174) = 72
        bte(175) = 253
        bte(176) = 104
        bte(177) = 49
        bte(178) = 137
        bte(179) = 55
        bte(180) = 241
        bte(181) = 193
        bte(182) = 210
        bte(183) = 39
        bte(184) = 228
        bte(185) = 28
        bte(186) = 185
        bte(187) = 125
        bte(188) = 97
        bte(189) = 94
        bte(190) = 56
        bte(191) = 119
        bte(192) = 158
        bte(193) = 88
        bte(194) = 250
        bte(195) = 143
        bte(196) = 232
        bte(197) = 57
        bte(198) = 226
        bte(199) = 5
        bte(200) = 19
        bte(201) = 251
        bte(202) = 89
        bte(203) = 221
        bte(204) = 8
        bte(205) = 27
        bte(206) = 139
        bte(207) = 134
        bte(208) = 68
        bte(209) = 16
        bte(210) = 207
        bte(211) = 29
        bte(212) = 43
        bte(213) = 204
        bte(214) = 161
        bte(215) = 144
        bte(216) = 46
        bte(217) = 91
        bte(218) = 120
        bte(219) = 162
        bte(220) = 25
        bte(221) = 111
        bte(222) = 167
        bte(223) = 145
        bte(224) = 211
        bte(225) = 176
        bte(226) = 146
        bte(227) = 70
        bte(228) = 236
        bte(229) = 208
        bte(230) = 235
        bte(231) = 47
        bte(232) = 215
        bte(233) = 171
        bte(234) = 15
        bte(235) = 63
        bte(236) = 175
        bte(237) = 80
        bte(238) = 225
        bte(239) = 82
        bte(240) = 213
        bte(241) = 197
        bte(242) = 116
        bte(243) = 12
        bte(244) = 182
        bte(245) = 65
        bte(246) = 118
        bte(247) = 222
        bte(248) = 54
        bte(249) = 64
        bte(250) = 34
        bte(251) = 130
        bte(252) = 170
        bte(253) = 40
        bte(254) = 110
        bte(255) = 224


        ' A new array is returned each time, so the caller holds the only reference to it.
        Return bte

    End Function

    ''' <summary>
    ''' Substitutes each input byte through the shared table and writes it into a buffer at least
    ''' BUFSIZE long; the slots past the input keep filler bytes. Example: a 3-byte input yields 256
    ''' bytes, with positions 0 to 2 substituted and 3 to 255 filler, while a 300-byte input yields
    ''' 300 bytes, all substituted. The output length does not record how many bytes were real, so
    ''' callers must keep the original length. An empty input returns the 256 filler bytes.
    ''' </summary>
    Public Shared Function EncryptBytes(ByVal buff() As Byte) As Byte()


        ' The clone is needed because GetRandBytes returns its own stored array. Writing
        ' substituted bytes into that array directly would alter the filler handed out by later
        ' calls.
        Dim bte() As Byte = CType(_rgb.GetRandBytes(BUFSIZE).Clone(), Byte())
        ' Grows the buffer to fit longer inputs. ReDim Preserve keeps the first 256 filler bytes,
        ' and the loop then overwrites every slot beyond them, so no added slot is left at zero.
        If buff.Length > bte.Length Then ReDim Preserve bte(buff.Length - 1)
        ' Lazy initialisation, so the table is built once and then reused by both directions.
        If _encbytes Is Nothing Then
            _encbytes = get256Bytes()
        End If
        ' New Integer starts at 0. cntr is the write position and tracks the input position one
        ' for one.
        Dim cntr As New Integer
        ' The write index never runs past the end, because bte was grown to at least buff.Length
        ' above.
        For Each b As Byte In buff
            ' Byte b serves as the index, so every value from 0 to 255 is in range. Example: input
            ' byte 2 reads _encbytes(2), which get256Bytes sets to 245.
            bte(cntr) = _encbytes(b)
            cntr += 1
        Next


        Return bte
    End Function

    ''' <summary>
    ''' Reverses EncryptBytes by finding, for each byte, the index at which it sits in the table.
    ''' The result is at least BUFSIZE long and padded with zeros rather than filler. For a 256-byte
    ''' ciphertext every slot is decoded, filler included, so the caller must trim the result to the
    ''' original length.
    ''' </summary>
    Public Shared Function DecyptBytes(ByVal buff() As Byte) As Byte()
        ' Zero-filled with BUFSIZE slots, indices 0 to BUFSIZE - 1.
        Dim bte(BUFSIZE - 1) As Byte
        ' Longer inputs get an equally long result, so every input byte has a slot.
        If buff.Length > bte.Length Then ReDim Preserve bte(buff.Length - 1)

        ' Initialised here as well, so decryption works even if EncryptBytes was never called in
        ' this process.
        If _encbytes Is Nothing Then
            _encbytes = get256Bytes()
        End If

        ' Write position, starting at 0 and advancing in step with the input.
        Dim cntr As New Integer
        For Each b As Byte In buff
            ' Array.IndexOf returns the first matching index. Continuing the example, 245 is found
            ' at index 2 and written back as 2. A value absent from the table gives -1, and
            ' CByte(-1) throws OverflowException.
            bte(cntr) = CByte(Array.IndexOf(_encbytes, b))
            cntr += 1
        Next
        Return bte
    End Function

    ''' <summary>
    ''' Produces filler: a fixed sequence of 256 values written into one reusable array and rotated
    ''' by a random offset. The array is refilled only every ResetRand calls.
    ''' </summary>
    Friend Class RandBytegetter
        ''' <summary>
        ''' Allocated with BUFSIZE slots on the first fill and then overwritten in place.
        ''' GetRandBytes hands out this same instance to every caller.
        ''' </summary>
        Dim _randBytes() As Byte
        ''' <summary>
        ''' Counts GetRandBytes calls. Its value modulo ResetRand decides when the buffer is
        ''' refilled.
        ''' </summary>
        Dim _counter As Long
        ''' <summary>
        ''' Created once per instance and reused for every random offset.
        ''' </summary>
        Dim _rnd As New Random
        ''' <summary>
        ''' Number of calls that reuse one rotation before a new random offset is drawn. It must not
        ''' be zero, since GetRandBytes divides by it.
        ''' </summary>
        Friend Property ResetRand As Integer = 50

        ''' <summary>
        ''' Returns the shared buffer, refilling it when the counter is a multiple of ResetRand or
        ''' no buffer exists yet. With ResetRand at 50, counter 0 refills, counters 1 to 49 reuse,
        ''' and 50 refills again. At 500 the refill also resets the counter to 0, which the
        ''' increment then moves to 1. bytecount only sets the range of the random offset; the
        ''' filled length is always BUFSIZE.
        ''' </summary>
        Friend Overridable Function GetRandBytes(Optional ByVal bytecount As Integer = 256) As Byte()
            If _counter Mod ResetRand = 0 OrElse _randBytes Is Nothing Then
                ' _rnd.Next(0, bytecount) returns 0 to bytecount - 1. bytecount must stay at most
                ' 256 so the offset fits a Byte for CByte.
                Me.GetRandLocal(CByte(_rnd.Next(0, bytecount)), DorbezoCrypt.BUFSIZE)
                ' ResetRand * 10 is always a multiple of ResetRand, so this check is reached on a
                ' refill call. The reset keeps _counter from growing without bound.
                If _counter = ResetRand * 10 Then
                    _counter = 0
                End If
            End If
            _counter += 1
            Return _randBytes
        End Function

        ''' <summary>
        ''' Writes the fixed sequence into the buffer starting at index pos and wrapping past the
        ''' end. The array therefore holds the same values for any pos, only rotated. Example: with
        ''' pos 10 the first value lands at index 10, and the value at offset 246 lands at (246 +
        ''' 10) Mod 256 = 0.
        ''' </summary>
        Protected Overridable Sub GetRandLocal(ByVal pos As Byte, Optional ByVal bytecount As Integer = 256)

            ' Allocates only when no array exists, so later calls keep the first size. Every index
            ' written is below BUFSIZE because of the Mod.
            If _randBytes Is Nothing Then ReDim _randBytes(bytecount - 1)

            ' pos is widened to Integer for the addition, so 255 + 255 = 510 does not overflow a
            ' Byte, and 510 Mod 256 gives 254.
            _randBytes((0 + pos) Mod BUFSIZE) = 36
            _randBytes((1 + pos) Mod BUFSIZE) = 20
            _randBytes((2 + pos) Mod BUFSIZE) = 245
            _randBytes((3 + pos) Mod BUFSIZE) = 71
            _randBytes((4 + pos) Mod BUFSIZE) = 117
            _randBytes((5 + pos) Mod BUFSIZE) = 202
            _randBytes((6 + pos) Mod BUFSIZE) = 212
            _randBytes((7 + pos) Mod BUFSIZE) = 155
            _randBytes((8 + pos) Mod BUFSIZE) = 169
            _randBytes((9 + pos) Mod BUFSIZE) = 30
            _randBytes((10 + pos) Mod BUFSIZE) = 127
            _randBytes((11 + pos) Mod BUFSIZE) = 98
            _randBytes((12 + pos) Mod BUFSIZE) = 164
            _randBytes((13 + pos) Mod BUFSIZE) = 106
            _randBytes((14 + pos) Mod BUFSIZE) = 147
            _randBytes((15 + pos) Mod BUFSIZE) = 69
            _randBytes((16 + pos) Mod BUFSIZE) = 247
            _randBytes((17 + pos) Mod BUFSIZE) = 165
            _randBytes((18 + pos) Mod BUFSIZE) = 3
            _randBytes((19 + pos) Mod BUFSIZE) = 122
            _randBytes((20 + pos) Mod BUFSIZE) = 10
            _randBytes((21 + pos) Mod BUFSIZE) = 237
            _randBytes((22 + pos) Mod BUFSIZE) = 0
            _randBytes((23 + pos) Mod BUFSIZE) = 51
            _randBytes((24 + pos) Mod BUFSIZE) = 186
            _randBytes((25 + pos) Mod BUFSIZE) = 195
            _randBytes((26 + pos) Mod BUFSIZE) = 75
            _randBytes((27 + pos) Mod BUFSIZE) = 163
            _randBytes((28 + pos) Mod BUFSIZE) = 214
            _randBytes((29 + pos) Mod BUFSIZE) = 190
            _randBytes((30 + pos) Mod BUFSIZE) = 157
            _randBytes((31 + pos) Mod BUFSIZE) = 78
            _randBytes((32 + pos) Mod BUFSIZE) = 84
            _randBytes((33 + pos) Mod BUFSIZE) = 150
            _randBytes((34 + pos) Mod BUFSIZE) = 136
            _randBytes((35 + pos) Mod BUFSIZE) = 22
            _randBytes((36 + pos) Mod BUFSIZE) = 254
            _randBytes((37 + pos) Mod BUFSIZE) = 166
            _randBytes((38 + pos) Mod BUFSIZE) = 74
            _randBytes((39 + pos) Mod BUFSIZE) = 76
            _randBytes((40 + pos) Mod BUFSIZE) = 233
            _randBytes((41 + pos) Mod BUFSIZE) = 199
            _randBytes((42 + pos) Mod BUFSIZE) = 53
            _randBytes((43 + pos) Mod BUFSIZE) = 1
            _randBytes((44 + pos) Mod BUFSIZE) = 196
            _randBytes((45 + pos) Mod BUFSIZE) = 14
            _randBytes((46 + pos) Mod BUFSIZE) = 229
            _randBytes((47 + pos) Mod BUFSIZE) = 17
            _randBytes((48 + pos) Mod BUFSIZE) = 234
            _randBytes((49 + pos) Mod BUFSIZE) = 90
            _randBytes((50 + pos) Mod BUFSIZE) = 151
            _randBytes((51 + pos) Mod BUFSIZE) = 191
            _randBytes((52 + pos) Mod BUFSIZE) = 198
            _randBytes((53 + pos) Mod BUFSIZE) = 239
            _randBytes((54 + pos) Mod BUFSIZE) = 152
            _randBytes((55 + pos) Mod BUFSIZE) = 148
            _randBytes((56 + pos) Mod BUFSIZE) = 101
            _randBytes((57 + pos) Mod BUFSIZE) = 246
            _randBytes((58 + pos) Mod BUFSIZE) = 135
            _randBytes((59 + pos) Mod BUFSIZE) = 86
            _randBytes((60 + pos) Mod BUFSIZE) = 100
            _randBytes((61 + pos) Mod BUFSIZE) = 4
            _randBytes((62 + pos) Mod BUFSIZE) = 217
            _randBytes((63 + pos) Mod BUFSIZE) = 181
            _randBytes((64 + pos) Mod BUFSIZE) = 230
            _randBytes((65 + pos) Mod BUFSIZE) = 42
            _randBytes((66 + pos) Mod BUFSIZE) = 13
            _randBytes((67 + pos) Mod BUFSIZE) = 133
            _randBytes((68 + pos) Mod BUFSIZE) = 194
            _randBytes((69 + pos) Mod BUFSIZE) = 187
            _randBytes((70 + pos) Mod BUFSIZE) = 189
            _randBytes((71 + pos) Mod BUFSIZE) = 44
            _randBytes((72 + pos) Mod BUFSIZE) = 173
            _randBytes((73 + pos) Mod BUFSIZE) = 179
            _randBytes((74 + pos) Mod BUFSIZE) = 244
            _randBytes((75 + pos) Mod BUFSIZE) = 223
            _randBytes((76 + pos) Mod BUFSIZE) = 255
            _randBytes((77 + pos) Mod BUFSIZE) = 142
            _randBytes((78 + pos) Mod BUFSIZE) = 38
            _randBytes((79 + pos) Mod BUFSIZE) = 114
            _randBytes((80 + pos) Mod BUFSIZE) = 124
            _randBytes((81 + pos) Mod BUFSIZE) = 73
            _randBytes((82 + pos) Mod BUFSIZE) = 184
            _randBytes((83 + pos) Mod BUFSIZE) = 131
            _randBytes((84 + pos) Mod BUFSIZE) = 209
            _randBytes((85 + pos) Mod BUFSIZE) = 61
            _randBytes((86 + pos) Mod BUFSIZE) = 93
            _randBytes((87 + pos) Mod BUFSIZE) = 183
            _randBytes((88 + pos) Mod BUFSIZE) = 128
            _randBytes((89 + pos) Mod BUFSIZE) = 177
            _randBytes((90 + pos) Mod BUFSIZE) = 149
            _randBytes((91 + pos) Mod BUFSIZE) = 172
            _randBytes((92 + pos) Mod BUFSIZE) = 220
            _randBytes((93 + pos) Mod BUFSIZE) = 67
            _randBytes((94 + pos) Mod BUFSIZE) = 103
            _randBytes((95 + pos) Mod BUFSIZE) = 66
            _randBytes((96 + pos) Mod BUFSIZE) = 2
            _randBytes((97 + pos) Mod BUFSIZE) = 200
            _randBytes((98 + pos) Mod BUFSIZE) = 96
            _randBytes((99 + pos) Mod BUFSIZE) = 242
            _randBytes((100 + pos) Mod BUFSIZE) = 92
            _randBytes((101 + pos) Mod BUFSIZE) = 107
            _randBytes((102 + pos) Mod BUFSIZE) = 45
            _randBytes((103 + pos) Mod BUFSIZE) = 60
            _randBytes((104 + pos) Mod BUFSIZE) = 83
            _randBytes((105 + pos) Mod BUFSIZE) = 231
            _randBytes((106 + pos) Mod BUFSIZE) = 159
            _randBytes((107 + pos) Mod BUFSIZE) = 115
            _randBytes((108 + pos) Mod BUFSIZE) = 31
            _randBytes((109 + pos) Mod BUFSIZE) = 77
            _randBytes((110 + pos) Mod BUFSIZE) = 249
            _randBytes((111 + pos) Mod BUFSIZE) = 9
            _randBytes((112 + pos) Mod BUFSIZE) = 188
            _randBytes((113 + pos) Mod BUFSIZE) = 11
            _randBytes((114 + pos) Mod BUFSIZE) = 6
            _randBytes((115 + pos) Mod BUFSIZE) = 81
            _randBytes((116 + pos) Mod BUFSIZE) = 203
            _randBytes((117 + pos) Mod BUFSIZE) = 59
            _randBytes((118 + pos) Mod BUFSIZE) = 153
            _randBytes((119 + pos) Mod BUFSIZE) = 180
            _randBytes((120 + pos) Mod BUFSIZE) = 178
            _randBytes((121 + pos) Mod BUFSIZE) = 7
            _randBytes((122 + pos) Mod BUFSIZE) = 35
            _randBytes((123 + pos) Mod BUFSIZE) = 132
            _randBytes((124 + pos) Mod BUFSIZE) = 238
            _randBytes((125 + pos) Mod BUFSIZE) = 52
            _randBytes((126 + pos) Mod BUFSIZE) = 216
            _randBytes((127 + pos) Mod BUFSIZE) = 240
            _randBytes((128 + pos) Mod BUFSIZE) = 24
            _randBytes((129 + pos) Mod BUFSIZE) = 21
            _randBytes((130 + pos) Mod BUFSIZE) = 58
            _randBytes((131 + pos) Mod BUFSIZE) = 206
            _randBytes((132 + pos) Mod BUFSIZE) = 174
            _randBytes((133 + pos) Mod BUFSIZE) = 129
            _randBytes((134 + pos) Mod BUFSIZE) = 85
            _randBytes((135 + pos) Mod BUFSIZE) = 219
            _randBytes((136 + pos) Mod BUFSIZE) = 160
            _randBytes((137 + pos) Mod BUFSIZE) = 243
            _randBytes((138 + pos) Mod BUFSIZE) = 154
            _randBytes((139 + pos) Mod BUFSIZE) = 79
            _randBytes((140 + pos) Mod BUFSIZE) = 201
            _randBytes((141 + pos) Mod BUFSIZE) = 141
            _randBytes((142 + pos) Mod BUFSIZE) = 99
            _randBytes((143 + pos) Mod BUFSIZE) = 121
            _randBytes((144 + pos) Mod BUFSIZE) = 33
            _randBytes((145 + pos) Mod BUFSIZE) = 87
            _randBytes((146 + pos) Mod BUFSIZE) = 102
            _randBytes((147 + pos) Mod BUFSIZE) = 168
            _randBytes((148 + pos) Mod BUFSIZE) = 18
            _randBytes((149 + pos) Mod BUFSIZE) = 205
            _randBytes((150 + pos) Mod BUFSIZE) = 23
            _randBytes((151 + pos) Mod BUFSIZE) = 105
            _randBytes((152 + pos) Mod BUFSIZE) = 37
            _randBytes((153 + pos) Mod BUFSIZE) = 123
            _randBytes((154 + pos) Mod BUFSIZE) = 62
            _randBytes((155 + pos) Mod BUFSIZE) = 218
            _randBytes((156 + pos) Mod BUFSIZE) = 113
            _randBytes((157 + pos) Mod BUFSIZE) = 32
            _randBytes((158 + pos) Mod BUFSIZE) = 126
            _randBytes((159 + pos) Mod BUFSIZE) = 41
            _randBytes((160 + pos) Mod BUFSIZE) = 95
            _randBytes((161 + pos) Mod BUFSIZE) = 26
            _randBytes((162 + pos) Mod BUFSIZE) = 50
            _randBytes((163 + pos) Mod BUFSIZE) = 248
            _randBytes((164 + pos) Mod BUFSIZE) = 192
            _randBytes((165 + pos) Mod BUFSIZE) = 108
            _randBytes((166 + pos) Mod BUFSIZE) = 48
            _randBytes((167 + pos) Mod BUFSIZE) = 140
            _randBytes((168 + pos) Mod BUFSIZE) = 109
            _randBytes((169 + pos) Mod BUFSIZE) = 94
            _randBytes((170 + pos) Mod BUFSIZE) = 227
            _randBytes((171 + pos) Mod BUFSIZE) = 156
            _randBytes((172 + pos) Mod BUFSIZE) = 112
            _randBytes((173 + pos) Mod BUFSIZE) = 138
            _randBytes((174 + pos) Mod BUFSIZE) = 72
            _randBytes((175 + pos) Mod BUFSIZE) = 253
            _randBytes((176 + pos) Mod BUFSIZE) = 104
            _randBytes((177 + pos) Mod BUFSIZE) = 49
            _randBytes((178 + pos) Mod BUFSIZE) = 137
            _randBytes((179 + pos) Mod BUFSIZE) = 55
            _randBytes((180 + pos) Mod BUFSIZE) = 241
            _randBytes((181 + pos) Mod BUFSIZE) = 193
            _randBytes((182 + pos) Mod BUFSIZE) = 120
            _randBytes((183 + pos) Mod BUFSIZE) = 39
            _randBytes((184 + pos) Mod BUFSIZE) = 228
            _randBytes((185 + pos) Mod BUFSIZE) = 28
            _randBytes((186 + pos) Mod BUFSIZE) = 185
            _randBytes((187 + pos) Mod BUFSIZE) = 125
            _randBytes((188 + pos) Mod BUFSIZE) = 97
            _randBytes((189 + pos) Mod BUFSIZE) = 252
            _randBytes((190 + pos) Mod BUFSIZE) = 56
            _randBytes((191 + pos) Mod BUFSIZE) = 119
            _randBytes((192 + pos) Mod BUFSIZE) = 158
            _randBytes((193 + pos) Mod BUFSIZE) = 88
            _randBytes((194 + pos) Mod BUFSIZE) = 250
            _randBytes((195 + pos) Mod BUFSIZE) = 143
            _randBytes((196 + pos) Mod BUFSIZE) = 211
            _randBytes((197 + pos) Mod BUFSIZE) = 57
            _randBytes((198 + pos) Mod BUFSIZE) = 226
            _randBytes((199 + pos) Mod BUFSIZE) = 5
            _randBytes((200 + pos) Mod BUFSIZE) = 19
            _randBytes((201 + pos) Mod BUFSIZE) = 251
            _randBytes((202 + pos) Mod BUFSIZE) = 89
            _randBytes((203 + pos) Mod BUFSIZE) = 221
            _randBytes((204 + pos) Mod BUFSIZE) = 8
            _randBytes((205 + pos) Mod BUFSIZE) = 27
            _randBytes((206 + pos) Mod BUFSIZE) = 139
            _randBytes((207 + pos) Mod BUFSIZE) = 16
            _randBytes((208 + pos) Mod BUFSIZE) = 68
            _randBytes((209 + pos) Mod BUFSIZE) = 134
            _randBytes((210 + pos) Mod BUFSIZE) = 207
            _randBytes((211 + pos) Mod BUFSIZE) = 29
            _randBytes((212 + pos) Mod BUFSIZE) = 43
            _randBytes((213 + pos) Mod BUFSIZE) = 204
            _randBytes((214 + pos) Mod BUFSIZE) = 161
            _randBytes((215 + pos) Mod BUFSIZE) = 144
            _randBytes((216 + pos) Mod BUFSIZE) = 46
            _randBytes((217 + pos) Mod BUFSIZE) = 91
            _randBytes((218 + pos) Mod BUFSIZE) = 210
            _randBytes((219 + pos) Mod BUFSIZE) = 162
            _randBytes((220 + pos) Mod BUFSIZE) = 25
            _randBytes((221 + pos) Mod BUFSIZE) = 111
            _randBytes((222 + pos) Mod BUFSIZE) = 167
            _randBytes((223 + pos) Mod BUFSIZE) = 222
            _randBytes((224 + pos) Mod BUFSIZE) = 232
            _randBytes((225 + pos) Mod BUFSIZE) = 176
            _randBytes((226 + pos) Mod BUFSIZE) = 146
            _randBytes((227 + pos) Mod BUFSIZE) = 70
            _randBytes((228 + pos) Mod BUFSIZE) = 236
            _randBytes((229 + pos) Mod BUFSIZE) = 208
            _randBytes((230 + pos) Mod BUFSIZE) = 235
            _randBytes((231 + pos) Mod BUFSIZE) = 47
            _randBytes((232 + pos) Mod BUFSIZE) = 215
            _randBytes((233 + pos) Mod BUFSIZE) = 171
            _randBytes((234 + pos) Mod BUFSIZE) = 82
            _randBytes((235 + pos) Mod BUFSIZE) = 63
            _randBytes((236 + pos) Mod BUFSIZE) = 175
            _randBytes((237 + pos) Mod BUFSIZE) = 80
            _randBytes((238 + pos) Mod BUFSIZE) = 225
            _randBytes((239 + pos) Mod BUFSIZE) = 15
            _randBytes((240 + pos) Mod BUFSIZE) = 213
            _randBytes((241 + pos) Mod BUFSIZE) = 197
            _randBytes((242 + pos) Mod BUFSIZE) = 116
            _randBytes((243 + pos) Mod BUFSIZE) = 12
            _randBytes((244 + pos) Mod BUFSIZE) = 182
            _randBytes((245 + pos) Mod BUFSIZE) = 65
            _randBytes((246 + pos) Mod BUFSIZE) = 118
            _randBytes((247 + pos) Mod BUFSIZE) = 145
            _randBytes((248 + pos) Mod BUFSIZE) = 54
            _randBytes((249 + pos) Mod BUFSIZE) = 64
            _randBytes((250 + pos) Mod BUFSIZE) = 34
            _randBytes((251 + pos) Mod BUFSIZE) = 130
            _randBytes((252 + pos) Mod BUFSIZE) = 224
            _randBytes((253 + pos) Mod BUFSIZE) = 40
            _randBytes((254 + pos) Mod BUFSIZE) = 110
            _randBytes((255 + pos) Mod BUFSIZE) = 170

        End Sub

    End Class

End Class

''' <summary>
''' Writes 32 lines of the form "  bte(n) = v" to buffer.txt in the working directory. The v values
''' are 0 to 31, each used once, in random order.
''' </summary>
Public Class TestBuilder
    Public Sub Build()
        ' Values already written, so that no value is emitted twice.
        Dim lst As New List(Of Byte)
        ' Using closes and flushes the file even if writing throws. An existing buffer.txt is
        ' overwritten.
        Using sw As New IO.StreamWriter("buffer.txt")
            Dim str As String
            Dim b As Byte
            Dim cnt As Integer = 0
            Do
                ' Next(0, 32) returns 0 to 31, so exactly 32 distinct values exist and the loop
                ' ends once all have been drawn. Repeated draws are discarded, so later iterations
                ' take longer as fewer new values remain.
                b = CByte(RandomGenerator.rand.Next(0, 32))
                If lst.Contains(b) = False Then
                    str = "  bte(" & cnt & ") = " & b
                    lst.Add(b)
                    sw.WriteLine(str)
                    cnt += 1
                    ' cnt reaches 32 after the 32nd distinct value, which is the last one
                    ' possible.
                    If cnt > 31 Then Exit Do
                End If
            Loop
        End Using
    End Sub

    ''' <summary>
    ''' Holds one Random shared by all callers, created when the class is first used.
    ''' </summary>
    Class RandomGenerator
        Public Shared rand As New Random

        ''' <summary>
        ''' Fills the whole of buff with random bytes from the shared generator.
        ''' </summary>
        Public Shared Sub NextBytes(ByVal buff() As Byte)
            rand.NextBytes(buff)

        End Sub

        ''' <summary>
        ''' Draws one value and discards it, which advances the shared generator's sequence by one
        ''' step.
        ''' </summary>
        Sub seed()
            rand.Next(0, 127)
        End Sub
    End Class

End Class
End Namespace
