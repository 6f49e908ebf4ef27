' Stand-in for the DevExpress suite, for building and running here (not the vendor's code):
' XtraEditors. Each editor holds a bindable EditValue (with EditValueChanging/EditValueChanged) shown
' through a plain WinForms control inside; lookups list their DataSource by DisplayMember/ValueMember.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DXStandIn
    Public Class MaskProperties
        Public Property EditMask As String
        Public Property MaskType As DevExpress.XtraEditors.Mask.MaskType
        Public Property UseMaskAsDisplayFormat As Boolean
    End Class
    Public Class ImageOptionsInfo
        Public Property Image As Image
        Public Property LargeImage As Image
    End Class

    ''' Lookup lists shared by LookUpEdit, CheckedComboBoxEdit and their repository items.
    Public Class LookupProperties
        Inherits RepositoryItem
        Public Property DataSource As Object
        Public Property DisplayMember As String = ""
        Public Property ValueMember As String = ""
        Public ReadOnly Property Columns As New ItemList(Of LookUpColumnInfo)
        Public Property DropDownRows As Integer = 7
        Public Property ShowFooter As Boolean = True
        Public Property ShowHeader As Boolean = True
        Public Property SelectAllItemVisible As Boolean
        Public Property ShowPopupShadow As Boolean
        Public Property CheckBoxSelectorMember As String
        Public Property ShowButtons As Boolean = True
        Public Property PopupView As DevExpress.XtraGrid.Views.Grid.GridView
        Public Function GetDataSourceRowByKeyValue(key As Object) As Object
            For Each r In RowAccess.ToList(DataSource)
                Dim v = If(ValueMember = "", r, RowAccess.GetValue(r, ValueMember))
                If Equals(v, key) OrElse (v IsNot Nothing AndAlso key IsNot Nothing AndAlso v.ToString() = key.ToString()) Then Return r
            Next
            Return Nothing
        End Function
        Public Overridable Function GetDisplayValue(key As Object) As Object
            If key Is Nothing OrElse DataSource Is Nothing Then Return key
            Dim r = GetDataSourceRowByKeyValue(key)
            If r Is Nothing Then Return key
            Return If(DisplayMember = "", r, RowAccess.GetValue(r, DisplayMember))
        End Function
        ''' The list's items, each as its stored value and its display text.
        Friend Function Entries() As List(Of ListEntry)
            Return RowAccess.ToList(DataSource).Cast(Of Object)().Select(Function(r) New ListEntry(If(ValueMember = "", r, RowAccess.GetValue(r, ValueMember)),
                Convert.ToString(If(DisplayMember = "", r, RowAccess.GetValue(r, DisplayMember))))).ToList()
        End Function
    End Class

    ''' The drop-down of a lookup under an editor or a grid cell: its items in a list. A single pick selects the first
    ''' item whose text begins with all that is typed, and hands back the chosen item's value when the list closes
    ''' (Return, a click on an item or elsewhere), Escape leaves the value as it was; a checked lookup shows the stored
    ''' values checked and hands back the checked ones as "1,4,7".
    Public Class ListPopup
        Inherits Form
        Implements IMessageFilter
        Private ReadOnly _list As ListBox
        Private _typed As String = ""
        Private Sub New(lk As LookupProperties, value As Object, commit As Action(Of Object))
            FormBorderStyle = FormBorderStyle.None : ShowInTaskbar = False : StartPosition = FormStartPosition.Manual
            Dim multi = TypeOf lk Is RepositoryItemCheckedComboBoxEdit
            _list = If(multi, New CheckedListBox With {.CheckOnClick = True}, New ListBox)
            _list.Dock = DockStyle.Fill
            Controls.Add(_list)
            Dim stored = RepositoryItemCheckedComboBoxEdit.Keys(value)
            For Each en In lk.Entries()
                Dim i = _list.Items.Add(en)
                If multi AndAlso stored.Contains(Convert.ToString(en.Item)) Then DirectCast(_list, CheckedListBox).SetItemChecked(i, True)
                If Not multi AndAlso value IsNot Nothing AndAlso Convert.ToString(en.Item) = Convert.ToString(value) Then _list.SelectedIndex = i
            Next
            If multi Then
                Dim cl = DirectCast(_list, CheckedListBox)
                AddHandler cl.ItemCheck, Sub(s, e)
                                             Dim ticked = Enumerable.Range(0, cl.Items.Count).Where(Function(i) If(i = e.Index, e.NewValue = CheckState.Checked, cl.GetItemChecked(i)))
                                             commit(String.Join(",", ticked.Select(Function(i) Convert.ToString(DirectCast(cl.Items(i), ListEntry).Item))))
                                         End Sub
            Else
                Dim first = _list.SelectedIndex, escaped = False
                AddHandler _list.MouseClick, Sub() Close()
                ' Letters are the list's typed text, not the ListBox's own search by first letter.
                AddHandler _list.KeyDown, Sub(s, e) e.Handled = e.KeyCode = Keys.Space OrElse (e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.Z)
                AddHandler _list.KeyPress, Sub(s, e) Type(e.KeyChar)
                AddHandler _list.KeyDown, Sub(s, e) escaped = e.KeyCode = Keys.Escape
                AddHandler FormClosed, Sub() If Not escaped AndAlso _list.SelectedIndex >= 0 AndAlso _list.SelectedIndex <> first Then commit(DirectCast(_list.SelectedItem, ListEntry).Item)
            End If
            AddHandler _list.KeyDown, Sub(s, e) If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Escape Then Close()
            AddHandler Deactivate, Sub() Close()
            Application.AddMessageFilter(Me)
            AddHandler FormClosed, Sub() Application.RemoveMessageFilter(Me)
            Height = Math.Max(1, Math.Min(_list.Items.Count, 20)) * _list.ItemHeight + 6
        End Sub
        ''' A click in another window closes the list, as its deactivation does (Xvfb has no window manager to deactivate it).
        Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Dim c = Control.FromHandle(m.HWnd)
            If (m.Msg = &H201 OrElse m.Msg = &H204) AndAlso Not IsDisposed AndAlso (c Is Nothing OrElse c.FindForm() IsNot Me) Then Close()
            Return False
        End Function
        ''' A typed character: the first item whose text begins with all typed so far is selected (Backspace takes one back).
        Friend Sub Type(ch As Char)
            _typed = If(ch = ControlChars.Back, _typed.Substring(0, Math.Max(0, _typed.Length - 1)), If(Char.IsControl(ch), _typed, _typed & ch))
            If _typed = "" OrElse TypeOf _list Is CheckedListBox Then Return
            Dim i = _list.Items.Cast(Of ListEntry)().ToList().FindIndex(Function(en) en.ToString().StartsWith(_typed, StringComparison.CurrentCultureIgnoreCase))
            If i >= 0 Then _list.SelectedIndex = i
        End Sub
        ''' Opens the list under area (in owner's coordinates).
        Friend Shared Function Open(lk As LookupProperties, value As Object, commit As Action(Of Object), owner As Control, area As Rectangle) As ListPopup
            Dim p As New ListPopup(lk, value, commit)
            p.Location = owner.PointToScreen(New Point(area.Left, area.Bottom))
            p.Width = Math.Max(area.Width, 200)
            p.Show(owner.FindForm())
            AddHandler p.FormClosed, Sub() owner.Focus()
            Return p
        End Function
    End Class

    ''' An editor: an EditValue shown by an inner WinForms control.
    Public Class EditBase
        Inherits Control
        Private _value As Object
        Private _setting As Boolean
        Protected Friend Inner As Control
        Public Event EditValueChanging As EventHandler(Of ChangingEventArgs)
        Public Event EditValueChanged As EventHandler
        Public Property MenuManager As Object
        Public Property StyleController As Object
        Public Sub New()
            Size = New Size(100, 20)
            ' An empty EditValue (Nothing) goes back to the data as Nothing: Mono's Binding would hand the
            ' property DBNull instead, fail, and cancel the Validating that closing the form runs.
            AddHandler DataBindings.CollectionChanged, Sub(s, e)
                                                           Dim b = TryCast(e.Element, Binding)
                                                           If b IsNot Nothing Then b.DataSourceNullValue = Nothing
                                                       End Sub
        End Sub
        Protected Sub SetInner(c As Control)
            Inner = c
            c.Dock = DockStyle.Fill
            Controls.Add(c)
        End Sub
        <Bindable(True)>
        Public Overridable Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                ' DBNull is stored as Nothing, so EditValue here is never DBNull, whereas
                ' DevExpress editors bound to a database null hold DBNull.Value as their
                ' EditValue.
                If IsDBNull(value) Then value = Nothing
                If Equals(value, _value) Then Return
                Dim e As New ChangingEventArgs(_value, value)
                RaiseEvent EditValueChanging(Me, e)
                If e.Cancel Then ShowValue() : Return
                _value = e.NewValue
                ShowValue()
                OnEditValueChanged(EventArgs.Empty)
            End Set
        End Property
        ''' <summary>
        ''' EditValueChanged is raised at once on every change, even when the repository item's
        ''' EditValueChangedFiringMode is Buffered, which in the library delays it.
        ''' </summary>
        Protected Overridable Sub OnEditValueChanged(e As EventArgs)
            RaiseEvent EditValueChanged(Me, e)
        End Sub
        ''' Shows the value in the inner control.
        Protected Sub ShowValue()
            If _setting Then Return
            _setting = True
            Try
                Display(_value)
            Finally
                _setting = False
            End Try
        End Sub
        Protected Overridable Sub Display(v As Object)
            If Inner IsNot Nothing Then Inner.Text = Convert.ToString(v)
        End Sub
        ''' The user changed the inner control: the value goes to the bindings at once (Mono's BindingSource.EndEdit
        ''' pulls nothing, and a number box commits its text after the form has validated the editor).
        Protected Sub FromUser(v As Object)
            If _setting Then Return
            EditValue = v
            For Each b As Binding In DataBindings
                Try
                    If b.IsBinding Then b.WriteValue()
                Catch ex As ArgumentException ' text not (yet) a value of the property: the data keeps its value
                End Try
            Next
        End Sub
        Public Overrides Property Text As String
            Get
                Return If(Inner Is Nothing, Convert.ToString(_value), Inner.Text)
            End Get
            Set(value As String)
                EditValue = value
            End Set
        End Property
        ''' <summary>
        ''' ClosePopup does nothing, and ShowPopup does nothing unless an editor overrides it,
        ''' unlike the library's popup editors, which open and close their drop-down.
        ''' </summary>
        Public Sub ClosePopup()
        End Sub
        Public Overridable Sub ShowPopup()
        End Sub
    End Class
    Public Class EditBase(Of P As {RepositoryItem, New})
        Inherits EditBase
        Public ReadOnly Property Properties As New P
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Mask
    Public Enum MaskType
        None
        DateTime
        DateTimeAdvancingCaret
        Numeric
        RegEx
        Regular
        Simple
        Custom
    End Enum
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum ButtonPredefines
        Glyph
        Close
        Right
        Left
        Up
        Down
        Ellipsis
        Combo
        Delete
        OK
        Plus
        Minus
        Redo
        Undo
        Search
        Clear
    End Enum
    Public Enum EditValueChangedFiringMode
        [Default]
        Buffered
    End Enum
    Public Class ChangingEventArgs
        Inherits CancelEventArgs
        Public Sub New(oldValue As Object, newValue As Object)
            Me.OldValue = oldValue : Me.NewValue = newValue
        End Sub
        Public ReadOnly Property OldValue As Object
        Public Property NewValue As Object
    End Class
    Public Class EditorButton
        Public Sub New()
        End Sub
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
        Public Property Kind As ButtonPredefines
        Public Property Caption As String
        Public Property Visible As Boolean = True
    End Class
    Public Class ImageComboBoxItem
        Public Sub New(description As String, value As Object, imageIndex As Integer)
            Me.Description = description : Me.Value = value : Me.ImageIndex = imageIndex
        End Sub
        Public Property Description As String
        Public Property Value As Object
        Public Property ImageIndex As Integer
        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class
    Public Class LookUpColumnInfo
        Public Sub New(fieldName As String, caption As String)
            Me.FieldName = fieldName : Me.Caption = caption
        End Sub
        Public Sub New(fieldName As String, caption As String, width As Integer, formatType As DevExpress.Utils.FormatType, formatString As String, visible As Boolean, alignment As DevExpress.Utils.HorzAlignment,
                       Optional sortOrder As DevExpress.Data.ColumnSortOrder = DevExpress.Data.ColumnSortOrder.None, Optional allowSort As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default)
            Me.New(fieldName, caption)
            Me.Width = width : Me.FormatType = formatType : Me.FormatString = formatString : Me.Visible = visible : Me.Alignment = alignment : Me.SortOrder = sortOrder : Me.AllowSort = allowSort
        End Sub
        Public Property FieldName As String
        Public Property Caption As String
        Public Property Width As Integer
        Public Property FormatType As DevExpress.Utils.FormatType
        Public Property FormatString As String
        Public Property Visible As Boolean = True
        Public Property Alignment As DevExpress.Utils.HorzAlignment
        Public Property SortOrder As DevExpress.Data.ColumnSortOrder
        Public Property AllowSort As DevExpress.Utils.DefaultBoolean
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    Public Enum TimeEditStyle
        SpinButtons
        TouchUI
    End Enum
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String
        Public Property AutoHeight As Boolean = True
        Public ReadOnly Property Buttons As New DXStandIn.ItemList(Of EditorButton)
        Public ReadOnly Property Appearance As New DXStandIn.AppearanceObject
        Public ReadOnly Property DisplayFormat As New DXStandIn.FormatInfo
        Public ReadOnly Property EditFormat As New DXStandIn.FormatInfo
        Public ReadOnly Property Mask As New DXStandIn.MaskProperties
        Public ReadOnly Property MaskSettings As New DXStandIn.Opts
        Public Property [ReadOnly] As Boolean
        Public Property AllowFocused As Boolean = True
        Public Property NullText As String = ""
        Public Property UseSystemPasswordChar As Boolean
        Public Property EditValueChangedFiringMode As EditValueChangedFiringMode
        Public Property UseCtrlScroll As Boolean
        Public Property Caption As String
        Public Property GlyphAlignment As DevExpress.Utils.HorzAlignment
        Public Property NullColor As Color
        Public Property MaxValue As Decimal
        Public Property MinValue As Decimal
        Public Property IsFloatValue As Boolean = True
        Public Property TimeEditStyle As TimeEditStyle
        Public Property OnText As String
        Public Property OffText As String
        Public Property ShowClearButton As Boolean = True
        Public Property PopupSizeable As Boolean
        Public Property ShowPopupCloseButton As Boolean
        Public Property MinDate As Date = Date.MinValue
        Public Property MaxDate As Date = Date.MaxValue
        Public ReadOnly Property Items As New DXStandIn.ItemList(Of Object)
        Public Event EditValueChanging As EventHandler(Of ChangingEventArgs)
        Public Event EditValueChanged As EventHandler
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        ''' <summary>
        ''' EditBase raises only its own EditValueChanging and EditValueChanged, so these
        ''' repository-item events fire only through RaiseChanging and RaiseChanged, while the
        ''' library fires them for each editor that uses the item.
        ''' </summary>
        Friend Sub RaiseChanging(sender As Object, e As ChangingEventArgs)
            RaiseEvent EditValueChanging(sender, e)
        End Sub
        Friend Sub RaiseChanged(sender As Object, e As EventArgs)
            RaiseEvent EditValueChanged(sender, e)
        End Sub
    End Class
    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
    End Class
    Public Class RepositoryItemMemoEdit
        Inherits RepositoryItem
    End Class
    Public Class RepositoryItemMemoExEdit
        Inherits RepositoryItem
    End Class
    Public Class RepositoryItemRatingControl
        Inherits RepositoryItem
    End Class
    Public Class RepositoryItemSearchControl
        Inherits RepositoryItem
    End Class
    Public Class RepositoryItemSpinEdit
        Inherits RepositoryItem
    End Class
    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItem
    End Class
    Public Class RepositoryItemToggleSwitch
        Inherits RepositoryItem
    End Class
    Public Class RepositoryItemComboBox
        Inherits RepositoryItem
    End Class
    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItem
    End Class
    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem
    End Class
    Public Class RepositoryItemColorEdit
        Inherits RepositoryItem
    End Class
    Public Class RepositoryItemDateEdit
        Inherits RepositoryItem
        Public ReadOnly Property CalendarTimeProperties As New RepositoryItem
    End Class
    Public Class RepositoryItemLookUpEdit
        Inherits DXStandIn.LookupProperties
    End Class
    Public Class RepositoryItemCheckedComboBoxEdit
        Inherits DXStandIn.LookupProperties
        ''' The checked values ("1,4,7") shown as their items' texts.
        Public Overrides Function GetDisplayValue(key As Object) As Object
            If DataSource Is Nothing Then Return key
            Dim ks = Keys(key)
            Return String.Join(", ", Entries().Where(Function(en) ks.Contains(Convert.ToString(en.Item))).Select(Function(en) en.Text))
        End Function
        Friend Shared Function Keys(value As Object) As List(Of String)
            Return Convert.ToString(value).Split(","c).Select(Function(k) k.Trim()).Where(Function(k) k <> "").ToList()
        End Function
    End Class
    Public Class RepositoryItemGridLookUpEdit
        Inherits DXStandIn.LookupProperties
    End Class
    Public Class ClearButton
        Inherits EditorButton
        Public Sub New()
            MyBase.New(ButtonPredefines.Clear)
        End Sub
    End Class
    Public Class SearchButton
        Inherits EditorButton
        Public Sub New()
            MyBase.New(ButtonPredefines.Search)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    Public Class TextEdit
        Inherits DXStandIn.EditBase(Of RepositoryItemTextEdit)
        Public Sub New()
            Dim tb As New TextBox
            SetInner(tb)
            ' Every keystroke becomes a String EditValue; Mask and MaskSettings are not applied,
            ' unlike the library's TextEdit, which restricts input to its mask.
            AddHandler tb.TextChanged, Sub() FromUser(tb.Text)
            AddHandler tb.DoubleClick, Sub(s, e) OnDoubleClick(e)
            ' The password and read-only flags are read once, when the inner box's handle is
            ' created; changing Properties afterwards has no effect here.
            AddHandler tb.HandleCreated, Sub()
                                             tb.UseSystemPasswordChar = Properties.UseSystemPasswordChar
                                             tb.ReadOnly = Properties.ReadOnly
                                         End Sub
        End Sub
        Protected Overrides Sub Display(v As Object)
            ' DisplayFormat is used while editing too, and a null value shows as empty text rather
            ' than Properties.NullText, which the library's TextEdit shows.
            Inner.Text = Properties.DisplayFormat.Format(v)
        End Sub
    End Class
    Public Class SpinEdit
        Inherits DXStandIn.EditBase(Of RepositoryItemSpinEdit)
        Public Sub New()
            ' Limits and precision are fixed here at two decimal places and the full Decimal
            ' range, so MinValue, MaxValue and IsFloatValue are not applied, unlike the library's
            ' SpinEdit.
            Dim n As New NumericUpDown With {.Minimum = Decimal.MinValue, .Maximum = Decimal.MaxValue, .DecimalPlaces = 2}
            SetInner(n)
            AddHandler n.ValueChanged, Sub() FromUser(n.Value)
        End Sub
        Protected Overrides Sub Display(v As Object)
            Dim d As Decimal
            ' A null or non-numeric value leaves the previous number showing, where the library's
            ' SpinEdit shows the box empty.
            If v IsNot Nothing AndAlso Decimal.TryParse(Convert.ToString(v), d) Then DirectCast(Inner, NumericUpDown).Value = d
        End Sub
    End Class
    Public Class CheckEdit
        Inherits DXStandIn.EditBase(Of RepositoryItemCheckEdit)
        Public Event CheckedChanged As EventHandler
        Public Sub New()
            Dim c As New CheckBox
            SetInner(c)
            AddHandler c.CheckedChanged, Sub() FromUser(c.Checked)
            AddHandler c.HandleCreated, Sub() c.Text = Properties.Caption
        End Sub
        Public Property Checked As Boolean
            Get
                Return EditValue IsNot Nothing AndAlso CBool(EditValue)
            End Get
            Set(value As Boolean)
                EditValue = value
            End Set
        End Property
        Protected Overrides Sub Display(v As Object)
            DirectCast(Inner, CheckBox).Checked = v IsNot Nothing AndAlso CBool(v)
        End Sub
        Protected Overrides Sub OnEditValueChanged(e As EventArgs)
            MyBase.OnEditValueChanged(e)
            RaiseEvent CheckedChanged(Me, e)
        End Sub
    End Class
    Public Class DateEdit
        Inherits DXStandIn.EditBase(Of RepositoryItemDateEdit)
        Public Sub New()
            ' The picker's check box stands for having a value, and unchecked means Nothing;
            ' MinDate and MaxDate are not applied to the picker.
            Dim d As New DateTimePicker With {.ShowCheckBox = True, .Checked = False}
            SetInner(d)
            AddHandler d.ValueChanged, Sub() FromUser(If(d.Checked, CObj(d.Value), Nothing))
        End Sub
        Public Property DateTime As Date
            Get
                Return If(EditValue Is Nothing, Date.MinValue, CDate(EditValue))
            End Get
            Set(value As Date)
                EditValue = value
            End Set
        End Property
        Protected Overrides Sub Display(v As Object)
            Dim d = DirectCast(Inner, DateTimePicker)
            d.Checked = TypeOf v Is Date
            ' A date before DateTimePicker.MinimumDateTime, such as Date.MinValue, checks the box
            ' but leaves the picker on its previous date.
            If TypeOf v Is Date AndAlso CDate(v) >= DateTimePicker.MinimumDateTime Then d.Value = CDate(v)
        End Sub
    End Class
    Public Class TimeEdit
        Inherits DXStandIn.EditBase(Of RepositoryItemTimeEdit)
        Public Sub New()
            Dim d As New DateTimePicker With {.Format = DateTimePickerFormat.Time, .ShowUpDown = True}
            SetInner(d)
            AddHandler d.ValueChanged, Sub() FromUser(d.Value)
        End Sub
        Protected Overrides Sub Display(v As Object)
            ' Nothing or an early date leaves the previous time showing, and since the picker
            ' always holds a time, the user can't clear the value here.
            If TypeOf v Is Date AndAlso CDate(v) >= DateTimePicker.MinimumDateTime Then DirectCast(Inner, DateTimePicker).Value = CDate(v)
        End Sub
    End Class
    Public Class ColorEdit
        Inherits DXStandIn.EditBase(Of RepositoryItemColorEdit)
        Public Sub New()
            ' A flat button shows the color as its back color and opens a ColorDialog on a click,
            ' in place of the library's color drop-down; a value that is not a Color shows the
            ' system control color.
            Dim b As New Button With {.FlatStyle = FlatStyle.Flat}
            SetInner(b)
            AddHandler b.Click, Sub()
                                    Using dlg As New ColorDialog With {.Color = Color}
                                        If dlg.ShowDialog() = DialogResult.OK Then FromUser(dlg.Color)
                                    End Using
                                End Sub
        End Sub
        Public Property Color As Color
            Get
                Return If(TypeOf EditValue Is Color, CType(EditValue, Color), Color.Empty)
            End Get
            Set(value As Color)
                EditValue = value
            End Set
        End Property
        Protected Overrides Sub Display(v As Object)
            Inner.BackColor = If(TypeOf v Is Color, CType(v, Color), SystemColors.Control)
        End Sub
    End Class

    ''' <summary>
    ''' The inner list is a DropDownList, so only listed items can be chosen, unlike the library's
    ''' ComboBoxEdit, which by default also accepts typed text.
    ''' </summary>
    Public Class ComboBoxEdit
        Inherits DXStandIn.ListEditBase(Of RepositoryItemComboBox)
    End Class
    Public Class ImageComboBoxEdit
        Inherits DXStandIn.ListEditBase(Of RepositoryItemImageComboBox)
        ''' <summary>
        ''' An ImageComboBoxItem gives its Value as the EditValue and its Description as the text;
        ''' images are not shown here.
        ''' </summary>
        Protected Overrides Function ValueOf(item As Object) As Object
            Dim ic = TryCast(item, ImageComboBoxItem)
            Return If(ic Is Nothing, item, ic.Value)
        End Function
    End Class
    ''' <summary>
    ''' A single-column list of DisplayMember texts takes the place of the library's grid-like
    ''' drop-down, so Columns, ShowHeader, ShowFooter and DropDownRows are not applied.
    ''' </summary>
    Public Class LookUpEdit
        Inherits DXStandIn.LookupListEdit(Of RepositoryItemLookUpEdit)
    End Class
    ''' Shows the checked items' texts; a click opens the list with the stored values checked. Each check stores the
    ''' checked values (FromUser writes them to the bound property).
    Public Class CheckedComboBoxEdit
        Inherits DXStandIn.EditBase(Of RepositoryItemCheckedComboBoxEdit)
        Public Sub New()
            ' The box is read-only and has no drop-down button as in the library; a click in it
            ' opens the list.
            Dim tb As New TextBox With {.ReadOnly = True}
            SetInner(tb)
            AddHandler tb.Click, Sub() ShowPopup()
            AddHandler HandleCreated, Sub() ShowValue()
        End Sub
        Protected Overrides Sub Display(v As Object)
            Inner.Text = Convert.ToString(Properties.GetDisplayValue(v))
        End Sub
        Public Overrides Sub ShowPopup()
            DXStandIn.ListPopup.Open(Properties, EditValue, AddressOf FromUser, Me, ClientRectangle)
        End Sub
    End Class

    Public Class LabelControl
        Inherits Label
    End Class
    Public Class SimpleButton
        Inherits Button
        ''' <summary>
        ''' ImageOptions is only stored, so the button shows no image, unlike the library's
        ''' SimpleButton.
        ''' </summary>
        Public ReadOnly Property ImageOptions As New DXStandIn.ImageOptionsInfo
    End Class
    Public Class SidePanel
        Inherits Panel
    End Class
    Public Class SplitContainerControl
        Inherits SplitContainer
        Implements ISupportInitialize
        Public Property SplitterPosition As Integer
            Get
                Return SplitterDistance
            End Get
            Set(value As Integer)
                If value > 0 Then SplitterDistance = value
            End Set
        End Property
        Public Sub BeginInit2() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit2() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DXStandIn
    ''' Shared by the list editors: an inner drop-down list.
    Public Class ListEditBase(Of P As {RepositoryItem, New})
        Inherits DXStandIn.EditBase(Of P)
        Protected ReadOnly Box As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Public Event SelectedIndexChanged As EventHandler
        Public Sub New()
            SetInner(Box)
            AddHandler Box.SelectionChangeCommitted, Sub() FromUser(ValueOf(SelectedItem))
            AddHandler Box.SelectedIndexChanged, Sub(s, e) RaiseEvent SelectedIndexChanged(Me, e)
            ' Items are read from the source only when the handle is created, on each drop-down
            ' and on Refresh, so items added in between show only after one of these, whereas the
            ' library's list follows its Items at once.
            AddHandler Box.DropDown, Sub() LoadItems()
            AddHandler HandleCreated, Sub() LoadItems()
        End Sub
        Protected Overridable Function SourceItems() As IList
            Return Properties.Items
        End Function
        Protected Overridable Function ValueOf(item As Object) As Object
            Return item
        End Function
        Protected Overridable Function TextOf(item As Object) As String
            Return Convert.ToString(item)
        End Function
        Protected Sub LoadItems()
            Dim items = SourceItems()
            Box.BeginUpdate()
            Box.Items.Clear()
            For Each i In items : Box.Items.Add(New DXStandIn.ListEntry(i, TextOf(i))) : Next
            Box.EndUpdate()
            Display(EditValue)
        End Sub
        Protected Overrides Sub Display(v As Object)
            For i = 0 To Box.Items.Count - 1
                Dim en = DirectCast(Box.Items(i), DXStandIn.ListEntry)
                If Equals(ValueOf(en.Item), v) Then Box.SelectedIndex = i : Return
            Next
            Box.SelectedIndex = -1
        End Sub
        Public Property SelectedItem As Object
            Get
                Dim en = TryCast(Box.SelectedItem, DXStandIn.ListEntry)
                Return en?.Item
            End Get
            Set(value As Object)
                EditValue = ValueOf(value)
            End Set
        End Property
        Public Property SelectedIndex As Integer
            Get
                Return Box.SelectedIndex
            End Get
            Set(value As Integer)
                Dim items = SourceItems()
                EditValue = If(value >= 0 AndAlso value < items.Count, ValueOf(items(value)), Nothing)
            End Set
        End Property
        Public Overrides Sub Refresh()
            LoadItems()
            MyBase.Refresh()
        End Sub
    End Class
    Public Class LookupListEdit(Of P As {LookupProperties, New})
        Inherits ListEditBase(Of P)
        Protected Overrides Function SourceItems() As IList
            Return RowAccess.ToList(Properties.DataSource)
        End Function
        Protected Overrides Function ValueOf(item As Object) As Object
            Return If(Properties.ValueMember = "", item, RowAccess.GetValue(item, Properties.ValueMember))
        End Function
        Protected Overrides Function TextOf(item As Object) As String
            Return Convert.ToString(If(Properties.DisplayMember = "", item, RowAccess.GetValue(item, Properties.DisplayMember)))
        End Function
        ''' The list is read again once its source has been filled; an object value read apart from the list (another
        ''' copy of a listed row) shows as the row of its text.
        Protected Overrides Sub Display(v As Object)
            If Box.Items.Count <> SourceItems().Count Then LoadItems() : Return
            MyBase.Display(v)
            If Box.SelectedIndex < 0 AndAlso v IsNot Nothing AndAlso Properties.ValueMember = "" Then Box.SelectedIndex = Box.FindStringExact(TextOf(v))
        End Sub
        Public Function GetSelectedDataRow() As Object
            Return Properties.GetDataSourceRowByKeyValue(EditValue)
        End Function
    End Class
    Public Class ListEntry
        Public Sub New(item As Object, text As String)
            Me.Item = item : Me.Text = text
        End Sub
        Public ReadOnly Item As Object
        Public ReadOnly Text As String
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class
End Namespace
