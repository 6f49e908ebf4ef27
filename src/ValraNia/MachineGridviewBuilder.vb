' Sets numeric display formats, group sum summaries and footer totals on DevExpress grid columns,
' and switches the group sums on and off. IsHidden starts True, so the first Togglehiding call
' adds group sums.
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Public Class MachineGridviewBuilder
#Region "MyRegion"
    Friend ReadOnly Property IsHidden As Boolean = True

    Public Sub UpdateFormats(ByVal GridView1 As GridView, ByVal ParamArray cols As GridColumn())
        For Each column In cols
            ' A value of 1234.5 shows as " 1,234.50", with a leading space and two decimals.
            column.DisplayFormat.FormatString = " {0:0,0.00}"
            column.DisplayFormat.FormatType = FormatType.Numeric
        Next
    End Sub
#End Region

    Public Sub AddSummaryItems(ByVal GridView1 As GridView, ByVal ParamArray cols As GridColumn())
        ' Togglehiding reads this flag to know that group sums are present.
        _IsHidden = False
        For Each column In cols
            ' For example, 1500.5 shows as "Total 1,500.5", with trailing zeros dropped.
            Dim summaryItem As GridGroupSummaryItem = New GridGroupSummaryItem(SummaryItemType.Sum, column.FieldName, column, "Total {0:#,0.##}")
            GridView1.GroupSummary.Add(summaryItem)
        Next
    End Sub
    Public Sub AddEndTotals(ByVal GridView1 As GridView, ByVal ParamArray cols As GridColumn())
        For Each column In cols
            ' Footer totals are not removed by HideGroupsummary.
            column.Summary.Add(New GridColumnSummaryItem(SummaryItemType.Sum, column.FieldName, "Total {0:#,0.##}"))
        Next
    End Sub

    Friend Sub HideGroupsummary(ByVal GridView1 As GridView)
        _IsHidden = True
        ' Removing from the end keeps each index valid as the count shrinks.
        For i As Integer = GridView1.GroupSummary.Count - 1 To 0 Step -1
            GridView1.GroupSummary.RemoveAt(i)
        Next i

    End Sub

    Friend Sub Togglehiding(ByVal GridView1 As GridView, ByVal ParamArray cols As GridColumn())
        If _IsHidden Then
            AddSummaryItems(GridView1, cols)
        Else
            HideGroupsummary(GridView1)
        End If
    End Sub
End Class
