' Turns a list of report column settings into DevExpress XtraReports table rows for the header,
' the detail band and the group and report summaries, and also filters, sorts and exports the same
' data as CSV. SetColumns splits the columns into three dictionaries (visible ungrouped, grouped,
' hidden), each entry wrapped in a ColHolder that creates cells, resolves the property descriptor
' and holds its filters. The row-building methods and the three summary builders walk those
' dictionaries and share the builder's running cell counter, which they use to name cells.
' SetFilter parses a filter string into sFilter objects attached to their columns;
' GetfilterforDataView and GetsortForDataview turn them back into DataView expressions, which
' Colfilter.FilterList and the CSV export use.
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting


Namespace Columns

	Public Class TableColumnBuilder
		''' <summary>
		''' Supplies a custom summary handler for one field, given the running scope and the
		''' builder's group index (-1 for the report total); returning Nothing leaves the summary
		''' cell without custom handlers.
		''' </summary>
		Public Interface ICustomSumGetter
			Function Getcustomsum(fieldname As String, sumruntype As DevExpress.XtraReports.UI.SummaryRunning, level As Integer) As CustomsumMakerBase
		End Interface

		''' <summary>
		''' Base for custom summary calculations: BuildSumTable wires its four overridable handlers
		''' to the summary events of a cell whose SumType is Custom, and the base versions do
		''' nothing.
		''' </summary>
		Public Class CustomsumMakerBase
			Protected _rpt As DevExpress.XtraReports.UI.XtraReport

			Sub New(rpt As DevExpress.XtraReports.UI.XtraReport)
				_rpt = rpt
			End Sub


			Public Overridable Sub SummaryReset(sender As Object, e As EventArgs)

			End Sub

			Public Overridable Sub SummaryRowChanged(sender As Object, e As EventArgs)

			End Sub

			Public Overridable Sub OnSummaryGetResult(sender As Object, e As DevExpress.XtraReports.UI.SummaryGetResultEventArgs)

			End Sub

			Public Overridable Sub SummaryCalculated(sender As Object, e As DevExpress.XtraReports.UI.TextFormatEventArgs)

			End Sub
		End Class

		''' <summary>
		''' Fills a table row with group totals: the leading unsummed columns collapse into one
		''' caption cell, and each later column gets a summary cell or a bordered blank cell.
		''' </summary>
		Public Class XRTablegroupRowSumBuilder
			Private tc As TableColumnBuilder
			''' <summary>
			''' Matched against Col.GroupIndex to find this builder's grouped column; -1 means no
			''' group, so no caption prefix is added.
			''' </summary>
			Private index As Integer = -1

			Public Sub New(parent As TableColumnBuilder, Optional index As Integer = -1)
				tc = parent
				Me.index = index
			End Sub

			Protected Overridable ReadOnly Property sumRunning() As SummaryRunning
				Get
					Return SummaryRunning.Group
				End Get
			End Property

			''' <summary>
			''' Returns the grouped column's caption plus a trailing space (for example "Region "
			''' for GroupIndex 0 on builder index 0), or "" when the index is -1 or no grouped
			''' column has that index.
			''' </summary>
			Protected Overridable Function GetGroupfieldname() As String
				If index > -1 Then
					With tc
						For Each Dc In ._dictGrouped.Values
							If Dc.Col.GroupIndex = index Then
								Return Dc.Col.Caption + " "
							End If
						Next
					End With
				End If
				Return ""
			End Function


			Protected Overridable ReadOnly Property ReportfooterCaptionfieldCount() As Integer
				Get
					Return 2
				End Get
			End Property

			''' <summary>
			''' Adds the relative widths of the first ColNotSummedCount visible ungrouped columns,
			''' so the single caption cell covers the same width as the columns it replaces; for
			''' widths 1.5 and 2 it returns 3.5.
			''' </summary>
			Protected Function GetfirstRelwidths() As Double
				For i = 0 To tc.ColNotSummedCount - 1
					If tc._dictNonGrouped.Values.Count > i Then
						GetfirstRelwidths += tc._dictNonGrouped.Values(i).Col.relativeWidth
					End If
				Next
			End Function

			''' <summary>
			''' Rebuilds the first row of XrTable1 in place; the table must already have a row.
			''' Summary cells take this builder's sumRunning, so one method serves both group and
			''' report totals.
			''' </summary>
			Public Overridable Sub BuildSumTable(XrTable1 As XRTable, CustomSumGetter As ICustomSumGetter, borderside As BorderSide)

				Dim XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow = XrTable1.Rows(0)
				XrTableRow1.Cells.Clear()
				Dim RelWidth As Double = GetfirstRelwidths()
				Dim HC As ColHolder
				Dim currelWidth As Double
				For Each HC In tc._dictNonGrouped.Values
					currelWidth += HC.Col.RelativeWidth
				Next
				For i = 0 To tc._dictNonGrouped.Values.Count - 1
					HC = tc._dictNonGrouped.Values(i)
					' Columns past the leading unsummed run get a cell each; a summed column in
					' the middle of the run is impossible because ColNotSummedCount stops at the
					' first summed column.
					If i >= tc.ColNotSummedCount Then
						' check for type
						If HC.SumType <> DevReportSettings.SummaryItemType.Nothing Then
							Dim NewXRFieldSum As DevExpress.XtraReports.UI.XRTableCell = HC.AddSumToTBRow(XrTableRow1, borderside, sumRunning)
							' Custom handlers are attached only when both a getter and a maker
							' exist; otherwise the cell keeps the Custom summary function from
							' AddSumToTBRow with no handlers.
							If HC.SumType = DevReportSettings.SummaryItemType.Custom AndAlso Not CustomSumGetter Is Nothing Then
								Dim customsum1 = CustomSumGetter.Getcustomsum(HC.FieldName, sumRunning, index)
								If Not customsum1 Is Nothing Then
									AddHandler NewXRFieldSum.SummaryReset, AddressOf customsum1.SummaryReset
									AddHandler NewXRFieldSum.SummaryRowChanged, AddressOf customsum1.SummaryRowChanged
									AddHandler NewXRFieldSum.SummaryGetResult, AddressOf customsum1.OnSummaryGetResult
									AddHandler NewXRFieldSum.SummaryCalculated, AddressOf customsum1.SummaryCalculated
								End If
							End If
						Else
							HC.AddBlankwithBorder(XrTableRow1, borderside)
						End If
					Else
						' Only the first column of the unsummed run adds a cell, with the combined
						' width from GetfirstRelwidths; the rest add nothing. When the first
						' column is summed, ColNotSummedCount is 0 and no caption cell is made.
						If i = 0 Then
							HC.AddBlank(XrTableRow1, GetGroupfieldname() & TotalName, RelWidth)
						End If
					End If
				Next
			End Sub

			''' <summary>
			''' Appended to the group caption in the first cell, giving for example "Region Total".
			''' </summary>
			Friend Overridable Property TotalName As String = "Total"
		End Class

		''' <summary>
		''' Same row layout as the group builder, but its summaries run over the whole report and
		''' its caption prefix is "Report".
		''' </summary>
		Public Class XRTableReportRowSumBuilder
			Inherits XRTablegroupRowSumBuilder

			Public Sub New(parent As TableColumnBuilder, Optional index As Integer = -1)
				MyBase.New(parent, index)
			End Sub

			Protected Overrides ReadOnly Property sumRunning() As SummaryRunning
				Get
					Return SummaryRunning.Report
				End Get
			End Property

			Protected Overrides Function GetGroupfieldname() As String
				Return "Report"
			End Function
		End Class

		''' <summary>
		''' Wraps one column setting for its owning builder: creates the cells for that column,
		''' resolves its property descriptor lazily and keeps the filters parsed for it.
		''' </summary>
		Public Class ColHolder
			''' <summary>
			''' Left and top padding of 4 at 100 dpi, assigned to most cells this class creates.
			''' </summary>
			Private _padding As New DevExpress.XtraPrinting.PaddingInfo(4, 0, 4, 0, 100.0!)

			Private Class xrCustomfield
				Inherits DevExpress.XtraReports.UI.XRTableCell

				Protected Overrides Sub OnSummaryRowChanged(e As EventArgs)
					MyBase.OnSummaryRowChanged(e)
				End Sub
			End Class

			''' <summary>
			''' Adds an empty cell drawn with the given borders in the row's fore color, so the
			''' summary row's border line continues over unsummed columns.
			''' </summary>
			Public Sub AddBlankwithBorder(XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow, border As BorderSide)
				Dim xrBlank As New DevExpress.XtraReports.UI.XRTableCell

				xrBlank.Borders = border
				xrBlank.BorderColor = XrTableRow1.ForeColor
				xrBlank.BorderWidth = 1

				' Each cell takes the parent's running counter for its name, and the counter is
				' increased after the add, keeping names unique across all rows this builder
				' fills.
				xrBlank.Name = "XrTableCell" + CStr(_parent._tablecellcount)
				xrBlank.Padding = _padding
				xrBlank.StylePriority.UseBorders = False
				xrBlank.StylePriority.UseForeColor = False
				xrBlank.StylePriority.UsePadding = False
				xrBlank.Text = ""
				xrBlank.Weight = _col.RelativeWidth
				XrTableRow1.Cells.Add(xrBlank)
				_parent._tablecellcount += 1
			End Sub

			''' <summary>
			''' Adds an unbordered text cell; a relwith of -1 means "use the column's own relative
			''' width", any other value replaces it, as for the combined caption cell.
			''' </summary>
			Public Sub AddBlank(XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow, Optional text As String = "", Optional relwith As Double = -1)
				Dim XRCField As New DevExpress.XtraReports.UI.XRTableCell
				XRCField.Borders = 0
				XRCField.Name = "XrTableCell" + CStr(_parent._tablecellcount)
				XRCField.Padding = _padding
				XRCField.StylePriority.UseBorders = False
				XRCField.StylePriority.UseForeColor = False
				XRCField.StylePriority.UsePadding = False
				XRCField.Text = text
				If relwith = -1 Then
					XRCField.Weight = _col.RelativeWidth
				Else
					XRCField.Weight = relwith
				End If
				XRCField.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
				XrTableRow1.Cells.Add(XRCField)
				_parent._tablecellcount += 1
			End Sub

			''' <summary>
			''' Shared setup for bound cells; it adds the cell to the row and advances the name
			''' counter, so callers set the summary, bindings and format after calling it. A border
			''' of 0 leaves the cell's borders unset.
			''' </summary>
			Private Sub SetFieldstyle(XRCField As DevExpress.XtraReports.UI.XRTableCell, border As BorderSide, XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow)
				XRCField.Name = "XrTableCell" + CStr(_parent._tablecellcount)
				XRCField.Padding = _padding
				XRCField.StylePriority.UseForeColor = False
				XRCField.StylePriority.UsePadding = True
				XRCField.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
				XRCField.Weight = _col.relativeWidth
				If border <> 0 Then
					XRCField.Borders = border
					XRCField.BorderColor = XrTableRow1.ForeColor
					XRCField.BorderWidth = 1
				End If
				XrTableRow1.Cells.Add(XRCField)
				_parent._tablecellcount += 1
			End Sub

			''' <summary>
			''' Creates a summary cell whose Text is bound to an aggregate expression and whose
			''' XRSummary runs over the given scope; the caller receives the cell so it can attach
			''' custom handlers.
			''' </summary>
			Public Function AddSumToTBRow(XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow, border As BorderSide, running As DevExpress.XtraReports.UI.SummaryRunning) As DevExpress.XtraReports.UI.XRTableCell
				Dim xrsumm As New DevExpress.XtraReports.UI.XRSummary
				xrsumm.Running = running

				Dim XRCField As New DevExpress.XtraReports.UI.XRTableCell
				SetFieldstyle(XRCField, border, XrTableRow1)
				Dim strformula As String = ""
				' The function name is "sum" plus SumtypeString, so Average on Price gives
				' "sumAvg([Price])" and Count gives "sumCount(...)"; Custom and Sum both give
				' "sumSum(...)".
				strformula = "sum"
				strformula += SumtypeString
				strformula += "([" & _col.FieldName & "])"
				XRCField.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", strformula)})
				' For Custom columns the XRSummary uses SummaryFunc.Custom, whose value comes from
				' the handlers that BuildSumTable wires up.
				If _col.SumType = DevReportSettings.SummaryItemType.Custom Then
					xrsumm.Func = SummaryFunc.Custom
					xrsumm.TreatStringsAsNumerics = True
				End If
				XRCField.Summary = xrsumm
				' An empty SFormat keeps the cell's default text format.
				If _col.SFormat <> "" Then
					XRCField.TextFormatString = gettextformatstring()
				End If
				Return XRCField
			End Function

			''' <summary>
			''' Like AddSumToTBRow but always runs per group and ignores the bordercolor argument;
			''' the border color comes from the row's ForeColor in SetFieldstyle.
			''' </summary>
			Public Function AddgroupSumToTBRow(XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow, border As BorderSide, bordercolor As System.Drawing.Color) As DevExpress.XtraReports.UI.XRTableCell
				Dim xrsumm As New DevExpress.XtraReports.UI.XRSummary
				xrsumm.Running = DevExpress.XtraReports.UI.SummaryRunning.Group

				Dim XRCField As New DevExpress.XtraReports.UI.XRTableCell
				SetFieldstyle(XRCField, border, XrTableRow1)
				Dim strformula As String = "sum" & SumtypeString & "([" & _col.FieldName & "])"
				XRCField.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", strformula)})
				If _col.SumType = DevReportSettings.SummaryItemType.Custom Then
					xrsumm.Func = SummaryFunc.Custom
					xrsumm.TreatStringsAsNumerics = True
				End If
				XRCField.Summary = xrsumm
				If _col.SFormat <> "" Then
					XRCField.TextFormatString = gettextformatstring()
				End If
				Return XRCField
			End Function

			''' <summary>
			''' Report-wide summary cell with no borders; it sets no custom function, so a Custom
			''' column here still uses the default summary function.
			''' </summary>
			Public Sub AddFieldToReportsumRow(XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow)
				Dim xrsumm As New DevExpress.XtraReports.UI.XRSummary
				xrsumm.Running = DevExpress.XtraReports.UI.SummaryRunning.Report

				Dim XRCField As New DevExpress.XtraReports.UI.XRTableCell
				SetFieldstyle(XRCField, 0, XrTableRow1)
				XRCField.Summary = xrsumm
				Dim strformula As String = "sum" & SumtypeString & "([" & _col.FieldName & "])"
				XRCField.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", strformula)})
				If _col.SFormat <> "" Then
					XRCField.TextFormatString = gettextformatstring()
				End If
			End Sub

			Private _col As DevReportSettings.IColumn
			Private _parent As TableColumnBuilder
			Private _pd As ComponentModel.PropertyDescriptor
			Private _lstfilter As New List(Of sFilter)

			''' <summary>
			''' The parent supplies the cell counter and the data type for descriptor lookup.
			''' </summary>
			Sub New(col As DevReportSettings.IColumn, parent As TableColumnBuilder)
				_col = col
				_parent = parent
			End Sub

			Public ReadOnly Property IsEnum() As Boolean
				Get
					Return Pd1.PropertyType.IsEnum
				End Get
			End Property

			''' <summary>
			''' Produces a DataView sort term from the descriptor name, such as "Amount DESC"; an
			''' unsorted column gives "" and is skipped by GetsortForDataview.
			''' </summary>
			Public ReadOnly Property Sortstring() As String
				Get
					If _col.SortOrder = DevReportSettings.ColSortOrder.Ascending Then
						Return TablePropName & " ASC"
					ElseIf _col.SortOrder = DevReportSettings.ColSortOrder.Descending Then
						Return TablePropName & " DESC"
					Else
						Return ""
					End If
				End Get
			End Property

			Public Overridable Sub setvalue(ByVal obj As Object, ByVal val As Object)
				Pd1.SetValue(obj, val)
			End Sub


			Public Overridable ReadOnly Property IsReadOnly() As Boolean
				Get
					Return (Pd1.IsReadOnly)
				End Get
			End Property

			Public Overridable ReadOnly Property PropertyType() As Type
				Get
					Return (Pd1.PropertyType)
				End Get
			End Property

			Public Overridable ReadOnly Property TablePropName() As String
				Get
					Return Pd1.Name
				End Get
			End Property

			Public Overridable Function GetTableValue(obj As Object) As Object
				Return Pd1.GetValue(obj)
			End Function

			''' <summary>
			''' Links the filter back to this holder, which FilValue needs to check the property
			''' type.
			''' </summary>
			Public Overridable Sub SetNewFilter(sf As sFilter)
				sf.chParent = Me
				_lstfilter.Add(sf)
			End Sub

			Public Sub Save(obj As Object)
				_col.Saveme(obj)
			End Sub

			''' <summary>
			''' Replaces the lazily found descriptor with one from the given collection; if
			''' FieldName is not in it, Pd1 becomes Nothing.
			''' </summary>
			Public Sub Setpd(ByVal pdcol As System.ComponentModel.PropertyDescriptorCollection)
				Pd1 = pdcol(_col.FieldName)
			End Sub

			Public ReadOnly Property Pd() As System.ComponentModel.PropertyDescriptor
				Get
					Return Pd1
				End Get
			End Property

			Public Function GetValueCsv(ByVal pdcol As System.ComponentModel.PropertyDescriptorCollection, ByVal component As Object) As String
				Return CSObject.GetValueCsv(Pd1, component, _col.SFormat)
			End Function

			Public ReadOnly Property Col() As DevReportSettings.IColumn
				Get
					Return _col
				End Get
			End Property

			Public ReadOnly Property FieldName() As String
				Get
					Return _col.FieldName
				End Get
			End Property

			Public ReadOnly Property SumType() As DevReportSettings.SummaryItemType
				Get
					Return _col.SumType
				End Get
			End Property

			Public ReadOnly Property SumtypeString() As String
				Get
					Select Case _col.SumType
						Case DevReportSettings.SummaryItemType.Average
							Return "Avg"
						Case DevReportSettings.SummaryItemType.Count
							Return "Count"
						Case DevReportSettings.SummaryItemType.Sum
							Return "Sum"
						Case Else
							Return "Sum"
					End Select
				End Get
			End Property

			''' <summary>
			''' On first use, looks up FieldName in the properties of the parent's _stype or, when
			''' that is Nothing, the type from the parent's IReportmaker. FieldName must name a
			''' property there, or Pd1 stays Nothing and IsEnum, setvalue and the other descriptor
			''' members fail.
			''' </summary>
			Public Property Pd1() As ComponentModel.PropertyDescriptor
				Get
					If _pd Is Nothing Then
						Dim tp As Type = _parent._stype
						If tp Is Nothing Then
							tp = _parent._parent.GetColumnsdataType
						End If
						Dim pdcol As System.ComponentModel.PropertyDescriptorCollection = System.ComponentModel.TypeDescriptor.GetProperties(tp)
						_pd = pdcol(_col.FieldName)
					End If
					Return _pd
				End Get
				Set(value As ComponentModel.PropertyDescriptor)
					_pd = value
				End Set
			End Property

			''' <summary>
			''' Header cell in the given font; an empty Caption falls back to FieldName.
			''' </summary>
			Public Sub AddPageHeaderStrings(XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow, font As DevExpress.Drawing.DXFont)
				Dim XRCField As New DevExpress.XtraReports.UI.XRTableCell
				SetFieldstyle(XRCField, 0, XrTableRow1)
				XRCField.Font = font

				If _col.Caption = "" Then
					XRCField.Text = _col.FieldName
				Else
					XRCField.Text = _col.Caption
				End If
			End Sub

			''' <summary>
			''' Normalizes SFormat to one "{0:...}" wrapper: "N2" and "{0:N2}" both become "{0:N2}".
			''' Every "}" is removed, not only the closing one.
			''' </summary>
			Private Function gettextformatstring() As String

				Dim str = _col.SFormat.Replace("{0:", "")
				str = str.Replace("}", "")
				Return "{0:" & str & "}"
			End Function

			''' <summary>
			''' Detail cell bound to the raw field, as "[Amount]", with the column's format applied.
			''' </summary>
			Public Sub AddFieldDetailRow(XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow, font As DevExpress.Drawing.DXFont)
				Dim XRCField As New DevExpress.XtraReports.UI.XRTableCell
				SetFieldstyle(XRCField, 0, XrTableRow1)
				Dim expressio As New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[" & _col.FieldName & "]")
				XRCField.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {expressio})
				If _col.SFormat <> "" Then
					XRCField.TextFormatString = gettextformatstring()
				End If
			End Sub

			''' <summary>
			''' Builds its own cell instead of calling SetFieldstyle, using the private XRTableCell
			''' subclass and padding with no top margin; it always uses a Custom report summary and
			''' returns the cell for handler wiring.
			''' </summary>
			Public Function AddFieldToReportCustomSumRow(XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow) As DevExpress.XtraReports.UI.XRTableCell
				Dim xrsumm As New DevExpress.XtraReports.UI.XRSummary
				xrsumm.Running = SummaryRunning.Report
				Dim Xrlbl As New xrCustomfield
				Xrlbl.Borders = 0
				Xrlbl.Name = "XrTableCell" + CStr(_parent._tablecellcount)
				Xrlbl.Padding = New DevExpress.XtraPrinting.PaddingInfo(4, 0, 0, 0, 100.0!)
				Xrlbl.StylePriority.UseBorders = False
				Xrlbl.StylePriority.UseForeColor = False
				Xrlbl.StylePriority.UsePadding = False
				xrsumm.Func = SummaryFunc.Custom
				xrsumm.TreatStringsAsNumerics = True
				Xrlbl.Summary = xrsumm
				Dim strformula As String = "sum" + SumtypeString + "([" & _col.FieldName & "])"
				Xrlbl.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {
				New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", strformula)})
				If _col.SFormat <> "" Then
					Xrlbl.TextFormatString = gettextformatstring()
				End If
				Xrlbl.Weight = _col.RelativeWidth
				XrTableRow1.Cells.Add(Xrlbl)
				_parent._tablecellcount += 1
				Return Xrlbl
			End Function

			Public Overrides Function ToString() As String
				Return _col.ToString
			End Function

			Public Sub Clearfilters()
				_lstfilter.Clear()
			End Sub

			''' <summary>
			''' Appends this column's filters to a shared list; the builder then sorts that list by
			''' sFilter.Index to restore the order they had in the filter string.
			''' </summary>
			Public Sub AddTofiltelist(lst As List(Of sFilter))
				For Each sf In _lstfilter
					lst.Add(sf)
				Next
			End Sub

		End Class

		Public Class Colfilter
			''' <summary>
			''' Copies the items into a DataTable with one column per holder, named by descriptor
			''' name. Nullable types are unwrapped because DataTable columns cannot be Nullable(Of
			''' T).
			''' </summary>
			Friend Shared Function ToDataTable(ByVal items As System.Collections.IList, lstcols As List(Of ColHolder)) As DataTable
				Dim dataTable As New DataTable()

				For Each hc In lstcols
					dataTable.Columns.Add(hc.TablePropName, If(Nullable.GetUnderlyingType(hc.PropertyType), hc.PropertyType))
				Next

				For Each item In items
					Dim row As DataRow = dataTable.NewRow()
					For Each hc In lstcols
						If hc.IsReadOnly = False Then
							' Nothing becomes DBNull.Value; read-only properties are skipped here
							' and in FilterList, so their cells stay DBNull.
							row(hc.TablePropName) = If(hc.GetTableValue(item), DBNull.Value)
						End If
					Next

					dataTable.Rows.Add(row)
				Next
				Return dataTable
			End Function

			''' <summary>
			''' Filters and sorts a list through a DataView built from ToDataTable, then rebuilds
			''' objects from the surviving rows. Filter and sort come from the builder's current
			''' state; an empty list returns Nothing, not an empty list.
			''' </summary>
			Friend Shared Function FilterList(items As System.Collections.IList, parent As TableColumnBuilder, filterString As String) As List(Of Object)
				If items.Count > 0 Then
					Dim lstcols = parent.GetFilterableColumns
					Dim stype = items(0).GetType
					Dim dt = ToDataTable(items, lstcols)
					Dim dv As New DataView(dt)
					' The expressions come from sFilter.ToString and ColHolder.Sortstring, so they
					' use descriptor and column names without brackets.
					dv.RowFilter = parent.GetfilterforDataView
					dv.Sort = parent.GetsortForDataview
					Dim ReturnList As New List(Of Object)
					Dim obj As Object
					Activator.CreateInstance(stype)
					For Each rowview As DataRowView In dv
						' New instances come from the first item's runtime type, which needs a
						' parameterless constructor; only writable properties are copied back, and
						' DBNull becomes Nothing.
						obj = Activator.CreateInstance(stype)
						For Each hc In lstcols
							If hc.IsReadOnly = False Then
								hc.setvalue(obj, If(rowview(hc.TablePropName) Is DBNull.Value, Nothing, rowview(hc.TablePropName)))
							End If
						Next
						ReturnList.Add(obj)
					Next
					Return ReturnList
				End If
				Return Nothing
			End Function

		End Class

		''' <summary>
		''' One condition from a filter string: column, operator, value and the join word that links
		''' it to the next condition, ordered by Index.
		''' </summary>
		Public Class sFilter
			Implements IComparable(Of sFilter)

			Public Property Index As Integer
			Public Property Filterstr As String
			Friend Property chParent As ColHolder

			Public Overrides Function ToString() As String
				' Rebuilds the condition as " column operator value join " for DataView.RowFilter;
				' concatenating the sorted filters yields the full expression.
				Return " " & FilColname() & " " & Me.Operator & " " & FilValue() & " " & _sjoinOp & " "
			End Function

			Public Function DisplayFilter() As String
				Return " " & FilColname(True) & " " & Me.Operator & " " & FilValue(True) & " " & _sjoinOp & " "
			End Function

			''' <summary>
			''' Orders by Index only; equal indexes compare as equal.
			''' </summary>
			Public Function CompareTo(other As sFilter) As Integer Implements IComparable(Of sFilter).CompareTo
				If Me.Index > other.Index Then
					Return 1
				ElseIf Me.Index = other.Index Then
					Return 0
				Else
					Return -1
				End If
			End Function

			Private _Colname As String = ""
			Private _Operator As String = ""

			Private _sjoinOp As String = ""

			''' <summary>
			''' Parses text such as "[Amount] &gt; 5 and". After the "]", " &gt; 5 and" splits on
			''' spaces into "", "&gt;", "5", "and", so the parts start at index 1. A value with
			''' spaces keeps only its first word, and missing parts stay "".
			''' </summary>
			Sub New(str As String)
				Filterstr = str
				_Colname = str.FindBetween("["c, "]"c, False)
				Dim ix As Integer = str.IndexOf("]")
				If ix > -1 Then
					str = str.Substring(ix + 1, str.Length - ix - 1)
					Dim ar() = str.Split(" ")
					If ar.Length > 1 Then
						_Operator = ar(1)
					End If
					If ar.Length > 2 Then
						_sValue = ar(2)
					End If
					If ar.Length > 3 Then
						_sjoinOp = ar(3)
					End If
				End If
			End Sub

			Public Overridable ReadOnly Property Colname() As String
				Get
					Return _Colname
				End Get
			End Property

			Public ReadOnly Property [Operator]() As String
				Get
					Return _Operator
				End Get
			End Property

			Protected _sValue As String = ""

			Public Overridable ReadOnly Property sValue() As String
				Get
					Return _sValue
				End Get
			End Property


			Public Overridable Function FilColname(Optional bforuserdisplay As Boolean = False) As String
				Return _Colname
			End Function

			''' <summary>
			''' For enum columns the stored value has "##Enum" removed, the text between '#'
			''' characters is split on commas, and the second element is used: as text for display,
			''' or through Enum.Parse otherwise. Fewer than two elements gives "0".
			''' </summary>
			Public Overridable Function FilValue(Optional bforuserdisplay As Boolean = False) As String
				If chParent.IsEnum Then
					Dim str = _sValue.Replace("##Enum", "")
					str = str.FindBetween("#"c, "#"c, False)
					Dim items = str.Split(",")
					If items.Count > 1 Then
						str = items(1)
						If bforuserdisplay = True Then
							Return str
						Else
							Return [Enum].Parse(chParent.PropertyType, str)
						End If
					Else
						Return "0"
					End If
				Else
					' A trailing "m" is dropped, so "12.5m" becomes "12.5".
					If _sValue.EndsWith("m") Then
						Return _sValue.Substring(0, _sValue.Length - 1)
					Else
						Return _sValue
					End If
				End If
			End Function

			''' <summary>
			''' Builds a filter from its parts, always joined to the next with " and ".
			''' </summary>
			Sub New(colname As String, [operator] As String, sValue As String)
				_Colname = colname
				_Operator = [operator]
				_sValue = sValue
				_sjoinOp = " and "
			End Sub
		End Class

		''' <summary>
		''' Sorts columns by ascending VisibleIndex, so hidden columns with negative indexes come
		''' first.
		''' </summary>
		Private Class Colsorter
			Implements IComparer(Of DevReportSettings.IColumn)

			Public Function Compare(x As DevReportSettings.IColumn, y As DevReportSettings.IColumn) As Integer Implements IComparer(Of DevReportSettings.IColumn).Compare
				If x.VisibleIndex > y.VisibleIndex Then
					Return 1
				ElseIf x.VisibleIndex = y.VisibleIndex Then
					Return 0
				Else
					Return -1
				End If
			End Function
		End Class


		''' <summary>
		''' Keyed by FieldName. The visible columns here are read by position with Values(i) in
		''' BuildSumTable, so they must stay in the order SetColumns adds them.
		''' </summary>
		Protected _dictNonGrouped As New Dictionary(Of String, ColHolder)
		Protected _dictGrouped As New Dictionary(Of String, ColHolder)

		''' <summary>
		''' Sorts the caller's list in place, then sends each column to one dictionary: GroupIndex
		''' &gt;= 0 goes to grouped whatever its visibility, otherwise VisibleIndex &gt; -1 goes to
		''' non-grouped and the rest to hidden. A repeated FieldName keeps the first column in that
		''' dictionary.
		''' </summary>
		Public Overridable Sub SetColumns(Of t As DevReportSettings.IColumn)(cols As List(Of t))
			cols.Sort(New Colsorter)

			For Each cl In cols
				If cl.GroupIndex < 0 Then
					If cl.VisibleIndex > -1 Then
						If Not _dictNonGrouped.ContainsKey(cl.FieldName) Then
							_dictNonGrouped.Add(cl.FieldName, GetnewcolHolder(Of t)(cl))
						End If
					Else
						If Not _dictHidden.ContainsKey(cl.FieldName) Then
							_dictHidden.Add(cl.FieldName, GetnewcolHolder(Of t)(cl))
						End If
					End If
				Else
					If Not _dictGrouped.ContainsKey(cl.FieldName) Then
						_dictGrouped.Add(cl.FieldName, GetnewcolHolder(Of t)(cl))
					End If
				End If
			Next
		End Sub
		''' <summary>
		''' Shared by all ColHolder instances of this builder for cell names; it only grows.
		''' </summary>
		Protected _tablecellcount As Integer
		Protected _dictHidden As New Dictionary(Of String, ColHolder)
		Protected _stype As Type
		Protected _parent As IReportmaker
		Private _ColNotSummedCount As Integer = 0
		''' <summary>
		''' Counts the unbroken run of unsummed columns at the start of the non-grouped columns: sum
		''' types Nothing, Nothing, Sum, Nothing give 2. A result of 0 is indistinguishable from
		''' "not computed" and is recounted on every call.
		''' </summary>
		Protected Overridable ReadOnly Property ColNotSummedCount() As Integer
			Get
				If _ColNotSummedCount = 0 Then
					Dim ret As Integer
					For Each Ch In _dictNonGrouped.Values
						If Ch.Col.SumType = DevReportSettings.SummaryItemType.Nothing Then
							ret += 1
						Else
							Me._ColNotSummedCount = ret
							Return ret
						End If
					Next
					Me._ColNotSummedCount = ret
					Return ret
				Else
					Return _ColNotSummedCount
				End If
			End Get
		End Property


		Protected Overridable Function GetnewcolHolder(Of t As DevReportSettings.IColumn)(col As t) As ColHolder
			Return New ColHolder(col, Me)

		End Function

		''' <summary>
		''' GetSumbuilders is overridable and called here, so an override runs before a derived
		''' class's constructor body.
		''' </summary>
		Sub New(stype As Type)
			_stype = stype
			GetSumbuilders()
		End Sub

		Sub New(parent As IReportmaker)
			_parent = parent
			GetSumbuilders()
		End Sub

		''' <summary>
		''' Arial 8.25 pt fonts; BuildHeader and BuildDetailFields pass the regular one.
		''' </summary>
		Public Overridable Property boldfont() As DevExpress.Drawing.DXFont = New DevExpress.Drawing.DXFont("Arial", 8.25!, DevExpress.Drawing.DXFontStyle.Bold, DevExpress.Drawing.DXGraphicsUnit.Point, New DevExpress.Drawing.DXFontAdditionalProperty() {New DevExpress.Drawing.DXFontAdditionalProperty("GdiCharSet", CType(0, Byte))})

		Public Overridable Property font() As DevExpress.Drawing.DXFont = New DevExpress.Drawing.DXFont("Arial", 8.25!, DevExpress.Drawing.DXFontStyle.Regular, DevExpress.Drawing.DXGraphicsUnit.Point, New DevExpress.Drawing.DXFontAdditionalProperty() {New DevExpress.Drawing.DXFontAdditionalProperty("GdiCharSet", CType(0, Byte))})


		''' <summary>
		''' SetFilter splits on "[", so the bracket is put back before parsing.
		''' </summary>
		Protected Overridable Function CreateNewFilter(stra As String) As sFilter
			Return New sFilter("[" & stra)
		End Function

		Protected Overridable Function GetFilterableColumns() As List(Of ColHolder)
			Return GetAllcolumns()
		End Function


		Public Overridable Function GetFilterforDisplay() As String

			Dim filters As New List(Of sFilter)
			For Each hc In GetAllcolumns()
				hc.AddTofiltelist(filters)
			Next
			filters.Sort()
			Dim strfilter As String = ""
			For Each sf In filters
				strfilter += sf.DisplayFilter()
			Next
			Return strfilter
		End Function

		''' <summary>
		''' Joins sort terms in the order non-grouped, grouped, hidden, for example "Name ASC ,
		''' Amount DESC".
		''' </summary>
		Public Overridable Function GetsortForDataview() As String
			Dim ret As String = ""
			Dim sort As String
			For Each hc In _dictNonGrouped.Values
				sort = hc.Sortstring
				If sort <> "" Then
					If ret <> "" Then
						ret += " , "
					End If
					ret += sort
				End If
			Next
			For Each hc In _dictGrouped.Values
				sort = hc.Sortstring
				If sort <> "" Then
					If ret <> "" Then
						ret += " , "
					End If
					ret += sort
				End If
			Next
			For Each hc In _dictHidden.Values
				sort = hc.Sortstring
				If sort <> "" Then
					If ret <> "" Then
						ret += " , "
					End If
					ret += sort
				End If
			Next
			Return ret

		End Function

		''' <summary>
		''' Concatenates the attached filters in their original order. With "[A] = 1 and [B] &gt; 2"
		''' it gives " A = 1 and " followed by " B &gt; 2  ", since the last filter has an empty
		''' join word.
		''' </summary>
		Public Overridable Function GetfilterforDataView() As String

			Dim filters As New List(Of sFilter)
			For Each hc In GetAllcolumns()
				hc.AddTofiltelist(filters)
			Next
			filters.Sort()
			Dim strfilter As String = ""
			For Each sf In filters
				strfilter += sf.ToString()
			Next
			Return strfilter
		End Function

		Friend Sub clearfilters()
			For Each hc In GetAllcolumns()
				hc.Clearfilters()
			Next
		End Sub

		''' <summary>
		''' Replaces all column filters. The string is split on "[" and each non-empty piece becomes
		''' an sFilter whose Index is its position, so the order can be rebuilt after the filters
		''' are spread over the columns.
		''' </summary>
		Public Sub SetFilter(sfilter As String)
			clearfilters()
			Dim arstr = sfilter.Split("[")
			Dim lstfilters As New List(Of sFilter)
			For Each fstr In arstr
				If fstr <> "" Then
					lstfilters.Add(CreateNewFilter(fstr))
					lstfilters.Last.Index = lstfilters.Count - 1
				End If
			Next
			Dim hc As ColHolder
			For Each sf In lstfilters
				' A filter is attached to each dictionary that holds its column name; names that
				' match no column are dropped.
				If _dictGrouped.ContainsKey(sf.Colname) Then
					hc = _dictGrouped(sf.Colname)
					hc.SetNewFilter(sf)
				End If
				If _dictNonGrouped.ContainsKey(sf.Colname) Then
					hc = _dictNonGrouped(sf.Colname)
					hc.SetNewFilter(sf)
				End If
				If _dictHidden.ContainsKey(sf.Colname) Then
					hc = _dictHidden(sf.Colname)
					hc.SetNewFilter(sf)
				End If
			Next
		End Sub

		''' <summary>
		''' Non-grouped, grouped, then hidden; filter, save and display loops all use this order.
		''' </summary>
		Private Function GetAllcolumns() As List(Of ColHolder)
			Dim ret As New List(Of ColHolder)
			Dim hc As ColHolder

			For Each hc In _dictNonGrouped.Values
				ret.Add(hc)
			Next
			For Each hc In _dictGrouped.Values
				ret.Add(hc)
			Next
			For Each hc In _dictHidden.Values
				ret.Add(hc)
			Next
			Return ret
		End Function

		Public Sub Savecols(obj As Object)
			For Each hc In GetAllcolumns()
				hc.Save(obj)
			Next
		End Sub

		''' <summary>
		''' Swaps each "[FieldName]" for the column caption and adds a "Filter: " prefix; an empty
		''' input returns "".
		''' </summary>
		Public Function GetreplacefilterName(aflter As String) As String
			Dim s As String
			For Each hc In GetAllcolumns()
				s = "[" & hc.FieldName & "]"
				If aflter.Contains(s) Then
					aflter = aflter.Replace(s, hc.Col.Caption)
				End If
			Next
			If aflter <> "" Then
				Return "Filter: " & aflter
			Else
				Return ""
			End If
		End Function

		''' <summary>
		''' Records the data type and resolves every column's descriptor against it.
		''' </summary>
		Public Sub SetdsType(Of t)()
			_stype = GetType(t)
			setdst(_stype)
		End Sub

		Private Sub setdst(stype As Type)
			Dim PDC As System.ComponentModel.PropertyDescriptorCollection = System.ComponentModel.TypeDescriptor.GetProperties(stype)
			For Each hc In _dictGrouped.Values
				hc.Setpd(PDC)
			Next
			For Each hc In _dictNonGrouped.Values
				hc.Setpd(PDC)
			Next
			For Each hc In _dictHidden.Values
				hc.Setpd(PDC)
			Next
		End Sub

		''' <summary>
		''' Uses the first element's runtime type; an empty list leaves the descriptors as they
		''' were, so Pd1 resolves them on first use.
		''' </summary>
		Public Sub setDS(ds As System.Collections.IList)
			If ds.Count > 0 Then
				setdst(ds(0).GetType)
			End If
		End Sub

		''' <summary>
		''' Rebuilds the detail band's sort fields from non-grouped and hidden columns; grouped
		''' columns add none here.
		''' </summary>
		Public Sub BuildDetailSorting(Detail As DevExpress.XtraReports.UI.DetailBand)
			If Detail IsNot Nothing Then
				Detail.SortFields.Clear()
				Dim order As DevExpress.XtraReports.UI.XRColumnSortOrder
				For Each Hc In _dictNonGrouped.Values
					If Hc.Col.SortOrder <> DevReportSettings.ColSortOrder.Nothing Then
						' The column sort order is assigned to XRColumnSortOrder by its underlying
						' value, so the two enums' Ascending and Descending values must match.
						order = Hc.Col.SortOrder
						Dim gf As New DevExpress.XtraReports.UI.GroupField(Hc.FieldName, order)
						Detail.SortFields.Add(gf)
					End If
				Next
				For Each Hc In _dictHidden.Values
					If Hc.Col.SortOrder <> DevReportSettings.ColSortOrder.Nothing Then
						order = Hc.Col.SortOrder
						Dim gf As New DevExpress.XtraReports.UI.GroupField(Hc.FieldName, order)
						Detail.SortFields.Add(gf)
					End If
				Next
			End If
		End Sub

		''' <summary>
		''' Writes captions and then one line per item, with columns ordered grouped, hidden (when
		''' included), non-grouped. Fields are joined with commas without quoting, and lines end
		''' with CRLF.
		''' </summary>
		Public Function GetCsvHeaderandValues(ds As System.Collections.IList, Optional filterstring As String = "", Optional includeHiddenvalues As Boolean = False) As String
			Dim headers As String = ""
			Dim i As Integer = 0
			For Each Hc In _dictGrouped.Values
				If i = 0 Then
					headers = Hc.Col.Caption
				Else
					headers += "," & Hc.Col.Caption
				End If
				i += 1
			Next
			If includeHiddenvalues Then
				For Each Hc In _dictHidden.Values
					If i = 0 Then
						headers = Hc.Col.Caption
					Else
						headers += "," & Hc.Col.Caption
					End If
					i += 1
				Next
			End If
			For Each Hc In _dictNonGrouped.Values
				If i = 0 Then
					headers = Hc.Col.Caption
				Else
					headers += "," & Hc.Col.Caption
				End If
				i += 1
			Next
			headers += vbCrLf
			Dim values As String = ""
			If ds.Count > 0 Then
				Dim pdcol = System.ComponentModel.TypeDescriptor.GetProperties(ds(0).GetType)
				Dim filDS As System.Collections.IList
				' A non-empty filterstring only switches filtering on; FilterList applies the
				' filters already set through SetFilter.
				If filterstring <> "" Then
					filDS = Colfilter.FilterList(ds, Me, filterstring)
				Else
					filDS = ds
				End If
				values = GetCsvValues(filDS, pdcol, includeHiddenvalues)
			End If
			Return headers & values
		End Function

		''' <summary>
		''' Uses the same column order as the header; i is reset per row so the first field of each
		''' row gets no leading comma.
		''' </summary>
		Private Function GetCsvValues(ds As System.Collections.IList, pdcol As System.ComponentModel.PropertyDescriptorCollection, includeHiddenvalues As Boolean) As String
			Dim i As Integer = 0
			Dim filesv As String = ""
			For Each rowobj In ds
				i = 0
				Dim singlRow As String = ""
				For Each Hc In _dictGrouped.Values
					If i = 0 Then
						singlRow = Hc.GetValueCsv(pdcol, rowobj)
					Else
						singlRow += "," & Hc.GetValueCsv(pdcol, rowobj)
					End If
					i += 1
				Next
				If includeHiddenvalues Then
					For Each Hc In _dictHidden.Values
						If i = 0 Then
							singlRow = Hc.GetValueCsv(pdcol, rowobj)
						Else
							singlRow += "," & Hc.GetValueCsv(pdcol, rowobj)
						End If
						i += 1
					Next
				End If

				For Each Hc In _dictNonGrouped.Values
					If i = 0 Then
						singlRow = Hc.GetValueCsv(pdcol, rowobj)
					Else
						singlRow += "," & Hc.GetValueCsv(pdcol, rowobj)
					End If
					i += 1
				Next
				filesv += singlRow & vbCrLf
				singlRow += vbCrLf
			Next

			Return filesv
		End Function


		''' <summary>
		''' Rebuilds the first row with one caption cell per visible ungrouped column, in sorted
		''' order.
		''' </summary>
		Public Overridable Sub BuildHeader(XrTable1 As XRTable)
			Dim XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow = XrTable1.Rows(0)
			XrTableRow1.Cells.Clear()
			For Each Hc In _dictNonGrouped.Values
				Hc.AddPageHeaderStrings(XrTableRow1, font)
			Next
		End Sub

		Public Overridable Sub BuildDetailFields(XrTable1 As XRTable)
			Dim XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow = XrTable1.Rows(0)
			XrTableRow1.Cells.Clear()
			For Each Hc In _dictNonGrouped.Values
				Hc.AddFieldDetailRow(XrTableRow1, font)
			Next
		End Sub

		Protected Overridable ReadOnly Property ReportfooterCaptionfieldCount() As Integer
			Get
				Return 2
			End Get
		End Property

		''' <summary>
		''' Counts one per non-grouped column up to ReportfooterCaptionfieldCount: five columns give
		''' 2, one column gives 1.
		''' </summary>
		Protected Function GetfirstRelwidths() As Double
			For i = 0 To ReportfooterCaptionfieldCount - 1
				If _dictNonGrouped.Values.Count > i Then
					GetfirstRelwidths += 1
				End If
			Next
		End Function

		Public ReadOnly Property Groupsum1builder() As XRTablegroupRowSumBuilder
			Get
				Return _groupsum1builder
			End Get
		End Property

		Public ReadOnly Property Reportsumbuilder() As XRTablegroupRowSumBuilder
			Get
				Return _Reportsumbuilder
			End Get
		End Property


		Public ReadOnly Property Groupsum2builder() As XRTablegroupRowSumBuilder
			Get
				Return _groupsum2builder
			End Get
		End Property

		''' <summary>
		''' Builder index 1 is the outer group total and index 0 the inner one; each finds its
		''' caption through the grouped column with that GroupIndex.
		''' </summary>
		Protected Overridable Sub GetSumbuilders()
			_Reportsumbuilder = New XRTableReportRowSumBuilder(Me)
			_groupsum1builder = New XRTablegroupRowSumBuilder(Me, 1)
			_groupsum2builder = New XRTablegroupRowSumBuilder(Me, 0)
		End Sub

		Private _groupsum1builder As XRTablegroupRowSumBuilder
		Private _groupsum2builder As XRTablegroupRowSumBuilder
		Private _Reportsumbuilder As XRTableReportRowSumBuilder





	End Class
End Namespace
