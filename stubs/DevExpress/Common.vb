' Stand-in for the DevExpress suite, for building and running here (not the vendor's code):
' shared helpers and the small namespaces (Data, Utils, Drawing, DataAccess).
Imports System.Collections.ObjectModel

Namespace DXStandIn
    Public Class ItemList(Of T)
        Inherits Collection(Of T)
        Public Sub New()
        End Sub
        Public Sub New(onAdd As Action(Of T))
            Me.OnAdd = onAdd
        End Sub
        Public Overridable Sub AddRange(items As IEnumerable(Of T))
            If items Is Nothing Then Return
            For Each i In items.ToList() : Add(i) : Next
        End Sub
        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                Return Me.FirstOrDefault(Function(x) String.Equals(NameOf_(x), name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Friend Shared Function NameOf_(x As Object) As String
            If x Is Nothing Then Return Nothing
            Dim p = x.GetType().GetProperty("FieldName")
            If p Is Nothing Then p = x.GetType().GetProperty("Name")
            Return If(p Is Nothing, Nothing, CStr(p.GetValue(x)))
        End Function
        Public OnAdd As Action(Of T)
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            If OnAdd IsNot Nothing AndAlso item IsNot Nothing Then OnAdd(item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Public Event Changed As EventHandler
    End Class

    ''' Options holder: designer-only flags stored by name.
    Public Class Opts
        Private ReadOnly _d As New Dictionary(Of String, Object)
        Public Sub [Set](name As String, value As Object)
            _d(name) = value
        End Sub
        Public Function [Get](name As String) As Object
            Dim v As Object = Nothing
            _d.TryGetValue(name, v)
            Return v
        End Function
    End Class

    Public Class AppearanceOptions
        Public Property UseTextOptions As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseBorderColor As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseFont As Boolean
    End Class
    Public Class TextOptionsInfo
        Public Property HAlignment As DevExpress.Utils.HorzAlignment
    End Class
    Public Class AppearanceObject
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property BorderColor As Color
        Public Property Font As Font
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptionsInfo
    End Class
    Public Class FormatInfo
        Public Property FormatString As String = ""
        Public Property FormatType As DevExpress.Utils.FormatType
        Public Function Format(v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            If String.IsNullOrEmpty(FormatString) OrElse FormatType = DevExpress.Utils.FormatType.None Then Return Convert.ToString(v)
            Dim f = FormatString
            If Not f.Contains("{") Then f = "{0:" & f & "}"
            Try
                Return String.Format(f, v)
            Catch ex As FormatException
                Return Convert.ToString(v)
            End Try
        End Function
    End Class
    Public Class LookAndFeelInfo
        Public Property SkinName As String
        Public Property UseWindowsXPTheme As Boolean
    End Class

    ''' Reads a member of a row object (property, DataRowView column, or dotted path).
    Public Module RowAccess
        Public Function GetValue(row As Object, field As String) As Object
            If row Is Nothing OrElse String.IsNullOrEmpty(field) Then Return Nothing
            Dim cur = row
            For Each part In field.Split("."c)
                If cur Is Nothing Then Return Nothing
                Dim drv = TryCast(cur, DataRowView)
                If drv IsNot Nothing Then
                    cur = If(drv.DataView.Table.Columns.Contains(part), drv(part), Nothing)
                    If IsDBNull(cur) Then cur = Nothing
                    Continue For
                End If
                Dim pd = TypeDescriptor.GetProperties(cur).Find(part, True)
                If pd Is Nothing Then Return Nothing
                cur = pd.GetValue(cur)
            Next
            Return cur
        End Function
        Public Function ToList(ds As Object) As IList
            If ds Is Nothing OrElse TypeOf ds Is Type OrElse TypeOf ds Is String Then Return New ArrayList
            Dim ods = TryCast(ds, DevExpress.DataAccess.ObjectBinding.ObjectDataSource)
            If ods IsNot Nothing Then Return ToList(ods.DataSource)
            Dim bs = TryCast(ds, System.Windows.Forms.BindingSource)
            If bs IsNot Nothing Then Return bs.List
            Dim src = TryCast(ds, IListSource)
            If src IsNot Nothing Then Return src.GetList()
            Dim l = TryCast(ds, IList)
            If l IsNot Nothing Then Return l
            Dim en = TryCast(ds, IEnumerable)
            If en IsNot Nothing Then Return en.Cast(Of Object).ToList()
            Return New ArrayList From {ds}
        End Function
    End Module
End Namespace

Namespace DevExpress.Data
    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum
    Public Enum SummaryItemType
        Sum
        Min
        Max
        Count
        Average
        Custom
        None
    End Enum
    Public Enum CustomSummaryProcess
        Start
        Calculate
        Finalize
    End Enum
    Public Class CustomSummaryEventArgs
        Inherits EventArgs
        Public Property GroupLevel As Integer
        Public Property GroupRowHandle As Integer
        Public Property IsGroupSummary As Boolean
        Public ReadOnly Property IsTotalSummary As Boolean
            Get
                Return Not IsGroupSummary
            End Get
        End Property
        Public Property Item As Object
        Public Property Row As Object
        Public Property RowHandle As Integer
        Public Property SummaryProcess As CustomSummaryProcess
        Public Property TotalValue As Object
        Public Property FieldValue As Object
    End Class
    Public Delegate Sub CustomSummaryEventHandler(sender As Object, e As CustomSummaryEventArgs)
    Public Class SelectionChangedEventArgs
        Inherits EventArgs
    End Class
    Public Delegate Sub SelectionChangedEventHandler(sender As Object, e As SelectionChangedEventArgs)
End Namespace

Namespace DevExpress.Data.Mask
    Public Class NumericMaskManager
    End Class
End Namespace

Namespace DevExpress.DataAccess.ObjectBinding
    Public Class ObjectConstructorInfo
    End Class
    Public Class ObjectDataSource
        Inherits Component
        Implements ISupportInitialize, IListSource
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Property DataSource As Object
        Public Property DataMember As String
        Public Property Constructor As ObjectConstructorInfo
        Public Property Name As String
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public ReadOnly Property ContainsListCollection As Boolean Implements IListSource.ContainsListCollection
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Constructor is only stored: the list comes from DataSource as it is, and a DataSource
        ''' that is a Type lists nothing, whereas the library's ObjectDataSource can create an
        ''' instance of that type through its Constructor.
        ''' </summary>
        Public Function GetList() As IList Implements IListSource.GetList
            Return DXStandIn.RowAccess.ToList(DataSource)
        End Function
    End Class
End Namespace

Namespace DevExpress.Drawing
    Public Enum DXFontStyle
        Regular = 0
        Bold = 1
        Italic = 2
        Underline = 4
        Strikeout = 8
    End Enum
    Public Enum DXGraphicsUnit
        World
        Display
        Pixel
        Point
        Inch
        Document
        Millimeter
    End Enum
    Public Class DXFontAdditionalProperty
        Public Sub New(name As String, value As Object)
            Me.Name = name : Me.Value = value
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property Value As Object
    End Class
    Public Class DXFont
        Public Sub New(name As String, size As Single, Optional style As DXFontStyle = DXFontStyle.Regular, Optional unit As DXGraphicsUnit = DXGraphicsUnit.Point, Optional props As DXFontAdditionalProperty() = Nothing)
            Me.Name = name : Me.Size = size : Me.Style = style : Me.Unit = unit
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property Size As Single
        Public ReadOnly Property Style As DXFontStyle
        Public ReadOnly Property Unit As DXGraphicsUnit
        Public ReadOnly Property Bold As Boolean
            Get
                Return (Style And DXFontStyle.Bold) <> 0
            End Get
        End Property
    End Class
    Public Class DXMargins
        Public Sub New(left As Single, right As Single, top As Single, bottom As Single)
            Me.Left = left : Me.Right = right : Me.Top = top : Me.Bottom = bottom
        End Sub
        Public Property Left As Single
        Public Property Right As Single
        Public Property Top As Single
        Public Property Bottom As Single
    End Class
End Namespace

Namespace DevExpress.Drawing.Printing
    Public Enum DXPaperKind
        Custom = 0
        Letter = 1
        A4 = 9
    End Enum
End Namespace

Namespace DevExpress.Utils
    Public Enum DefaultBoolean
        [True] = 0
        [False] = 1
        [Default] = 2
    End Enum
    Public Enum FormatType
        None
        Numeric
        DateTime
        Custom
    End Enum
    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum
    Public Enum Locations
        [Default]
        Top
        Bottom
        Left
        Right
    End Enum
    Public Class PointFloat
        Public Sub New(x As Single, y As Single)
            Me.X = x : Me.Y = y
        End Sub
        Public Property X As Single
        Public Property Y As Single
    End Class
    Public Class DXMouseEventArgs
        Inherits System.Windows.Forms.MouseEventArgs
        Public Sub New(buttons As System.Windows.Forms.MouseButtons, clicks As Integer, x As Integer, y As Integer, delta As Integer)
            MyBase.New(buttons, clicks, x, y, delta)
        End Sub
        Public Property Handled As Boolean
    End Class
End Namespace

Namespace DevExpress.Utils.Behaviors
    ''' <summary>
    ''' This only joins its container; no behaviors can be attached to it here, unlike the library's
    ''' BehaviorManager.
    ''' </summary>
    Public Class BehaviorManager
        Inherits Component
        Implements ISupportInitialize
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.Utils.Localization
    ''' Gives back the built-in (English) text of a string id.
    Public Class XtraResXLocalizer(Of T As Structure)
        Private Shared ReadOnly _active As New XtraResXLocalizer(Of T)
        Public Shared ReadOnly Property Active As XtraResXLocalizer(Of T)
            Get
                Return _active
            End Get
        End Property
        ''' <summary>
        ''' The text is built from the id's name, not looked up in resources as the library's
        ''' localizer does: a leading "MenuColumn", or else "Menu", is dropped, and a space goes
        ''' before each capital that follows a lowercase letter, so an id named
        ''' MenuColumnSortAscending gives "Sort Ascending".
        ''' </summary>
        Public Function GetLocalizedString(id As T) As String
            Dim s = id.ToString()
            For Each p In {"MenuColumn", "Menu"}
                If s.StartsWith(p) Then s = s.Substring(p.Length) : Exit For
            Next
            Return System.Text.RegularExpressions.Regex.Replace(s, "(?<=[a-z])(?=[A-Z])", " ")
        End Function
    End Class
End Namespace

Namespace DevExpress.Utils.Menu
    ''' <summary>
    ''' A menu item here has no Click event, unlike the library's DXMenuItem.
    ''' </summary>
    Public Class DXMenuItem
        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            Me.Caption = caption
        End Sub
        Public Property Caption As String
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
        Public Property Tag As Object
    End Class
    Public Class DXSubMenuItem
        Inherits DXMenuItem
        Public ReadOnly Property Items As New DXStandIn.ItemList(Of DXMenuItem)
    End Class
End Namespace
