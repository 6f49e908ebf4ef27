' Stand-in for the DevExpress suite, for building and running here (not the vendor's code):
' XtraBars. A BarManager turns its bars into ToolStrips inside the form's bar dock controls;
' clicking an item raises ItemClick, sub-items drop down their links, edit items hold EditValue.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Repository
Imports DXStandIn

Namespace DevExpress.XtraBars
    Public Enum BarCanDockStyle
        Floating = 1
        Left = 2
        Top = 4
        Right = 8
        Bottom = 16
        Standalone = 32
        All = 63
    End Enum
    Public Enum BarDockStyle
        None
        Left
        Top
        Right
        Bottom
        Standalone
    End Enum
    Public Enum BarItemPaintStyle
        Standard
        Caption
        CaptionInMenu
        CaptionGlyph
    End Enum
    Public Enum BarItemVisibility
        Always
        Never
        OnlyInCustomizing
        OnlyInRuntime
    End Enum
    <Flags>
    Public Enum BarLinkUserDefines
        None = 0
        Caption = 1
        Glyph = 2
        PaintStyle = 4
        Width = 8
        ImageOptions = 16
    End Enum
    Public Enum CheckBoxVisibility
        None
        BeforeText
        AfterText
    End Enum

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public Sub New(item As BarItem, link As LinkPersistInfo)
            Me.Item = item : Me.Link = link
        End Sub
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As LinkPersistInfo
    End Class
    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class LinkPersistInfo
        Public Sub New()
        End Sub
        Public Sub New(item As BarItem, Optional beginGroup As Boolean = False)
            Me.Item = item : Me.BeginGroup = beginGroup
        End Sub
        Public Sub New(userDefine As BarLinkUserDefines, item As BarItem, paintStyle As BarItemPaintStyle)
            Me.New(item)
            Me.UserDefine = userDefine : Me.PaintStyle = paintStyle
        End Sub
        ''' <summary>
        ''' keyTip, mostRecentlyUsed and image are accepted but dropped here, while DevExpress keeps
        ''' them on the link.
        ''' </summary>
        Public Sub New(userDefine As BarLinkUserDefines, item As BarItem, keyTip As String, beginGroup As Boolean, visible As Boolean, mostRecentlyUsed As Boolean, width As Integer,
                       Optional image As Object = Nothing, Optional paintStyle As BarItemPaintStyle = BarItemPaintStyle.Standard)
            Me.New(item, beginGroup)
            Me.UserDefine = userDefine : Me.Width = width : Me.PaintStyle = paintStyle : Me.Visible = visible
        End Sub
        Public Property Item As BarItem
        Public Property BeginGroup As Boolean
        Public Property UserDefine As BarLinkUserDefines
        Public Property PaintStyle As BarItemPaintStyle
        Public Property Width As Integer
        Public Property Visible As Boolean = True
    End Class

    ''' <summary>
    ''' These options are only stored in this stub and nothing reads them, whereas DevExpress uses
    ''' them to lay the bar out.
    ''' </summary>
    Public Class BarOptions
        Public Property AllowQuickCustomization As Boolean = True
        Public Property AllowRename As Boolean
        Public Property DrawDragBorder As Boolean = True
        Public Property UseWholeRow As Boolean
        Public Property MultiLine As Boolean
    End Class

    Public Class Bar
        Public Sub New()
        End Sub
        Public Property BarName As String
        Public Property Text As String
        Public Property CanDockStyle As BarCanDockStyle = BarCanDockStyle.All
        ''' <summary>
        ''' DockCol and DockRow are stored only: strips are placed in the order of Bars, whereas
        ''' DevExpress positions bars by them.
        ''' </summary>
        Public Property DockCol As Integer
        Public Property DockRow As Integer
        Public Property DockStyle As BarDockStyle = BarDockStyle.Top
        Private _visible As Boolean = True
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If Strip IsNot Nothing Then Strip.Visible = value
            End Set
        End Property
        Public ReadOnly Property LinksPersistInfo As New ItemList(Of LinkPersistInfo)
        Public ReadOnly Property OptionsBar As New BarOptions
        Public Property Manager As BarManager
        Friend Strip As ToolStrip
    End Class

    Public Class BarDockControl
        Inherits Panel
        Public Property Manager As BarManager
    End Class

    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize
        Private _init As Boolean
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public ReadOnly Property Bars As New ItemList(Of Bar)
        Public ReadOnly Property DockControls As New ItemList(Of BarDockControl)
        Public ReadOnly Property Items As New ItemList(Of BarItem)
        Public ReadOnly Property RepositoryItems As New ItemList(Of RepositoryItem)
        Public Property Form As Control
        ''' <summary>
        ''' MainMenu gets no special treatment here; only StatusBar is built differently, as a
        ''' StatusStrip.
        ''' </summary>
        Public Property MainMenu As Bar
        Public Property StatusBar As Bar
        Public Property MaxItemId As Integer
        ''' <summary>
        ''' These flags are stored only; this stub offers no customization window or toolbar popup.
        ''' </summary>
        Public Property AllowCustomization As Boolean = True
        Public Property AllowQuickCustomization As Boolean = True
        Public Property AllowShowToolbarsPopup As Boolean = True
        Public Property DockWindowTabFont As Font
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _init = True
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _init = False
            BuildBars()
        End Sub
        ''' One ToolStrip per bar, put in the dock control on the bar's side.
        Friend Sub BuildBars()
            If _init OrElse Form Is Nothing Then Return
            For Each b In Bars
                b.Manager = Me
                If b.Strip IsNot Nothing Then b.Strip.Parent?.Controls.Remove(b.Strip)
                Dim strip As ToolStrip = If(b Is StatusBar, New StatusStrip With {.SizingGrip = False}, New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden})
                strip.Text = b.Text
                ' Bars docked Left or Right still become horizontal strips stacked in the side
                ' panel, and only its height is grown. A None (floating) bar goes to the top
                ' panel. DevExpress shows such bars vertically or floating.
                strip.Dock = If(b.DockStyle = BarDockStyle.Bottom, DockStyle.Bottom, DockStyle.Top)
                strip.Visible = b.Visible
                b.Strip = strip
                BarItem.AddLinks(strip.Items, b.LinksPersistInfo, True)
                Dim side = If(b.DockStyle = BarDockStyle.Bottom, DockStyle.Bottom, If(b.DockStyle = BarDockStyle.Left, DockStyle.Left, If(b.DockStyle = BarDockStyle.Right, DockStyle.Right, DockStyle.Top)))
                Dim host As Control = DockControls.FirstOrDefault(Function(d) d.Dock = side)
                If host Is Nothing Then host = Form
                host.Controls.Add(strip)
                If host IsNot Form Then host.Height = Math.Max(host.Height, host.Controls.Cast(Of Control).Sum(Function(c) c.Height))
            Next
        End Sub
    End Class

    Public Class BarItem
        Inherits Component
        Private _caption As String = ""
        Private _enabled As Boolean = True
        Private _visibility As BarItemVisibility
        Friend ReadOnly Views As New List(Of ToolStripItem)
        Public Property Id As Integer
        Public Property Name As String
        Public Property Tag As Object
        Public Property Description As String
        Public Property Hint As String
        Public Property CausesValidation As Boolean
        Public Property Size As Size
        Public ReadOnly Property ImageOptions As New ImageOptionsInfo
        Public Property Manager As BarManager
        Public Event ItemClick As ItemClickEventHandler
        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                For Each v In Views.Where(Function(x) Not TypeOf x Is ToolStripControlHost) : v.Text = value : Next
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                For Each v In Views : v.Enabled = value : Next
            End Set
        End Property
        Public Property Visibility As BarItemVisibility
            Get
                Return _visibility
            End Get
            Set(value As BarItemVisibility)
                _visibility = value
                For Each v In Views : v.Visible = IsShown : Next
            End Set
        End Property
        Friend ReadOnly Property IsShown As Boolean
            Get
                Return _visibility = BarItemVisibility.Always OrElse _visibility = BarItemVisibility.OnlyInRuntime
            End Get
        End Property
        Public Sub PerformClick()
            OnClick(Nothing)
        End Sub
        Protected Overridable Sub OnClick(link As LinkPersistInfo)
            ' CausesValidation: the focused editor hands its value to its binding before the click (a Save item);
            ' Mono's ContainerControl.Validate is not implemented.
            Dim c As Control = If(CausesValidation, Views.Select(Function(v) v.Owner?.FindForm()).FirstOrDefault(Function(f) f IsNot Nothing), Nothing)
            Do While TypeOf c Is ContainerControl AndAlso DirectCast(c, ContainerControl).ActiveControl IsNot Nothing
                c = DirectCast(c, ContainerControl).ActiveControl
            Loop
            Do While c IsNot Nothing
                For Each b As Binding In c.DataBindings : b.WriteValue() : Next
                c = c.Parent
            Loop
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me, link))
        End Sub
        ''' <summary>
        ''' Does nothing in this stub, where DevExpress repaints the item's links.
        ''' </summary>
        Public Overridable Sub Refresh()
        End Sub
        ''' The WinForms item that shows this bar item (on a toolbar or in a menu).
        Friend Overridable Function CreateView(link As LinkPersistInfo, onBar As Boolean) As ToolStripItem
            Dim v As ToolStripItem
            If onBar Then
                ' With PaintStyle Caption the image is still shown beside the text here, while
                ' DevExpress shows the caption alone.
                v = New ToolStripButton(Caption, ImageOptions.Image) With {.DisplayStyle = If(ImageOptions.Image Is Nothing OrElse link.PaintStyle <> BarItemPaintStyle.Standard, ToolStripItemDisplayStyle.ImageAndText, ToolStripItemDisplayStyle.Image)}
            Else
                v = New ToolStripMenuItem(Caption, ImageOptions.Image)
            End If
            AddHandler v.Click, Sub() OnClick(link)
            Return v
        End Function
        Friend Shared Sub AddLinks(target As ToolStripItemCollection, links As IEnumerable(Of LinkPersistInfo), onBar As Boolean)
            For Each l In links
                If l.Item Is Nothing Then Continue For
                If l.BeginGroup AndAlso target.Count > 0 Then target.Add(New ToolStripSeparator)
                Dim v = l.Item.CreateView(l, onBar)
                If TypeOf v Is ToolStripControlHost Then
                    If l.Item.Caption <> "" Then
                        Dim lbl As New ToolStripLabel(l.Item.Caption)
                        l.Item.Views.Add(lbl)
                        target.Add(lbl)
                    End If
                Else
                    v.Text = l.Item.Caption
                End If
                v.Enabled = l.Item.Enabled
                v.Visible = l.Item.IsShown AndAlso l.Visible
                v.ToolTipText = l.Item.Hint
                l.Item.Views.Add(v)
                target.Add(v)
            Next
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class
    Public Class BarStaticItem
        Inherits BarItem
        Friend Overrides Function CreateView(link As LinkPersistInfo, onBar As Boolean) As ToolStripItem
            ' No click handler is attached, so a static item never raises ItemClick here, while
            ' DevExpress raises it for static items too.
            Return New ToolStripLabel(Caption)
        End Function
    End Class
    ''' <summary>
    ''' Shown as a plain label, not as the header row DevExpress draws in menus.
    ''' </summary>
    Public Class BarHeaderItem
        Inherits BarStaticItem
    End Class
    Public Class BarCheckItem
        Inherits BarItem
        Private _checked As Boolean
        Public Event CheckedChanged As ItemClickEventHandler
        Public Property BindableChecked As Boolean
            Get
                Return Checked
            End Get
            Set(value As Boolean)
                Checked = value
            End Set
        End Property
        ''' <summary>
        ''' Stored only: no check box is drawn before or after the text here, as DevExpress does
        ''' when this is set.
        ''' </summary>
        Public Property CheckBoxVisibility As CheckBoxVisibility
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                If _checked = value Then Return
                _checked = value
                For Each v In Views
                    If TypeOf v Is ToolStripButton Then DirectCast(v, ToolStripButton).Checked = value
                    If TypeOf v Is ToolStripMenuItem Then DirectCast(v, ToolStripMenuItem).Checked = value
                Next
                RaiseEvent CheckedChanged(Me, New ItemClickEventArgs(Me, Nothing))
            End Set
        End Property
        Protected Overrides Sub OnClick(link As LinkPersistInfo)
            Checked = Not Checked
            MyBase.OnClick(link)
        End Sub
    End Class
    ''' <summary>
    ''' Shown as a checked button or menu item, not as the toggle switch DevExpress draws.
    ''' </summary>
    Public Class BarToggleSwitchItem
        Inherits BarCheckItem
    End Class

    Public Class BarSubItem
        Inherits BarItem
        Private _updating As Integer
        Public ReadOnly Property LinksPersistInfo As New ItemList(Of LinkPersistInfo)
        Public Sub BeginUpdate()
            _updating += 1
        End Sub
        Public Sub EndUpdate()
            _updating = Math.Max(0, _updating - 1)
            If _updating = 0 Then Refresh()
        End Sub
        Public Overrides Sub Refresh()
            For Each v In Views
                Dim dd = TryCast(v, ToolStripDropDownItem)
                If dd IsNot Nothing Then Fill(dd)
            Next
        End Sub
        Private Sub Fill(dd As ToolStripDropDownItem)
            For Each l In LinksPersistInfo
                If l.Item IsNot Nothing Then l.Item.Views.RemoveAll(Function(x) dd.DropDownItems.Contains(x))
            Next
            dd.DropDownItems.Clear()
            AddLinks(dd.DropDownItems, LinksPersistInfo, False)
        End Sub
        Friend Overrides Function CreateView(link As LinkPersistInfo, onBar As Boolean) As ToolStripItem
            Dim dd As ToolStripDropDownItem = If(onBar, CType(New ToolStripDropDownButton(Caption, ImageOptions.Image), ToolStripDropDownItem), New ToolStripMenuItem(Caption, ImageOptions.Image))
            Fill(dd)
            AddHandler dd.DropDownOpening, Sub() Fill(dd)
            Return dd
        End Function
    End Class

    Public Class BarEditItem
        Inherits BarItem
        Private _value As Object
        Private _setting As Boolean
        Public Property Edit As RepositoryItem
        Public Property EditWidth As Integer = 100
        ''' <summary>
        ''' EditHeight is never read here; the hosted control keeps its own height.
        ''' </summary>
        Public Property EditHeight As Integer
        Public Event EditValueChanged As EventHandler
        Public Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                If IsDBNull(value) Then value = Nothing
                If Equals(value, _value) Then Return
                Dim e As New XtraEditors.Controls.ChangingEventArgs(_value, value)
                Edit?.RaiseChanging(Me, e)
                If e.Cancel Then Return
                _value = e.NewValue
                ShowValue()
                Edit?.RaiseChanged(Me, EventArgs.Empty)
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Private Sub ShowValue()
            _setting = True
            Try
                For Each h In Views.OfType(Of ToolStripControlHost)
                    Dim c = h.Control
                    If TypeOf c Is DateTimePicker Then
                        If TypeOf _value Is Date AndAlso CDate(_value) >= DateTimePicker.MinimumDateTime Then DirectCast(c, DateTimePicker).Value = CDate(_value)
                    ElseIf TypeOf c Is NumericUpDown Then
                        Dim d As Decimal
                        If Decimal.TryParse(Convert.ToString(_value), d) Then DirectCast(c, NumericUpDown).Value = Math.Max(DirectCast(c, NumericUpDown).Minimum, Math.Min(DirectCast(c, NumericUpDown).Maximum, d))
                    ElseIf TypeOf c Is CheckBox Then
                        DirectCast(c, CheckBox).Checked = _value IsNot Nothing AndAlso CBool(_value)
                    ElseIf TypeOf c Is ComboBox Then
                        Dim cb = DirectCast(c, ComboBox)
                        cb.SelectedIndex = -1
                        For i = 0 To cb.Items.Count - 1
                            If Equals(ListValue(DirectCast(cb.Items(i), ListEntry).Item), _value) Then cb.SelectedIndex = i
                        Next
                    Else
                        c.Text = Convert.ToString(_value)
                    End If
                Next
            Finally
                _setting = False
            End Try
        End Sub
        Private Function ListValue(item As Object) As Object
            Dim lk = TryCast(Edit, LookupProperties)
            If lk Is Nothing OrElse lk.ValueMember = "" Then Return item
            Return RowAccess.GetValue(item, lk.ValueMember)
        End Function
        Private Sub FromUser(v As Object)
            If Not _setting Then EditValue = v
        End Sub
        Public Overrides Sub Refresh()
            For Each h In Views.OfType(Of ToolStripControlHost)
                Dim cb = TryCast(h.Control, ComboBox)
                If cb IsNot Nothing Then FillList(cb)
            Next
            ShowValue()
        End Sub
        Private Sub FillList(cb As ComboBox)
            cb.Items.Clear()
            Dim lk = TryCast(Edit, LookupProperties)
            Dim items As IList = If(lk IsNot Nothing, RowAccess.ToList(lk.DataSource), CType(Edit.Items, IList))
            For Each i In items
                Dim t = If(lk IsNot Nothing AndAlso lk.DisplayMember <> "", RowAccess.GetValue(i, lk.DisplayMember), i)
                cb.Items.Add(New ListEntry(i, Convert.ToString(t)))
            Next
        End Sub
        Friend Overrides Function CreateView(link As LinkPersistInfo, onBar As Boolean) As ToolStripItem
            Dim c As Control
            If TypeOf Edit Is RepositoryItemDateEdit Then
                Dim d As New DateTimePicker With {.Format = DateTimePickerFormat.Short}
                AddHandler d.ValueChanged, Sub() FromUser(d.Value)
                c = d
            ElseIf TypeOf Edit Is RepositoryItemTimeEdit Then
                Dim d As New DateTimePicker With {.Format = DateTimePickerFormat.Time, .ShowUpDown = True}
                AddHandler d.ValueChanged, Sub() FromUser(d.Value)
                c = d
            ElseIf TypeOf Edit Is RepositoryItemSpinEdit Then
                Dim n As New NumericUpDown With {.Minimum = If(Edit.MinValue = 0 AndAlso Edit.MaxValue = 0, Decimal.MinValue, Edit.MinValue), .Maximum = If(Edit.MaxValue = 0, Decimal.MaxValue, Edit.MaxValue)}
                AddHandler n.ValueChanged, Sub() FromUser(If(Edit.IsFloatValue, CObj(n.Value), CObj(CInt(n.Value))))
                c = n
            ElseIf TypeOf Edit Is RepositoryItemToggleSwitch OrElse TypeOf Edit Is RepositoryItemCheckEdit Then
                Dim k As New CheckBox With {.Text = Edit.OnText}
                AddHandler k.CheckedChanged, Sub() FromUser(k.Checked)
                c = k
            ElseIf TypeOf Edit Is LookupProperties OrElse TypeOf Edit Is RepositoryItemComboBox OrElse TypeOf Edit Is RepositoryItemImageComboBox Then
                Dim cb As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
                FillList(cb)
                AddHandler cb.DropDown, Sub() FillList(cb)
                AddHandler cb.SelectionChangeCommitted, Sub() FromUser(ListValue(DirectCast(cb.SelectedItem, ListEntry).Item))
                c = cb
            Else
                Dim t As New TextBox
                AddHandler t.TextChanged, Sub() FromUser(t.Text)
                c = t
            End If
            c.Width = If(link IsNot Nothing AndAlso link.Width > 0, link.Width, EditWidth)
            c.MinimumSize = New Size(c.Width, 0) ' Mono sizes a hosted text box to its text
            Dim host As New ToolStripControlHost(c)
            AddHandler c.Click, Sub() OnClick(link)
            Views.Add(host)
            ShowValue()
            Views.Remove(host)
            Return host
        End Function
    End Class
End Namespace
