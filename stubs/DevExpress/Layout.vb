' Stand-in for the DevExpress suite, for building and running here (not the vendor's code):
' XtraLayout and XtraDataLayout. A DataLayoutControl lays out its items as label + editor rows;
' an item's Visibility, Text and Enabled show on its label and control.
Imports System.Windows.Forms
Imports DXStandIn

Namespace DevExpress.XtraLayout.Utils
    Public Enum LayoutVisibility
        Always
        Never
        OnlyInCustomization
        OnlyInRuntime
    End Enum
    Public Class Padding
        Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer)
            Me.Left = left : Me.Right = right : Me.Top = top : Me.Bottom = bottom
        End Sub
        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Top As Integer
        Public Property Bottom As Integer
    End Class
End Namespace

Namespace DXStandIn
    Public Class LayoutGroupAppearance
        Public Property BackColor As Color
        Public Property BorderColor As Color
        Public ReadOnly Property Options As New AppearanceOptions
    End Class
    Public Class LayoutItemTextOptions
        Public Property TextToControlDistance As Integer
    End Class
    Public Class CustomizationFormOptions
        Public Property DesignTimeCustomizationFormPositionAndSize As Rectangle?
    End Class
    Public Class LayoutViewOptions
        Public Property UseDefaultDragAndDropRendering As Boolean
    End Class
End Namespace

Namespace DevExpress.XtraLayout
    Public Enum TextAlignModeItem
        UseParentOptions
        AutoSize
        CustomSize
    End Enum

    Public Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize
        Private _text As String = ""
        Private _visibility As Utils.LayoutVisibility
        Private _enabled As Boolean = True
        Friend Label As Label
        Public Property Name As String
        Public Property Location As Point
        Public Property Size As Size
        Public Property CustomizationFormText As String
        Public Property Padding As Utils.Padding
        Public Property Tag As Object
        Public Property TextLocation As DevExpress.Utils.Locations
        Public Property TextSize As Size
        Public Property TextToControlDistance As Integer
        Public Property TextAlignMode As TextAlignModeItem
        Public Property TextVisible As Boolean = True
        Public Property Parent As LayoutControlGroup
        Public Overridable Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                If Label IsNot Nothing Then Label.Text = value
            End Set
        End Property
        Public Property Visibility As Utils.LayoutVisibility
            Get
                Return _visibility
            End Get
            Set(value As Utils.LayoutVisibility)
                _visibility = value
                ShowState()
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                ShowState()
            End Set
        End Property
        Public ReadOnly Property IsHidden As Boolean
            Get
                Return _visibility = Utils.LayoutVisibility.Never OrElse _visibility = Utils.LayoutVisibility.OnlyInCustomization
            End Get
        End Property
        Friend Overridable Sub ShowState()
            If Label IsNot Nothing Then Label.Visible = Not IsHidden AndAlso TextVisible : Label.Enabled = _enabled
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
    Public Class LayoutControlItem
        Inherits BaseLayoutItem
        Private _control As Control
        Public Property Control As Control
            Get
                Return _control
            End Get
            Set(value As Control)
                _control = value
                ShowState()
            End Set
        End Property
        Friend Overrides Sub ShowState()
            MyBase.ShowState()
            If _control IsNot Nothing Then _control.Visible = Not IsHidden : _control.Enabled = Enabled
        End Sub
    End Class
    Public Class SimpleSeparator
        Inherits BaseLayoutItem
    End Class
    Public Class LayoutControlGroup
        Inherits BaseLayoutItem
        Public Sub New()
            Items = New ItemList(Of BaseLayoutItem)(Sub(i) i.Parent = Me)
        End Sub
        Public ReadOnly Property Items As ItemList(Of BaseLayoutItem)
        Public Property AllowBorderColorBlending As Boolean
        Public Property AllowDrawBackground As Boolean = True
        Public ReadOnly Property AppearanceGroup As New LayoutGroupAppearance
        Public Property EnableIndentsWithoutBorders As DevExpress.Utils.DefaultBoolean
        Public Property GroupBordersVisible As Boolean = True
        Public ReadOnly Property OptionsItemText As New LayoutItemTextOptions
        Friend Iterator Function AllItems() As IEnumerable(Of BaseLayoutItem)
            For Each i In Items
                Yield i
                Dim g = TryCast(i, LayoutControlGroup)
                If g IsNot Nothing Then
                    For Each j In g.AllItems() : Yield j : Next
                End If
            Next
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraDataLayout
    Public Class DataLayoutControl
        Inherits Panel
        Implements ISupportInitialize
        Private _init As Boolean
        Public Sub New()
            AutoScroll = True
        End Sub
        Public Property Root As XtraLayout.LayoutControlGroup
        Public ReadOnly Property HiddenItems As New ItemList(Of XtraLayout.BaseLayoutItem)
        Public Property DataSource As Object
        Public ReadOnly Property LookAndFeel As New LookAndFeelInfo
        Public ReadOnly Property OptionsCustomizationForm As New CustomizationFormOptions
        Public ReadOnly Property OptionsView As New LayoutViewOptions
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _init = True
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _init = False
            Arrange()
        End Sub
        ''' Rows of label + control in the items' order (top to bottom, left to right).
        Friend Sub Arrange()
            If _init OrElse Root Is Nothing Then Return
            Dim y = 6
            Dim labelWidth = 140
            For Each it In Root.AllItems().OfType(Of XtraLayout.LayoutControlItem).Where(Function(i) i.Control IsNot Nothing).OrderBy(Function(i) i.Location.Y).ThenBy(Function(i) i.Location.X).ToList()
                If it.Label Is Nothing Then
                    it.Label = New Label With {.AutoSize = False, .Text = it.Text, .TextAlign = ContentAlignment.MiddleLeft}
                    Controls.Add(it.Label)
                End If
                Dim h = Math.Max(it.Control.Height, 20)
                it.Label.SetBounds(6, y, labelWidth, h)
                it.Control.SetBounds(12 + labelWidth, y, Math.Max(120, Width - labelWidth - 30), it.Control.Height)
                it.ShowState()
                y += h + 4
            Next
        End Sub
    End Class
End Namespace
