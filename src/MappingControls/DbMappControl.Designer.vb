<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DbMappControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tvMapp = New System.Windows.Forms.TreeView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmAddItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BreakdownMessageByItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.DelimitedFixedLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.ExpectedlengthSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.GeneralPartNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MessageLenSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.MessageStartSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.TrimStartCharLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.TrimEndCharLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.OrientationLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.DelimiterLookupEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.ReadToEndCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.MessageStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.GetBytesTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FailOnWrongLengthCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.SErrorTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.NMConnectionParentLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.SeperationStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.SeperationStringCharsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MultiMessageCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.PartNameStringLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.ItemForGetBytes = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForDelimiter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForDelimitedFixed = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForExpectedlength = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMessageStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTrimStartChar = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTrimEndChar = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForOrientation = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForGeneralPartName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMessageLen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForReadToEnd = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMessageString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFailOnWrongLength = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSError = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForNMConnectionParent = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMultiMessage = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSeperationString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSeperationStringChars = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForPartNameString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.MapItemBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.DelimitedFixedLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExpectedlengthSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeneralPartNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MessageLenSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MessageStartSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrimStartCharLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrimEndCharLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrientationLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DelimiterLookupEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReadToEndCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MessageStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GetBytesTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FailOnWrongLengthCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SErrorTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NMConnectionParentLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SeperationStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SeperationStringCharsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MultiMessageCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PartNameStringLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForGetBytes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDelimiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDelimitedFixed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForExpectedlength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMessageStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTrimStartChar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTrimEndChar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForOrientation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForGeneralPartName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMessageLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForReadToEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMessageString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFailOnWrongLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForNMConnectionParent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMultiMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSeperationString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSeperationStringChars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForPartNameString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MapItemBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tvMapp
        '
        Me.tvMapp.ContextMenuStrip = Me.ContextMenuStrip1
        Me.tvMapp.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvMapp.Location = New System.Drawing.Point(0, 0)
        Me.tvMapp.Name = "tvMapp"
        Me.tvMapp.Size = New System.Drawing.Size(230, 663)
        Me.tvMapp.TabIndex = 3
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAddItem, Me.tsmDelete, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.BreakdownMessageByItemToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(226, 114)
        '
        'tsmAddItem
        '
        Me.tsmAddItem.Name = "tsmAddItem"
        Me.tsmAddItem.Size = New System.Drawing.Size(225, 22)
        Me.tsmAddItem.Text = "Add Map Item"
        '
        'tsmDelete
        '
        Me.tsmDelete.Name = "tsmDelete"
        Me.tsmDelete.Size = New System.Drawing.Size(225, 22)
        Me.tsmDelete.Text = "Delete Item"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'BreakdownMessageByItemToolStripMenuItem
        '
        Me.BreakdownMessageByItemToolStripMenuItem.Name = "BreakdownMessageByItemToolStripMenuItem"
        Me.BreakdownMessageByItemToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.BreakdownMessageByItemToolStripMenuItem.Text = "Breakdown Message by Item"
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.DelimitedFixedLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ExpectedlengthSpinEdit)
        Me.DataLayoutControl1.Controls.Add(Me.GeneralPartNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MessageLenSpinEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MessageStartSpinEdit)
        Me.DataLayoutControl1.Controls.Add(Me.TrimStartCharLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.TrimEndCharLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.OrientationLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.DelimiterLookupEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ReadToEndCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MessageStringTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.GetBytesTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.FailOnWrongLengthCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.SErrorTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.NMConnectionParentLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.SeperationStringTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.SeperationStringCharsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MultiMessageCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.PartNameStringLookUpEdit)
        Me.DataLayoutControl1.DataSource = Me.MapItemBindingSource
        Me.DataLayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataLayoutControl1.HiddenItems.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForGetBytes})
        Me.DataLayoutControl1.Location = New System.Drawing.Point(230, 0)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(862, 303, 250, 350)
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(534, 663)
        Me.DataLayoutControl1.TabIndex = 12
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'DelimitedFixedLookUpEdit
        '
        Me.DelimitedFixedLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "DelimitedFixed", True))
        Me.DelimitedFixedLookUpEdit.Location = New System.Drawing.Point(128, 60)
        Me.DelimitedFixedLookUpEdit.Name = "DelimitedFixedLookUpEdit"
        Me.DelimitedFixedLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DelimitedFixedLookUpEdit.Size = New System.Drawing.Size(394, 20)
        Me.DelimitedFixedLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.DelimitedFixedLookUpEdit.TabIndex = 5
        '
        'ExpectedlengthSpinEdit
        '
        Me.ExpectedlengthSpinEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "Expectedlength", True))
        Me.ExpectedlengthSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ExpectedlengthSpinEdit.Location = New System.Drawing.Point(128, 108)
        Me.ExpectedlengthSpinEdit.Name = "ExpectedlengthSpinEdit"
        Me.ExpectedlengthSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ExpectedlengthSpinEdit.Size = New System.Drawing.Size(394, 20)
        Me.ExpectedlengthSpinEdit.StyleController = Me.DataLayoutControl1
        Me.ExpectedlengthSpinEdit.TabIndex = 6
        '
        'GeneralPartNameTextEdit
        '
        Me.GeneralPartNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "GeneralPartName", True))
        Me.GeneralPartNameTextEdit.Location = New System.Drawing.Point(128, 12)
        Me.GeneralPartNameTextEdit.Name = "GeneralPartNameTextEdit"
        Me.GeneralPartNameTextEdit.Size = New System.Drawing.Size(394, 20)
        Me.GeneralPartNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.GeneralPartNameTextEdit.TabIndex = 7
        '
        'MessageLenSpinEdit
        '
        Me.MessageLenSpinEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "MessageLen", True))
        Me.MessageLenSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MessageLenSpinEdit.Location = New System.Drawing.Point(128, 180)
        Me.MessageLenSpinEdit.Name = "MessageLenSpinEdit"
        Me.MessageLenSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MessageLenSpinEdit.Size = New System.Drawing.Size(394, 20)
        Me.MessageLenSpinEdit.StyleController = Me.DataLayoutControl1
        Me.MessageLenSpinEdit.TabIndex = 8
        '
        'MessageStartSpinEdit
        '
        Me.MessageStartSpinEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "MessageStart", True))
        Me.MessageStartSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MessageStartSpinEdit.Location = New System.Drawing.Point(128, 132)
        Me.MessageStartSpinEdit.Name = "MessageStartSpinEdit"
        Me.MessageStartSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MessageStartSpinEdit.Size = New System.Drawing.Size(394, 20)
        Me.MessageStartSpinEdit.StyleController = Me.DataLayoutControl1
        Me.MessageStartSpinEdit.TabIndex = 9
        '
        'TrimStartCharLookUpEdit
        '
        Me.TrimStartCharLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "TrimStartChar", True))
        Me.TrimStartCharLookUpEdit.Location = New System.Drawing.Point(128, 228)
        Me.TrimStartCharLookUpEdit.Name = "TrimStartCharLookUpEdit"
        Me.TrimStartCharLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TrimStartCharLookUpEdit.Size = New System.Drawing.Size(394, 20)
        Me.TrimStartCharLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.TrimStartCharLookUpEdit.TabIndex = 10
        '
        'TrimEndCharLookUpEdit
        '
        Me.TrimEndCharLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "TrimEndChar", True))
        Me.TrimEndCharLookUpEdit.Location = New System.Drawing.Point(128, 252)
        Me.TrimEndCharLookUpEdit.Name = "TrimEndCharLookUpEdit"
        Me.TrimEndCharLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TrimEndCharLookUpEdit.Size = New System.Drawing.Size(394, 20)
        Me.TrimEndCharLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.TrimEndCharLookUpEdit.TabIndex = 11
        '
        'OrientationLookUpEdit
        '
        Me.OrientationLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "Orientation", True))
        Me.OrientationLookUpEdit.Location = New System.Drawing.Point(128, 276)
        Me.OrientationLookUpEdit.Name = "OrientationLookUpEdit"
        Me.OrientationLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.OrientationLookUpEdit.Size = New System.Drawing.Size(394, 20)
        Me.OrientationLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.OrientationLookUpEdit.TabIndex = 13
        '
        'DelimiterLookupEdit
        '
        Me.DelimiterLookupEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "Delimiter", True))
        Me.DelimiterLookupEdit.Location = New System.Drawing.Point(128, 36)
        Me.DelimiterLookupEdit.Name = "DelimiterLookupEdit"
        Me.DelimiterLookupEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DelimiterLookupEdit.Properties.NullText = ""
        Me.DelimiterLookupEdit.Size = New System.Drawing.Size(394, 20)
        Me.DelimiterLookupEdit.StyleController = Me.DataLayoutControl1
        Me.DelimiterLookupEdit.TabIndex = 4
        '
        'ReadToEndCheckEdit
        '
        Me.ReadToEndCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "ReadToEnd", True))
        Me.ReadToEndCheckEdit.Location = New System.Drawing.Point(128, 156)
        Me.ReadToEndCheckEdit.Name = "ReadToEndCheckEdit"
        Me.ReadToEndCheckEdit.Properties.Caption = ""
        Me.ReadToEndCheckEdit.Size = New System.Drawing.Size(394, 20)
        Me.ReadToEndCheckEdit.StyleController = Me.DataLayoutControl1
        Me.ReadToEndCheckEdit.TabIndex = 14
        '
        'MessageStringTextEdit
        '
        Me.MessageStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "MessageCPPString", True))
        Me.MessageStringTextEdit.Location = New System.Drawing.Point(128, 300)
        Me.MessageStringTextEdit.Name = "MessageStringTextEdit"
        Me.MessageStringTextEdit.Size = New System.Drawing.Size(394, 20)
        Me.MessageStringTextEdit.StyleController = Me.DataLayoutControl1
        Me.MessageStringTextEdit.TabIndex = 16
        '
        'GetBytesTextEdit
        '
        Me.GetBytesTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "GetBytes", True))
        Me.GetBytesTextEdit.Location = New System.Drawing.Point(119, 298)
        Me.GetBytesTextEdit.Name = "GetBytesTextEdit"
        Me.GetBytesTextEdit.Size = New System.Drawing.Size(370, 20)
        Me.GetBytesTextEdit.StyleController = Me.DataLayoutControl1
        Me.GetBytesTextEdit.TabIndex = 18
        '
        'FailOnWrongLengthCheckEdit
        '
        Me.FailOnWrongLengthCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "FailOnWrongLength", True))
        Me.FailOnWrongLengthCheckEdit.Location = New System.Drawing.Point(128, 84)
        Me.FailOnWrongLengthCheckEdit.Name = "FailOnWrongLengthCheckEdit"
        Me.FailOnWrongLengthCheckEdit.Properties.Caption = ""
        Me.FailOnWrongLengthCheckEdit.Size = New System.Drawing.Size(394, 20)
        Me.FailOnWrongLengthCheckEdit.StyleController = Me.DataLayoutControl1
        Me.FailOnWrongLengthCheckEdit.TabIndex = 21
        '
        'SErrorTextEdit
        '
        Me.SErrorTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "SError", True))
        Me.SErrorTextEdit.Location = New System.Drawing.Point(128, 324)
        Me.SErrorTextEdit.Name = "SErrorTextEdit"
        Me.SErrorTextEdit.Size = New System.Drawing.Size(394, 20)
        Me.SErrorTextEdit.StyleController = Me.DataLayoutControl1
        Me.SErrorTextEdit.TabIndex = 23
        '
        'NMConnectionParentLookUpEdit
        '
        Me.NMConnectionParentLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "Connection_Parent", True))
        Me.NMConnectionParentLookUpEdit.Location = New System.Drawing.Point(128, 396)
        Me.NMConnectionParentLookUpEdit.Name = "NMConnectionParentLookUpEdit"
        Me.NMConnectionParentLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.NMConnectionParentLookUpEdit.Size = New System.Drawing.Size(394, 20)
        Me.NMConnectionParentLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.NMConnectionParentLookUpEdit.TabIndex = 24
        '
        'SeperationStringTextEdit
        '
        Me.SeperationStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "SeperationString", True))
        Me.SeperationStringTextEdit.Location = New System.Drawing.Point(128, 348)
        Me.SeperationStringTextEdit.Name = "SeperationStringTextEdit"
        Me.SeperationStringTextEdit.Size = New System.Drawing.Size(137, 20)
        Me.SeperationStringTextEdit.StyleController = Me.DataLayoutControl1
        Me.SeperationStringTextEdit.TabIndex = 25
        '
        'SeperationStringCharsTextEdit
        '
        Me.SeperationStringCharsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "SeperationStringChars", True))
        Me.SeperationStringCharsTextEdit.Location = New System.Drawing.Point(269, 348)
        Me.SeperationStringCharsTextEdit.Name = "SeperationStringCharsTextEdit"
        Me.SeperationStringCharsTextEdit.Properties.ReadOnly = True
        Me.SeperationStringCharsTextEdit.Size = New System.Drawing.Size(253, 20)
        Me.SeperationStringCharsTextEdit.StyleController = Me.DataLayoutControl1
        Me.SeperationStringCharsTextEdit.TabIndex = 37
        '
        'MultiMessageCheckEdit
        '
        Me.MultiMessageCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "MultiMessage", True))
        Me.MultiMessageCheckEdit.Location = New System.Drawing.Point(128, 204)
        Me.MultiMessageCheckEdit.Name = "MultiMessageCheckEdit"
        Me.MultiMessageCheckEdit.Properties.Caption = ""
        Me.MultiMessageCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.MultiMessageCheckEdit.Size = New System.Drawing.Size(394, 20)
        Me.MultiMessageCheckEdit.StyleController = Me.DataLayoutControl1
        Me.MultiMessageCheckEdit.TabIndex = 38
        '
        'PartNameStringLookUpEdit
        '
        Me.PartNameStringLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MapItemBindingSource, "PartNameString", True))
        Me.PartNameStringLookUpEdit.Location = New System.Drawing.Point(128, 372)
        Me.PartNameStringLookUpEdit.Name = "PartNameStringLookUpEdit"
        Me.PartNameStringLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PartNameStringLookUpEdit.Properties.NullText = ""
        Me.PartNameStringLookUpEdit.Size = New System.Drawing.Size(394, 20)
        Me.PartNameStringLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.PartNameStringLookUpEdit.TabIndex = 39
        '
        'ItemForGetBytes
        '
        Me.ItemForGetBytes.Control = Me.GetBytesTextEdit
        Me.ItemForGetBytes.CustomizationFormText = "Bytes"
        Me.ItemForGetBytes.Location = New System.Drawing.Point(0, 286)
        Me.ItemForGetBytes.Name = "ItemForGetBytes"
        Me.ItemForGetBytes.Size = New System.Drawing.Size(481, 24)
        Me.ItemForGetBytes.Text = "Bytes"
        Me.ItemForGetBytes.TextSize = New System.Drawing.Size(104, 13)
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(534, 663)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.CustomizationFormText = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForDelimiter, Me.ItemForDelimitedFixed, Me.ItemForExpectedlength, Me.ItemForMessageStart, Me.ItemForTrimStartChar, Me.ItemForTrimEndChar, Me.ItemForOrientation, Me.ItemForGeneralPartName, Me.ItemForMessageLen, Me.ItemForReadToEnd, Me.ItemForMessageString, Me.ItemForFailOnWrongLength, Me.ItemForSError, Me.ItemForNMConnectionParent, Me.ItemForMultiMessage, Me.ItemForSeperationString, Me.ItemForSeperationStringChars, Me.ItemForPartNameString})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(514, 643)
        '
        'ItemForDelimiter
        '
        Me.ItemForDelimiter.Control = Me.DelimiterLookupEdit
        Me.ItemForDelimiter.CustomizationFormText = "Delimiter"
        Me.ItemForDelimiter.Location = New System.Drawing.Point(0, 24)
        Me.ItemForDelimiter.Name = "ItemForDelimiter"
        Me.ItemForDelimiter.Size = New System.Drawing.Size(514, 24)
        Me.ItemForDelimiter.Text = "Delimiter"
        Me.ItemForDelimiter.TextSize = New System.Drawing.Size(104, 13)
        '
        'ItemForDelimitedFixed
        '
        Me.ItemForDelimitedFixed.Control = Me.DelimitedFixedLookUpEdit
        Me.ItemForDelimitedFixed.CustomizationFormText = "Delimited Fixed"
        Me.ItemForDelimitedFixed.Location = New System.Drawing.Point(0, 48)
        Me.ItemForDelimitedFixed.Name = "ItemForDelimitedFixed"
        Me.ItemForDelimitedFixed.Size = New System.Drawing.Size(514, 24)
        Me.ItemForDelimitedFixed.Text = "Delimited Fixed"
        Me.ItemForDelimitedFixed.TextSize = New System.Drawing.Size(104, 13)
        '
        'ItemForExpectedlength
        '
        Me.ItemForExpectedlength.Control = Me.ExpectedlengthSpinEdit
        Me.ItemForExpectedlength.CustomizationFormText = "Expectedlength"
        Me.ItemForExpectedlength.Location = New System.Drawing.Point(0, 96)
        Me.ItemForExpectedlength.Name = "ItemForExpectedlength"
        Me.ItemForExpectedlength.Size = New System.Drawing.Size(514, 24)
        Me.ItemForExpectedlength.Text = "Expectedlength"
        Me.ItemForExpectedlength.TextSize = New System.Drawing.Size(104, 13)
        '
        'ItemForMessageStart
        '
        Me.ItemForMessageStart.Control = Me.MessageStartSpinEdit
        Me.ItemForMessageStart.CustomizationFormText = "Message Start"
        Me.ItemForMessageStart.Location = New System.Drawing.Point(0, 120)
        Me.ItemForMessageStart.Name = "ItemForMessageStart"
        Me.ItemForMessageStart.Size = New System.Drawing.Size(514, 24)
        Me.ItemForMessageStart.Text = "Message Start"
        Me.ItemForMessageStart.TextSize = New System.Drawing.Size(104, 13)
        '
        'ItemForTrimStartChar
        '
        Me.ItemForTrimStartChar.Control = Me.TrimStartCharLookUpEdit
        Me.ItemForTrimStartChar.CustomizationFormText = "Trim Start Char"
        Me.ItemForTrimStartChar.Location = New System.Drawing.Point(0, 216)
        Me.ItemForTrimStartChar.Name = "ItemForTrimStartChar"
        Me.ItemForTrimStartChar.Size = New System.Drawing.Size(514, 24)
        Me.ItemForTrimStartChar.Text = "Trim Start Char"
        Me.ItemForTrimStartChar.TextSize = New System.Drawing.Size(104, 13)
        '
        'ItemForTrimEndChar
        '
        Me.ItemForTrimEndChar.Control = Me.TrimEndCharLookUpEdit
        Me.ItemForTrimEndChar.CustomizationFormText = "Trim End Char"
        Me.ItemForTrimEndChar.Location = New System.Drawing.Point(0, 240)
        Me.ItemForTrimEndChar.Name = "ItemForTrimEndChar"
        Me.ItemForTrimEndChar.Size = New System.Drawing.Size(514, 24)
        Me.ItemForTrimEndChar.Text = "Trim End Char"
        Me.ItemForTrimEndChar.TextSize = New System.Drawing.Size(104, 13)
        '
        'ItemForOrientation
        '
        Me.ItemForOrientation.Control = Me.OrientationLookUpEdit
        Me.ItemForOrientation.CustomizationFormText = "Orientation"
        Me.ItemForOrientation.Location = New System.Drawing.Point(0, 264)
        Me.ItemForOrientation.Name = "ItemForOrientation"
        Me.ItemForOrientation.Size = New System.Drawing.Size(514, 24)
        Me.ItemForOrientation.Text = "Orientation"
        Me.ItemForOrientation.TextSize = New System.Drawing.Size(104, 13)
        '
        'ItemForGeneralPartName
        '
        Me.ItemForGeneralPartName.Control = Me.GeneralPartNameTextEdit
        Me.ItemForGeneralPartName.CustomizationFormText = "General Part Name"
        Me.ItemForGeneralPartName.Location = New System.Drawing.Point(0, 0)
        Me.ItemForGeneralPartName.Name = "ItemForGeneralPartName"
        Me.ItemForGeneralPartName.Size = New System.Drawing.Size(514, 24)
        Me.ItemForGeneralPartName.Text = "General Part Name"
        Me.ItemForGeneralPartName.TextSize = New System.Drawing.Size(104, 13)
        '
        'ItemForMessageLen
        '
        Me.ItemForMessageLen.Control = Me.MessageLenSpinEdit
        Me.ItemForMessageLen.CustomizationFormText = "Message Len"
        Me.ItemForMessageLen.Location = New System.Drawing.Point(0, 168)
        Me.ItemForMessageLen.Name = "ItemForMessageLen"
        Me.ItemForMessageLen.Size = New System.Drawing.Size(514, 24)
        Me.ItemForMessageLen.Text = "Message Len"
        Me.ItemForMessageLen.TextSize = New System.Drawing.Size(104, 13)
        '
        'ItemForReadToEnd
        '
        Me.ItemForReadToEnd.Control = Me.ReadToEndCheckEdit
        Me.ItemForReadToEnd.CustomizationFormText = "Read To End"
        Me.ItemForReadToEnd.Location = New System.Drawing.Point(0, 144)
        Me.ItemForReadToEnd.Name = "ItemForReadToEnd"
        Me.ItemForReadToEnd.Size = New System.Drawing.Size(514, 24)
        Me.ItemForReadToEnd.Text = "Read To End"
        Me.ItemForReadToEnd.TextSize = New System.Drawing.Size(104, 13)
        '
        'ItemForMessageString
        '
        Me.ItemForMessageString.Control = Me.MessageStringTextEdit
        Me.ItemForMessageString.CustomizationFormText = "Message String"
        Me.ItemForMessageString.Location = New System.Drawing.Point(0, 288)
        Me.ItemForMessageString.Name = "ItemForMessageString"
        Me.ItemForMessageString.Size = New System.Drawing.Size(514, 24)
        Me.ItemForMessageString.Text = "Message String"
        Me.ItemForMessageString.TextSize = New System.Drawing.Size(104, 13)
        '
        'ItemForFailOnWrongLength
        '
        Me.ItemForFailOnWrongLength.Control = Me.FailOnWrongLengthCheckEdit
        Me.ItemForFailOnWrongLength.CustomizationFormText = "Fail On Wrong Length"
        Me.ItemForFailOnWrongLength.Location = New System.Drawing.Point(0, 72)
        Me.ItemForFailOnWrongLength.Name = "ItemForFailOnWrongLength"
        Me.ItemForFailOnWrongLength.Size = New System.Drawing.Size(514, 24)
        Me.ItemForFailOnWrongLength.Text = "Fail On Wrong Length"
        Me.ItemForFailOnWrongLength.TextSize = New System.Drawing.Size(104, 13)
        '
        'ItemForSError
        '
        Me.ItemForSError.Control = Me.SErrorTextEdit
        Me.ItemForSError.CustomizationFormText = "Error"
        Me.ItemForSError.Location = New System.Drawing.Point(0, 312)
        Me.ItemForSError.Name = "ItemForSError"
        Me.ItemForSError.Size = New System.Drawing.Size(514, 24)
        Me.ItemForSError.Text = "Error"
        Me.ItemForSError.TextSize = New System.Drawing.Size(104, 13)
        '
        'ItemForNMConnectionParent
        '
        Me.ItemForNMConnectionParent.Control = Me.NMConnectionParentLookUpEdit
        Me.ItemForNMConnectionParent.CustomizationFormText = "Connection"
        Me.ItemForNMConnectionParent.Location = New System.Drawing.Point(0, 384)
        Me.ItemForNMConnectionParent.Name = "ItemForNMConnectionParent"
        Me.ItemForNMConnectionParent.Size = New System.Drawing.Size(514, 259)
        Me.ItemForNMConnectionParent.Text = "Connection"
        Me.ItemForNMConnectionParent.TextSize = New System.Drawing.Size(104, 13)
        Me.ItemForNMConnectionParent.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'ItemForMultiMessage
        '
        Me.ItemForMultiMessage.Control = Me.MultiMessageCheckEdit
        Me.ItemForMultiMessage.Location = New System.Drawing.Point(0, 192)
        Me.ItemForMultiMessage.Name = "ItemForMultiMessage"
        Me.ItemForMultiMessage.Size = New System.Drawing.Size(514, 24)
        Me.ItemForMultiMessage.Text = "Create MultiMessage"
        Me.ItemForMultiMessage.TextSize = New System.Drawing.Size(104, 13)
        '
        'ItemForSeperationString
        '
        Me.ItemForSeperationString.Control = Me.SeperationStringTextEdit
        Me.ItemForSeperationString.CustomizationFormText = "Seperation String"
        Me.ItemForSeperationString.Location = New System.Drawing.Point(0, 336)
        Me.ItemForSeperationString.Name = "ItemForSeperationString"
        Me.ItemForSeperationString.Size = New System.Drawing.Size(257, 24)
        Me.ItemForSeperationString.Text = "Seperation String"
        Me.ItemForSeperationString.TextSize = New System.Drawing.Size(104, 13)
        '
        'ItemForSeperationStringChars
        '
        Me.ItemForSeperationStringChars.Control = Me.SeperationStringCharsTextEdit
        Me.ItemForSeperationStringChars.CustomizationFormText = " "
        Me.ItemForSeperationStringChars.Location = New System.Drawing.Point(257, 336)
        Me.ItemForSeperationStringChars.Name = "ItemForSeperationStringChars"
        Me.ItemForSeperationStringChars.Size = New System.Drawing.Size(257, 24)
        Me.ItemForSeperationStringChars.Text = " "
        Me.ItemForSeperationStringChars.TextVisible = False
        '
        'ItemForPartNameString
        '
        Me.ItemForPartNameString.Control = Me.PartNameStringLookUpEdit
        Me.ItemForPartNameString.Location = New System.Drawing.Point(0, 360)
        Me.ItemForPartNameString.Name = "ItemForPartNameString"
        Me.ItemForPartNameString.Size = New System.Drawing.Size(514, 24)
        Me.ItemForPartNameString.Text = "Message Part"
        Me.ItemForPartNameString.TextSize = New System.Drawing.Size(104, 13)
        '
        'MapItemBindingSource
        '
        Me.MapItemBindingSource.DataSource = GetType(MsgDecoding.MapItemHolder)
        '
        'DbMappControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.tvMapp)
        Me.Name = "DbMappControl"
        Me.Size = New System.Drawing.Size(764, 663)
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.DelimitedFixedLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExpectedlengthSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeneralPartNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MessageLenSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MessageStartSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrimStartCharLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrimEndCharLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrientationLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DelimiterLookupEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReadToEndCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MessageStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GetBytesTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FailOnWrongLengthCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SErrorTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NMConnectionParentLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SeperationStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SeperationStringCharsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MultiMessageCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PartNameStringLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForGetBytes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDelimiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDelimitedFixed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForExpectedlength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMessageStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTrimStartChar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTrimEndChar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForOrientation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForGeneralPartName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMessageLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForReadToEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMessageString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFailOnWrongLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForNMConnectionParent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMultiMessage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSeperationString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSeperationStringChars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForPartNameString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MapItemBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


    Friend WithEvents tvMapp As TreeView
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents DelimitedFixedLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ExpectedlengthSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents GeneralPartNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MessageLenSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents MessageStartSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents TrimStartCharLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents TrimEndCharLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents OrientationLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents DelimiterLookupEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ReadToEndCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents MessageStringTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GetBytesTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents FailOnWrongLengthCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents SErrorTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemForDelimiter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForDelimitedFixed As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForExpectedlength As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMessageStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForTrimStartChar As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForTrimEndChar As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForOrientation As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForGeneralPartName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMessageLen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForReadToEnd As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMessageString As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForGetBytes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForFailOnWrongLength As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForSError As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MapItemBindingSource As BindingSource
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SeperationStringTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents SeperationStringCharsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForSeperationStringChars As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents tsmAddItem As ToolStripMenuItem
    Friend WithEvents tsmDelete As ToolStripMenuItem
    Friend WithEvents MultiMessageCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForMultiMessage As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BreakdownMessageByItemToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NMConnectionParentLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ItemForNMConnectionParent As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PartNameStringLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ItemForPartNameString As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForSeperationString As DevExpress.XtraLayout.LayoutControlItem
End Class
