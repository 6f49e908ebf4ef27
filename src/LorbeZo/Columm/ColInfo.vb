' Describes one report column (field, caption, relative width, sort, grouping, format and summary)
' through IColumn, and builds lists of such columns for a type. A ColInfo can be built empty,
' copied from a MivaLio column, or built from width and name strings with an optional caption and
' format. SetFormatType then fills the format from the matching property descriptor. The two
' builders take their columns from DefaultWGColumnBuilder.Getdict and pass totalrelwidth through
' ByRef.
Imports MivaLio
Imports DevReports
Imports DevReportSettings
Imports DevExpress.XtraReports.UI
Imports DevExpress.Utils

Namespace Columm
Public Class ColInfo : Implements IColumn
    Private _VisibleIndex As Integer = 0
    Public Property FieldName As String Implements IColumn.FieldName

    Private _Caption As String = ""
    Public Property Caption As String Implements IColumn.Caption
        Get
            ' An unset or empty caption falls back to FieldName, because VB treats Nothing as
            ' equal to "".
            If _Caption = "" Then
                Return FieldName
            Else
                Return _Caption
            End If
        End Get
        Set(ByVal Value As String)
            _Caption = Value
        End Set
    End Property
    Public Property RelativeWidth As Double = 60 Implements IColumn.RelativeWidth
    Public Property SumType As DevReportSettings.SummaryItemType Implements IColumn.SumType
    Public Property GroupIndex As Integer = -1 Implements IColumn.GroupIndex
    Public Property SFormat As String Implements IColumn.SFormat
    Public Property FormatType As MivaLio.Columns.FormatType Implements IColumn.FormatType
    Public Property SortOrder As ColSortOrder = ColSortOrder.UnSorted Implements IColumn.SortOrder
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Caption goes through the property setter, so an empty source caption still reads back as
    ''' PropName.
    ''' </summary>
    Public Sub New(ci As MivaLio.Columns.ColInfo)
        With ci
            FieldName = .PropName
            RelativeWidth = .Width
            Caption = .Caption
            SFormat = .FormatString
            FormatType = .FormatType
        End With
    End Sub
    ''' <summary>
    ''' The width string is converted implicitly to Double, so "80" becomes 80.0, and a non-numeric
    ''' string fails at run time.
    ''' </summary>
    Public Sub New(width As String, name As String)
        RelativeWidth = width
        FieldName = name
    End Sub
    ''' <summary>
    ''' When no property matches FieldName, nothing changes. When one does, a non-empty SFormat is
    ''' kept, but FormatType is always replaced with the default for the property's type.
    ''' </summary>
    Public Sub SetFormatType(pdcol As ComponentModel.PropertyDescriptorCollection) Implements IColumn.SetFormat
        Dim pd1 = pdcol(FieldName)
        If Not pd1 Is Nothing Then
            If SFormat = "" Then
                SFormat = CSObject.GetDefaultReportFormat(pd1.PropertyType)
            End If
            FormatType = CSObject.GetDefaultReportformatType(pd1.PropertyType)
        End If
    End Sub
    Public Sub New(width As String, name As String, caption As String)
        Me.New(width, name)
        Me.Caption = caption
    End Sub
    Public Sub New(width As String, name As String, FormatType As DevExpress.Utils.FormatType, FormatString As String, Optional caption As String = "")
        Me.New(width, name, caption)
        Me.FormatType = FormatType

        SFormat = FormatString
    End Sub

    ''' <summary>The field name, under the name the grid layouts (ValraNia's PresColinfo) use.</summary>
    Public Property Name As String
        Get
            Return FieldName
        End Get
        Set(value As String)
            FieldName = value
        End Set
    End Property
    Public Property VisibleIndex As Integer Implements IColumn.VisibleIndex
        Get
            Return _VisibleIndex
        End Get
        Set(value As Integer)
            _VisibleIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Joins nine values with commas in a fixed order, ending with RelativeWidth. For example, an
    ''' uncaptioned field "Score" with defaults starts "Score,Score,UnSorted,0,-1,,".
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim ret As String = ""
        ret = ret & FieldName & ","
        ret = ret & Caption & ","
        ret = ret & SortOrder.ToString & ","
        ret = ret & VisibleIndex.ToString & ","
        ret = ret & GroupIndex.ToString & ","
        ret = ret & SFormat & ","
        ret = ret & FormatType.ToString & ","
        ret = ret & SumType.ToString & ","
        ret = ret & RelativeWidth.ToString


        Return ret
    End Function
    Public Sub Saveme(obj As Object) Implements IColumn.Saveme
    End Sub
End Class
Public Class DefaultOnesessionPlayerColBuilder : Inherits DefaultWGColumnBuilder
    ''' <summary>
    ''' Removes the Session entry, if present, from the dictionary of columns, then calls
    ''' Reindexdict with the remaining entries and totalrelwidth before returning them.
    ''' </summary>
    Public Overloads Shared Function GetColinfos(Of t As {New, ColInfo})(stype As Type, ByRef totalrelwidth As Double) As List(Of t)
        Dim pdlist = System.ComponentModel.TypeDescriptor.GetProperties(stype)
        Dim ret = DefaultWGColumnBuilder.Getdict(Of t)(stype, totalrelwidth)
        If ret.ContainsKey(prop.Session) Then
            ret.Remove(prop.Session)
        End If

        Reindexdict(Of t)(ret, totalrelwidth)
        Return ret.Values.ToList
    End Function
End Class
Public Class DefaultPlayerWGColumnBuilder : Inherits DefaultWGColumnBuilder
    ''' <summary>
    ''' Returns the columns from Getdict as they are, without removal or reindexing.
    ''' </summary>
    Public Overloads Shared Function GetColinfos(Of t As {New, ColInfo})(stype As Type, ByRef totalrelwidth As Double) As List(Of t)
        Dim ret = New List(Of t)
        Dim pdlist = System.ComponentModel.TypeDescriptor.GetProperties(stype)
        Return DefaultWGColumnBuilder.Getdict(Of t)(stype, totalrelwidth).Values.ToList
    End Function
End Class

End Namespace
