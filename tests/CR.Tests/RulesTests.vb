Imports CR.Bytes
Imports CR.CSV

Public Class RulesTests
    Private Enum Sev
        Low = 1
        Very_High = 3
    End Enum

    <Fact>
    Public Sub ByteAppenderKeepsControlBytesAndCutsMessages()
        ' Five characters become five bytes: ChrW(233) is stored as the single byte 233, as the
        ' Length of 6 after Append and the Buff check below show.
        Dim ba As New ByteAppender("AB" & Chr(3) & "C" & ChrW(233))
        ba.Append(CByte(3))
        Assert.Equal(6, ba.Length)
        Assert.Equal(2, ba.IndexOf(3))
        ' IndexOf(3) is 2, so RemoveStart1(3) takes A, B and the control byte as one message and
        ' leaves C, 233 and the appended 3 in the buffer.
        Dim first = ba.RemoveStart1(ba.IndexOf(3) + 1)
        Assert.Equal("AB" & Chr(3), first.GetString)
        Assert.Equal(New Byte() {67, 233, 3}, ba.Buff)
        ' Bytes outside printable ASCII come out as two-digit hex escapes: 233 as \xE9 and 3 as
        ' \x03, while C stays as it is.
        Assert.Equal("C\xE9\x03", ba.GetCPlusPlusString(False))
        ' The doubled CrLf makes an empty line, which is dropped, so two lines come back rather
        ' than three.
        Dim lines = New ByteAppender("Event: Sent" & vbCrLf & vbCrLf & "ID:7").SplitByLineFeed()
        Assert.Equal({"Event: Sent", "ID:7"}, lines.Select(Function(l) l.GetString).ToArray())
    End Sub

    <Fact>
    Public Sub QueueIsFirstInFirstOutAndTwoKeyDictionaryPrunesByValue()
        Dim q As New CR.SyncQue.SyncQueue(Of String)
        q.AddToque("a")
        q.AddToque("b")
        Assert.Equal("a", q.RemoveFirst)
        Assert.Equal(1L, q.Count)
        Assert.Equal("b", q.RemoveFirst)
        Assert.Null(q.RemoveFirst)

        Dim d As New CR.Dicts.TwokeyDictionary(Of Long, Long, Date)
        ' Adding the pair (1,10) again with 12:00 leaves its 10:00 value: a 12:00 value would pass
        ' the 10:30 filter below and keep the pair.
        d.AddItem(1, 10, #1/1/2024 10:00#)
        d.AddItem(1, 10, #1/1/2024 12:00#)
        d.AddItem(2, 20, #1/1/2024 11:00#)
        Assert.Equal(#1/1/2024 10:00#, d.GetFirstItem(Date.MaxValue))
        ' GetDictNewdict keeps the pairs whose value passes the predicate: (1,10) at 10:00 fails
        ' dt > 10:30 and is dropped, while (2,20) at 11:00 stays.
        Dim kept = d.GetDictNewdict(Function(dt) dt > #1/1/2024 10:30#)
        Assert.False(kept.ContainsKey(1, 10))
        Assert.True(kept.ContainsKey(2, 20))
        ' On an empty dictionary GetFirstItem returns the default it is given, here Date.MaxValue.
        Assert.Equal(Date.MaxValue, New CR.Dicts.TwokeyDictionary(Of Long, Long, Date)().GetFirstItem(Date.MaxValue))
    End Sub

    <Fact>
    Public Sub LongDateIsReadBackAndOtherTextIsRefused()
        Dim d As New Date(2024, 3, 5, 14, 7, 9)
        Dim back As Date = CR.DateFMT.DATENOTSET
        ' GetLongDate and ConvertLongDate round-trip a date to the second; a plain dd/MM/yyyy text
        ' is refused and leaves the ByRef target holding its earlier value.
        Assert.True(CR.DateFMT.ConvertLongDate(CR.DateFMT.GetLongDate(d), back))
        Assert.Equal(d, back)
        Assert.False(CR.DateFMT.ConvertLongDate("05/03/2024 14:07:09", back))
        Assert.Equal(d, back)
        Assert.NotEqual(New Date(1900, 1, 1), CR.DateFMT.DATENOTSET)
    End Sub

    <Fact>
    Public Sub CsvListsSkipJunkAndMatchEnums()
        ' Getlist trims spaces, skips the empty item and the non-number x, and keeps the order of
        ' the numbers that remain.
        Assert.Equal({1, 22, 3}, Converter.Getlist("1, 22,,x,3").ToArray())
        ' ContainsEval matches the enum's numeric value, Very_High = 3, against the list items; an
        ' empty list matches nothing.
        Assert.True(Converter.ContainsEval("1,3", Sev.Very_High))
        Assert.False(Converter.ContainsEval("", Sev.Low))
        Assert.Equal("1,3", Converter.GetPropertyFromAllenum(Of Sev)())
        ' Looking up the number 3 gives the member name with its underscore turned into a space.
        Assert.Equal("Very High", Converter.GetEnumPropertyString(Of Sev)("3"))
        Dim rows As New List(Of CR.StringWrapper) From {New CR.StringWrapper("a,""b""")}
        ' The header is the property name; the value holds a comma and quotes, so it is wrapped in
        ' quotes and each inner quote doubled: a,"b" becomes "a,""b""".
        Assert.Equal("StrValue" & vbCrLf & """a,""""b""""""" & vbCrLf, CSVBuilder.GetColumns(rows) & CSVBuilder.GetDatastring(rows))
    End Sub
End Class
