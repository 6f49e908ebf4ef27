' Describes one column of a report layout, stored in the ERIColumns table keyed by ERColumn_ID and
' exposed to the DevReportSettings library through IColumn. Each column belongs to an EReport
' through EReport_Parent. The Saveme overload that takes an object sets that parent before saving,
' so a report can save a column by passing itself. Several IColumn members are mapped under other
' names, such as SFormat to Format and FormatType to Type. Saves go through the shared Srv
' service, for the whole object or for one property named from the Prop list.
Imports DevReportSettings

Namespace OBJ

Public Class ERIColumn
    Inherits SQLLib.SqlObject
    Implements DevReportSettings.IColumn

    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "ERIColumns"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "ERColumn_ID"
        End Get
    End Property


#Region "Support functions and classes"

    ''' <summary>
    ''' Holds the column names as strings, one per persisted property, to pass to SaveProperty.
    ''' </summary>
    Public Class lProp
        Inherits SQLLib.PropListBase
        Public Caption As String = "Caption"
        Public FieldName As String = "FieldName"
        Public RelativeWidth As String = "RelativeWidth"
        Public SumType As String = "SumType"
        Public EReport_Parent As String = "EReport_Parent"
        Public SFormat As String = "SFormat"
        Public FormatType As String = "FormatType"
        Public GroupIndex As String = "GroupIndex"
        Public VisibleIndex As String = "VisibleIndex"
        Public SortOrder As String = "SortOrder"
    End Class
    Private Shared _Prop As lProp

    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

#End Region

    'Start Managed Area===============================================================================
    Public Property SortOrder As ColSortOrder Implements IColumn.SortOrder
    ''' <summary>
    ''' GroupIndex and VisibleIndex both start at -1 on a new column.
    ''' </summary>
    Public Property GroupIndex As Integer = -1 Implements IColumn.GroupIndex
    Public Property SFormat As String = "" Implements IColumn.Format

    Protected _Caption As String = ""

    Public Overridable Property Caption As String Implements IColumn.Caption
        Get
            ' An empty caption falls back to the field name. A column with FieldName "Amount" and
            ' no caption therefore reports "Amount".
            If (_Caption = "") Then
                Return _FieldName
            Else
                Return _Caption
            End If
        End Get
        Set(value As String)
            _Caption = value
        End Set
    End Property
    Protected _FieldName As String
    Public Overridable Property FieldName As [String] Implements IColumn.FieldName
        Get
            Return _FieldName
        End Get
        Set(value As [String])
            _FieldName = value
        End Set
    End Property
    ''' <summary>
    ''' The value is stored as Single but exposed as Double, so any value set is rounded to single
    ''' precision. Setting 0.1 reads back as about 0.100000001490116.
    ''' </summary>
    Protected _RelativeWidth As Single
    Public Overridable Property RelativeWidth As Double Implements IColumn.RelativeWidth
        Get
            Return _RelativeWidth
        End Get
        Set(value As Double)
            _RelativeWidth = CSng(value)
        End Set
    End Property
    ''' <summary>
    ''' The raw Short is converted to the SummaryItemType enum when read. The property has no
    ''' setter, so only this class or a subclass can assign the field.
    ''' </summary>
    Protected _SumType As Short
    Public Overridable ReadOnly Property SumType As DevReportSettings.SummaryItemType Implements IColumn.SumType
        Get
            Return _SumType
        End Get
    End Property
    Protected _EReport_Parent As EReport
    Public Overridable Property EReport_Parent As EReport
        Get
            Return _EReport_Parent
        End Get
        Set(value As EReport)
            _EReport_Parent = value
        End Set
    End Property
    '----------------------------------------------------------------------------
    'End Managed Area================================================================================
    Public Shared ReadOnly Property Srv() As Serv.ERIColumnSv
        Get
            Return Serv.ERIColumnSv.Inst
        End Get
    End Property
    Public Property FormatType As FormatType Implements IColumn.Type

    Public Sub SaveMe()
        Srv.SaveObject(Me)
    End Sub
    Public Sub SaveProperty(sprop As String)
        Srv.SaveObjectOneProperty(Me, sprop)
    End Sub
    ''' <summary>
    ''' Visual Basic names are case-insensitive, so this is an overload of SaveMe. Any argument that
    ''' is not an EReport, including Nothing, leaves the current parent unchanged and the object is
    ''' still saved.
    ''' </summary>
    Public Sub Saveme(obj As Object)
        Dim rep As EReport = TryCast(obj, EReport)
        If Not rep Is Nothing Then
            EReport_Parent = rep
        End If
        Srv.SaveObject(Me)
    End Sub

    Public Overrides Function ToString() As String
        ' Joins nine values with commas in a fixed order, starting with the field name and
        ' caption. Caption already falls back to FieldName here, and RelativeWidth is printed from
        ' its single-precision value.
        Return "" & FieldName & "," & Caption & "," & SortOrder.ToString & "," & VisibleIndex.ToString & "," & GroupIndex.ToString & "," & SFormat.ToString & "," & FormatType.ToString & "," & SumType.ToString & "," & RelativeWidth.ToString
    End Function
    Public Overridable Sub SetFormat(pdcol As System.ComponentModel.PropertyDescriptorCollection)

    End Sub
    Public Property VisibleIndex As Integer = -1 Implements IColumn.VisibleIndex

End Class
End Namespace
