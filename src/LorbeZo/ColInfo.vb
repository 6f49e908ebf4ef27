' Describes one report column for the IColumn interface: bound field, caption, relative width,
' display format, grouping, visible position, sort order and summary type. It is filled from a
' MivaLio column description or from width and name strings, and SetFormat can afterwards replace
' the format with defaults picked from the bound property's type.
Imports DevReportSettings
Imports DevExpress.XtraReports.UI
Imports MivaLio.Columns
Imports NMPApp.ByteArray
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports MivaLio
Imports DevReports

Public Class ColInfo
    Implements IColumn
    Sub New()

    End Sub
    ''' <summary>
    ''' Copies the matching settings of a MivaLio column; grouping, visible position, sorting and
    ''' summary keep their defaults.
    ''' </summary>
    Sub New(ci As MivaLio.Columns.ColInfo)
        With ci

            FieldName = .PropName
            RelativeWidth = .Width
            Caption = .Caption
            SFormat = .FormatString
            FormatType = .FormatType

        End With
    End Sub
    ''' <summary>
    ''' The width string is converted to Double on assignment, so "120" gives 120; text that is not
    ''' a number fails the conversion.
    ''' </summary>
    Sub New(width As String, name As String)
        RelativeWidth = width
        FieldName = name
    End Sub

    Sub SetFormat(pdcol As PropertyDescriptorCollection) Implements IColumn.SetFormat
        ' Looks the field up by name; when no property matches, the format already set is kept.
        Dim cp = pdcol.Item(FieldName)
        If cp IsNot Nothing Then
            SFormat = CSObject.GetDefaultReportFormat(cp.PropertyType)
            FormatType = CSObject.GetDefaultReportformatType(cp.PropertyType)
        End If
    End Sub

    Sub New(width As String, name As String, caption As String)
        Me.New(width, name)
        Me.Caption = caption
    End Sub
    Sub New(width As String, name As String, FormatType As DevExpress.Utils.FormatType, FormatString As String,
                    Optional caption As String = "")
        Me.New(width, name, caption)
        Me.FormatType = FormatType
        Me.SFormat = FormatString
    End Sub
    Property FieldName As String Implements IColumn.FieldName
    Public Property Caption As String Implements IColumn.Caption
        Get
            ' An unset or empty caption falls back to the field name, since VB compares Nothing as
            ' equal to "".
            If _Caption = "" Then Return FieldName
            Return _Caption
        End Get
        Set(Value As String)
            _Caption = Value
        End Set
    End Property
    ''' <summary>
    ''' Width stays 60 unless a constructor or caller sets it.
    ''' </summary>
    Property RelativeWidth As Double = 60 Implements IColumn.RelativeWidth
    Property SumType As SummaryItemType Implements IColumn.SumType
    Property FormatType As FormatType Implements IColumn.FormatType
    Property SFormat As String Implements IColumn.SFormat
    Property GroupIndex As Integer = -1 Implements IColumn.GroupIndex
    Property VisibleIndex As Integer = 0 Implements IColumn.VisibleIndex
    Private _Caption As String = ""
    Public Property SortOrder As ColSortOrder = ColSortOrder.None Implements IColumn.SortOrder
    Public Overrides Function ToString() As String
        ' Fields are joined by commas in a fixed order, from field name through to relative width.
        Return $"{FieldName},{Caption},{SortOrder.ToString},{VisibleIndex.ToString},{GroupIndex.ToString},{SFormat},{FormatType.ToString},{SumType.ToString},{RelativeWidth.ToString}"
    End Function
    Sub Saveme(obj As Object) Implements IColumn.Saveme

    End Sub
End Class
