Imports DevExpress.XtraGrid.Columns

Namespace GridUtilities
    ''' <summary>
    ''' Builds grid columns from a list of ColInfo: field, caption, width and display format.
    ''' </summary>
    Public MustInherit Class ColumnBuilderBase

        ''' <summary>Column widths by the kind of value shown.</summary>
        Public Enum WType
            ''' <summary>
            ''' GetColumn parses Width as a number, so this width has to be passed as
            ''' CInt(WType.Int).ToString, which gives "70"; WType.Int.ToString gives "Int", which
            ''' does not parse and leaves the grid's default width.
            ''' </summary>
            Int = 70
        End Enum

        ''' <summary>
        ''' Adds to the base column description the step that turns it into a DevExpress GridColumn.
        ''' </summary>
        Public Class ColInfo
            Inherits MivaLio.Columns.ColInfo

            ''' <summary>
            ''' Copies width, property name, format type, format string and caption from an existing
            ''' description.
            ''' </summary>
            Public Sub New(ci As MivaLio.Columns.ColInfo)
                MyBase.New(ci.Width, ci.PropName, ci.FormatType, ci.FormatString, ci.Caption)
            End Sub
            Public Sub New(width As String, name As String, Optional caption As String = "")
                MyBase.New(width, name, caption)
            End Sub
            Public Sub New(width As String, name As String, formattype As MivaLio.Columns.FormatType, formatstring As String, Optional caption As String = "")
                MyBase.New(width, name, formattype, formatstring, caption)
            End Sub

            ''' <summary>The field the column shows.</summary>
            Public ReadOnly Property Name As String
                Get
                    Return PropName
                End Get
            End Property

            ''' <summary>A visible column at visindex, which moves on by one.</summary>
            Public Overridable Function GetColumn(ByRef visindex As Integer) As GridColumn
                ' The column's Name is the field with "col" in front, so PropName "Price" gives
                ' "colPrice".
                Dim col As New GridColumn With {.FieldName = PropName, .Caption = Caption, .Name = "col" & PropName,
                    .Visible = True, .VisibleIndex = visindex}
                ' visindex is passed ByRef, so the caller's counter moves on and the next column
                ' gets the next position.
                visindex += 1
                Dim w As Integer
                ' An empty or non-numeric Width leaves the grid's default width; "120" sets 120.
                If Integer.TryParse(Width, w) Then col.Width = w
                If FormatType <> MivaLio.Columns.FormatType.None Then
                    ' The format type is carried over by its numeric value, so MivaLio's member
                    ' with value n becomes the DevExpress member with value n, whatever their
                    ' names.
                    col.DisplayFormat.FormatType = CType(CInt(FormatType), DevExpress.Utils.FormatType)
                    col.DisplayFormat.FormatString = FormatString
                End If
                Return col
            End Function
        End Class

        ''' <summary>
        ''' The columns' order in this list becomes their visible order.
        ''' </summary>
        Public MustOverride Function GetColinfos() As List(Of ColInfo)

        ''' <summary>Called for each column built, to keep or change it.</summary>
        Protected Overridable Sub OnSetColumn(col As GridColumn, ci As ColInfo)
        End Sub

        Public Function GetColumns() As GridColumn()
            Dim cols As New List(Of GridColumn)
            ' Starts at 0, so the first ColInfo gets VisibleIndex 0, the second 1, and so on.
            Dim visindex As Integer
            For Each ci In GetColinfos()
                Dim col = ci.GetColumn(visindex)
                ' Runs after the field, caption, width and format are set, so whatever the
                ' override changes wins.
                OnSetColumn(col, ci)
                cols.Add(col)
            Next
            Return cols.ToArray
        End Function
    End Class
End Namespace
