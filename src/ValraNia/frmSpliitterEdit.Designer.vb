<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpliitterEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSpliitterEdit))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.barGetAsciiVals = New DevExpress.XtraBars.BarButtonItem()
        Me.barSplit = New DevExpress.XtraBars.BarButtonItem()
        Me.BarClear = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.SplitNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.SplitterBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SplitterTypeLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.StartCharsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.EndCharsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MinLengthTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.StartingCharacterByteTextEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.EndCharacterByteTextEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForSplitName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSplitterType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForStartChars = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForEndChars = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMinLength = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForStartingCharacterByte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForEndCharacterByte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtSplitSource = New System.Windows.Forms.TextBox()
        Me.txtAscii = New System.Windows.Forms.TextBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.SplitNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StartCharsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EndCharsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinLengthTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StartingCharacterByteTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EndCharacterByteTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSplitName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSplitterType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForStartChars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForEndChars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMinLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForStartingCharacterByte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForEndCharacterByte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarAdd, Me.barDelete, Me.BarExit, Me.barEdit, Me.barSplit, Me.barGetAsciiVals, Me.BarClear})
        Me.BarManager1.MaxItemId = 7
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barEdit, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barGetAsciiVals, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSplit, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarClear, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu)})
        Me.Bar1.Text = "Tools"
        '
        'barEdit
        '
        Me.barEdit.Caption = "Save"
        Me.barEdit.CausesValidation = True
        Me.barEdit.Id = 3
        Me.barEdit.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Save
        Me.barEdit.Name = "barEdit"
        '
        'barGetAsciiVals
        '
        Me.barGetAsciiVals.Caption = "Get Ascii Values"
        Me.barGetAsciiVals.Id = 5
        Me.barGetAsciiVals.ImageOptions.Image = Global.ValraNia.My.Resources.Resources.Font_Decrease
        Me.barGetAsciiVals.Name = "barGetAsciiVals"
        '
        'barSplit
        '
        Me.barSplit.Caption = "Split  Text"
        Me.barSplit.Id = 4
        Me.barSplit.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Pencil_Colored
        Me.barSplit.Name = "barSplit"
        '
        'BarClear
        '
        Me.BarClear.Caption = "Clear Split"
        Me.BarClear.Id = 6
        Me.BarClear.ImageOptions.Image = Global.ValraNia.My.Resources.Resources.Clear
        Me.BarClear.Name = "BarClear"
        '
        'BarExit
        '
        Me.BarExit.Caption = "Exit"
        Me.BarExit.Id = 2
        Me.BarExit.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Exit
        Me.BarExit.Name = "BarExit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1410, 47)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 564)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1410, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 47)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 517)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1410, 47)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 517)
        '
        'BarAdd
        '
        Me.BarAdd.Caption = "AddLinkEgm Notification"
        Me.BarAdd.Id = 0
        Me.BarAdd.ImageOptions.Image = Global.ValraNia.My.Resources.Resources.Plus
        Me.BarAdd.Name = "BarAdd"
        '
        'barDelete
        '
        Me.barDelete.Caption = "Delete Notification"
        Me.barDelete.Id = 1
        Me.barDelete.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Delete_Red
        Me.barDelete.Name = "barDelete"
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.SplitNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.SplitterTypeLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.StartCharsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.EndCharsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MinLengthTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.StartingCharacterByteTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.EndCharacterByteTextEdit)
        Me.DataLayoutControl1.DataSource = Me.SplitterBindingSource
        Me.DataLayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataLayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(319, 329)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'SplitNameTextEdit
        '
        Me.SplitNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.SplitterBindingSource, "SplitName", True))
        Me.SplitNameTextEdit.Location = New System.Drawing.Point(137, 20)
        Me.SplitNameTextEdit.MenuManager = Me.BarManager1
        Me.SplitNameTextEdit.Name = "SplitNameTextEdit"
        Me.SplitNameTextEdit.Size = New System.Drawing.Size(162, 20)
        Me.SplitNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.SplitNameTextEdit.TabIndex = 4
        '
        'SplitterBindingSource
        '
        Me.SplitterBindingSource.DataSource = GetType(DAL.OBJ.Splitter)
        '
        'SplitterTypeLookUpEdit
        '
        Me.SplitterTypeLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.SplitterBindingSource, "SplitterType", True))
        Me.SplitterTypeLookUpEdit.Location = New System.Drawing.Point(137, 60)
        Me.SplitterTypeLookUpEdit.MenuManager = Me.BarManager1
        Me.SplitterTypeLookUpEdit.Name = "SplitterTypeLookUpEdit"
        Me.SplitterTypeLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.SplitterTypeLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.SplitterTypeLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SplitterTypeLookUpEdit.Properties.NullText = ""
        Me.SplitterTypeLookUpEdit.Properties.PopupSizeable = False
        Me.SplitterTypeLookUpEdit.Size = New System.Drawing.Size(162, 20)
        Me.SplitterTypeLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.SplitterTypeLookUpEdit.TabIndex = 5
        '
        'StartCharsTextEdit
        '
        Me.StartCharsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.SplitterBindingSource, "StartChars", True))
        Me.StartCharsTextEdit.Location = New System.Drawing.Point(137, 100)
        Me.StartCharsTextEdit.MenuManager = Me.BarManager1
        Me.StartCharsTextEdit.Name = "StartCharsTextEdit"
        Me.StartCharsTextEdit.Size = New System.Drawing.Size(162, 20)
        Me.StartCharsTextEdit.StyleController = Me.DataLayoutControl1
        Me.StartCharsTextEdit.TabIndex = 6
        '
        'EndCharsTextEdit
        '
        Me.EndCharsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.SplitterBindingSource, "EndChars", True))
        Me.EndCharsTextEdit.Location = New System.Drawing.Point(137, 140)
        Me.EndCharsTextEdit.MenuManager = Me.BarManager1
        Me.EndCharsTextEdit.Name = "EndCharsTextEdit"
        Me.EndCharsTextEdit.Size = New System.Drawing.Size(162, 20)
        Me.EndCharsTextEdit.StyleController = Me.DataLayoutControl1
        Me.EndCharsTextEdit.TabIndex = 7
        '
        'MinLengthTextEdit
        '
        Me.MinLengthTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.SplitterBindingSource, "MinLength", True))
        Me.MinLengthTextEdit.Location = New System.Drawing.Point(137, 180)
        Me.MinLengthTextEdit.MenuManager = Me.BarManager1
        Me.MinLengthTextEdit.Name = "MinLengthTextEdit"
        Me.MinLengthTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MinLengthTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MinLengthTextEdit.Properties.Mask.EditMask = "N0"
        Me.MinLengthTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MinLengthTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MinLengthTextEdit.Size = New System.Drawing.Size(162, 20)
        Me.MinLengthTextEdit.StyleController = Me.DataLayoutControl1
        Me.MinLengthTextEdit.TabIndex = 8
        '
        'StartingCharacterByteTextEdit
        '
        Me.StartingCharacterByteTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.SplitterBindingSource, "StartingCharacterByte", True))
        Me.StartingCharacterByteTextEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.StartingCharacterByteTextEdit.Location = New System.Drawing.Point(137, 220)
        Me.StartingCharacterByteTextEdit.MenuManager = Me.BarManager1
        Me.StartingCharacterByteTextEdit.Name = "StartingCharacterByteTextEdit"
        Me.StartingCharacterByteTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.StartingCharacterByteTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.StartingCharacterByteTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.StartingCharacterByteTextEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.StartingCharacterByteTextEdit.Properties.Mask.EditMask = "N0"
        Me.StartingCharacterByteTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.StartingCharacterByteTextEdit.Properties.MaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.StartingCharacterByteTextEdit.Size = New System.Drawing.Size(162, 20)
        Me.StartingCharacterByteTextEdit.StyleController = Me.DataLayoutControl1
        Me.StartingCharacterByteTextEdit.TabIndex = 9
        '
        'EndCharacterByteTextEdit
        '
        Me.EndCharacterByteTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.SplitterBindingSource, "EndCharacterByte", True))
        Me.EndCharacterByteTextEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.EndCharacterByteTextEdit.Location = New System.Drawing.Point(137, 260)
        Me.EndCharacterByteTextEdit.MenuManager = Me.BarManager1
        Me.EndCharacterByteTextEdit.Name = "EndCharacterByteTextEdit"
        Me.EndCharacterByteTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.EndCharacterByteTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.EndCharacterByteTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.EndCharacterByteTextEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.EndCharacterByteTextEdit.Properties.Mask.EditMask = "N0"
        Me.EndCharacterByteTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.EndCharacterByteTextEdit.Properties.MaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.EndCharacterByteTextEdit.Size = New System.Drawing.Size(162, 20)
        Me.EndCharacterByteTextEdit.StyleController = Me.DataLayoutControl1
        Me.EndCharacterByteTextEdit.TabIndex = 10
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(319, 329)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForSplitName, Me.ItemForSplitterType, Me.ItemForStartChars, Me.ItemForEndChars, Me.ItemForMinLength, Me.ItemForStartingCharacterByte, Me.ItemForEndCharacterByte})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(299, 309)
        '
        'ItemForSplitName
        '
        Me.ItemForSplitName.Control = Me.SplitNameTextEdit
        Me.ItemForSplitName.Location = New System.Drawing.Point(0, 0)
        Me.ItemForSplitName.Name = "ItemForSplitName"
        Me.ItemForSplitName.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForSplitName.Size = New System.Drawing.Size(299, 40)
        Me.ItemForSplitName.Text = "Split Name"
        Me.ItemForSplitName.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForSplitterType
        '
        Me.ItemForSplitterType.Control = Me.SplitterTypeLookUpEdit
        Me.ItemForSplitterType.Location = New System.Drawing.Point(0, 40)
        Me.ItemForSplitterType.Name = "ItemForSplitterType"
        Me.ItemForSplitterType.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForSplitterType.Size = New System.Drawing.Size(299, 40)
        Me.ItemForSplitterType.Text = "Splitter Type"
        Me.ItemForSplitterType.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForStartChars
        '
        Me.ItemForStartChars.Control = Me.StartCharsTextEdit
        Me.ItemForStartChars.Location = New System.Drawing.Point(0, 80)
        Me.ItemForStartChars.Name = "ItemForStartChars"
        Me.ItemForStartChars.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForStartChars.Size = New System.Drawing.Size(299, 40)
        Me.ItemForStartChars.Text = "Start Chars"
        Me.ItemForStartChars.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForEndChars
        '
        Me.ItemForEndChars.Control = Me.EndCharsTextEdit
        Me.ItemForEndChars.Location = New System.Drawing.Point(0, 120)
        Me.ItemForEndChars.Name = "ItemForEndChars"
        Me.ItemForEndChars.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForEndChars.Size = New System.Drawing.Size(299, 40)
        Me.ItemForEndChars.Text = "End Chars"
        Me.ItemForEndChars.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForMinLength
        '
        Me.ItemForMinLength.Control = Me.MinLengthTextEdit
        Me.ItemForMinLength.Location = New System.Drawing.Point(0, 160)
        Me.ItemForMinLength.Name = "ItemForMinLength"
        Me.ItemForMinLength.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForMinLength.Size = New System.Drawing.Size(299, 40)
        Me.ItemForMinLength.Text = "Minimum Length"
        Me.ItemForMinLength.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForStartingCharacterByte
        '
        Me.ItemForStartingCharacterByte.Control = Me.StartingCharacterByteTextEdit
        Me.ItemForStartingCharacterByte.Location = New System.Drawing.Point(0, 200)
        Me.ItemForStartingCharacterByte.Name = "ItemForStartingCharacterByte"
        Me.ItemForStartingCharacterByte.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForStartingCharacterByte.Size = New System.Drawing.Size(299, 40)
        Me.ItemForStartingCharacterByte.Text = "Starting Character Byte"
        Me.ItemForStartingCharacterByte.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForEndCharacterByte
        '
        Me.ItemForEndCharacterByte.Control = Me.EndCharacterByteTextEdit
        Me.ItemForEndCharacterByte.Location = New System.Drawing.Point(0, 240)
        Me.ItemForEndCharacterByte.Name = "ItemForEndCharacterByte"
        Me.ItemForEndCharacterByte.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForEndCharacterByte.Size = New System.Drawing.Size(299, 69)
        Me.ItemForEndCharacterByte.Text = "End Character Byte"
        Me.ItemForEndCharacterByte.TextSize = New System.Drawing.Size(114, 13)
        '
        'txtSplitSource
        '
        Me.txtSplitSource.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtSplitSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSplitSource.Location = New System.Drawing.Point(0, 376)
        Me.txtSplitSource.Multiline = True
        Me.txtSplitSource.Name = "txtSplitSource"
        Me.txtSplitSource.Size = New System.Drawing.Size(1410, 94)
        Me.txtSplitSource.TabIndex = 9
        Me.txtSplitSource.Text = resources.GetString("txtSplitSource.Text")
        '
        'txtAscii
        '
        Me.txtAscii.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtAscii.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAscii.Location = New System.Drawing.Point(0, 470)
        Me.txtAscii.Multiline = True
        Me.txtAscii.Name = "txtAscii"
        Me.txtAscii.Size = New System.Drawing.Size(1410, 94)
        Me.txtAscii.TabIndex = 10
        '
        'ListBox1
        '
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(0, 0)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(1086, 329)
        Me.ListBox1.TabIndex = 15
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 47)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.DataLayoutControl1)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.ListBox1)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(1410, 329)
        Me.SplitContainerControl1.SplitterPosition = 319
        Me.SplitContainerControl1.TabIndex = 16
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'frmSpliitterEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.ValraNia.My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1410, 564)
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.txtSplitSource)
        Me.Controls.Add(Me.txtAscii)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmSpliitterEdit"
        Me.Text = "Edit Splitter"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.SplitNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StartCharsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EndCharsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinLengthTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StartingCharacterByteTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EndCharacterByteTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSplitName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSplitterType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForStartChars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForEndChars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMinLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForStartingCharacterByte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForEndCharacterByte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents SplitterBindingSource As BindingSource
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents SplitNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents SplitterTypeLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents StartCharsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents EndCharsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MinLengthTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForSplitName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForSplitterType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForStartChars As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForEndChars As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMinLength As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForStartingCharacterByte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForEndCharacterByte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents StartingCharacterByteTextEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents EndCharacterByteTextEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents barSplit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents txtSplitSource As TextBox
    Friend WithEvents txtAscii As TextBox
    Friend WithEvents barGetAsciiVals As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents BarClear As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
End Class
