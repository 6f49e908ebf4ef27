''' <summary>
''' One report column as the report builders read it: which field, its caption, width, order,
''' grouping, sort, format and summary. Implemented by the saved layout columns (DAL) and the
''' report column infos (LorbeZo).
''' </summary>
Public Interface IColumn
    Property FieldName As String
    Property Caption As String
    Property RelativeWidth As Double
    ReadOnly Property SumType As SummaryItemType
    Property FormatType As MivaLio.Columns.FormatType
    Property SFormat As String
    ''' <summary>
    ''' Below zero the column is not grouped.
    ''' </summary>
    Property GroupIndex As Integer
    ''' <summary>
    ''' -1 marks a hidden column.
    ''' </summary>
    Property VisibleIndex As Integer
    Property SortOrder As ColSortOrder
    Sub Saveme(obj As Object)
    Sub SetFormat(pdcol As System.ComponentModel.PropertyDescriptorCollection)
End Interface
