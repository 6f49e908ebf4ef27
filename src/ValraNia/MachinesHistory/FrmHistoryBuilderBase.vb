' Sets up a read-only DevExpress grid view that shows history rows grouped by one column, with
' per-group and report-wide totals. The constructor stores the view, grid control and host form.
' Init must be called afterwards: it takes a ColumnBuilder from GetColbuilder, rebuilds the
' columns, and only then adds group summaries, because that step walks the columns just created.
' Grouping is fixed to the builder's GroupField and sorted by _GroupSorting. Group header text
' comes from a data row in each group. Subclasses change behaviour through the overridable hooks,
' such as ExcludedSummaries, GetColbuilder and DrawGroupHeader.
Imports CR
Imports LorbeZo.ReportObjects
Imports LorbeZo
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Namespace MachinesHistory
Public Class FrmHistoryBuilderBase

    Protected WithEvents gvGroupData As GridView
    Protected GridControl1 As GridControl
    Protected _Colbuilder As New ColumnBuilder
    Protected _frm As Form
    Public Const USEWDGDSESSION As Boolean = True
    Protected Shared prop As WGD.ExtraProp = WGD.EProp
    ''' <summary>
    ''' Sort direction of the group column, read by setgrouping when the columns are built; a
    ''' subclass must set it before Init for it to take effect.
    ''' </summary>
    Protected _GroupSorting As DevExpress.Data.ColumnSortOrder = DevExpress.Data.ColumnSortOrder.Ascending
    Dim _csd As CRD.GridUtilities.CustomSummaryDict

    Public Sub New(gridView1 As GridView, gridControl1 As GridControl, frm As Form)
        gvGroupData = gridView1
        Me.GridControl1 = gridControl1
        _frm = frm
        ' The base hook returns Nothing, so there is no custom summary dictionary unless a
        ' subclass overrides GetCustomSummaydict.
        _csd = GetCustomSummaydict()
        gvGroupData.OptionsBehavior.Editable = False
        TempTables.TempTableChecker.Inst.InitRefresh()
    End Sub
    Public Overridable Function GetCustomSummaydict() As CRD.GridUtilities.CustomSummaryDict
        Return Nothing
    End Function
    Public Overridable Sub Init()
        ' _Colbuilder is replaced before Buildgridcolumns because that method, setgrouping and
        ' stopGrouping all read its columns and GroupField.
        _Colbuilder = GetColbuilder()
        Buildgridcolumns()
        AddGroupSummaryItems()
    End Sub

    Protected Overridable Sub AddGroupSummaryItems()


        ' Adds one group summary per column. Games_Played is summed as whole numbers. AverageBet
        ' and UpdateTime use Custom summaries. UpdateTime's format has no placeholder, so its cell
        ' shows the literal label "Totals". The ID and reset columns get nothing, and every other
        ' column is summed to two decimals unless ExcludedSummaries lists it.
        For Each col As GridColumn In gvGroupData.Columns
            Dim gridGroupSummaryItem1 As GridGroupSummaryItem
            Select Case col.FieldName
                Case prop.Games_Played
                    gridGroupSummaryItem1 = New GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, col.FieldName, col, "{0:#,0}")
                    gvGroupData.GroupSummary.Add(gridGroupSummaryItem1)
                Case prop.AverageBet
                    gridGroupSummaryItem1 = New GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Custom, col.FieldName, col, "{0:0.000}")
                    gvGroupData.GroupSummary.Add(gridGroupSummaryItem1)
                Case prop.ResetNo, prop.GMID, prop.MachineID, prop.CashableDec
                    'do nothing
                Case prop.UpdateTime
                    gridGroupSummaryItem1 = New GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Custom, col.FieldName, col, "Totals")
                    gvGroupData.GroupSummary.Add(gridGroupSummaryItem1)
                Case Else
                    If ExcludedSummaries.Contains(col.FieldName) Then
                        'do nothing
                    Else
                        gridGroupSummaryItem1 = New GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, col.FieldName, col, "{0:#,0.00}")
                        gvGroupData.GroupSummary.Add(gridGroupSummaryItem1)
                    End If
            End Select
        Next
    End Sub
    ''' <summary>
    ''' The empty base list means every column not matched above gets a group Sum.
    ''' </summary>
    Protected Overridable Function ExcludedSummaries() As String()
        Return {}
    End Function
    Protected Overridable Function GetColbuilder() As ColumnBuilder
        Return New ColumnBuilder
    End Function
    Protected Overridable Sub Buildgridcolumns()
        Dim cols() As GridColumn = _Colbuilder.GetColumns()

        CType(GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(gvGroupData, System.ComponentModel.ISupportInitialize).BeginInit()

        _frm.SuspendLayout()
        ' The existing columns are cleared first, so rebuilding does not leave duplicate columns
        ' next to the new set.
        gvGroupData.Columns.Clear()
        Me.gvGroupData.Columns.AddRange(cols)

        gvGroupData.OptionsView.ShowFooter = True
        ' setgrouping runs after AddRange because its sort entry points at colGroup, which must
        ' already be in the view.
        setgrouping()
        gvGroupData.OptionsView.ShowGroupPanel = False
        SetReadOnly()
        UpdateFormats()
        AddEndTotals()
        stopGrouping()

        gvGroupData.ExpandAllGroups()


        ' EndInit and ResumeLayout close the batch opened above, so the grid is refreshed once
        ' rather than after each column change.
        CType(GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(gvGroupData, System.ComponentModel.ISupportInitialize).EndInit()
        _frm.ResumeLayout(False)

    End Sub
    Protected Overridable Sub GridView1_CustomDrawGroupRow(sender As Object, e As RowObjectCustomDrawEventArgs) Handles gvGroupData.CustomDrawGroupRow
        Dim view As GridView = TryCast(sender, GridView)
        Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo = TryCast(e.Info, DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo)
        ' The group row handle is turned into a data row handle, so that a row's own
        ' GroupHeaderString can serve as the text for the whole group.
        Dim r As WGD = view.GetRow(view.GetDataRowHandleByGroupRowHandle(e.RowHandle))
        ' Only group rows of the builder's GroupField get custom text; other group rows keep the
        ' default DevExpress caption.
        If info.Column.FieldName = _Colbuilder.GroupField Then
            DrawGroupHeader(r, info)
        End If
    End Sub

    Protected Overridable Sub DrawGroupHeader(wg As WGD, info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo)
        info.GroupText = wg.GroupHeaderString
    End Sub

    Protected Friend Sub UpdateFormats()
        For Each col As GridColumn In gvGroupData.Columns
            Select Case col.FieldName

                Case prop.UpdateTime
                    ' Case Else below gives every column not listed here, ID columns included, a
                    ' two-decimal numeric format.
                    col.DisplayFormat.FormatString = DateFMT.LongDate
                    col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                Case prop.Games_Played
                    col.DisplayFormat.FormatString = "{#,0}"
                    col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                Case prop.ResetNo
                    col.DisplayFormat.FormatString = "{#,0}"
                    col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                Case prop.AverageBet
                    col.DisplayFormat.FormatString = "{0:#,0.000}"
                    col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
                Case Else
                    col.DisplayFormat.FormatString = "{0:#,0.00}"
                    col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric

            End Select

        Next
    End Sub
    Public Overridable Sub stopsorting()
        For Each col As GridColumn In gvGroupData.Columns
            col.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False

        Next
    End Sub

    Public Overridable Sub stopGrouping()
        For Each col As GridColumn In gvGroupData.Columns
            ' Only GroupField may be grouped; with the group panel hidden in Buildgridcolumns,
            ' this keeps users from regrouping by other columns.
            If col.FieldName <> _Colbuilder.GroupField Then
                col.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.False
            Else
                col.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.True
            End If

        Next
    End Sub
    Protected Overridable Sub SetReadOnly()
        For Each col As GridColumn In gvGroupData.Columns
            col.OptionsColumn.AllowEdit = False
            col.OptionsColumn.ReadOnly = True
        Next
    End Sub
    Protected Overridable Sub setgrouping()
        ' With GroupCount set to 1, the first SortInfo entry becomes the grouping column, so the
        ' colGroup entry added below both sorts and groups the view.
        gvGroupData.GroupCount = 1
        gvGroupData.GroupSummary.AddRange(New GridSummaryItem() {New GridGroupSummaryItem(DevExpress.Data.SummaryItemType.None, "", Nothing, "")})
        gvGroupData.SortInfo.AddRange(New GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(_Colbuilder.colGroup, _GroupSorting)})
    End Sub

    Protected Overridable ReadOnly Property GetCol(colbuilder As ColumnBuilder) As GridColumn
        Get
            Return Nothing
        End Get
    End Property

    Protected Overridable Sub AddEndTotals()
        ' Footer totals for the whole report, following the group summary cases. ExcludedSummaries
        ' is not consulted here, so every column outside the listed cases gets a footer Sum.
        ' UpdateTime shows the fixed label "Report Totals".
        For Each col As GridColumn In gvGroupData.Columns
            Select Case col.FieldName
                Case prop.Games_Played
                    col.Summary.Add(New GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, col.FieldName, "{0:#,0}"))
                Case prop.AverageBet
                    col.Summary.Add(New GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom, col.FieldName, "{0:#,0.000}"))
                Case prop.ResetNo, prop.GMID, prop.MachineID, prop.CashableDec
                    'do nothing
                Case prop.UpdateTime
                    col.Summary.Add(New GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom, col.FieldName, "Report Totals"))
                Case Else
                    col.Summary.Add(New GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, col.FieldName, "{0:#,0.00}"))

            End Select

        Next
    End Sub
End Class
End Namespace
