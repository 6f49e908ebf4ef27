' Turns property values read through a PropertyDescriptor into CSV field text with commas removed,
' and supplies per-type defaults for CSV formats, report formats, report format types and summary
' functions. GetValueCsv takes the caller's format with any report-builder {0:...} wrapper
' stripped, or falls back to GetDefaultFormat, while dates and TimeSpans take their own branches.
' The CSV defaults use fixed-point F patterns, and the report defaults use grouped N patterns for
' the same list of types.
Imports DevExpress.XtraReports.UI
Imports DevReportSettings
Imports System.ComponentModel ''Required for PropertyDescriptor methods
Public Class CSObject
    Public Shared Function GetValueCsv(pd As PropertyDescriptor, component As Object, sformat As String) As String
        Dim obj = pd.GetValue(component)
        If sformat = "" Then sformat = GetDefaultFormat(pd.PropertyType) ''Note if date format must read in xml like dd\/MM\/yyyy format

        ''Replace the {0 :}  if used from report builder
        sformat = sformat.Replace("{0:", "")
        ' For example a report format {0:N2} is cut down to N2, which Format accepts.
        sformat = sformat.Replace("}", "")

        If pd.PropertyType Is GetType(DateTime) Then
            ' A date format without the day/month/year pattern is replaced by the default, so
            ' every date is written day first with a 24-hour time.
            If (sformat.Contains("dd/MM/yyyy") = False) Then sformat = GetDefaultFormat(pd.PropertyType)
            Return Format(obj, sformat)
        ElseIf pd.PropertyType Is GetType(TimeSpan) Then
            ' TimeSpans ignore sformat, so 1 day, 2 hours, 3 minutes and 4 seconds is written as
            ' 01.02:03:04.
            Return DirectCast(obj, TimeSpan).DDHoursmmssString
        End If

        ' A comma would split the CSV field, so commas are stripped: with N2 and a comma-grouping
        ' culture, 1234.5 formats as 1,234.50 and is written as 1234.50.
        If sformat <> "" Then Return Format(obj, sformat).Replace(",", "") ''Format the string and strip out any commas
        ' With no format the value is used as is, and Nothing gives an empty field.
        If obj Is Nothing Then Return ""
        Return obj.ToString.Replace(",", "")

    End Function

    ''' <summary>
    ''' Looks the descriptor up by property name and formats its value exactly as the overload above
    ''' does.
    ''' </summary>
    Public Shared Function GetValueCsv(pdcol As PropertyDescriptorCollection, propname As String, component As Object, sformat As String) As String
        Dim pd As PropertyDescriptor = pdcol(propname)
        Return GetValueCsv(pd, component, sformat)
    End Function

    Public Shared Function GetDefaultFormat(PropertyType As Type) As String
        If PropertyType Is GetType(DateTime) Then Return "dd/MM/yyyy HH:mm:ss"
        If PropertyType Is GetType(TimeSpan) Then Return "dd\.hh\:mm\:ss"

        ' F patterns add no group separators, so a Double 1234.5 gives 1234.50 and an Integer 42
        ' gives 42. Booleans and unlisted types get an empty format, so their ToString is used.
        If PropertyType Is GetType(Single) Then Return "F02"
        If PropertyType Is GetType(Double) Then Return "F02"
        If PropertyType Is GetType(Integer) Then Return "F00"
        If PropertyType Is GetType(Int16) Then Return "F00"
        If PropertyType Is GetType(Byte) Then Return "F00"
        If PropertyType Is GetType(Int64) Then Return "F00"
        If PropertyType Is GetType(Boolean) Then Return ""
        Return ""
    End Function


    ''These are the values to be used in a DevExpress report
    Public Shared Function GetDefaultReportFormat(PropertyType As Type) As String
        If PropertyType Is GetType(DateTime) Then Return "dd/MM/yyyy HH:mm:ss"
        If PropertyType Is GetType(TimeSpan) Then Return "dd\.hh\:mm\:ss"

        ' N patterns add group separators for display, so 1234.5 shows as 1,234.50 where commas
        ' group digits.
        If PropertyType Is GetType(Single) Then Return "N02"
        If PropertyType Is GetType(Double) Then Return "N02"
        If PropertyType Is GetType(Integer) Then Return "N00"
        If PropertyType Is GetType(Int16) Then Return "N00"
        If PropertyType Is GetType(Byte) Then Return "N00"
        If PropertyType Is GetType(Int64) Then Return "N00"
        If PropertyType Is GetType(Boolean) Then Return ""
        Return ""
    End Function

    Public Shared Function GetDefaultReportformatType(PropertyType As Type) As FormatType
        If PropertyType Is GetType(DateTime) Then Return FormatType.DateTime
        ' TimeSpan shares the DateTime format type, and Boolean and any unlisted type fall to
        ' Custom.
        If PropertyType Is GetType(TimeSpan) Then Return FormatType.DateTime

        If PropertyType Is GetType(Single) Then Return FormatType.Numeric
        If PropertyType Is GetType(Double) Then Return FormatType.Numeric
        If PropertyType Is GetType(Integer) Then Return FormatType.Numeric
        If PropertyType Is GetType(Int16) Then Return FormatType.Numeric
        If PropertyType Is GetType(Byte) Then Return FormatType.Numeric
        If PropertyType Is GetType(Int64) Then Return FormatType.Numeric
        If PropertyType Is GetType(Boolean) Then Return FormatType.Custom
        Return FormatType.Custom
    End Function

    Public Shared Function GetDefaultSummaryType(PropertyType As Type) As SummaryItemType
        ' Dates summarise to their latest value, TimeSpans are totalled, and all other types,
        ' listed or not, are averaged.
        If PropertyType Is GetType(DateTime) Then Return SummaryItemType.Max
        If PropertyType IsNot GetType(DateTime) AndAlso PropertyType Is GetType(TimeSpan) Then Return SummaryItemType.Sum ''As we do not show dates '
        If PropertyType Is GetType(Single) Then Return SummaryItemType.Average
        If PropertyType Is GetType(Double) Then Return SummaryItemType.Average
        If PropertyType Is GetType(Integer) Then Return SummaryItemType.Average
        If PropertyType Is GetType(Int16) Then Return SummaryItemType.Average
        If PropertyType Is GetType(Byte) Then Return SummaryItemType.Average
        If PropertyType Is GetType(Int64) Then Return SummaryItemType.Average
        If PropertyType Is GetType(Boolean) Then Return SummaryItemType.Average
        Return SummaryItemType.Average
    End Function

End Class
