' Stand-in for the DevExpress suite, for building and running here (not the vendor's code):
' XtraGrid. A GridControl shows its MainView's rows in a DataGridView: columns, filter, sort,
' groups with their summaries, the footer totals, focused/selected rows and the row events.
Imports System.Windows.Forms
Imports DevExpress.Data
Imports DXStandIn

Namespace DevExpress.XtraGrid
    Public Class GridSummaryItem
        Public Sub New()
        End Sub
        Public Sub New(summaryType As SummaryItemType, fieldName As String, displayFormat As String)
            Me.SummaryType = summaryType : Me.FieldName = fieldName : Me.DisplayFormat = displayFormat
        End Sub
        Public Property SummaryType As SummaryItemType = SummaryItemType.None
        Public Property FieldName As String
        Public Property DisplayFormat As String
        Public Property Format As IFormatProvider
        Public Property Tag As Object
        Friend Function Compute(view As Views.Grid.GridView, rows As IList(Of Object), isGroup As Boolean, level As Integer) As Object
            If SummaryType = SummaryItemType.Custom Then
                Dim e As New CustomSummaryEventArgs With {.Item = Me, .IsGroupSummary = isGroup, .GroupLevel = level, .SummaryProcess = CustomSummaryProcess.Start}
                view.RaiseCustomSummary(e)
                For Each r In rows
                    e.Row = r : e.FieldValue = RowAccess.GetValue(r, FieldName) : e.SummaryProcess = CustomSummaryProcess.Calculate
                    view.RaiseCustomSummary(e)
                Next
                e.SummaryProcess = CustomSummaryProcess.Finalize
                view.RaiseCustomSummary(e)
                Return e.TotalValue
            End If
            If SummaryType = SummaryItemType.None Then Return Nothing
            Dim f = FieldName
            Dim gi = TryCast(Me, GridGroupSummaryItem)
            If String.IsNullOrEmpty(f) AndAlso gi IsNot Nothing AndAlso gi.ShowInGroupColumnFooter IsNot Nothing Then f = gi.ShowInGroupColumnFooter.FieldName
            Return Expressions.Aggregate(If(SummaryType = SummaryItemType.Average, "avg", SummaryType.ToString()), rows.Select(Function(r) RowAccess.GetValue(r, f)).ToList())
        End Function
        Friend Function Text(v As Object) As String
            If String.IsNullOrEmpty(DisplayFormat) Then Return If(SummaryType = SummaryItemType.Custom, Convert.ToString(v), SummaryType.ToString() & "=" & Convert.ToString(v))
            Return Expressions.Format(v, DisplayFormat)
        End Function
    End Class
    Public Class GridColumnSummaryItem
        Inherits GridSummaryItem
        Public Sub New()
        End Sub
        Public Sub New(summaryType As SummaryItemType)
            Me.SummaryType = summaryType
        End Sub
        Public Sub New(summaryType As SummaryItemType, fieldName As String, displayFormat As String)
            MyBase.New(summaryType, fieldName, displayFormat)
        End Sub
    End Class
    Public Class GridGroupSummaryItem
        Inherits GridSummaryItem
        Public Sub New()
        End Sub
        Public Sub New(summaryType As SummaryItemType, fieldName As String, showInColumn As Columns.GridColumn, displayFormat As String)
            MyBase.New(summaryType, fieldName, displayFormat)
            Me.ShowInGroupColumnFooter = showInColumn
        End Sub
        Public Property ShowInGroupColumnFooter As Columns.GridColumn
    End Class

    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize
        Public Const InvalidRowHandle As Integer = Integer.MinValue
        Friend ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
            .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoGenerateColumns = False, .ReadOnly = True}
        Private _ds As Object
        Private _view As Views.Base.BaseView
        Public Sub New()
            Controls.Add(Grid)
            AddHandler Grid.CellDoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler Grid.CellClick, Sub(s, e) OnClick(e)
        End Sub
        Public Property DataSource As Object
            Get
                Return _ds
            End Get
            Set(value As Object)
                Dim old = TryCast(_ds, IBindingList)
                If old IsNot Nothing Then RemoveHandler old.ListChanged, AddressOf ListChanged
                _ds = value
                Dim bl = TryCast(value, IBindingList)
                If bl IsNot Nothing Then AddHandler bl.ListChanged, AddressOf ListChanged
                If _view IsNot Nothing Then _view.RefreshData()
            End Set
        End Property
        Private Sub ListChanged(sender As Object, e As ListChangedEventArgs)
            ' Skipping ItemChanged leaves an edited item showing its old cell texts until some
            ' later refresh, because Fill copies the texts into the DataGridView; DevExpress
            ' updates the changed row when the list reports ItemChanged.
            If _view IsNot Nothing AndAlso e.ListChangedType <> ListChangedType.ItemChanged Then _view.RefreshData()
        End Sub
        Public Property MainView As Views.Base.BaseView
            Get
                Return _view
            End Get
            Set(value As Views.Base.BaseView)
                _view = value
                If value IsNot Nothing Then value.GridControl = Me : value.RefreshData()
            End Set
        End Property
        Public Property DefaultView As Views.Base.BaseView
            Get
                Return _view
            End Get
            Set(value As Views.Base.BaseView)
                MainView = value
            End Set
        End Property
        Public ReadOnly Property ViewCollection As New ItemList(Of Views.Base.BaseView)
        Public ReadOnly Property RepositoryItems As New ItemList(Of XtraEditors.Repository.RepositoryItem)
        Public ReadOnly Property EmbeddedNavigator As New Control
        ''' <summary>
        ''' Never read in this stub, so no navigator bar appears when this is True, unlike
        ''' DevExpress, which shows its record navigator under the rows; EmbeddedNavigator is a bare
        ''' control that is never added to Controls.
        ''' </summary>
        Public Property UseEmbeddedNavigator As Boolean
        Public Property MenuManager As Object
        Public Property LookAndFeel As New LookAndFeelInfo
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _view IsNot Nothing Then _view.RefreshData()
        End Sub
        Public Overrides Sub Refresh()
            If _view IsNot Nothing Then _view.RefreshData()
            MyBase.Refresh()
        End Sub
        Public Sub RefreshDataSource()
            Refresh()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Class GridColumnOptions
        Public Property AllowEdit As Boolean = True
        Public Property AllowFocus As Boolean = True
        Public Property AllowShowHide As Boolean = True
        Public Property AllowGroup As Utils.DefaultBoolean
        Public Property AllowSort As Utils.DefaultBoolean
        Public Property [ReadOnly] As Boolean
    End Class
    Public Class GridColumn
        Private _visible As Boolean = False
        Private _visibleIndex As Integer = -1
        Public Property Name As String
        Public Property FieldName As String
        Public Property Caption As String = ""
        Public Property CustomizationCaption As String
        Public Property Width As Integer = 75
        Public Property MinWidth As Integer
        Public Property GroupIndex As Integer = -1
        Public Property SortOrder As ColumnSortOrder
        Public Property ColumnEdit As XtraEditors.Repository.RepositoryItem
        Public Property Tag As Object
        Public Property View As Views.Grid.GridView
        Public ReadOnly Property DisplayFormat As New FormatInfo
        Public ReadOnly Property AppearanceCell As New AppearanceObject
        Public ReadOnly Property AppearanceHeader As New AppearanceObject
        Public ReadOnly Property OptionsColumn As New GridColumnOptions
        Public ReadOnly Property Summary As New ItemList(Of GridSummaryItem)
        Public ReadOnly Property SummaryItem As GridColumnSummaryItem
            Get
                If Summary.Count = 0 Then Summary.Add(New GridColumnSummaryItem With {.FieldName = FieldName})
                Return TryCast(Summary(0), GridColumnSummaryItem)
            End Get
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value AndAlso _visibleIndex < 0 Then _visibleIndex = Integer.MaxValue
                If Not value Then _visibleIndex = -1
            End Set
        End Property
        Public Property VisibleIndex As Integer
            Get
                Return _visibleIndex
            End Get
            Set(value As Integer)
                _visibleIndex = value
                _visible = value >= 0
            End Set
        End Property
        Public Function GetCaption() As String
            Return If(String.IsNullOrEmpty(Caption), FieldName, Caption)
        End Function
    End Class
    Public Class GridColumnSortInfo
        Public Sub New(column As GridColumn, sortOrder As ColumnSortOrder)
            Me.Column = column : Me.SortOrder = sortOrder
        End Sub
        Public Property Column As GridColumn
        Public Property SortOrder As ColumnSortOrder
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Localization
    Public Enum GridStringId
        MenuColumnSortAscending
        MenuColumnSortDescending
        MenuColumnGroup
        MenuColumnUnGroup
        MenuColumnColumnCustomization
        MenuColumnBestFit
    End Enum
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String
        Public Overridable Property GridControl As GridControl
        Public MustOverride Sub RefreshData()
        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
    Public Class CellValueChangedEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer, column As Columns.GridColumn, value As Object)
            Me.RowHandle = rowHandle : Me.Column = column : Me.Value = value
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As Columns.GridColumn
        Public ReadOnly Property Value As Object
    End Class
    Public Class CustomColumnSortEventArgs
        Inherits EventArgs
        Public Property Column As Columns.GridColumn
        Public Property ListSourceRowIndex1 As Integer
        Public Property ListSourceRowIndex2 As Integer
        Public Property Value1 As Object
        Public Property Value2 As Object
        Public Property Result As Integer
        Public Property Handled As Boolean
    End Class
    Public Class FocusedColumnChangedEventArgs
        Inherits EventArgs
        Public Sub New(prev As Columns.GridColumn, focused As Columns.GridColumn)
            PrevFocusedColumn = prev : FocusedColumn = focused
        End Sub
        Public ReadOnly Property PrevFocusedColumn As Columns.GridColumn
        Public ReadOnly Property FocusedColumn As Columns.GridColumn
    End Class
    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public Sub New(prev As Integer, focused As Integer)
            PrevFocusedRowHandle = prev : FocusedRowHandle = focused
        End Sub
        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
    End Class
    Public Class RowCellCustomDrawEventArgs
        Inherits EventArgs
        Public Property RowHandle As Integer
        Public Property Column As Columns.GridColumn
        Public Property CellValue As Object
        Public Property DisplayText As String
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property Handled As Boolean
    End Class
    Public Class RowObjectCustomDrawEventArgs
        Inherits EventArgs
        Public Property RowHandle As Integer
        Public Property Info As Object
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property Handled As Boolean
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
    Public Class GridGroupRowInfo
        Public Property Column As Columns.GridColumn
        Public Property GroupText As String
        Public Property EditValue As Object
        Public Property RowHandle As Integer
        Public Property Level As Integer
    End Class
    Public Class GridHitInfo
        Public Property InRow As Boolean
        Public Property RowHandle As Integer = GridControl.InvalidRowHandle
        Public Property Column As Columns.GridColumn
        Public Property InColumn As Boolean
    End Class
    Public Class GridViewRects
        Public Property ColumnPanelWidth As Integer
    End Class
    Public Class GridViewInfo
        Public ReadOnly Property ViewRects As New GridViewRects
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum DrawFocusRectStyle
        None
        CellFocus
        RowFocus
        RowFullFocus
    End Enum
    Public Enum GridMenuType
        User
        Summary
        Column
        Group
        Row
    End Enum
    Public Enum GroupDrawMode
        [Default]
        Standard
        Office
    End Enum
    Public Enum GroupFooterShowMode
        Hidden
        VisibleIfExpanded
        VisibleAlways
    End Enum
    Public Class FooterCellCustomDrawEventArgs
        Inherits EventArgs
        Public Property RowHandle As Integer
        Public Property Column As Columns.GridColumn
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property Handled As Boolean
    End Class
    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs
        Public Property Menu As Utils.Menu.DXSubMenuItem
        Public Property MenuType As GridMenuType
        Public Property HitInfo As ViewInfo.GridHitInfo
        Public Property Allow As Boolean = True
    End Class
    Public Class RowCellClickEventArgs
        Inherits Utils.DXMouseEventArgs
        Public Sub New(b As MouseButtons, clicks As Integer, x As Integer, y As Integer, rowHandle As Integer, column As Columns.GridColumn)
            MyBase.New(b, clicks, x, y, 0)
            Me.RowHandle = rowHandle : Me.Column = column
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As Columns.GridColumn
    End Class

    Public Class GridOptionsBehavior
        Public Property AutoExpandAllGroups As Boolean
        Public Property [ReadOnly] As Boolean
        Public Property Editable As Boolean = True
    End Class
    Public Class GridOptionsDetail
        Public Property AllowZoomDetail As Boolean
        Public Property EnableMasterViewMode As Boolean
        Public Property ShowDetailTabs As Boolean
    End Class
    Public Class GridOptionsEditForm
        Public Property PopupEditFormWidth As Integer
    End Class
    Public Class GridOptionsSelection
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property MultiSelect As Boolean
        Public Property UseIndicatorForSelection As Boolean
    End Class
    Public Class GridOptionsView
        Public Property BestFitMaxRowCount As Integer
        Public Property GroupDrawMode As GroupDrawMode
        Public Property GroupFooterShowMode As GroupFooterShowMode
        Public Property ShowDetailButtons As Boolean
        Public Property ShowGroupedColumns As Boolean
        ''' <summary>
        ''' Never read in this stub: the DataGridView's row headers stay hidden whatever the value,
        ''' unlike DevExpress, which draws the row indicator column when this is True.
        ''' </summary>
        Public Property ShowIndicator As Boolean = True
        Public Property AllowHtmlDrawGroups As Boolean
        Public Property ShowFooter As Boolean
        ''' <summary>
        ''' Never read in this stub: no group panel is shown whatever the value, unlike DevExpress,
        ''' which shows the group-by panel above the column headers when this is True.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean = True
    End Class
    Public Class GridOptionsCustomization
        Public Property AllowGroup As Boolean = True
    End Class
    Public Class GridViewAppearances
        Public ReadOnly Property FocusedRow As New AppearanceObject
        Public ReadOnly Property Row As New AppearanceObject
        Public ReadOnly Property GroupRow As New AppearanceObject
        Public ReadOnly Property FooterPanel As New AppearanceObject
    End Class

    Public Class GridView
        Inherits Base.BaseView
        Private _gc As GridControl
        Private _rows As New List(Of Object)
        Private _handles As New List(Of Integer)
        Private _groups As New List(Of ViewInfo.GridGroupRowInfo)
        Private _groupRows As New List(Of List(Of Object))
        Private _focused As Integer = GridControl.InvalidRowHandle
        Private _focusedCol As Columns.GridColumn
        Private _loading As Boolean
        Private _popup As DXStandIn.ListPopup
        Public Sub New()
            Columns = New ItemList(Of Columns.GridColumn)(Sub(c) c.View = Me)
            AddHandler Columns.Changed, Sub() RefreshData()
        End Sub
        Public ReadOnly Property Columns As ItemList(Of Columns.GridColumn)
        Public ReadOnly Property SortInfo As New ItemList(Of Columns.GridColumnSortInfo)
        Public ReadOnly Property GroupSummary As New ItemList(Of GridSummaryItem)
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior
        Public ReadOnly Property OptionsDetail As New GridOptionsDetail
        Public ReadOnly Property OptionsEditForm As New GridOptionsEditForm
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection
        Public ReadOnly Property OptionsView As New GridOptionsView
        Public ReadOnly Property OptionsCustomization As New GridOptionsCustomization
        Public ReadOnly Property Appearance As New GridViewAppearances
        Public Property CustomizationFormBounds As Rectangle
        Public Property DetailHeight As Integer
        Public Property FocusRectStyle As DrawFocusRectStyle
        Public Property LevelIndent As Integer
        Public Property PreviewIndent As Integer
        Public Property ActiveFilterEnabled As Boolean = True
        Private _filter As String = ""
        Public Property ActiveFilterString As String
            Get
                Return _filter
            End Get
            Set(value As String)
                _filter = If(value, "")
                RefreshData()
            End Set
        End Property
        Private _groupCount As Integer
        ''' Grouped columns: those with a GroupIndex, then the first GroupCount sort columns.
        Public Property GroupCount As Integer
            Get
                Return GroupColumns().Count
            End Get
            Set(value As Integer)
                _groupCount = value
                Dim i = 0
                For Each c In Columns.Where(Function(x) x.GroupIndex >= 0).OrderBy(Function(x) x.GroupIndex).ToList()
                    If i >= value Then c.GroupIndex = -1
                    i += 1
                Next
                RefreshData()
            End Set
        End Property
        Friend Function GroupColumns() As List(Of Columns.GridColumn)
            Dim g = Columns.Where(Function(c) c.GroupIndex >= 0).OrderBy(Function(c) c.GroupIndex).ToList()
            For Each si In SortInfo
                If g.Count >= _groupCount Then Exit For
                If si.Column IsNot Nothing AndAlso Not g.Contains(si.Column) Then g.Add(si.Column)
            Next
            Return g
        End Function

        Public Event CellValueChanged As EventHandler(Of Base.CellValueChangedEventArgs)
        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler
        Public Event CustomColumnSort As EventHandler(Of Base.CustomColumnSortEventArgs)
        Public Event CustomDrawCell As EventHandler(Of Base.RowCellCustomDrawEventArgs)
        Public Event CustomDrawGroupRow As EventHandler(Of Base.RowObjectCustomDrawEventArgs)
        Public Event CustomDrawRowFooterCell As EventHandler(Of FooterCellCustomDrawEventArgs)
        Public Event CustomSummaryCalculate As CustomSummaryEventHandler
        Public Event FocusedColumnChanged As EventHandler(Of Base.FocusedColumnChangedEventArgs)
        Public Event FocusedRowChanged As EventHandler(Of Base.FocusedRowChangedEventArgs)
        Public Event PopupMenuShowing As EventHandler(Of PopupMenuShowingEventArgs)
        Public Event RowCellClick As EventHandler(Of RowCellClickEventArgs)
        Public Event SelectionChanged As SelectionChangedEventHandler

        Friend Sub RaiseCustomSummary(e As CustomSummaryEventArgs)
            RaiseEvent CustomSummaryCalculate(Me, e)
        End Sub

        Public Overrides Property GridControl As GridControl
            Get
                Return _gc
            End Get
            Set(value As GridControl)
                If _gc Is value Then Return
                If _gc IsNot Nothing Then Unhook(_gc.Grid)
                _gc = value
                If value IsNot Nothing Then Hook(value.Grid)
            End Set
        End Property
        Private Sub Hook(g As DataGridView)
            AddHandler g.CurrentCellChanged, AddressOf CurrentCellChanged
            AddHandler g.SelectionChanged, AddressOf GridSelectionChanged
            AddHandler g.CellFormatting, AddressOf CellFormatting
            AddHandler g.CellMouseClick, AddressOf CellMouseClick
            AddHandler g.CellMouseDoubleClick, AddressOf CellMouseDoubleClick
            AddHandler g.CellBeginEdit, AddressOf CellBeginEdit
            AddHandler g.CellEndEdit, AddressOf CellEndEdit
            AddHandler g.KeyPress, AddressOf GridKeyPress
            AddHandler g.ColumnHeaderMouseClick, AddressOf HeaderClick
        End Sub
        Private Sub Unhook(g As DataGridView)
            RemoveHandler g.CurrentCellChanged, AddressOf CurrentCellChanged
            RemoveHandler g.SelectionChanged, AddressOf GridSelectionChanged
            RemoveHandler g.CellFormatting, AddressOf CellFormatting
            RemoveHandler g.CellMouseClick, AddressOf CellMouseClick
            RemoveHandler g.CellMouseDoubleClick, AddressOf CellMouseDoubleClick
            RemoveHandler g.CellBeginEdit, AddressOf CellBeginEdit
            RemoveHandler g.CellEndEdit, AddressOf CellEndEdit
            RemoveHandler g.KeyPress, AddressOf GridKeyPress
            RemoveHandler g.ColumnHeaderMouseClick, AddressOf HeaderClick
        End Sub

        ' Row access
        Public ReadOnly Property DataRowCount As Integer
            Get
                Return _rows.Count
            End Get
        End Property
        Public ReadOnly Property RowCount As Integer
            Get
                ' Same as DataRowCount here, so group rows are not counted, unlike DevExpress,
                ' where RowCount also counts the group rows shown.
                Return _rows.Count
            End Get
        End Property
        Public Function GetRow(rowHandle As Integer) As Object
            If rowHandle >= 0 AndAlso rowHandle < _rows.Count Then Return _rows(rowHandle)
            If rowHandle < 0 AndAlso rowHandle <> GridControl.InvalidRowHandle AndAlso -rowHandle - 1 < _groupRows.Count Then Return _groupRows(-rowHandle - 1).FirstOrDefault()
            Return Nothing
        End Function
        Public Function GetDataRowHandleByGroupRowHandle(groupRowHandle As Integer) As Integer
            Dim row = If(groupRowHandle < 0, GetRow(groupRowHandle), Nothing)
            Return If(row Is Nothing, groupRowHandle, _rows.IndexOf(row))
        End Function
        Public Function GetFocusedRow() As Object
            Return GetRow(FocusedRowHandle)
        End Function
        Public ReadOnly Property FocusedRowObject As Object
            Get
                Return GetRow(FocusedRowHandle)
            End Get
        End Property
        Public Function GetRowCellValue(rowHandle As Integer, column As Columns.GridColumn) As Object
            Return If(column Is Nothing, Nothing, GetRowCellValue(rowHandle, column.FieldName))
        End Function
        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            Return RowAccess.GetValue(GetRow(rowHandle), fieldName)
        End Function
        Public Function GetRowCellDisplayText(rowHandle As Integer, column As Columns.GridColumn) As String
            Return DisplayText(column, GetRowCellValue(rowHandle, column))
        End Function
        Public Sub SetRowCellValue(rowHandle As Integer, column As Columns.GridColumn, value As Object)
            If Not SetValue(GetRow(rowHandle), column.FieldName, value) Then Return
            RaiseEvent CellValueChanged(Me, New Base.CellValueChangedEventArgs(rowHandle, column, value))
            RefreshRowCell(rowHandle, column)
        End Sub
        Public Function GetListSourceRowCellValue(listSourceRowIndex As Integer, fieldName As String) As Object
            Dim src = SourceList()
            If listSourceRowIndex < 0 OrElse listSourceRowIndex >= src.Count Then Return Nothing
            Return RowAccess.GetValue(src(listSourceRowIndex), fieldName)
        End Function
        Public Function GetSelectedRows() As Integer()
            If _gc Is Nothing Then Return New Integer() {}
            Dim sel = _gc.Grid.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) HandleAt(r.Index)).Where(Function(h) h >= 0).OrderBy(Function(h) h).ToArray()
            If sel.Length = 0 AndAlso _focused >= 0 Then sel = {_focused}
            Return sel
        End Function
        Public Property FocusedRowHandle As Integer
            Get
                Return _focused
            End Get
            Set(value As Integer)
                If _gc IsNot Nothing Then
                    Dim i = _handles.IndexOf(value)
                    If i >= 0 AndAlso _gc.Grid.Columns.Count > 0 Then
                        ' After a refill (Mono refreshes every control when a dialog disables the form) the focused column stays.
                        Dim col = Math.Max(0, If(_gc.Grid.Columns.Cast(Of DataGridViewColumn)().FirstOrDefault(Function(dc) dc.Tag Is _focusedCol)?.Index, If(_gc.Grid.CurrentCell?.ColumnIndex, 0)))
                        _gc.Grid.CurrentCell = _gc.Grid.Rows(i).Cells(Math.Min(col, _gc.Grid.Columns.Count - 1))
                    End If
                End If
                SetFocused(value)
            End Set
        End Property
        Public Property FocusedColumn As Columns.GridColumn
            Get
                Return _focusedCol
            End Get
            Set(value As Columns.GridColumn)
                Dim prev = _focusedCol
                _focusedCol = value
                If prev IsNot value Then RaiseEvent FocusedColumnChanged(Me, New Base.FocusedColumnChangedEventArgs(prev, value))
            End Set
        End Property
        Private Sub SetFocused(h As Integer)
            If h = _focused Then Return
            Dim prev = _focused
            _focused = h
            RaiseEvent FocusedRowChanged(Me, New Base.FocusedRowChangedEventArgs(prev, h))
        End Sub
        Private Function HandleAt(gridRow As Integer) As Integer
            Return If(gridRow >= 0 AndAlso gridRow < _handles.Count, _handles(gridRow), GridControl.InvalidRowHandle)
        End Function
        Private Function ColumnAt(gridCol As Integer) As Columns.GridColumn
            If _gc Is Nothing OrElse gridCol < 0 OrElse gridCol >= _gc.Grid.Columns.Count Then Return Nothing
            Return TryCast(_gc.Grid.Columns(gridCol).Tag, Columns.GridColumn)
        End Function
        Public Function IsGroupRow(rowHandle As Integer) As Boolean
            Return rowHandle < 0 AndAlso rowHandle <> GridControl.InvalidRowHandle
        End Function
        Public Function CalcHitInfo(pt As Point) As ViewInfo.GridHitInfo
            Dim hi As New ViewInfo.GridHitInfo
            If _gc Is Nothing Then Return hi
            Dim t = _gc.Grid.HitTest(pt.X, pt.Y)
            hi.Column = ColumnAt(t.ColumnIndex)
            hi.InColumn = t.Type = DataGridViewHitTestType.ColumnHeader
            If t.Type = DataGridViewHitTestType.Cell Then
                hi.RowHandle = HandleAt(t.RowIndex)
                hi.InRow = hi.RowHandle <> GridControl.InvalidRowHandle
            End If
            Return hi
        End Function
        Public Function GetViewInfo() As Object
            Dim vi As New ViewInfo.GridViewInfo
            If _gc IsNot Nothing Then vi.ViewRects.ColumnPanelWidth = _gc.Grid.Columns.GetColumnsWidth(DataGridViewElementStates.Visible)
            Return vi
        End Function
        ''' <summary>
        ''' Empty in this stub, as is CollapseAllGroups. Each group row is always followed by its
        ''' data rows, unlike DevExpress, where groups can be expanded and collapsed.
        ''' </summary>
        Public Sub ExpandAllGroups()
        End Sub
        Public Sub CollapseAllGroups()
        End Sub
        Public Sub BestFitColumns()
            _gc?.Grid.AutoResizeColumns()
        End Sub
        Public Sub ClearSelection()
            _gc?.Grid.ClearSelection()
        End Sub
        Public Sub SelectRow(rowHandle As Integer)
            Dim i = _handles.IndexOf(rowHandle)
            If i >= 0 AndAlso _gc IsNot Nothing Then _gc.Grid.Rows(i).Selected = True
        End Sub
        Public Sub RefreshRowCell(rowHandle As Integer, column As Columns.GridColumn)
            If _gc Is Nothing Then Return
            Dim i = _handles.IndexOf(rowHandle), dc = _gc.Grid.Columns.Cast(Of DataGridViewColumn)().FirstOrDefault(Function(x) x.Tag Is column)
            If i >= 0 AndAlso dc IsNot Nothing Then _gc.Grid.Rows(i).Cells(dc.Index).Value = DisplayText(column, GetRowCellValue(rowHandle, column))
            _gc.Grid.Invalidate()
        End Sub
        Public Sub RefreshRow(rowHandle As Integer)
            ' Only repaints. The cell texts that Fill and RefreshRowCell copied into the
            ' DataGridView are not read again, unlike DevExpress, where the row then shows the
            ' source's current values; here RefreshRowCell or RefreshData does that.
            _gc?.Grid.Invalidate()
        End Sub
        Public Sub BeginUpdate()
            _loading = True
        End Sub
        Public Sub EndUpdate()
            _loading = False
            RefreshData()
        End Sub
        Private _initDone As Boolean
        ''' A BeginInit after the designer's init (frmViewAMLAlertwithCols.ExtraInit, with no EndInit) does not stop the rows loading.
        Public Overrides Sub BeginInit()
            If Not _initDone Then _loading = True
        End Sub
        Public Overrides Sub EndInit()
            _initDone = True
            _loading = False
            RefreshData()
        End Sub

        ' Building the shown rows
        Private Function SourceList() As IList
            Return RowAccess.ToList(_gc?.DataSource)
        End Function
        Private Function SortKeys() As List(Of Tuple(Of Columns.GridColumn, Boolean))
            Dim keys As New List(Of Tuple(Of Columns.GridColumn, Boolean))
            For Each c In GroupColumns()
                Dim si = SortInfo.FirstOrDefault(Function(x) x.Column Is c)
                keys.Add(Tuple.Create(c, If(si IsNot Nothing, si.SortOrder, c.SortOrder) = ColumnSortOrder.Descending))
            Next
            For Each s In SortInfo
                If s.Column IsNot Nothing AndAlso Not keys.Any(Function(k) k.Item1 Is s.Column) Then keys.Add(Tuple.Create(s.Column, s.SortOrder = ColumnSortOrder.Descending))
            Next
            For Each c In Columns.Where(Function(x) x.SortOrder <> ColumnSortOrder.None)
                If Not keys.Any(Function(k) k.Item1 Is c) Then keys.Add(Tuple.Create(c, c.SortOrder = ColumnSortOrder.Descending))
            Next
            Return keys
        End Function
        Public Overrides Sub RefreshData()
            If _loading OrElse _gc Is Nothing Then Return
            Dim src = SourceList()
            Dim idx = Enumerable.Range(0, src.Count).ToList()
            If ActiveFilterEnabled AndAlso _filter <> "" Then idx = idx.Where(Function(i) Expressions.Matches(_filter, src(i))).ToList()
            Dim keys = SortKeys()
            If keys.Count > 0 Then
                idx.Sort(Function(a, b)
                             For Each k In keys
                                 Dim e As New Base.CustomColumnSortEventArgs With {.Column = k.Item1, .ListSourceRowIndex1 = a, .ListSourceRowIndex2 = b,
                                     .Value1 = RowAccess.GetValue(src(a), k.Item1.FieldName), .Value2 = RowAccess.GetValue(src(b), k.Item1.FieldName)}
                                 ' Raised for every sort key, group columns included, on every
                                 ' comparison; DevExpress raises CustomColumnSort only for columns
                                 ' whose SortMode is Custom. A handler that sets Handled must give
                                 ' Result for any column, or the default 0 passes the comparison
                                 ' on to the next key.
                                 RaiseEvent CustomColumnSort(Me, e)
                                 Dim c = If(e.Handled, e.Result, Expressions.CompareValues(e.Value1, e.Value2))
                                 If c <> 0 Then Return If(k.Item2, -c, c)
                             Next
                             Return a.CompareTo(b)
                         End Function)
            End If
            _rows = idx.Select(Function(i) src(i)).ToList()
            Fill()
        End Sub
        Private Function ShownColumns() As List(Of Columns.GridColumn)
            If Columns.Count = 0 AndAlso _rows.Count > 0 Then
                For Each pd As PropertyDescriptor In TypeDescriptor.GetProperties(_rows(0))
                    If pd.IsBrowsable Then Columns.Add(New Columns.GridColumn With {.FieldName = pd.Name, .Caption = pd.DisplayName, .Visible = True})
                Next
            End If
            Dim grouped = GroupColumns()
            Return Columns.Where(Function(c) c.Visible AndAlso (Not grouped.Contains(c) OrElse OptionsView.ShowGroupedColumns)).OrderBy(Function(c) c.VisibleIndex).ToList()
        End Function
        Private Sub Fill()
            Dim g = _gc.Grid
            Dim prevFocus = _focused
            _loading = True
            Try
                g.Rows.Clear()
                g.Columns.Clear()
                _handles.Clear() : _groups.Clear() : _groupRows.Clear()
                Dim cols = ShownColumns()
                For Each c In cols
                    Dim dc As New DataGridViewTextBoxColumn With {.HeaderText = c.GetCaption(), .Width = Math.Max(c.Width, 20), .Tag = c, .Name = If(c.Name, c.FieldName),
                        .ReadOnly = Not OptionsBehavior.Editable OrElse OptionsBehavior.ReadOnly OrElse Not c.OptionsColumn.AllowEdit OrElse c.OptionsColumn.ReadOnly,
                        .SortMode = DataGridViewColumnSortMode.Programmatic}
                    g.Columns.Add(dc)
                Next
                g.ReadOnly = Not OptionsBehavior.Editable OrElse OptionsBehavior.ReadOnly
                g.MultiSelect = OptionsSelection.MultiSelect
                If cols.Count = 0 Then Return
                Dim groupCols = GroupColumns()
                AddRows(g, cols, groupCols, 0, Enumerable.Range(0, _rows.Count).ToList())
                If OptionsView.ShowFooter AndAlso cols.Any(Function(c) c.Summary.Any(Function(s) s.SummaryType <> SummaryItemType.None)) Then
                    Dim vals = cols.Select(Function(c) CObj(String.Join(" ", c.Summary.Where(Function(s) s.SummaryType <> SummaryItemType.None).Select(Function(s) s.Text(s.Compute(Me, _rows, False, 0)))))).ToArray()
                    ' The footer is one more bold DataGridView row, mapped to InvalidRowHandle in
                    ' _handles, where DevExpress draws a separate footer panel. Here it scrolls
                    ' with the rows and can be clicked, and CellFormatting, CalcHitInfo and
                    ' GetSelectedRows treat it as no row.
                    Dim i = g.Rows.Add(vals)
                    g.Rows(i).DefaultCellStyle.Font = New Font(g.Font, FontStyle.Bold)
                    _handles.Add(GridControl.InvalidRowHandle)
                    For Each c In cols
                        Dim e As New FooterCellCustomDrawEventArgs With {.RowHandle = GridControl.InvalidRowHandle, .Column = c}
                        RaiseEvent CustomDrawRowFooterCell(Me, e)
                        If Not e.Appearance.ForeColor.IsEmpty Then g.Rows(i).Cells(cols.IndexOf(c)).Style.ForeColor = e.Appearance.ForeColor
                    Next
                End If
            Finally
                _loading = False
            End Try
            _focused = GridControl.InvalidRowHandle
            Dim target = If(prevFocus >= 0 AndAlso prevFocus < _rows.Count, prevFocus, If(_rows.Count > 0, 0, GridControl.InvalidRowHandle))
            If target <> GridControl.InvalidRowHandle Then
                FocusedRowHandle = target
            Else
                g.ClearSelection()
                SetFocused(GridControl.InvalidRowHandle)
            End If
        End Sub
        Private Sub AddRows(g As DataGridView, cols As List(Of Columns.GridColumn), groupCols As List(Of Columns.GridColumn), level As Integer, hs As List(Of Integer))
            If level >= groupCols.Count Then
                For Each h In hs
                    Dim r = _rows(h)
                    g.Rows.Add(cols.Select(Function(c) CObj(DisplayText(c, RowAccess.GetValue(r, c.FieldName)))).ToArray())
                    _handles.Add(h)
                Next
                Return
            End If
            Dim gc = groupCols(level)
            Dim runs = hs.GroupBy(Function(h) Convert.ToString(RowAccess.GetValue(_rows(h), gc.FieldName))).ToList()
            For Each run In runs
                Dim runRows = run.Select(Function(h) _rows(h)).ToList()
                Dim gi As New ViewInfo.GridGroupRowInfo With {.Column = gc, .Level = level, .EditValue = RowAccess.GetValue(runRows(0), gc.FieldName), .RowHandle = -(_groups.Count + 1)}
                gi.GroupText = gc.GetCaption() & ": " & DisplayText(gc, gi.EditValue)
                Dim sums = GroupSummary.Where(Function(s) s.SummaryType <> SummaryItemType.None).Select(Function(s) s.Text(s.Compute(Me, runRows, True, level))).ToList()
                If sums.Count > 0 Then gi.GroupText &= " " & String.Join(" ", sums)
                _groups.Add(gi) : _groupRows.Add(runRows)
                Dim e As New Base.RowObjectCustomDrawEventArgs With {.RowHandle = gi.RowHandle, .Info = gi}
                RaiseEvent CustomDrawGroupRow(Me, e)
                Dim i = g.Rows.Add()
                g.Rows(i).Cells(0).Value = New String(" "c, level * 2) & gi.GroupText
                g.Rows(i).DefaultCellStyle.Font = New Font(g.Font, FontStyle.Bold)
                If Not e.Appearance.ForeColor.IsEmpty Then g.Rows(i).DefaultCellStyle.ForeColor = e.Appearance.ForeColor
                _handles.Add(gi.RowHandle)
                AddRows(g, cols, groupCols, level + 1, run.ToList())
            Next
        End Sub
        Friend Function DisplayText(c As Columns.GridColumn, v As Object) As String
            Dim lk = TryCast(c.ColumnEdit, DXStandIn.LookupProperties)
            If lk IsNot Nothing Then v = lk.GetDisplayValue(v)
            Return c.DisplayFormat.Format(v)
        End Function
        ''' False when the field cannot take the value: the value is refused.
        Private Shared Function SetValue(row As Object, field As String, value As Object) As Boolean
            If row Is Nothing Then Return True
            Dim drv = TryCast(row, DataRowView)
            Dim pd = If(drv Is Nothing, TypeDescriptor.GetProperties(row).Find(field, True), Nothing)
            If drv Is Nothing AndAlso (pd Is Nothing OrElse pd.IsReadOnly) Then Return True
            Try
                If drv IsNot Nothing Then drv(field) = If(value, DBNull.Value) : Return True
                If value IsNot Nothing AndAlso Not pd.PropertyType.IsInstanceOfType(value) Then value = pd.Converter.ConvertFrom(value)
            Catch ex As Exception ' the column's type or the property's converter refuses it
                Return False
            End Try
            pd.SetValue(row, value)
            Return True
        End Function

        ' Grid events turned into view events
        Private Sub CurrentCellChanged(sender As Object, e As EventArgs)
            If _loading Then Return
            Dim cc = _gc.Grid.CurrentCell
            If cc Is Nothing Then Return
            SetFocused(HandleAt(cc.RowIndex))
            FocusedColumn = ColumnAt(cc.ColumnIndex)
        End Sub
        Private Sub GridSelectionChanged(sender As Object, e As EventArgs)
            If Not _loading Then RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs())
        End Sub
        Private Sub CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            Dim h = HandleAt(e.RowIndex)
            If h < 0 Then Return
            Dim c = ColumnAt(e.ColumnIndex)
            Dim a As New Base.RowCellCustomDrawEventArgs With {.RowHandle = h, .Column = c, .CellValue = GetRowCellValue(h, c), .DisplayText = Convert.ToString(e.Value)}
            RaiseEvent CustomDrawCell(Me, a)
            If Not a.Appearance.BackColor.IsEmpty Then e.CellStyle.BackColor = a.Appearance.BackColor
            If Not a.Appearance.ForeColor.IsEmpty Then e.CellStyle.ForeColor = a.Appearance.ForeColor
            If h = _focused AndAlso Not Appearance.FocusedRow.BackColor.IsEmpty Then e.CellStyle.SelectionBackColor = Appearance.FocusedRow.BackColor
        End Sub
        Private Sub CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            Dim pt = _gc.Grid.PointToClient(Cursor.Position)
            RaiseEvent RowCellClick(Me, New RowCellClickEventArgs(e.Button, e.Clicks, pt.X, pt.Y, HandleAt(e.RowIndex), ColumnAt(e.ColumnIndex)))
            RaiseEvent Click(Me, New Utils.DXMouseEventArgs(e.Button, e.Clicks, pt.X, pt.Y, 0))
        End Sub
        Private Sub CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            Dim pt = _gc.Grid.PointToClient(Cursor.Position)
            RaiseEvent DoubleClick(Me, New Utils.DXMouseEventArgs(e.Button, e.Clicks, pt.X, pt.Y, 0))
        End Sub
        ''' A lookup column is edited in its list (ListPopup), not as text; one list at a time.
        Private Sub CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
            Dim h = HandleAt(e.RowIndex), c = ColumnAt(e.ColumnIndex)
            Dim lk = TryCast(c?.ColumnEdit, DXStandIn.LookupProperties)
            If h < 0 OrElse lk Is Nothing Then Return
            e.Cancel = True
            If _popup IsNot Nothing AndAlso Not _popup.IsDisposed Then Return
            _popup = DXStandIn.ListPopup.Open(lk, GetRowCellValue(h, c), Sub(v) SetRowCellValue(h, c, v), _gc.Grid, _gc.Grid.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False))
        End Sub
        ''' The key that opened a list reaches the grid after it: it is the list's first typed letter.
        Private Sub GridKeyPress(sender As Object, e As KeyPressEventArgs)
            If _popup Is Nothing OrElse _popup.IsDisposed Then Return
            _popup.Type(e.KeyChar)
            e.Handled = True
        End Sub
        ''' A typed value the field cannot take is refused: the cell shows the row's value again. The change is
        ''' raised once the grid has finished with the key that ended the edit, so that a handler may show a dialog.
        Private Sub CellEndEdit(sender As Object, e As DataGridViewCellEventArgs)
            Dim h = HandleAt(e.RowIndex), c = ColumnAt(e.ColumnIndex)
            If h < 0 OrElse c Is Nothing Then Return
            Dim v = _gc.Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If Not SetValue(_rows(h), c.FieldName, v) Then RefreshRowCell(h, c) : Return
            _gc.Grid.BeginInvoke(Sub() RaiseEvent CellValueChanged(Me, New Base.CellValueChangedEventArgs(h, c, v)))
        End Sub
        Private Sub HeaderClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            Dim c = ColumnAt(e.ColumnIndex)
            If c Is Nothing Then Return
            If e.Button = MouseButtons.Right Then
                Dim menu As New Utils.Menu.DXSubMenuItem
                For Each id In [Enum].GetValues(GetType(Localization.GridStringId))
                    menu.Items.Add(New Utils.Menu.DXMenuItem(Utils.Localization.XtraResXLocalizer(Of Localization.GridStringId).Active.GetLocalizedString(CType(id, Localization.GridStringId))))
                Next
                Dim a As New PopupMenuShowingEventArgs With {.Menu = menu, .MenuType = GridMenuType.Column, .HitInfo = New ViewInfo.GridHitInfo With {.Column = c, .InColumn = True}}
                RaiseEvent PopupMenuShowing(Me, a)
                ' The menu is built and the event raised, but nothing is shown whatever Allow is
                ' set to, unlike DevExpress, which shows the column header menu when Allow stays
                ' True. The items carry texts only and run no action.
                Return
            End If
            ' Each left click replaces the whole sort with this one column, toggling between
            ' Ascending and Descending, with no Shift-click to add a column or Ctrl-click to clear
            ' as in DevExpress. Clearing SortInfo also drops any grouping that GroupCount took
            ' from SortInfo, so only columns with a GroupIndex stay grouped.
            Dim order = If(c.SortOrder = ColumnSortOrder.Ascending, ColumnSortOrder.Descending, ColumnSortOrder.Ascending)
            SortInfo.Clear()
            For Each x In Columns : x.SortOrder = ColumnSortOrder.None : Next
            c.SortOrder = order
            RefreshData()
        End Sub

        ' Layout persistence: columns (visibility, order, width, sort, group) and the filter.
        Public Sub SaveLayoutToXml(path As String)
            Dim doc As New System.Xml.Linq.XElement("GridLayout", New System.Xml.Linq.XAttribute("Filter", _filter),
                Columns.Select(Function(c) New System.Xml.Linq.XElement("Column", New System.Xml.Linq.XAttribute("Field", If(c.FieldName, "")),
                    New System.Xml.Linq.XAttribute("VisibleIndex", c.VisibleIndex), New System.Xml.Linq.XAttribute("Width", c.Width),
                    New System.Xml.Linq.XAttribute("Sort", CInt(c.SortOrder)), New System.Xml.Linq.XAttribute("Group", c.GroupIndex))))
            doc.Save(path)
        End Sub
        Public Sub RestoreLayoutFromXml(path As String)
            If Not IO.File.Exists(path) Then Return
            Dim doc = System.Xml.Linq.XElement.Load(path)
            _loading = True
            Try
                For Each x In doc.Elements("Column")
                    Dim c = Columns.FirstOrDefault(Function(k) k.FieldName = CStr(x.Attribute("Field")))
                    If c Is Nothing Then Continue For
                    c.VisibleIndex = CInt(x.Attribute("VisibleIndex")) : c.Width = CInt(x.Attribute("Width"))
                    c.SortOrder = CType(CInt(x.Attribute("Sort")), ColumnSortOrder) : c.GroupIndex = CInt(x.Attribute("Group"))
                Next
                SortInfo.Clear()
                _filter = If(CStr(doc.Attribute("Filter")), "")
            Finally
                _loading = False
            End Try
            RefreshData()
        End Sub
    End Class
End Namespace
