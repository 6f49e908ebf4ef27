Imports DevReports.CSVAttachments

Public Class ReportMakerTests

    ''' <summary>
    ''' Builds three sales (two in North, one in South) and four columns. Machine is visible at 0,
    ''' sorted descending. Amount is visible at 1, summed and formatted N2. Id is hidden, and Site
    ''' is grouped.
    ''' </summary>
    Private Shared Function NewMaker() As SalesMaker
        Dim m As New SalesMaker
        m.Rows.AddRange({
            New Sale With {.Site = "North", .Machine = "M1", .Amount = 1200.5, .Id = 7},
            New Sale With {.Site = "South", .Machine = "M3", .Amount = 5, .Id = 9},
            New Sale With {.Site = "North", .Machine = "M2", .Amount = 20, .Id = 8}})
        m.SetColumns(New List(Of Col) From {
            New Col With {.FieldName = "Amount", .Caption = "Amount", .VisibleIndex = 1, .SumType = SummaryItemType.Sum, .SFormat = "N2"},
            New Col With {.FieldName = "Id", .Caption = "Id", .VisibleIndex = -1},
            New Col With {.FieldName = "Machine", .Caption = "Machine", .VisibleIndex = 0, .SortOrder = ColSortOrder.Descending},
            New Col With {.FieldName = "Site", .Caption = "Site", .GroupIndex = 0}})
        Return m
    End Function

    ''' <summary>
    ''' Reads the whole attachment stream as text, so the PDF assertions search its raw content for
    ''' the table text.
    ''' </summary>
    Private Shared Function Text(att As System.Net.Mail.Attachment) As String
        Using r As New IO.StreamReader(att.ContentStream)
            Return r.ReadToEnd()
        End Using
    End Function

    <Fact>
    Public Sub ThePdfAttachmentHoldsTheRowsAndTheGroupSums()
        Dim serr As String = Nothing
        ' serr stays Nothing when the attachment is made without error.
        Dim att = NewMaker().GetReportattachmentCreator().CreateAttachment(serr)

        Assert.Null(serr)
        Assert.Equal("Sales.pdf", att.Name)
        Dim pdf = Text(att)
        ' Header from the columns, detail rows by the column sort (Machine descending) within a site.
        Assert.Contains("(Machine | Amount)", pdf)
        ' Within North, Machine descending puts M2 ahead of M1.
        Assert.True(pdf.IndexOf("(M2 | 20.00)") < pdf.IndexOf("(M1 | 1,200.50)"))
        ' North totals 1200.5 + 20 = 1,220.50, South totals 5.00, and the report total is
        ' 1,225.50.
        Assert.Contains("(Total | 1,220.50)", pdf)
        Assert.Contains("(Total | 5.00)", pdf)
        Assert.Contains("(ReportTotal | 1,225.50)", pdf)
    End Sub

    <Fact>
    Public Sub TheCsvPutsGroupedColumnsFirstAndFormatsWithoutGroupSeparators()
        Dim m = NewMaker()
        m.BuildReport()
        Dim csv = New TableColbuilderCSAtachCreator(m, m.ColumnBuilder).GetCSVString()
        ' Rows keep source-list order here (North M1, South M3, North M2). The grouped Site column
        ' comes first and hidden Id is left out. N2 prints 1200.50 with no thousands separator.
        Assert.Equal("Site,Machine,Amount" & vbCrLf & "North,M1,1200.50" & vbCrLf & "South,M3,5.00" & vbCrLf & "North,M2,20.00" & vbCrLf, csv)

        ' The hidden-values variant adds Id right after the grouped column: 7 for the first row.
        Dim withHidden = New TableColbuilderCSAtachCreatorWithHiddenvalues(m, m.ColumnBuilder).GetCSVString()
        Assert.StartsWith("Site,Id,Machine,Amount" & vbCrLf & "North,7,M1,1200.50" & vbCrLf, withHidden)
    End Sub

    <Fact>
    Public Sub TheCsvAttachmentIsNamedAfterTheReportAndFollowsTheFilter()
        Dim m = NewMaker()
        ' Only the two North rows remain. Here they come out in Machine-descending order, M2
        ' before M1.
        m.Filter = "[Site] = 'North'"
        m.BuildReport()
        Dim serr As String = Nothing
        Dim att = New TableColbuilderCSAtachCreator(m, m.ColumnBuilder).CreateAttachment(serr)

        Assert.Equal("Sales.csv", att.Name)
        Assert.Equal("Site,Machine,Amount" & vbCrLf & "North,M2,20.00" & vbCrLf & "North,M1,1200.50" & vbCrLf, Text(att))
    End Sub

    <Fact>
    Public Sub ColumnsGoToTheirTablesWithTheirFormats()
        Dim m = NewMaker()
        m.BuildReport()
        Dim info = m.IReportInfoWithCols
        ' There are only two detail cells: Site goes to the group header and Id is hidden.
        Dim detail = info.DetailsTable.Rows(0).Cells
        Assert.Equal(2, detail.Count)
        Assert.Equal("[Machine]", detail(0).ExpressionBindings(0).Expression)
        Assert.Equal("{0:N2}", detail(1).TextFormatString)
        ' Cell 1 of the site footer sits under Amount and holds its group sum.
        Assert.Equal("sumSum([Amount])", info.GroupFooterTable1.Rows(0).Cells(1).ExpressionBindings(0).Expression)
        Dim sort = info.Detail.SortFields.Single
        Assert.Equal("Machine", sort.FieldName)
        Assert.Equal(XRColumnSortOrder.Descending, sort.SortOrder)
    End Sub

    <Fact>
    Public Sub TheFilteredCsvLeavesAMissingValueEmpty()
        Dim m = NewMaker()
        ' The first North row's Machine is cleared, so its CSV field is empty and that row comes
        ' after M2.
        m.Rows(0).Machine = Nothing
        m.Filter = "[Site] = 'North'"
        m.BuildReport()
        Dim csv = New TableColbuilderCSAtachCreator(m, m.ColumnBuilder).GetCSVString()
        Assert.Equal("Site,Machine,Amount" & vbCrLf & "North,M2,20.00" & vbCrLf & "North,,1200.50" & vbCrLf, csv)
    End Sub

    <Fact>
    Public Sub AClearedReportIsBuiltAgainForTheNextPdf()
        Dim m = NewMaker()
        m.BuildReport()
        ' After the attachments are cleared, a new PDF is still made, with no error text.
        m.ClearAttachments()
        Dim serr As String = Nothing
        Assert.NotNull(m.GetReportattachmentCreator().CreateAttachment(serr))
        Assert.Null(serr)
    End Sub

End Class
