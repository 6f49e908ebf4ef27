' Builds the cells of DevExpress report tables from a set of column definitions: page-header
' captions, detail-field bindings, and group and report summary rows. The same column set is also
' used to filter, sort and export in-memory data to CSV. SetColumns must run first, because it
' splits the columns into three dictionaries keyed by field name: visible ungrouped, hidden, and
' grouped. Every other method reads from those dictionaries. Each ColHolder wraps one column,
' builds its cells, holds its active sFilter conditions and resolves the PropertyDescriptor that
' reads or writes the bound property. The nested sum builders and Colfilter share the parent's
' dictionaries and its running cell counter.
Imports DevExpress.Drawing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports DevReportSettings
Namespace Columns
    Public Class TableColumnBuilder
        ''' <summary>
        ''' Visible, ungrouped columns. Holders are added after SetColumns has sorted by
        ''' VisibleIndex, and their enumeration order sets the left-to-right order of cells in the
        ''' header, detail and summary rows.
        ''' </summary>
        Protected _dictNonGrouped As New Dictionary(Of String, ColHolder)
        ''' <summary>
        ''' Columns with GroupIndex 0 or higher, whether visible or not. They get no header or
        ''' detail cells, but they supply group captions, sort terms, filters and the leading CSV
        ''' columns.
        ''' </summary>
        Protected _dictGrouped As New Dictionary(Of String, ColHolder)
        Private _boldfont As New DXFont("Arial", 8.25!, DXFontStyle.Bold, DXGraphicsUnit.Point, New DXFontAdditionalProperty() {New DXFontAdditionalProperty("GdiCharSet", CByte(0))})
        ''' <summary>
        ''' Regular Arial 8.25pt font, read through the font property. BuildDetailFields applies it
        ''' to detail cells, while header cells take the table's own font.
        ''' </summary>
        Private _font As New DXFont("Arial", 8.25!, DXFontStyle.Regular, DXGraphicsUnit.Point, New DXFontAdditionalProperty() {New DXFontAdditionalProperty("GdiCharSet", CByte(0))})
        ''' <summary>
        ''' Running counter shared by every ColHolder of this builder. Each created cell is named
        ''' "XrTableCell" plus this number, and the number is then incremented, so cell names stay
        ''' distinct across all rows built by one builder.
        ''' </summary>
        Protected _tablecellcount As Integer
        ''' <summary>
        ''' Columns with GroupIndex below 0 and VisibleIndex of -1 or less. They get no cells, but
        ''' they still take part in filtering, sorting, detail sort fields and, on request, CSV
        ''' output.
        ''' </summary>
        Protected _dictHidden As New Dictionary(Of String, ColHolder)
        ''' <summary>
        ''' Data item type used to resolve property descriptors. When it is Nothing, ColHolder.Pd1
        ''' asks _parent.GetColumnsdataType instead.
        ''' </summary>
        Protected _stype As Type
        Protected _parent As IReportmaker
        ''' <summary>
        ''' Cache for ColNotSummedCount. Zero doubles as "not computed", so a genuine count of zero
        ''' is recomputed on every read.
        ''' </summary>
        Private _ColNotSummedCount As Integer = 0

        ''' <summary>
        ''' Rebuilds the first row of the table: existing cells are cleared, so repeated calls do
        ''' not stack cells. Then one caption cell is added per visible ungrouped column, in
        ''' dictionary order.
        ''' </summary>
        Public Overridable Sub BuildPageHeader(XrTable1 As XRTable)
            Dim XrTableRow1 As XRTableRow = XrTable1.Rows(0)
            XrTableRow1.Cells.Clear()
            For Each col As ColHolder In _dictNonGrouped.Values
                col.AddPageHeaderStrings(XrTableRow1, XrTable1.Font)
            Next
        End Sub
        ''' <summary>
        ''' Rebuilds the first row as one data-bound cell per visible ungrouped column. It uses this
        ''' builder's font property rather than the table's font, and clears old cells first.
        ''' </summary>
        Public Overridable Sub BuildDetailFields(XrTable1 As XRTable)

            Dim XrTableRow1 As XRTableRow = XrTable1.Rows(0)
            XrTableRow1.Cells.Clear()
            For Each col As ColHolder In _dictNonGrouped.Values
                col.AddFieldDetailRow(XrTableRow1, font)
            Next

        End Sub
        Public Overridable Property boldfont As DXFont
            Get
                Return _boldfont
            End Get
            Set(value As DXFont)
                _boldfont = value
            End Set
        End Property
        Public Overridable Property font As DXFont
            Get
                Return _font
            End Get
            Set(value As DXFont)
                _font = value
            End Set
        End Property
        ''' <summary>
        ''' Constructor for callers that know the data type up front. Both constructors create the
        ''' three sum builders through the overridable GetSumbuilders.
        ''' </summary>
        Public Sub New(stype As Type)
            _stype = stype
            GetSumbuilders()
        End Sub
        ''' <summary>
        ''' Constructor for callers that supply the data type later through the IReportmaker.
        ''' ColHolder.Pd1 falls back to parent.GetColumnsdataType while _stype is Nothing.
        ''' </summary>
        Public Sub New(parent As IReportmaker)
            _parent = parent
            GetSumbuilders()
        End Sub
        ''' <summary>
        ''' Overridable styling hook for detail cells. Only the column named "TicketedFundsInDec" is
        ''' changed: it gets a left padding of 7 (right, top and bottom 2, at 100 dpi), with padding
        ''' priority on so the value takes effect.
        ''' </summary>
        Public Overridable Sub AddTodetailFieldstyle(col As ColHolder, XRCField As XRTableCell)
            If col.FieldName = "TicketedFundsInDec" Then
                XRCField.Padding = New PaddingInfo(7, 2, 2, 2, 100.0!)
                XRCField.StylePriority.UsePadding = True
            End If
        End Sub
        ''' <summary>
        ''' Sorts the caller's list in place by VisibleIndex, then sorts each column into a
        ''' dictionary. GroupIndex of 0 or more goes to grouped, whatever its visibility. Otherwise
        ''' VisibleIndex above -1 goes to visible and the rest go to hidden. For example, A(vis 1,
        ''' grp -1), B(vis 0, grp -1), C(vis -1, grp -1), D(vis 3, grp 0) sort to C, B, A, D, giving
        ''' visible B then A, hidden C and grouped D. A duplicate field name keeps the first holder
        ''' added to that dictionary. Dictionaries are not cleared between calls.
        ''' </summary>
        Public Overridable Sub SetColumns(Of t As IColumn)(cols As List(Of t))
            cols.Sort(New Colsorter)
            For Each col As t In cols
                If col.GroupIndex < 0 Then
                    If col.VisibleIndex > -1 Then
                        If Not _dictNonGrouped.ContainsKey(col.FieldName) Then _dictNonGrouped.Add(col.FieldName, GetnewcolHolder(col))
                    ElseIf Not _dictHidden.ContainsKey(col.FieldName) Then
                        _dictHidden.Add(col.FieldName, GetnewcolHolder(col))
                    End If
                ElseIf Not _dictGrouped.ContainsKey(col.FieldName) Then
                    _dictGrouped.Add(col.FieldName, GetnewcolHolder(col))
                End If
            Next

        End Sub
        ''' <summary>
        ''' Counts the leading visible columns, ordered by VisibleIndex, whose SumType is None,
        ''' stopping at the first summed column. For SumTypes None, None, Sum, None the result is 2.
        ''' A non-zero result is cached and not recomputed, so it reflects the columns present at
        ''' its first read. BuildSumTable uses it to decide which columns the total caption covers.
        ''' </summary>
        Protected Overridable ReadOnly Property ColNotSummedCount() As Integer
            Get
                If _ColNotSummedCount = 0 Then
                    Dim iNotSummedCount As Integer
                    Dim oldcol As List(Of ColHolder) = _dictNonGrouped.Values.ToList
                    ' Sorts a copy, so the dictionary itself is untouched.
                    oldcol.Sort(New csh)
                    For Each col As ColHolder In oldcol
                        If col.Col.SumType = SummaryItemType.None Then
                            iNotSummedCount += 1
                        Else
                            _ColNotSummedCount = iNotSummedCount
                            Return iNotSummedCount
                        End If
                    Next
                    _ColNotSummedCount = iNotSummedCount
                    Return iNotSummedCount
                Else
                    Return _ColNotSummedCount
                End If

            End Get
        End Property
        ''' <summary>
        ''' Overridable factory, so derived builders can wrap columns in a ColHolder subclass.
        ''' SetColumns calls it for every column it stores.
        ''' </summary>
        Protected Overridable Function GetnewcolHolder(Of t As IColumn)(col As t) As ColHolder
            Return New ColHolder(CType(col, IColumn), Me)
        End Function


        ''' <summary>
        ''' SetFilter splits the filter string on "[", which removes the bracket. It is put back
        ''' here so that sFilter can find the column name between "[" and "]".
        ''' </summary>
        Protected Overridable Function CreateNewFilter(stra As String) As sFilter
            Return New sFilter("[" & stra)
        End Function
        ''' <summary>
        ''' Decides which columns Colfilter copies into its DataTable. By default that is all three
        ''' dictionaries, so filters and sorts may use hidden and grouped fields.
        ''' </summary>
        Protected Overridable Function GetFilterableColumns() As List(Of ColHolder)

            Return GetAllcolumns()
        End Function
        ''' <summary>
        ''' Joins every column's active filters into user-facing text. Each filter's DisplayFilter
        ''' shows enum values by their name and keeps the join word, so the pieces join into one
        ''' sentence-like expression.
        ''' </summary>
        Public Overridable Function GetFilterforDisplay() As String
            Dim lstfilters As New List(Of sFilter)
            For Each col As ColHolder In GetAllcolumns()
                col.AddTofiltelist(lstfilters)
            Next
            ' Filters are collected column by column. Sorting by Index restores the order they had
            ' in the original filter string, which keeps the "and"/"or" joins in the right places.
            lstfilters.Sort()
            Dim s As String = ""
            For Each filter As sFilter In lstfilters

                s &= filter.DisplayFilter

            Next
            Return s
        End Function
        ''' <summary>
        ''' Builds a DataView Sort expression from visible, then grouped, then hidden columns,
        ''' comma-separated. For example, Name ascending and Amount descending give "Name ASC ,
        ''' Amount DESC". Columns without a sort order add nothing, and the result is "" when none
        ''' are sorted. Terms use the descriptor name, which matches the DataTable column names made
        ''' by Colfilter.ToDataTable.
        ''' </summary>
        Public Overridable Function GetsortForDataview() As String
            Dim sRet As String = ""
            Dim tsort As String
            For Each col As ColHolder In _dictNonGrouped.Values
                tsort = col.Sortstring
                If tsort <> "" Then
                    If sRet <> "" Then sRet &= " , "
                    sRet &= tsort
                End If
            Next
            For Each col As ColHolder In _dictGrouped.Values
                tsort = col.Sortstring
                If tsort <> "" Then
                    If sRet <> "" Then sRet &= " , "
                    sRet &= tsort
                End If

            Next
            For Each col As ColHolder In _dictHidden.Values
                tsort = col.Sortstring
                If tsort <> "" Then
                    If sRet <> "" Then sRet &= " , "
                    sRet &= tsort
                End If

            Next
            Return sRet
        End Function
        ''' <summary>
        ''' Same assembly as GetFilterforDisplay, but it uses sFilter.ToString. That form converts
        ''' enum values with Enum.Parse and strips a trailing "m" from values, giving text for
        ''' DataView.RowFilter.
        ''' </summary>
        Public Overridable Function GetfilterforDataView() As String
            Dim lstfilters As New List(Of sFilter)
            For Each col As ColHolder In GetAllcolumns()
                col.AddTofiltelist(lstfilters)
            Next
            lstfilters.Sort()
            Dim s As String = ""
            For Each filter As sFilter In lstfilters
                s &= filter.ToString

            Next
            Return s
        End Function

        ''' <summary>
        ''' Empties every column's filter list. SetFilter calls this first, so conditions from an
        ''' earlier filter do not accumulate.
        ''' </summary>
        Friend Sub clearfilters()
            For Each col As ColHolder In GetAllcolumns()
                col.Clearfilters()
            Next
        End Sub
        ''' <summary>
        ''' Parses a filter string in which each condition starts with a bracketed column name. For
        ''' example, "[Amount] &gt; 5 and [Name] = 'x'" splits into "Amount] &gt; 5 and " and "Name]
        ''' = 'x'", which become sFilters with Index 0 and 1. A "[" inside a value would start a new
        ''' fragment, so values must not contain one.
        ''' </summary>
        Public Sub SetFilter(sfilter As String)
            clearfilters()
            Dim lst() As String = sfilter.Split("["c)
            Dim lstFilters As New List(Of sFilter)
            For Each s As String In lst
                If s <> "" Then
                    lstFilters.Add(CreateNewFilter(s))
                    lstFilters.Last.Index = lstFilters.Count - 1
                End If
            Next
            ' Each filter is attached to whichever dictionaries hold its column name. A filter for
            ' a column in none of them is dropped.
            For Each f As sFilter In lstFilters
                If _dictGrouped.ContainsKey(f.Colname) Then
                    _dictGrouped(f.Colname).SetNewFilter(f)
                End If
                If _dictNonGrouped.ContainsKey(f.Colname) Then
                    _dictNonGrouped(f.Colname).SetNewFilter(f)
                End If
                If _dictHidden.ContainsKey(f.Colname) Then
                    _dictHidden(f.Colname).SetNewFilter(f)
                End If
            Next

        End Sub
        ''' <summary>
        ''' Returns visible, then grouped, then hidden holders as a new list, so callers can iterate
        ''' while the dictionaries stay unchanged.
        ''' </summary>
        Private Function GetAllcolumns() As List(Of ColHolder)
            Dim lst As New List(Of ColHolder)
            For Each col As ColHolder In _dictNonGrouped.Values
                lst.Add(col)
            Next
            For Each col As ColHolder In _dictGrouped.Values
                lst.Add(col)
            Next
            For Each col As ColHolder In _dictHidden.Values
                lst.Add(col)
            Next
            Return lst

        End Function
        ''' <summary>
        ''' Passes the same target object to each column's Saveme, in GetAllcolumns order.
        ''' </summary>
        Public Sub Savecols(obj As Object)
            For Each col As ColHolder In GetAllcolumns()
                col.Save(obj)
            Next
        End Sub
        ''' <summary>
        ''' Turns a raw filter into readable text by replacing each "[FieldName]" with that column's
        ''' caption. For example, "[Amt] &gt; 5" with caption "Amount" becomes "Filter: Amount &gt;
        ''' 5". An empty filter returns "" instead of a bare prefix.
        ''' </summary>
        Public Function GetreplacefilterName(aflter As String) As String
            Dim s1, s As String
            For Each col As ColHolder In GetAllcolumns()
                s1 = "[" & col.FieldName & "]"
                If aflter.Contains(s1) Then
                    aflter = aflter.Replace(s1, col.Col.Caption)
                End If
            Next
            If aflter <> "" Then
                s = "Filter: " & aflter
            Else
                s = ""
            End If
            Return s

        End Function

        ''' <summary>
        ''' Records the data type from the type argument and re-resolves descriptors for the columns
        ''' already stored. Call it after SetColumns; columns added later resolve lazily through Pd1
        ''' using this type.
        ''' </summary>
        Public Sub SetdsType(Of t)()
            _stype = GetType(t)
            setdst(_stype)
        End Sub
        ''' <summary>
        ''' Fetches the type's property descriptors once and gives each holder the one matching its
        ''' FieldName. A name with no matching property stores Nothing, and Pd1 then retries the
        ''' lookup on its next read.
        ''' </summary>
        Private Sub setdst(stype As Type)
            Dim pdcol As ComponentModel.PropertyDescriptorCollection = ComponentModel.TypeDescriptor.GetProperties(stype)
            For Each col As ColHolder In _dictGrouped.Values
                col.Setpd(pdcol)
            Next
            For Each col As ColHolder In _dictNonGrouped.Values
                col.Setpd(pdcol)
            Next
            For Each col As ColHolder In _dictHidden.Values
                col.Setpd(pdcol)
            Next
        End Sub

        ''' <summary>
        ''' Resolves descriptors from the runtime type of the first item, so every item is expected
        ''' to share that type. An empty list leaves the descriptors as they were.
        ''' </summary>
        Public Sub setDS(ds As IList)
            If ds.Count > 0 Then
                setdst(ds(0).GetType)
            End If
        End Sub
        ''' <summary>
        ''' Replaces the detail band's sort fields with those of the visible and then hidden columns
        ''' that have a sort order. Grouped columns are not added here. A Nothing band is ignored.
        ''' </summary>
        Public Sub BuildDetailSorting(Detail As DetailBand)
            If Detail IsNot Nothing Then
                Detail.SortFields.Clear()

                For Each col As ColHolder In _dictNonGrouped.Values
                    If col.Col.SortOrder <> ColSortOrder.None Then

                        Dim ascending As XRColumnSortOrder

                        ' The ColSortOrder value is assigned to XRColumnSortOrder by its
                        ' underlying numeric value.
                        ascending = col.Col.SortOrder

                        Detail.SortFields.Add(New GroupField(col.FieldName, ascending))
                    End If
                Next
                For Each col As ColHolder In _dictHidden.Values
                    If col.Col.SortOrder <> ColSortOrder.None Then

                        Dim ascending As XRColumnSortOrder

                        ascending = col.Col.SortOrder

                        Detail.SortFields.Add(New GroupField(col.FieldName, ascending))
                    End If
                Next
            End If
        End Sub
        ''' <summary>
        ''' The header row is made of captions in the order grouped, then hidden (when
        ''' includeHiddenvalues is set), then visible, with commas placed by counter i. Rows from
        ''' GetCsvValues follow the same order. With an empty ds only the header line and CRLF are
        ''' returned. A non-empty filterstring is applied through Colfilter.FilterList, which also
        ''' applies the builder's sort and replaces the builder's current filters through SetFilter.
        ''' </summary>
        Public Function GetCsvHeaderandValues(ds As IList, Optional filterstring As String = "", Optional includeHiddenvalues As Boolean = False) As String
            Dim s As String = ""
            Dim i As Integer = 0
            For Each col As ColHolder In _dictGrouped.Values
                If i = 0 Then
                    s = col.Col.Caption
                Else
                    s &= "," & col.Col.Caption
                End If
                i += 1
            Next
            If includeHiddenvalues Then
                For Each col As ColHolder In _dictHidden.Values
                    If i = 0 Then
                        s = col.Col.Caption
                    Else
                        s &= "," & col.Col.Caption
                    End If
                    i += 1
                Next
            End If
            For Each col As ColHolder In _dictNonGrouped.Values
                If i = 0 Then
                    s = col.Col.Caption
                Else
                    s &= "," & col.Col.Caption
                End If
                i += 1
            Next
            s &= vbCrLf
            Dim svalues As String = ""
            If ds.Count > 0 Then
                ' Descriptors are taken from the first item's type, matching what FilterList
                ' produces, since it creates instances of that same type.
                Dim pdcol As ComponentModel.PropertyDescriptorCollection = ComponentModel.TypeDescriptor.GetProperties(ds(0).GetType)
                Dim lst As IList
                If filterstring <> "" Then
                    ' FilterList returns new instances of the first item's type, copied back out
                    ' of a filtered and sorted DataView.
                    lst = TableColumnBuilder.Colfilter.FilterList(ds, Me, filterstring)
                Else
                    lst = ds
                End If

                svalues = GetCsvValues(lst, pdcol, includeHiddenvalues)

            End If
            Return s & svalues
        End Function

        ''' <summary>
        ''' Writes one CRLF-terminated line per item, in the same column order as the header.
        ''' Counter i is reset for each item and only decides whether a comma comes before the next
        ''' value. Each value is formatted by the column's GetValueCsv.
        ''' </summary>
        Private Function GetCsvValues(ds As IList, pdcol As ComponentModel.PropertyDescriptorCollection, includeHiddenvalues As Boolean) As String
            Dim i As Integer = 0
            Dim tvals As String
            Dim svalues As String = ""
            For Each o As Object In ds
                i = 0
                tvals = ""
                For Each col As ColHolder In _dictGrouped.Values
                    If i = 0 Then
                        tvals = col.GetValueCsv(pdcol, o)
                    Else
                        tvals &= "," & col.GetValueCsv(pdcol, o)
                    End If
                    i += 1
                Next
                If includeHiddenvalues Then    'hidden columns are usually key values (that can be used as syncing columns)
                    For Each col As ColHolder In _dictHidden.Values
                        If i = 0 Then
                            tvals = col.GetValueCsv(pdcol, o)
                        Else
                            tvals &= "," & col.GetValueCsv(pdcol, o)
                        End If
                        i += 1
                    Next

                End If
                For Each col As ColHolder In _dictNonGrouped.Values
                    If i = 0 Then
                        tvals = col.GetValueCsv(pdcol, o)
                    Else
                        tvals &= "," & col.GetValueCsv(pdcol, o)
                    End If
                    i += 1
                Next

                svalues &= tvals & vbCrLf
                tvals &= vbCrLf
            Next

            Return svalues
        End Function

        ''' <summary>
        ''' Overridable count used by GetfirstRelwidths, fixed at 2 here.
        ''' </summary>
        Protected Overridable ReadOnly Property ReportfooterCaptionfieldCount As Integer
            Get
                Return 2
            End Get
        End Property
        ''' <summary>
        ''' Returns how many of the first ReportfooterCaptionfieldCount visible columns exist, as a
        ''' weight: 1.0 for one visible column and 2.0 for five. The nested sum builder has its own
        ''' GetfirstRelwidths, which sums real widths.
        ''' </summary>
        Protected Function GetfirstRelwidths() As Double
            Dim Relwidths As Double
            For i = 0 To ReportfooterCaptionfieldCount - 1
                If _dictNonGrouped.Values.Count > i Then
                    Relwidths += 1
                End If
            Next
            Return Relwidths
        End Function
        Private _groupsum1builder As XRTablegroupRowSumBuilder
        Private _groupsum2builder As XRTablegroupRowSumBuilder
        Private _Reportsumbuilder As XRTableReportRowSumBuilder
        ''' <summary>
        ''' Builder for rows keyed to the grouped column with GroupIndex 1; see GetSumbuilders.
        ''' </summary>
        Public ReadOnly Property Groupsum1builder() As XRTablegroupRowSumBuilder
            Get
                Return _groupsum1builder
            End Get
        End Property
        ''' <summary>
        ''' Exposed as the base builder type, but calls still reach the report overrides for running
        ''' scope and caption through virtual dispatch.
        ''' </summary>
        Public ReadOnly Property Reportsumbuilder() As XRTablegroupRowSumBuilder
            Get
                Return _Reportsumbuilder
            End Get
        End Property

        ''' <summary>
        ''' Builder for rows keyed to the grouped column with GroupIndex 0.
        ''' </summary>
        Public ReadOnly Property Groupsum2builder() As XRTablegroupRowSumBuilder
            Get
                Return _groupsum2builder
            End Get
        End Property
        ''' <summary>
        ''' Creates the report-level builder (index -1, so no group caption lookup) and two group
        ''' builders that look up captions for GroupIndex 1 and 0. It is overridable so derived
        ''' builders can supply other builder types.
        ''' </summary>
        Protected Overridable Sub GetSumbuilders()
            _Reportsumbuilder = New XRTableReportRowSumBuilder(Me, -1)
            _groupsum1builder = New XRTablegroupRowSumBuilder(Me, 1)
            _groupsum2builder = New XRTablegroupRowSumBuilder(Me, 0)
        End Sub
