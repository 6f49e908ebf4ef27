Imports DevExpress.Data
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

Namespace GridUtilities
    ''' <summary>
    ''' Works out a grid's Custom group and total summaries: each summary's field name picks the
    ''' calculator that takes the rows of the group (or of the whole grid).
    ''' </summary>
    Public MustInherit Class CustomSummaryDict
        ''' <summary>
        ''' Declared WithEvents so the Handles clause below is hooked up as soon as the constructor
        ''' assigns the view.
        ''' </summary>
        Protected WithEvents GridView1 As GridView
        ''' <summary>
        ''' Taken from Getdicts once, in the constructor; the handler looks up group summaries here
        ''' by the summary item's FieldName.
        ''' </summary>
        Protected _dictgroup As Dictionary(Of String, ISummaryCalcer)
        Protected _dicttotal As Dictionary(Of String, ISummaryCalcer)

        ''' <summary>
        ''' The grid calls Start once, then Incvalues for each row of the group or grid, then
        ''' getvalue at Finalize; one instance per field serves every group, so its running state
        ''' must be reset in Start.
        ''' </summary>
        Public Interface ISummaryCalcer
            Sub Start()
            Sub Incvalues(view As GridView, e As CustomSummaryEventArgs)
            Function getvalue() As Object
        End Interface

        ''' <summary>The calculators of the group summaries and of the totals, by field name.</summary>
        Public Class SummaryDicts
            ''' <summary>
            ''' Public fields, filled through AddGroupSummary and AddTotalSummary and read by the
            ''' constructor.
            ''' </summary>
            Public _dictgroup As New Dictionary(Of String, ISummaryCalcer)
            Public _dicttotal As New Dictionary(Of String, ISummaryCalcer)

            ''' <summary>Group summary of field: the sum of dividend over the sum of divisor.</summary>
            Public Sub AddGroupSummary(field As String, dividend As String, divisor As String)
                ' Assigning through the indexer replaces an earlier calculator for the same field
                ' instead of throwing.
                _dictgroup(field) = New RatioCalcer(dividend, divisor)
            End Sub
            Public Sub AddTotalSummary(field As String, dividend As String, divisor As String)
                _dicttotal(field) = New RatioCalcer(dividend, divisor)
            End Sub
        End Class

        ''' <summary>
        ''' Summing both fields first and dividing once gives a weighted ratio: rows (10, 4) and
        ''' (20, 6) give 30 / 10 = 3, not the mean of 2.5 and 3.33.
        ''' </summary>
        Private Class RatioCalcer
            Implements ISummaryCalcer
            Private ReadOnly _dividend As String
            Private ReadOnly _divisor As String
            Private _dividendSum As Decimal
            Private _divisorSum As Decimal

            Public Sub New(dividend As String, divisor As String)
                _dividend = dividend
                _divisor = divisor
            End Sub
            Public Sub Start() Implements ISummaryCalcer.Start
                ' Without this reset, the sums of one group would carry into the next, since the
                ' same instance is reused.
                _dividendSum = 0
                _divisorSum = 0
            End Sub
            Public Sub Incvalues(view As GridView, e As CustomSummaryEventArgs) Implements ISummaryCalcer.Incvalues
                ' Cells are read by field name from the view, so dividend and divisor must be
                ' field names of that view.
                _dividendSum += ToDec(view.GetRowCellValue(e.RowHandle, _dividend))
                _divisorSum += ToDec(view.GetRowCellValue(e.RowHandle, _divisor))
            End Sub
            Public Function getvalue() As Object Implements ISummaryCalcer.getvalue
                ' A zero divisor sum, including a group with no rows, gives 0 instead of a
                ' division error.
                If _divisorSum = 0 Then Return 0D
                Return _dividendSum / _divisorSum
            End Function
            Private Shared Function ToDec(v As Object) As Decimal
                ' Empty cells and DBNull count as 0 and still take part in the sums.
                If v Is Nothing OrElse IsDBNull(v) Then Return 0
                Return Convert.ToDecimal(v)
            End Function
        End Class

        Public Sub New(gv As GridView)
            GridView1 = gv
            ' Getdicts runs inside the base constructor, before a subclass's own constructor body
            ' and field initializers, so an override must not depend on them.
            Dim d = Getdicts()
            _dictgroup = d._dictgroup
            _dicttotal = d._dicttotal
        End Sub

        Protected MustOverride Function Getdicts() As SummaryDicts

        Protected Overridable Sub GridView1_CustomSummaryCalculate(sender As Object, e As CustomSummaryEventArgs) Handles GridView1.CustomSummaryCalculate
            Dim view = TryCast(sender, GridView)
            Dim calcer As ISummaryCalcer = Nothing
            If e.IsGroupSummary Then
                Dim gsum = TryCast(e.Item, GridGroupSummaryItem)
                If gsum Is Nothing OrElse Not _dictgroup.TryGetValue(gsum.FieldName, calcer) Then Return
            ElseIf e.IsTotalSummary Then
                Dim csum = TryCast(e.Item, GridColumnSummaryItem)
                If csum Is Nothing OrElse Not _dicttotal.TryGetValue(csum.FieldName, calcer) Then Return
            Else
                ' Summaries that are neither group nor total summaries are left to the grid.
                Return
            End If
            ' Other SummaryProcess values are ignored.
            Select Case e.SummaryProcess
                Case CustomSummaryProcess.Start
                    calcer.Start()
                Case CustomSummaryProcess.Calculate
                    calcer.Incvalues(view, e)
                Case CustomSummaryProcess.Finalize
                    e.TotalValue = calcer.getvalue
            End Select
        End Sub
    End Class
End Namespace
