' Custom running summaries for report columns. Each one resets its totals, adds the current row on
' each row change and returns its result when the report asks for it. AverageBetCustom gives a
' games-weighted average bet over WGD rows. TstimatmachineCustom totals time at machine for
' PresMemberSession rows and returns it as an hh:mm:ss string.
Imports DevReports.Columns.TableColumnBuilder
Imports DevReports.CSVAttachments.TableColbuilderCSAtachCreatorWithHiddenvalues
Imports LorbeZo.ReportObjects
Imports LorbeZo.ReportObjects.MemberSessions
Imports LorbeZo.DebugViews

Namespace Reportmakers.CustomSums
''' <summary>
''' i have to sum everything and div by total GP
''' </summary>
''' <remarks></remarks>
Public Class AverageBetCustom
    Inherits CustomsumMakerBase
    Dim totalgp As Long
    Dim totalturn As Double

    Sub New(mrpt As DevExpress.XtraReports.UI.XtraReport)
        MyBase.New(mrpt)
    End Sub

    Public Overrides Sub SummaryReset(ByVal sender As Object, ByVal e As EventArgs)
        totalgp = 0
        totalturn = 0
    End Sub

    Public Overrides Sub SummaryRowChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Rows of another type are ignored, so they add neither games nor turnover.
        Dim mp As WGD = TryCast(_rpt.GetCurrentRow, WGD)
        If mp IsNot Nothing Then
            totalgp += mp.Games_Played
            totalturn += mp.TurnoverDec
        End If
    End Sub

    Public Overrides Sub OnSummaryGetResult(ByVal sender As Object, ByVal e As DevExpress.XtraReports.UI.SummaryGetResultEventArgs)
        ' Turnover is divided by games rather than taking a mean of row averages: rows of 10 games
        ' with 50 turnover and 30 games with 30 turnover give 80 / 40 = 2, not 3. With no games
        ' the result is 0.
        If totalgp > 0 Then
            e.Result = totalturn / totalgp
        Else
            e.Result = 0
        End If
        e.Handled = True
    End Sub

    Public Overrides Sub SummaryCalculated(ByVal sender As Object, ByVal e As DevExpress.XtraReports.UI.TextFormatEventArgs)
        ' The current row's games and turnover are also added to the totals here.
        Dim mp As WGD = TryCast(_rpt.GetCurrentRow, WGD)
        If mp IsNot Nothing Then
            totalgp += mp.Games_Played
            totalturn += mp.TurnoverDec
        End If
    End Sub

End Class

''' <summary>
''' time at machine format as timespan
''' </summary>
''' <remarks></remarks>
Friend Class TstimatmachineCustom
    Inherits CustomsumMakerBase
    Dim tstotal As TimeSpan

    Sub New(mrpt As DevExpress.XtraReports.UI.XtraReport)
        MyBase.New(mrpt)
    End Sub

    Public Overrides Sub SummaryReset(ByVal sender As Object, ByVal e As EventArgs)
        tstotal = New TimeSpan
    End Sub

    Public Overrides Sub SummaryRowChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim mp As PresMemberSession = TryCast(_rpt.GetCurrentRow, PresMemberSession)
        If mp IsNot Nothing Then
            tstotal += mp.TimeAtMachine
        End If
    End Sub

    Public Overrides Sub OnSummaryGetResult(ByVal sender As Object, ByVal e As DevExpress.XtraReports.UI.SummaryGetResultEventArgs)
        ' The summed TimeSpan is returned as text, so the cell shows a formatted duration rather
        ' than a number.
        e.Result = tstotal.hhmmssString
        e.Handled = True
    End Sub

    Public Overrides Sub SummaryCalculated(ByVal sender As Object, ByVal e As DevExpress.XtraReports.UI.TextFormatEventArgs)
        Dim mp As PresMemberSession = TryCast(_rpt.GetCurrentRow, PresMemberSession)
        If mp IsNot Nothing Then
            tstotal += mp.TimeAtMachine
        End If
    End Sub
End Class
End Namespace