#Region "oldstuff"

        ''' <summary>
        ''' Wraps one column for its parent builder. It creates the column's cells for the header,
        ''' detail and summary rows, keeps the column's active filters, and resolves the
        ''' PropertyDescriptor used for reading, writing, sorting and CSV output. Every cell it
        ''' creates takes its name from the parent's shared counter and advances that counter.
        ''' </summary>
        Public Class ColHolder
            ''' <summary>
            ''' Padding of 2 on the left, right and top and 0 on the bottom, at 100 dpi. It is
            ''' applied to summary cells and blank bordered cells.
            ''' </summary>
            Private _Groupsumarywithborderpadding As New PaddingInfo(2, 2, 2, 0, 100.0!)
            Private _col As IColumn
            Private _parent As TableColumnBuilder
            Private _pd As System.ComponentModel.PropertyDescriptor

            ''' <summary>
            ''' Adds an empty cell with the column's weight to a summary row, so that unsummed
            ''' columns keep the row aligned with the detail row. Its border is drawn 1 unit wide in
            ''' the row's ForeColor.
            ''' </summary>
            Public Sub AddBlankwithBorder(XrTableRow1 As XRTableRow, border As BorderSide)
                Dim XRC2 As New XRTableCell
                XRC2.Padding = _Groupsumarywithborderpadding
                XRC2.Borders = border
                XRC2.BorderColor = XrTableRow1.ForeColor
                XRC2.BorderWidth = 1.0!
                XRC2.Name = "XrTableCell" & _parent._tablecellcount
                XRC2.StylePriority.UseBorders = False
                XRC2.StylePriority.UseForeColor = False
                XRC2.StylePriority.UsePadding = False
                XRC2.Text = ""
                XRC2.Weight = _col.RelativeWidth
                XrTableRow1.Cells.Add(XRC2)
                _parent._tablecellcount += 1
            End Sub
            ''' <summary>
            ''' Adds a borderless text cell. A relwith of -1 means the column's own weight.
            ''' BuildSumTable passes the combined width of the leading unsummed columns, so a single
            ''' caption cell spans them.
            ''' </summary>
            Public Sub AddBlankTotal(XrTableRow1 As XRTableRow, Optional text As String = "", Optional relwith As Double = -1)
                Dim XRC2 As New XRTableCell

                XRC2.Borders = BorderSide.None
                XRC2.Name = "XrTableCell" & _parent._tablecellcount
                XRC2.StylePriority.UseBorders = False
                XRC2.StylePriority.UseForeColor = False
                XRC2.StylePriority.UsePadding = False
                XRC2.Text = text
                If relwith = -1 Then
                    XRC2.Weight = _col.RelativeWidth
                Else
                    XRC2.Weight = relwith
                End If
                XrTableRow1.Cells.Add(XRC2)
                _parent._tablecellcount += 1
            End Sub
            ''' <summary>
            ''' Names the cell, gives it the column's weight, and sets a 1-unit border in the row's
            ''' ForeColor only when a border is requested. It then appends the cell and advances the
            ''' counter, so callers set text and bindings after the cell is already in the row.
            ''' </summary>
            Private Sub SetpageheaderFieldstyle(XRCField As XRTableCell, border As BorderSide, XrTableRow1 As XRTableRow)
                XRCField.Name = "XrTableCell" & _parent._tablecellcount
                XRCField.StylePriority.UseForeColor = False
                XRCField.StylePriority.UsePadding = True
                XRCField.Weight = _col.RelativeWidth
                If border <> BorderSide.None Then
                    XRCField.Borders = border
                    XRCField.BorderColor = XrTableRow1.ForeColor
                    XRCField.BorderWidth = 1.0!
                End If
                XrTableRow1.Cells.Add(XRCField)
                _parent._tablecellcount += 1
            End Sub
            ''' <summary>
            ''' Same steps as SetpageheaderFieldstyle, used by the summary-row helpers.
            ''' </summary>
            Private Sub SetFieldstyleAddtoRow(XRCField As XRTableCell, border As BorderSide, XrTableRow1 As XRTableRow)
                XRCField.Name = "XrTableCell" & _parent._tablecellcount
                XRCField.StylePriority.UseForeColor = False
                XRCField.StylePriority.UsePadding = True
                XRCField.Weight = _col.RelativeWidth
                If border <> BorderSide.None Then
                    XRCField.Borders = border
                    XRCField.BorderColor = XrTableRow1.ForeColor
                    XRCField.BorderWidth = 1.0!
                End If
                XrTableRow1.Cells.Add(XRCField)
                _parent._tablecellcount += 1
            End Sub
            ''' <summary>
            ''' Same steps as SetpageheaderFieldstyle, used for detail cells.
            ''' </summary>
            Private Sub SetDetailFieldstyle(XRCField As XRTableCell, border As BorderSide, XrTableRow1 As XRTableRow)
                XRCField.Name = "XrTableCell" & _parent._tablecellcount
                XRCField.StylePriority.UseForeColor = False
                XRCField.StylePriority.UsePadding = True
                XRCField.Weight = _col.RelativeWidth
                If border <> BorderSide.None Then
                    XRCField.Borders = border
                    XRCField.BorderColor = XrTableRow1.ForeColor
                    XRCField.BorderWidth = 1.0!
                End If
                XrTableRow1.Cells.Add(XRCField)
                _parent._tablecellcount += 1
            End Sub
            ''' <summary>
            ''' Binds the cell's Text to "sum" + SumtypeString + "([Field])". For example, Average
            ''' on Amount gives "sumAvg([Amount])" and Sum gives "sumSum([Amount])". The running
            ''' scope (Group or Report) comes from the caller. For Custom sums the summary function
            ''' is switched to Custom, so results come from the event handlers BuildSumTable
            ''' attaches. That is why the cell is returned.
            ''' </summary>
            Public Function AddSumToTBRow(XrTableRow1 As XRTableRow, border As BorderSide, running As SummaryRunning) As XRTableCell
                Dim XRC2 As New XRTableCell
                Dim XRS2 As New XRSummary
                XRS2.Running = running
                Dim s As String = ""
                s = "sum"
                s &= SumtypeString & "([" & _col.FieldName & "])"
                XRC2.ExpressionBindings.AddRange(New ExpressionBinding() {New ExpressionBinding("BeforePrint", "Text",
                 s)})
                If _col.SumType = SummaryItemType.Custom Then
                    XRS2.Func = SummaryFunc.Custom
                    XRS2.TreatStringsAsNumerics = True
                End If
                XRC2.Summary = XRS2
                If _col.SFormat <> "" Then
                    XRC2.TextFormatString = gettextformatstring()
                End If

                XRC2.Padding = _Groupsumarywithborderpadding
                XRC2.Borders = border
                XRC2.BorderColor = XrTableRow1.ForeColor
                XRC2.BorderWidth = 1.0!
                XRC2.Name = "XrTableCell" & _parent._tablecellcount
                XRC2.StylePriority.UseBorders = False
                XRC2.StylePriority.UseForeColor = False
                XRC2.StylePriority.UsePadding = False
                XRC2.Text = ""
                XRC2.Weight = _col.RelativeWidth
                XrTableRow1.Cells.Add(XRC2)
                _parent._tablecellcount += 1
                Return XRC2
            End Function
            ''' <summary>
            ''' Group-scoped variant that adds the cell through SetFieldstyleAddtoRow before
            ''' binding. Unlike AddSumToTBRow, it does not set padding or border priorities.
            ''' </summary>
            Public Function AddgroupSumToTBRow(XrTableRow1 As XRTableRow, border As BorderSide, bordercolor As System.Drawing.Color) As XRTableCell
                Dim XRS2 As New XRSummary
                XRS2.Running = SummaryRunning.Group
                Dim XRC2 As New XRTableCell
                SetFieldstyleAddtoRow(XRC2, border, XrTableRow1)
                Dim s As String = "sum" & SumtypeString & "([" & _col.FieldName & "])"
                XRC2.ExpressionBindings.AddRange(New ExpressionBinding() {New ExpressionBinding("BeforePrint", "Text",
                 s)})
                If _col.SumType = SummaryItemType.Custom Then
                    XRS2.Func = SummaryFunc.Custom
                    XRS2.TreatStringsAsNumerics = True
                End If
                XRC2.Summary = XRS2
                If _col.SFormat <> "" Then
                    XRC2.TextFormatString = gettextformatstring()
                End If

                Return XRC2
            End Function
            ''' <summary>
            ''' Report-scoped summary cell without a border, using the summary padding. The summary
            ''' function is not switched to Custom here, whatever the column's SumType.
            ''' </summary>
            Public Sub AddFieldToReportsumRow(XrTableRow1 As XRTableRow)
                Dim XRS1 As New XRSummary
                XRS1.Running = SummaryRunning.Report
                Dim XRC1 As New XRTableCell
                SetFieldstyleAddtoRow(XRC1, BorderSide.None, XrTableRow1)
                XRC1.Padding = _Groupsumarywithborderpadding
                XRC1.Summary = XRS1
                Dim s = "sum" & SumtypeString & "([" & _col.FieldName & "])"
                XRC1.ExpressionBindings.AddRange(New ExpressionBinding() {New ExpressionBinding("BeforePrint", "Text",
        s)})

                If _col.SFormat <> "" Then
                    XRC1.TextFormatString = gettextformatstring()
                End If


            End Sub
            Public Sub Clearfilters()
                _lstfilter.Clear()
            End Sub
            ''' <summary>
            ''' Appends this column's filters to a shared list, in the order SetNewFilter received
            ''' them. Callers re-sort the list by Index afterwards.
            ''' </summary>
            Public Sub AddTofiltelist(lst As List(Of sFilter))
                For Each f As sFilter In _lstfilter
                    lst.Add(f)
                Next

            End Sub
            Public Sub New(col As IColumn, parent As TableColumnBuilder)
                _col = col
                _parent = parent
            End Sub
            ''' <summary>
            ''' Reading this forces Pd1 to resolve, so FieldName must match a property of the data
            ''' type.
            ''' </summary>
            Public ReadOnly Property IsEnum As Boolean
                Get
                    Return Pd1.PropertyType.IsEnum
                End Get
            End Property
            ''' <summary>
            ''' Sort term built from the descriptor name, such as "Amount DESC". Returns "" when the
            ''' column is unsorted.
            ''' </summary>
            Public ReadOnly Property Sortstring As String
                Get
                    If _col.SortOrder = ColSortOrder.Ascending Then
                        Return TablePropName & " ASC"
                    ElseIf _col.SortOrder = ColSortOrder.Descending Then
                        Return TablePropName & " DESC"
                    Else
                        Return ""
                    End If
                End Get

            End Property
            ''' <summary>
            ''' This and the accessors below all go through Pd1, so each one resolves the descriptor
            ''' on first use.
            ''' </summary>
            Public Overridable Sub setvalue(obj As Object, val As Object)
                Pd1.SetValue(obj, val)
            End Sub

            Public Overridable ReadOnly Property IsReadOnly As Boolean
                Get
                    Return Pd1.IsReadOnly
                End Get
            End Property
            Public Overridable ReadOnly Property PropertyType() As Type
                Get
                    Return Pd1.PropertyType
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
            Private _lstfilter As New List(Of sFilter)
            ''' <summary>
            ''' Links the filter back to this holder before storing it, because sFilter.FilValue
            ''' reads chParent to decide whether the value is an enum.
            ''' </summary>
            Public Overridable Sub SetNewFilter(sf As sFilter)
                sf.chParent = Me
                _lstfilter.Add(sf)
            End Sub
            Public Sub Save(obj As Object)
                _col.Saveme(obj)
            End Sub
            ''' <summary>
            ''' Replaces the cached descriptor. If the collection has no property of that name,
            ''' Nothing is stored and Pd1 looks it up again later.
            ''' </summary>
            Public Sub Setpd(pdcol As ComponentModel.PropertyDescriptorCollection)
                Pd1 = pdcol(_col.FieldName)
            End Sub

            Public ReadOnly Property Pd As ComponentModel.PropertyDescriptor
                Get
                    Return Pd1
                End Get
            End Property
            ''' <summary>
            ''' Formatting is delegated to CSObject.GetValueCsv with the column's descriptor and
            ''' SFormat.
            ''' </summary>
            Public Function GetValueCsv(pdcol As ComponentModel.PropertyDescriptorCollection, component As Object) As String
                Return CSObject.GetValueCsv(Pd1, component, _col.SFormat)
            End Function

            Public ReadOnly Property Col As IColumn
                Get
                    Return _col
                End Get
            End Property
            Public ReadOnly Property FieldName As String
                Get
                    Return _col.FieldName
                End Get

            End Property
            Public ReadOnly Property SumType As SummaryItemType
                Get
                    Return _col.SumType

                End Get
            End Property
            ''' <summary>
            ''' Maps SumType to the suffix of the summary function name: Average gives "Avg" and
            ''' Count gives "Count". Every other value, including Sum, Custom and None, gives "Sum".
            ''' </summary>
            Public ReadOnly Property SumtypeString As String
                Get
                    Select Case _col.SumType
                        Case SummaryItemType.Average : Return "Avg"
                        Case SummaryItemType.Count : Return "Count"
                        Case SummaryItemType.Sum : Return "Sum"
                        Case Else : Return "Sum"
                    End Select
                End Get
            End Property
            ''' <summary>
            ''' Lazily resolves the descriptor from the parent's _stype, or, when that is Nothing,
            ''' from the parent's IReportmaker. At least one of the two must be available. A found
            ''' descriptor is cached; a missing one is looked up again on the next read.
            ''' </summary>
            Public Property Pd1 As ComponentModel.PropertyDescriptor
                Get
                    If _pd Is Nothing Then
                        Dim st As Type = _parent._stype
                        If st Is Nothing Then st = _parent._parent.GetColumnsdataType
                        Dim pdcol As ComponentModel.PropertyDescriptorCollection = ComponentModel.TypeDescriptor.GetProperties(st)
                        _pd = pdcol(_col.FieldName)
                    End If
                    Return _pd
                End Get
                Set(value As ComponentModel.PropertyDescriptor)
                    _pd = value
                End Set
            End Property
            ''' <summary>
            ''' Header text is the caption, or the field name when the caption is empty. The font
            ''' comes from the caller and the ForeColor from the table.
            ''' </summary>
            Public Sub AddPageHeaderStrings(XrTableRow1 As XRTableRow, font As DXFont)
                Dim XRC2 As New XRTableCell
                SetpageheaderFieldstyle(XRC2, BorderSide.None, XrTableRow1)
                XRC2.Font = font
                XRC2.ForeColor = XrTableRow1.Table.ForeColor
                If _col.Caption = "" Then
                    XRC2.Text = _col.FieldName
                Else
                    XRC2.Text = _col.Caption
                End If


            End Sub
            ''' <summary>
            ''' Normalizes SFormat into "{0:...}" form by removing any existing "{0:" and every "}".
            ''' For example, "{0:N2}" and "N2" both give "{0:N2}".
            ''' </summary>
            Private Function gettextformatstring() As String
                Dim s As String = _col.SFormat.Replace("{0:", "")
                s = s.Replace("}", "")
                Return "{0:" & s & "}"
            End Function
            ''' <summary>
            ''' Binds the cell's Text to the field expression "[FieldName]". The format string is
            ''' applied only when the column defines one.
            ''' </summary>
            Public Sub AddFieldDetailRow(XrTableRow1 As XRTableRow, font As DXFont)
                Dim XRCField2 As New XRTableCell

                SetDetailFieldstyle(XRCField2, BorderSide.None, XrTableRow1)
                XRCField2.Font = font
                Dim ExpressionBinding2 As ExpressionBinding = New ExpressionBinding("BeforePrint", "Text", "[" & _col.FieldName & "]")
                XRCField2.ExpressionBindings.AddRange(New ExpressionBinding() {ExpressionBinding2})

                If _col.SFormat <> "" Then
                    XRCField2.TextFormatString = gettextformatstring()
                End If
            End Sub
            ''' <summary>
            ''' Report-scoped summary cell built on xrCustomfield. It always uses the Custom
            ''' function with strings treated as numerics and a left padding of 4. Properties are
            ''' set before the cell is appended, and the cell is returned so the caller can hook the
            ''' summary events.
            ''' </summary>
            Public Function AddFieldToReportCustomSumRow(XrTableRow1 As XRTableRow) As XRTableCell
                Dim XRS1 As New XRSummary
                XRS1.Running = SummaryRunning.Report

                Dim XRC2 As New xrCustomfield
                XRC2.Borders = BorderSide.None
                XRC2.Name = "XrTableCell" & _parent._tablecellcount
                XRC2.Padding = New PaddingInfo(4, 0, 0, 0, 100.0!)
                XRC2.StylePriority.UseBorders = False
                XRC2.StylePriority.UseForeColor = False
                XRC2.StylePriority.UsePadding = False

                XRS1.Func = SummaryFunc.Custom
                XRS1.TreatStringsAsNumerics = True
                XRC2.Summary = XRS1

                Dim s = "sum" & SumtypeString & "([" & _col.FieldName & "])"
                XRC2.ExpressionBindings.AddRange(New ExpressionBinding() {New ExpressionBinding("BeforePrint", "Text",
        s)})
                If _col.SFormat <> "" Then
                    XRC2.TextFormatString = gettextformatstring()
                End If

                XRC2.Weight = _col.RelativeWidth
                XrTableRow1.Cells.Add(XRC2)
                _parent._tablecellcount += 1
                Return XRC2
            End Function
            Public Overrides Function ToString() As String
                Return _col.ToString
            End Function


            ''' <summary>
            ''' Its single override forwards straight to the base implementation, so it behaves as a
            ''' plain XRTableCell.
            ''' </summary>
            Private Class xrCustomfield
                Inherits XRTableCell
                Protected Overrides Sub OnSummaryRowChanged(e As EventArgs)

                    MyBase.OnSummaryRowChanged(e)

                End Sub
            End Class
        End Class
        ''' <summary>
        ''' Applies DataView filtering and sorting to in-memory object lists by copying them into a
        ''' DataTable and back.
        ''' </summary>
        Public Class Colfilter
            ''' <summary>
            ''' Creates one DataTable column per holder, named by the descriptor name and typed by
            ''' the underlying type of any Nullable, since DataColumn does not accept Nullable
            ''' types. Read-only properties still get a column but are left as DBNull. Nothing
            ''' values become DBNull. Two holders with the same descriptor name would collide on the
            ''' column name.
            ''' </summary>
            Friend Shared Function ToDataTable(items As IList, lstcols As List(Of ColHolder)) As DataTable
                Dim dataTable As New DataTable()

                For Each col As ColHolder In lstcols
                    dataTable.Columns.Add(col.TablePropName, If(Nullable.GetUnderlyingType(col.PropertyType), col.PropertyType))
                Next

                For Each item As Object In items
                    Dim dataRow As DataRow = dataTable.NewRow()
                    For Each col As ColHolder In lstcols
                        If Not col.IsReadOnly Then
                            dataRow(col.TablePropName) = If(col.GetTableValue(item), DBNull.Value)
                        End If
                    Next
                    dataTable.Rows.Add(dataRow)
                Next

                Return dataTable
            End Function
            ''' <summary>
            ''' Replaces the builder's filters with filterString, then applies the resulting
            ''' RowFilter and Sort to a DataView over the copied data. It then rebuilds each row as
            ''' a new instance of the first item's type, which needs a parameterless constructor.
            ''' Only writable columns are copied back, with DBNull becoming Nothing, so other
            ''' properties keep their defaults. An empty list returns Nothing.
            ''' </summary>
            Friend Shared Function FilterList(items As IList, parent As TableColumnBuilder, filterString As String) As List(Of Object)
                If items.Count > 0 Then
                    Dim lstcols As List(Of ColHolder) = parent.GetFilterableColumns
                    Dim t = items(0).GetType

                    Dim dt As DataTable = ToDataTable(items, lstcols)
                    Dim dv As DataView = New DataView(dt)
                    parent.SetFilter(filterString)
                    dv.RowFilter = parent.GetfilterforDataView()

                    dv.Sort = parent.GetsortForDataview()

                    Dim listfilter As New List(Of Object)
                    Dim sret As Object
                    Dim RVitem As DataRowView
                    Dim q = Activator.CreateInstance(t)
                    For Each rv As DataRowView In dv
                        sret = Activator.CreateInstance(t)
                        RVitem = rv
                        For Each col As ColHolder In lstcols
                            If Not col.IsReadOnly Then
                                Dim cellvalue As Object = RVitem(col.TablePropName)
                                col.setvalue(sret, If(TypeOf cellvalue Is DBNull, Nothing, cellvalue))
                            End If
                        Next
                        listfilter.Add(sret)
                    Next
                    Return listfilter
                Else
                    Return Nothing
                End If
            End Function
        End Class
        ''' <summary>
        ''' Base for custom summary logic, holding the report it serves. Its four overridable
        ''' handlers do nothing here. BuildSumTable attaches them to a Custom summary cell's
        ''' SummaryReset, SummaryRowChanged, SummaryGetResult and SummaryCalculated events, so
        ''' derived classes override them to accumulate and return a result.
        ''' </summary>
        Public Class CustomsumMakerBase
            Protected _rpt As XtraReport
            Public Sub New(rpt As XtraReport)
                _rpt = rpt
            End Sub
            Public Overridable Sub SummaryReset(sender As Object, e As EventArgs)
                'do stuff for the beginning of the summary
            End Sub

            Public Overridable Sub SummaryRowChanged(sender As Object, e As EventArgs)
                'do stuff for when a new row is accumulated
            End Sub

            Public Overridable Sub OnSummaryGetResult(sender As Object, e As SummaryGetResultEventArgs)
                'do stuff for getting the result
            End Sub

            Public Overridable Sub SummaryCalculated(sender As Object, e As TextFormatEventArgs)
                'do stuff for the calculation
            End Sub

        End Class
        ''' <summary>
        ''' One filter condition parsed from a "[Column] operator value join" fragment. Index keeps
        ''' its position in the source string, and chParent links it to the column it filters.
        ''' </summary>
        Public Class sFilter
            Implements IComparable(Of sFilter)



            Private _Colname As String = ""
            Private _Operator As String = ""
            Protected _sValue As String = ""

            Private _sjoinOp As String = ""
            Public Property Index As Integer
            Public Property Filterstr As String
            Friend Property chParent As ColHolder
            ''' <summary>
            ''' Splits the text after "]" on single spaces. Element 0 is the empty text before the
            ''' leading space, so a space must follow "]". For example, "[Amount] &gt; 10m and "
            ''' gives Colname "Amount", Operator "&gt;", sValue "10m" and join "and". A value
            ''' containing spaces keeps only its first word.
            ''' </summary>
            Public Sub New(str As String)
                Filterstr = str
                _Colname = StringExtensions.FindBetween(str, "["c, "]"c, False)
                Dim tt As Integer = str.IndexOf("]")
                If tt > -1 Then
                    str = str.Substring(tt + 1, str.Length - tt - 1)
                    Dim lst() As String = str.Split(" "c)
                    If lst.Length > 1 Then
                        _Operator = lst(1)
                    End If
                    If lst.Length > 2 Then
                        _sValue = lst(2)
                    End If
                    If lst.Length > 3 Then
                        _sjoinOp = lst(3)
                    End If

                End If
            End Sub
            Public Overridable ReadOnly Property Colname As String
                Get
                    Return _Colname
                End Get
            End Property

            Public ReadOnly Property [Operator]() As String
                Get
                    Return _Operator
                End Get
            End Property
            Public Overridable ReadOnly Property sValue As String
                Get
                    Return _sValue
                End Get
            End Property
            Public Overridable Function FilColname(Optional bforuserdisplay As Boolean = False) As String
                Return _Colname
            End Function
            ''' <summary>
            ''' For enum columns it removes "##Enum", takes the text between the first pair of "#",
            ''' splits it on "," and uses the second part. Display mode returns that name; otherwise
            ''' the name is run through Enum.Parse on the property type and CStr. With fewer than
            ''' two parts it returns "0". Other values ending in "m" lose that letter, so "10m"
            ''' gives "10". chParent must be set first, which SetNewFilter does.
            ''' </summary>
            Public Overridable Function FilValue(Optional bforuserdisplay As Boolean = False) As String
                If chParent.IsEnum Then

                    Dim s As String = _sValue.Replace("##Enum", "")
                    s = StringExtensions.FindBetween(s, "#"c, "#"c, False)
                    Dim at() As String = s.Split(","c)
                    If at.Count > 1 Then
                        s = at(1)
                        If bforuserdisplay Then
                            Return s
                        Else
                            Return CStr([Enum].Parse(chParent.PropertyType, s))
                        End If
                    Else
                        Return "0"
                    End If
                ElseIf _sValue.EndsWith("m") Then
                    Return _sValue.Substring(0, _sValue.Length - 1)
                Else
                    Return _sValue
                End If
            End Function

            ''' <summary>
            ''' Builds a condition from its parts directly, with the join fixed to " and ".
            ''' </summary>
            Public Sub New(colname As String, [operator] As String, sValue As String)

                _Colname = colname
                _Operator = [operator]
                _sValue = sValue
                _sjoinOp = " and "


            End Sub

            ''' <summary>
            ''' Produces " column operator value join " for DataView.RowFilter. Because each
            ''' fragment keeps its own join word from the source text, concatenating fragments in
            ''' Index order rebuilds the whole expression.
            ''' </summary>
            Public Overrides Function ToString() As String
                Return " " & FilColname() & " " & [Operator] & " " & FilValue() & " " & _sjoinOp & " "
            End Function
            Public Function DisplayFilter() As String
                Return " " & FilColname(True) & " " & [Operator] & " " & FilValue(True) & " " & _sjoinOp & " "
            End Function

            ''' <summary>
            ''' Orders filters by Index, their position in the string SetFilter split.
            ''' </summary>
            Public Overloads Function CompareTo(other As sFilter) As Integer Implements IComparable(Of sFilter).CompareTo
                If Index > other.Index Then
                    Return 1
                ElseIf Index = other.Index Then
                    Return 0
                Else
                    Return -1
                End If
            End Function
        End Class
#End Region


        ''' <summary>
        ''' Orders holders by their column's VisibleIndex, ascending. Equal indices compare as
        ''' equal, and List.Sort does not keep their original order.
        ''' </summary>
        Private Class csh
            Implements IComparer(Of ColHolder)
            Public Function Compare(x As ColHolder, y As ColHolder) As Integer Implements IComparer(Of ColHolder).Compare
                If x.Col.VisibleIndex > y.Col.VisibleIndex Then
                    Return 1
                ElseIf x.Col.VisibleIndex = y.Col.VisibleIndex Then
                    Return 0
                Else
                    Return -1
                End If
            End Function
        End Class
        ''' <summary>
        ''' Same ordering as csh, applied to bare IColumn values in SetColumns.
        ''' </summary>
        Private Class Colsorter
            Implements IComparer(Of IColumn)
            Public Function Compare(x As IColumn, y As IColumn) As Integer Implements IComparer(Of IColumn).Compare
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
        ''' Builds one summary row for the parent's visible columns. The index selects the grouped
        ''' column, by GroupIndex, whose caption prefixes the total; -1 means none. The overridable
        ''' sumRunning sets whether summaries are per group or per report.
        ''' </summary>
        Public Class XRTablegroupRowSumBuilder
            Private tc As TableColumnBuilder
            Private index As Integer = -1
            Public Sub New(parent As TableColumnBuilder, Optional index As Integer = -1)
                tc = parent
                Me.index = index
            End Sub
            Protected Overridable ReadOnly Property sumRunning As SummaryRunning
                Get
                    Return SummaryRunning.Group
                End Get
            End Property
            ''' <summary>
            ''' Returns the caption of the grouped column whose GroupIndex equals index, plus a
            ''' space. For example, index 0 and caption "Region" give "Region ", so the caption cell
            ''' reads "Region Total". Returns "" when index is -1 or no grouped column matches.
            ''' </summary>
            Protected Overridable Function GetGroupfieldname() As String
                If index > -1 Then
                    Dim prnt = tc
                    With prnt
                        For Each col As ColHolder In ._dictGrouped.Values
                            If col.Col.GroupIndex = index Then
                                Return col.Col.Caption & " "
                            End If
                        Next
                    End With

                End If
                Return ""
            End Function
            Protected Overridable ReadOnly Property ReportfooterCaptionfieldCount As Integer
                Get
                    Return 2
                End Get
            End Property
            ''' <summary>
            ''' Sums the RelativeWidth of the leading unsummed visible columns. With widths 1.5, 1
            ''' and 2 and ColNotSummedCount 2, the result is 2.5, the weight of the spanning caption
            ''' cell.
            ''' </summary>
            Protected Function GetfirstRelwidths() As Double
                Dim Relwidths As Double
                For i = 0 To tc.ColNotSummedCount - 1
                    If tc._dictNonGrouped.Values.Count > i Then
                        Relwidths += tc._dictNonGrouped.Values(i).Col.RelativeWidth
                    End If

                Next
                Return Relwidths
            End Function
            ''' <summary>
            ''' Clears row 0, then walks the visible columns in order. Only the first of the leading
            ''' unsummed columns gets a cell: the caption, spanning their combined width. Later
            ''' columns get a summary cell when summed, or a blank bordered cell otherwise. For
            ''' A(None), B(None), C(Sum), D(None) and E(Custom), the cells are caption (wA+wB), sum
            ''' C, blank D and custom E. When ColNotSummedCount is 0, no caption cell is made.
            ''' </summary>
            Public Overridable Sub BuildSumTable(XrTable1 As XRTable, CustomSumGetter As ICustomSumGetter, borderside As BorderSide)
                Dim XrTableRow1 As XRTableRow = XrTable1.Rows(0)
                XrTableRow1.Cells.Clear()
                Dim Tw As Double
                Dim ab As Double = GetfirstRelwidths()
                Dim aColhold As ColHolder
                For Each aColhold In tc._dictNonGrouped.Values
                    Tw += aColhold.Col.RelativeWidth
                Next
                For i = 0 To tc._dictNonGrouped.Values.Count - 1
                    aColhold = tc._dictNonGrouped.Values(i)
                    If i >= tc.ColNotSummedCount Then
                        If aColhold.SumType <> SummaryItemType.None Then
                            Dim XRC2 As XRTableCell = aColhold.AddSumToTBRow(XrTableRow1, borderside, sumRunning)
                            ' Custom sums get handlers only when a getter is supplied and it
                            ' returns a maker for this field, running scope and level. Otherwise
                            ' the cell stays a Custom summary with no handlers attached.
                            If aColhold.SumType = SummaryItemType.Custom AndAlso (Not CustomSumGetter Is Nothing) Then
                                Dim customsum As CustomsumMakerBase = CustomSumGetter.Getcustomsum(aColhold.FieldName, sumRunning, index)
                                If Not customsum Is Nothing Then
                                    AddHandler XRC2.SummaryReset, AddressOf customsum.SummaryReset
                                    AddHandler XRC2.SummaryRowChanged, AddressOf customsum.SummaryRowChanged
                                    AddHandler XRC2.SummaryGetResult, AddressOf customsum.OnSummaryGetResult
                                    AddHandler XRC2.SummaryCalculated, AddressOf customsum.SummaryCalculated
                                End If
                            End If
                        Else
                            aColhold.AddBlankwithBorder(XrTableRow1, borderside)
                        End If
                    ElseIf i = 0 Then
                        aColhold.AddBlankTotal(XrTableRow1, GetGroupfieldname() & TotalName, ab)
                    End If
                Next

                Dim Padding As PaddingInfo

                For Each R As XRTableCell In XrTableRow1.Cells
                    Padding = R.Padding
                Next
            End Sub
            ''' <summary>
            ''' Text appended after the group caption in the total cell; overridable and settable
            ''' inside the assembly.
            ''' </summary>
            Friend Overridable Property TotalName As String = "Total"
        End Class
        ''' <summary>
        ''' Report-wide variant: summaries run over the whole report, and the caption prefix is
        ''' "Report" with no trailing space, so the caption cell reads "ReportTotal" unless
        ''' TotalName is changed.
        ''' </summary>
        Public Class XRTableReportRowSumBuilder
            Inherits XRTablegroupRowSumBuilder
            Public Sub New(parent As TableColumnBuilder, Optional index As Integer = -1)
                MyBase.New(parent, index)
            End Sub
            Protected Overrides ReadOnly Property sumRunning As SummaryRunning
                Get
                    Return SummaryRunning.Report
                End Get
            End Property
            Protected Overrides Function GetGroupfieldname() As String
                MyBase.GetGroupfieldname()
                Return "Report"
            End Function

        End Class
        ''' <summary>
        ''' Supplies a CustomsumMakerBase for a field, running scope and level. The level is the
        ''' builder's index: -1 for the report builder, and 0 or 1 for the group builders. Returning
        ''' Nothing leaves that custom cell without handlers.
        ''' </summary>
        Public Interface ICustomSumGetter
            Function Getcustomsum(ByVal fieldname As String, ByVal sumruntype As SummaryRunning, ByVal level As Integer) As CustomsumMakerBase
        End Interface
    End Class

End Namespace
