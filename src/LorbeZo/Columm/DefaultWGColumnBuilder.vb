Imports System.ComponentModel
Imports DevReportSettings
Namespace Columm
Public Class DefaultWGColumnBuilder
    ''' <summary>
    ''' Every column except the two net ones takes its FieldName from this shared object, so Getdict
    ''' and GetColinfosold build their keys from the same names on every call.
    ''' </summary>
    Protected Shared prop As ReportObjects.WGD.ExtraProp = ReportObjects.WGD.EProp
    Protected Shared ReadOnly Property ShowsiteNames As Boolean
        Get
            ' This is read on each access with no caching. Getdict and GetColinfosold each read it
            ' once per call, so the site column can appear in one build and not the next if the
            ' result changes between calls.
            Return DAL.Serv.Sitesv.Inst.HasMultipleSites()
        End Get
    End Property 
    ''' <summary>
    ''' Adds the column under its FieldName, so a second column with the same FieldName makes
    ''' Dictionary.Add throw. The column's VisibleIndex is replaced by the index argument. The width
    ''' counts toward totalrelwidth even for hidden columns.
    ''' </summary>
    Protected Shared Sub AddIncindex(Of t As {ColInfo, New})(dict As Dictionary(Of String, t), col As t, ByRef index As Integer, ByRef totalrelwidth As Double)
        ' A FieldName of Nothing also makes Add throw. On either throw nothing is added, and
        ' neither index nor totalrelwidth changes.
        dict.Add(col.FieldName, col)
        ' Last walks the whole value collection on every call, so building n columns this way
        ' takes on the order of n squared steps.
        dict.Values.Last.VisibleIndex = index
        totalrelwidth += dict.Values.Last.RelativeWidth
        ' The position advances only for a non-negative index, so a column passed -1 stays hidden
        ' and takes no slot.
        If (col.VisibleIndex >= 0) Then
            index += 1
        End If
    End Sub
    ''' <summary>
    ''' Builds the session report columns in display order. totalrelwidth is added to, not reset, so
    ''' callers pass 0. From 0 the total is 1904, or 2071 when the 167-wide site column is included,
    ''' because hidden columns count too.
    ''' </summary>
    Protected Shared Function Getdict(Of t As {ColInfo, New})(stype As Type, ByRef totalrelwidth As Double) As Dictionary(Of String, t)
        ' Only AddIncindex fills this dictionary, so every column in it has passed the
        ' duplicate-key check, and its width is already in totalrelwidth.
        Dim dict As New Dictionary(Of String, t)
        ' The descriptors are collected once for stype and are used only by the SetFormatType loop
        ' at the end.
        Dim fnametosize As PropertyDescriptorCollection = TypeDescriptor.GetProperties(stype)

        ' index starts at 0, and only the AddIncindex calls that pass index itself move it. Its
        ' final value is the number of positions handed out: 15, or 16 with the site column.
        Dim index As Integer
        Dim col As t
        ' The site column is added only for venues with more than one site. At that point index is
        ' 0, so it is the first visible column.
        If ShowsiteNames Then
            col = New t With {.RelativeWidth = 167, .FieldName = prop.SiteName, .SumType = SummaryItemType.Count, .VisibleIndex = index}
            AddIncindex(dict, col, index, totalrelwidth)
        End If
        ' Literal -1 goes into the ByRef slot, so the shared index is left unchanged for these
        ' hidden machine columns.
        col = New t With {.RelativeWidth = 78, .FieldName = prop.GMID, .SumType = SummaryItemType.Count, .VisibleIndex = -1}
        AddIncindex(dict, col, -1, totalrelwidth)
        col = New t With {.RelativeWidth = 78, .FieldName = prop.MachineID, .Caption = "Machine ID", .SumType = SummaryItemType.Count, .VisibleIndex = -1}
        AddIncindex(dict, col, -1, totalrelwidth)
        col = New t With {.RelativeWidth = 78, .FieldName = prop.MachineType, .SumType = SummaryItemType.Count, .VisibleIndex = -1}
        AddIncindex(dict, col, -1, totalrelwidth)
        ' GroupIndex 0 groups the report rows by session.
        col = New t With {.RelativeWidth = 78, .FieldName = prop.Session, .Caption = "Session", .SumType = SummaryItemType.Count, .VisibleIndex = index, .GroupIndex = 0}
        AddIncindex(dict, col, index, totalrelwidth)
        ' This is the same pattern that DevExpressLongDate and AusLongDate in DateExtensions
        ' produce.
        col = New t With {.RelativeWidth = 150, .FieldName = prop.UpdateTime, .SumType = SummaryItemType.Count, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.DateTime, .SFormat = "dd/MM/yyyy HH:mm:ss"}
        AddIncindex(dict, col, index, totalrelwidth)
        ' Without the site column this gets position 2, since Session took 0 and Update Time took
        ' 1. N02 gives two decimals with group separators, so 1234.5 shows as 1,234.50 under an
        ' English culture.
        col = New t With {.RelativeWidth = 90, .FieldName = prop.Cash_InDec, .Caption = "Cash In", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"}
        AddIncindex(dict, col, index, totalrelwidth)
        col = New t With {.RelativeWidth = 140, .FieldName = prop.TicketedFundsInDec, .Caption = "Ticketed Funds In", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"}
        AddIncindex(dict, col, index, totalrelwidth)
        col = New t With {.RelativeWidth = 123, .FieldName = prop.ElectronicFundsInDec, .Caption = "Electronic Funds In", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"}
        AddIncindex(dict, col, index, totalrelwidth)
        col = New t With {.RelativeWidth = 123, .FieldName = prop.AllFundsInDec, .Caption = "Total Funds In", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"}
        AddIncindex(dict, col, index, totalrelwidth)
        col = New t With {.RelativeWidth = 102, .FieldName = prop.Funds_OutDec, .Caption = "Total Funds Out", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"}
        AddIncindex(dict, col, index, totalrelwidth)
        ' Passing -1 leaves index where Total Funds Out left it, so Tickets Out To EGM receives 7
        ' without the site column. This column's 110 width still counts toward the 1904 total.
        col = New t With {.RelativeWidth = 110, .FieldName = prop.FundWithdrawnDec, .Caption = "Funds Out Not to EGM", .SumType = SummaryItemType.Sum, .VisibleIndex = -1, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"}
        AddIncindex(dict, col, -1, totalrelwidth)
        col = New t With {.RelativeWidth = 110, .FieldName = prop.TicketsOutDec, .Caption = "Tickets Out To EGM", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"}
        AddIncindex(dict, col, index, totalrelwidth)
        col = New t With {.RelativeWidth = 102, .FieldName = prop.TurnoverDec, .Caption = "Turnover", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"}
        AddIncindex(dict, col, index, totalrelwidth)
        col = New t With {.RelativeWidth = 115, .FieldName = prop.GameAndSAPWonDec, .Caption = "Games And SAP Won", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"}
        AddIncindex(dict, col, index, totalrelwidth)
        col = New t With {.RelativeWidth = 78, .FieldName = prop.CashableDec, .Caption = "Cashable", .SumType = SummaryItemType.Count, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"}
        AddIncindex(dict, col, index, totalrelwidth)
        ' The 7 set here does not survive, because AddIncindex assigns the running index instead.
        col = New t With {.RelativeWidth = 115, .FieldName = prop.Games_Played, .Caption = "Games Played", .SumType = SummaryItemType.Sum, .VisibleIndex = 7, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N00"}
        ' The running index here is 11 without the site column, or 12 with it, and that is the
        ' position Games Played keeps.
        AddIncindex(dict, col, index, totalrelwidth)
        ' N03 shows three decimals, so an average bet of 0.25 appears as 0.250.
        col = New t With {.RelativeWidth = 78, .Caption = "Average Bet", .FieldName = prop.AverageBet, .SumType = SummaryItemType.Average, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N03"}
        AddIncindex(dict, col, index, totalrelwidth)
        col = New t With {.RelativeWidth = 78, .FieldName = "NetWinLossDec", .Caption = "Net Win/Loss", .SumType = SummaryItemType.Count, .VisibleIndex = -1, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"}
        ' Because index is passed here rather than -1, the -1 in the initializer is replaced and
        ' this column takes the next position, 13 without the site column. index then advances.
        AddIncindex(dict, col, index, totalrelwidth)
        col = New t With {.RelativeWidth = 78, .FieldName = "NetTotalFundsInDec", .Caption = "Net Total Funds In", .SumType = SummaryItemType.Count, .VisibleIndex = -1, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"}
        ' The same happens here: this column takes 14 without the site column, which leaves index
        ' at 15.
        AddIncindex(dict, col, index, totalrelwidth)
        ' Runs only after every column exists, so each one sees the property descriptors of stype.
        For Each c In dict.Values
            c.SetFormatType(fnametosize)
        Next
        Return dict
    End Function
    ''' <summary>
    ''' List-based form of the same layout. There is no dictionary, so a repeated FieldName is kept
    ''' rather than rejected. VisibleIndex values stay exactly as written, including the fixed 7 for
    ''' Games Played.
    ''' </summary>
    Public Shared Function GetColinfosold(Of t As {ColInfo, New})(stype As Type, ByRef totalrelwidth As Double) As List(Of t)
        ' Unlike Getdict, this builds the list without AddIncindex, so each step below updates
        ' index and totalrelwidth by hand. Starting from 0, the total reaches 1560, or 1727 with
        ' the site column, because the three leading hidden columns and Funds Out Not to EGM are
        ' left out while the two hidden net columns are counted.
        Dim l As New List(Of t)
        Dim fnametosize As PropertyDescriptorCollection = TypeDescriptor.GetProperties(stype)

        ' index starts at 0. Each visible column's initializer reads it before the increment that
        ' follows, which gives Session 0 and Update Time 1 without the site column.
        Dim index As Integer
        If ShowsiteNames Then
            l.Add(New t With {.RelativeWidth = 167, .FieldName = prop.SiteName, .SumType = SummaryItemType.Count, .VisibleIndex = index})
            ' The site column takes position 0, which pushes every later running position up by
            ' one.
            totalrelwidth += l.Last.RelativeWidth
            index += 1
        End If
        ' These hidden columns add nothing to totalrelwidth here.
        l.Add(New t With {.RelativeWidth = 78, .FieldName = prop.GMID, .SumType = SummaryItemType.Count, .VisibleIndex = -1})
        l.Add(New t With {.RelativeWidth = 78, .FieldName = prop.MachineID, .Caption = "Machine ID", .SumType = SummaryItemType.Count, .VisibleIndex = -1})
        l.Add(New t With {.RelativeWidth = 78, .FieldName = prop.MachineType, .SumType = SummaryItemType.Count, .VisibleIndex = -1})
        l.Add(New t With {.RelativeWidth = 78, .FieldName = prop.Session, .Caption = "Session", .SumType = SummaryItemType.Count, .VisibleIndex = index, .GroupIndex = 0})
        totalrelwidth += l.Last.RelativeWidth
        index += 1
        l.Add(New t With {.RelativeWidth = 150, .FieldName = prop.UpdateTime, .SumType = SummaryItemType.Count, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.DateTime, .SFormat = "dd/MM/yyyy HH:mm:ss"})
        totalrelwidth += l.Last.RelativeWidth
        index += 1
        l.Add(New t With {.RelativeWidth = 90, .FieldName = prop.Cash_InDec, .Caption = "Cash In", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"})
        totalrelwidth += l.Last.RelativeWidth
        index += 1
        l.Add(New t With {.RelativeWidth = 140, .FieldName = prop.TicketedFundsInDec, .Caption = "Ticketed Funds In", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"})
        totalrelwidth += l.Last.RelativeWidth
        index += 1
        l.Add(New t With {.RelativeWidth = 123, .FieldName = prop.ElectronicFundsInDec, .Caption = "Electronic Funds In", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"})
        totalrelwidth += l.Last.RelativeWidth
        index += 1
        l.Add(New t With {.RelativeWidth = 123, .FieldName = prop.AllFundsInDec, .Caption = "Total Funds In", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"})
        totalrelwidth += l.Last.RelativeWidth
        index += 1
        l.Add(New t With {.RelativeWidth = 102, .FieldName = prop.Funds_OutDec, .Caption = "Total Funds Out", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"})
        totalrelwidth += l.Last.RelativeWidth
        index += 1
        l.Add(New t With {.RelativeWidth = 110, .FieldName = prop.TicketsOutDec, .Caption = "Tickets Out To EGM", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"})
        totalrelwidth += l.Last.RelativeWidth
        index += 1
        l.Add(New t With {.RelativeWidth = 102, .FieldName = prop.TurnoverDec, .Caption = "Turnover", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"})
        totalrelwidth += l.Last.RelativeWidth
        index += 1
        l.Add(New t With {.RelativeWidth = 115, .FieldName = prop.GameAndSAPWonDec, .Caption = "Games And SAP Won", .SumType = SummaryItemType.Sum, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"})
        totalrelwidth += l.Last.RelativeWidth
        index += 1
        l.Add(New t With {.RelativeWidth = 78, .FieldName = prop.CashableDec, .Caption = "Cashable", .SumType = SummaryItemType.Count, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"})
        totalrelwidth += l.Last.RelativeWidth
        index += 1
        ' index is 11 here without the site column and is still incremented afterwards. Average
        ' Bet therefore gets 12, and no column gets 11.
        l.Add(New t With {.RelativeWidth = 115, .FieldName = prop.Games_Played, .Caption = "Games Played", .SumType = SummaryItemType.Sum, .VisibleIndex = 7, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N00"})
        totalrelwidth += l.Last.RelativeWidth
        index += 1
        l.Add(New t With {.RelativeWidth = 78, .Caption = "Average Bet", .FieldName = prop.AverageBet, .SumType = SummaryItemType.Average, .VisibleIndex = index, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N03"})
        totalrelwidth += l.Last.RelativeWidth
        index += 1
        l.Add(New t With {.RelativeWidth = 78, .FieldName = "NetWinLossDec", .Caption = "Net Win/Loss", .SumType = SummaryItemType.Count, .VisibleIndex = -1, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"})
        ' This column is hidden by -1, yet its 78 width is added and index still advances. That
        ' changes no position, because every column added after this one is hidden too.
        totalrelwidth += l.Last.RelativeWidth
        index += 1
        l.Add(New t With {.RelativeWidth = 78, .FieldName = "NetTotalFundsInDec", .Caption = "Net Total Funds In", .SumType = SummaryItemType.Count, .VisibleIndex = -1, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"})
        totalrelwidth += l.Last.RelativeWidth
        index += 1
        ' Added last and without touching totalrelwidth, so its width is left out of the total.
        l.Add(New t With {.RelativeWidth = 110, .FieldName = prop.FundWithdrawnDec, .Caption = "Funds Out Not to EGM", .SumType = SummaryItemType.Sum, .VisibleIndex = -1, .FormatType = MivaLio.Columns.FormatType.Numeric, .SFormat = "N02"})
        For Each c In l
            c.SetFormatType(fnametosize)
        Next
        Return l

    End Function
    ''' <summary>
    ''' Columns come back in the order the dictionary enumerates its values.
    ''' </summary>
    Public Shared Function GetColinfos(Of t As {ColInfo, New})(stype As Type, ByRef totalrelwidth As Double) As List(Of t)
   
        ' totalrelwidth passes through by reference, so the caller's variable grows exactly as
        ' Getdict grows it. A repeated FieldName surfaces here as the exception from
        ' Dictionary.Add.
        Return Getdict(Of t)(stype, totalrelwidth).Values.ToList
    End Function
 ''' <summary>
 ''' Recomputes positions after columns are hidden or removed. Visible columns are renumbered
 ''' without gaps from 0, e.g. 0, 2, 5 become 0, 1, 2. totalrelwidth is reset and then sums only the
 ''' visible widths.
 ''' </summary>
 Protected   Shared Sub Reindexdict(Of t As {ColInfo, New})(dict As Dictionary(Of String, t), ByRef totalrelwidth As Double)
        ' The total is reset first, so unlike Getdict the result replaces any earlier total
        ' instead of adding to it, and callers need not pass 0.
        totalrelwidth = 0
        Dim index As Integer
        ' Positions follow the order in which dict.Values enumerates. Applied straight to
        ' Getdict's dictionary without the site column, the four -1 columns keep -1 and the other
        ' fifteen keep 0 to 14. The total becomes 1904 minus 344 (78 + 78 + 78 + 110), which is
        ' 1560.
        For Each col In dict.Values
            ' Zero counts as visible, so only negative positions are skipped. A column set to -1
            ' before this call drops out, and the columns after it close the gap.
            If col.VisibleIndex >= 0 Then
                col.VisibleIndex = index
                totalrelwidth += col.RelativeWidth
                index += 1
            End If
        Next
    End Sub
End Class
End Namespace
