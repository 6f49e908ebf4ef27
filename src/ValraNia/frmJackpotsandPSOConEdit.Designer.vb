<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJackpotsandPSOConEdit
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
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.barTest = New DevExpress.XtraBars.BarButtonItem()
        Me.barTestUnlinked = New DevExpress.XtraBars.BarButtonItem()
        Me.barTestLinkedContoller = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.AMNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AMConnectionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ListeningPortTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RegularWaitSecsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RemotePortTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RetryConnectwaitSecsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.IPAddressTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TimeoutMSTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RemoteIPsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MessageTypeLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.EnabledCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.LinkTypesCheckedComboBoxEdit = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.MachineTypesCheckedComboBoxEdit = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.MinJackpotTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForAMName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForListeningPort = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRegularWaitSecs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRemotePort = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRetryConnectwaitSecs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForIPAddress = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTimeoutMS = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRemoteIPs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMessageType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForEnabled = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForLinkTypes = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMachineTypes = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMinJackpot = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.AlertTypesCheckedComboBoxEdit = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.ItemForAlertTypes = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.AMNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListeningPortTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RegularWaitSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RemotePortTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RetryConnectwaitSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IPAddressTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeoutMSTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RemoteIPsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MessageTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LinkTypesCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MachineTypesCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinJackpotTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAMName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForListeningPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRegularWaitSecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRemotePort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRetryConnectwaitSecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForIPAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTimeoutMS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRemoteIPs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMessageType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForEnabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForLinkTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMachineTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMinJackpot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AlertTypesCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAlertTypes, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarAdd, Me.barDelete, Me.BarExit, Me.barEdit, Me.barTest, Me.barTestUnlinked, Me.barTestLinkedContoller})
        Me.BarManager1.MaxItemId = 7
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barEdit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barTest, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barTestUnlinked, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barTestLinkedContoller, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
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
        'barTest
        '
        Me.barTest.Caption = "Test Linked EGM"
        Me.barTest.Id = 4
        Me.barTest.ImageOptions.Image = Global.ValraNia.My.Resources.Resources.Validation
        Me.barTest.Name = "barTest"
        '
        'barTestUnlinked
        '
        Me.barTestUnlinked.Caption = "Test unlinked EGM"
        Me.barTestUnlinked.Id = 5
        Me.barTestUnlinked.ImageOptions.Image = Global.ValraNia.My.Resources.Resources.Certificate
        Me.barTestUnlinked.Name = "barTestUnlinked"
        '
        'barTestLinkedContoller
        '
        Me.barTestLinkedContoller.Caption = "Test LinkedController"
        Me.barTestLinkedContoller.Id = 6
        Me.barTestLinkedContoller.ImageOptions.Image = Global.ValraNia.My.Resources.Resources.Link
        Me.barTestLinkedContoller.Name = "barTestLinkedContoller"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(846, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 798)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(846, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 758)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(846, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 758)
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
        Me.DataLayoutControl1.Controls.Add(Me.AMNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ListeningPortTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RegularWaitSecsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RemotePortTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RetryConnectwaitSecsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.IPAddressTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.TimeoutMSTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RemoteIPsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MessageTypeLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.EnabledCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.LinkTypesCheckedComboBoxEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MachineTypesCheckedComboBoxEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MinJackpotTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AlertTypesCheckedComboBoxEdit)
        Me.DataLayoutControl1.DataSource = Me.AMConnectionBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(50, 56)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(643, 582)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'AMNameTextEdit
        '
        Me.AMNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "AMName", True))
        Me.AMNameTextEdit.Location = New System.Drawing.Point(135, 15)
        Me.AMNameTextEdit.MenuManager = Me.BarManager1
        Me.AMNameTextEdit.Name = "AMNameTextEdit"
        Me.AMNameTextEdit.Size = New System.Drawing.Size(493, 20)
        Me.AMNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.AMNameTextEdit.TabIndex = 6
        '
        'AMConnectionBindingSource
        '
        Me.AMConnectionBindingSource.DataSource = GetType(DAL.OBJ.AMConnection)
        '
        'ListeningPortTextEdit
        '
        Me.ListeningPortTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "ListeningPort", True))
        Me.ListeningPortTextEdit.Location = New System.Drawing.Point(135, 105)
        Me.ListeningPortTextEdit.MenuManager = Me.BarManager1
        Me.ListeningPortTextEdit.Name = "ListeningPortTextEdit"
        Me.ListeningPortTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.ListeningPortTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ListeningPortTextEdit.Properties.Mask.EditMask = "N0"
        Me.ListeningPortTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.ListeningPortTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.ListeningPortTextEdit.Size = New System.Drawing.Size(493, 20)
        Me.ListeningPortTextEdit.StyleController = Me.DataLayoutControl1
        Me.ListeningPortTextEdit.TabIndex = 8
        '
        'RegularWaitSecsTextEdit
        '
        Me.RegularWaitSecsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "RegularWaitSecs", True))
        Me.RegularWaitSecsTextEdit.Location = New System.Drawing.Point(135, 145)
        Me.RegularWaitSecsTextEdit.MenuManager = Me.BarManager1
        Me.RegularWaitSecsTextEdit.Name = "RegularWaitSecsTextEdit"
        Me.RegularWaitSecsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.RegularWaitSecsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RegularWaitSecsTextEdit.Properties.Mask.EditMask = "N0"
        Me.RegularWaitSecsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.RegularWaitSecsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.RegularWaitSecsTextEdit.Size = New System.Drawing.Size(493, 20)
        Me.RegularWaitSecsTextEdit.StyleController = Me.DataLayoutControl1
        Me.RegularWaitSecsTextEdit.TabIndex = 9
        '
        'RemotePortTextEdit
        '
        Me.RemotePortTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "RemotePort", True))
        Me.RemotePortTextEdit.Location = New System.Drawing.Point(135, 185)
        Me.RemotePortTextEdit.MenuManager = Me.BarManager1
        Me.RemotePortTextEdit.Name = "RemotePortTextEdit"
        Me.RemotePortTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.RemotePortTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RemotePortTextEdit.Properties.Mask.EditMask = "N0"
        Me.RemotePortTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.RemotePortTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.RemotePortTextEdit.Size = New System.Drawing.Size(493, 20)
        Me.RemotePortTextEdit.StyleController = Me.DataLayoutControl1
        Me.RemotePortTextEdit.TabIndex = 10
        '
        'RetryConnectwaitSecsTextEdit
        '
        Me.RetryConnectwaitSecsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "RetryConnectwaitSecs", True))
        Me.RetryConnectwaitSecsTextEdit.Location = New System.Drawing.Point(135, 225)
        Me.RetryConnectwaitSecsTextEdit.MenuManager = Me.BarManager1
        Me.RetryConnectwaitSecsTextEdit.Name = "RetryConnectwaitSecsTextEdit"
        Me.RetryConnectwaitSecsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.RetryConnectwaitSecsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RetryConnectwaitSecsTextEdit.Properties.Mask.EditMask = "N0"
        Me.RetryConnectwaitSecsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.RetryConnectwaitSecsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.RetryConnectwaitSecsTextEdit.Size = New System.Drawing.Size(493, 20)
        Me.RetryConnectwaitSecsTextEdit.StyleController = Me.DataLayoutControl1
        Me.RetryConnectwaitSecsTextEdit.TabIndex = 11
        '
        'IPAddressTextEdit
        '
        Me.IPAddressTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "IPAddress", True))
        Me.IPAddressTextEdit.Location = New System.Drawing.Point(135, 265)
        Me.IPAddressTextEdit.MenuManager = Me.BarManager1
        Me.IPAddressTextEdit.Name = "IPAddressTextEdit"
        Me.IPAddressTextEdit.Size = New System.Drawing.Size(493, 20)
        Me.IPAddressTextEdit.StyleController = Me.DataLayoutControl1
        Me.IPAddressTextEdit.TabIndex = 12
        '
        'TimeoutMSTextEdit
        '
        Me.TimeoutMSTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "TimeoutMS", True))
        Me.TimeoutMSTextEdit.Location = New System.Drawing.Point(135, 305)
        Me.TimeoutMSTextEdit.MenuManager = Me.BarManager1
        Me.TimeoutMSTextEdit.Name = "TimeoutMSTextEdit"
        Me.TimeoutMSTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TimeoutMSTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TimeoutMSTextEdit.Properties.Mask.EditMask = "N0"
        Me.TimeoutMSTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TimeoutMSTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TimeoutMSTextEdit.Size = New System.Drawing.Size(493, 20)
        Me.TimeoutMSTextEdit.StyleController = Me.DataLayoutControl1
        Me.TimeoutMSTextEdit.TabIndex = 13
        '
        'RemoteIPsTextEdit
        '
        Me.RemoteIPsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "RemoteIPs", True))
        Me.RemoteIPsTextEdit.Location = New System.Drawing.Point(135, 345)
        Me.RemoteIPsTextEdit.MenuManager = Me.BarManager1
        Me.RemoteIPsTextEdit.Name = "RemoteIPsTextEdit"
        Me.RemoteIPsTextEdit.Size = New System.Drawing.Size(493, 20)
        Me.RemoteIPsTextEdit.StyleController = Me.DataLayoutControl1
        Me.RemoteIPsTextEdit.TabIndex = 14
        '
        'MessageTypeLookUpEdit
        '
        Me.MessageTypeLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "MessageType", True))
        Me.MessageTypeLookUpEdit.Location = New System.Drawing.Point(135, 385)
        Me.MessageTypeLookUpEdit.MenuManager = Me.BarManager1
        Me.MessageTypeLookUpEdit.Name = "MessageTypeLookUpEdit"
        Me.MessageTypeLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MessageTypeLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MessageTypeLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MessageTypeLookUpEdit.Properties.NullText = ""
        Me.MessageTypeLookUpEdit.Properties.PopupSizeable = False
        Me.MessageTypeLookUpEdit.Size = New System.Drawing.Size(493, 20)
        Me.MessageTypeLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.MessageTypeLookUpEdit.TabIndex = 15
        '
        'EnabledCheckEdit
        '
        Me.EnabledCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "Enabled", True))
        Me.EnabledCheckEdit.Location = New System.Drawing.Point(135, 425)
        Me.EnabledCheckEdit.MenuManager = Me.BarManager1
        Me.EnabledCheckEdit.Name = "EnabledCheckEdit"
        Me.EnabledCheckEdit.Properties.Caption = ""
        Me.EnabledCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.EnabledCheckEdit.Size = New System.Drawing.Size(493, 20)
        Me.EnabledCheckEdit.StyleController = Me.DataLayoutControl1
        Me.EnabledCheckEdit.TabIndex = 16
        '
        'LinkTypesCheckedComboBoxEdit
        '
        Me.LinkTypesCheckedComboBoxEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "LinkTypes", True))
        Me.LinkTypesCheckedComboBoxEdit.Location = New System.Drawing.Point(135, 465)
        Me.LinkTypesCheckedComboBoxEdit.MenuManager = Me.BarManager1
        Me.LinkTypesCheckedComboBoxEdit.Name = "LinkTypesCheckedComboBoxEdit"
        Me.LinkTypesCheckedComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LinkTypesCheckedComboBoxEdit.Size = New System.Drawing.Size(493, 20)
        Me.LinkTypesCheckedComboBoxEdit.StyleController = Me.DataLayoutControl1
        Me.LinkTypesCheckedComboBoxEdit.TabIndex = 17
        '
        'MachineTypesCheckedComboBoxEdit
        '
        Me.MachineTypesCheckedComboBoxEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "MachineTypes", True))
        Me.MachineTypesCheckedComboBoxEdit.Location = New System.Drawing.Point(135, 505)
        Me.MachineTypesCheckedComboBoxEdit.MenuManager = Me.BarManager1
        Me.MachineTypesCheckedComboBoxEdit.Name = "MachineTypesCheckedComboBoxEdit"
        Me.MachineTypesCheckedComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MachineTypesCheckedComboBoxEdit.Size = New System.Drawing.Size(493, 20)
        Me.MachineTypesCheckedComboBoxEdit.StyleController = Me.DataLayoutControl1
        Me.MachineTypesCheckedComboBoxEdit.TabIndex = 18
        '
        'MinJackpotTextEdit
        '
        Me.MinJackpotTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "MinJackpot", True))
        Me.MinJackpotTextEdit.Location = New System.Drawing.Point(132, 543)
        Me.MinJackpotTextEdit.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.MinJackpotTextEdit.MenuManager = Me.BarManager1
        Me.MinJackpotTextEdit.Name = "MinJackpotTextEdit"
        Me.MinJackpotTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MinJackpotTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MinJackpotTextEdit.Properties.Mask.EditMask = "N0"
        Me.MinJackpotTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MinJackpotTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MinJackpotTextEdit.Size = New System.Drawing.Size(499, 20)
        Me.MinJackpotTextEdit.StyleController = Me.DataLayoutControl1
        Me.MinJackpotTextEdit.TabIndex = 19
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(643, 582)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForAMName, Me.ItemForListeningPort, Me.ItemForRegularWaitSecs, Me.ItemForRemotePort, Me.ItemForRetryConnectwaitSecs, Me.ItemForIPAddress, Me.ItemForTimeoutMS, Me.ItemForRemoteIPs, Me.ItemForMessageType, Me.ItemForEnabled, Me.ItemForLinkTypes, Me.ItemForMachineTypes, Me.ItemForMinJackpot, Me.ItemForAlertTypes})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(633, 572)
        '
        'ItemForAMName
        '
        Me.ItemForAMName.Control = Me.AMNameTextEdit
        Me.ItemForAMName.Location = New System.Drawing.Point(0, 0)
        Me.ItemForAMName.Name = "ItemForAMName"
        Me.ItemForAMName.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForAMName.Size = New System.Drawing.Size(633, 40)
        Me.ItemForAMName.Text = "Connection  Name"
        Me.ItemForAMName.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForListeningPort
        '
        Me.ItemForListeningPort.Control = Me.ListeningPortTextEdit
        Me.ItemForListeningPort.Location = New System.Drawing.Point(0, 90)
        Me.ItemForListeningPort.Name = "ItemForListeningPort"
        Me.ItemForListeningPort.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForListeningPort.Size = New System.Drawing.Size(633, 40)
        Me.ItemForListeningPort.Text = "Listening Port"
        Me.ItemForListeningPort.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForRegularWaitSecs
        '
        Me.ItemForRegularWaitSecs.Control = Me.RegularWaitSecsTextEdit
        Me.ItemForRegularWaitSecs.Location = New System.Drawing.Point(0, 130)
        Me.ItemForRegularWaitSecs.Name = "ItemForRegularWaitSecs"
        Me.ItemForRegularWaitSecs.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForRegularWaitSecs.Size = New System.Drawing.Size(633, 40)
        Me.ItemForRegularWaitSecs.Text = "Regular Wait Secs"
        Me.ItemForRegularWaitSecs.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForRemotePort
        '
        Me.ItemForRemotePort.Control = Me.RemotePortTextEdit
        Me.ItemForRemotePort.Location = New System.Drawing.Point(0, 170)
        Me.ItemForRemotePort.Name = "ItemForRemotePort"
        Me.ItemForRemotePort.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForRemotePort.Size = New System.Drawing.Size(633, 40)
        Me.ItemForRemotePort.Text = "Remote Port"
        Me.ItemForRemotePort.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForRetryConnectwaitSecs
        '
        Me.ItemForRetryConnectwaitSecs.Control = Me.RetryConnectwaitSecsTextEdit
        Me.ItemForRetryConnectwaitSecs.Location = New System.Drawing.Point(0, 210)
        Me.ItemForRetryConnectwaitSecs.Name = "ItemForRetryConnectwaitSecs"
        Me.ItemForRetryConnectwaitSecs.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForRetryConnectwaitSecs.Size = New System.Drawing.Size(633, 40)
        Me.ItemForRetryConnectwaitSecs.Text = "Retry Connectwait Secs"
        Me.ItemForRetryConnectwaitSecs.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForIPAddress
        '
        Me.ItemForIPAddress.Control = Me.IPAddressTextEdit
        Me.ItemForIPAddress.Location = New System.Drawing.Point(0, 250)
        Me.ItemForIPAddress.Name = "ItemForIPAddress"
        Me.ItemForIPAddress.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForIPAddress.Size = New System.Drawing.Size(633, 40)
        Me.ItemForIPAddress.Text = "IP Address"
        Me.ItemForIPAddress.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForTimeoutMS
        '
        Me.ItemForTimeoutMS.Control = Me.TimeoutMSTextEdit
        Me.ItemForTimeoutMS.Location = New System.Drawing.Point(0, 290)
        Me.ItemForTimeoutMS.Name = "ItemForTimeoutMS"
        Me.ItemForTimeoutMS.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForTimeoutMS.Size = New System.Drawing.Size(633, 40)
        Me.ItemForTimeoutMS.Text = "Timeout MS"
        Me.ItemForTimeoutMS.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForRemoteIPs
        '
        Me.ItemForRemoteIPs.Control = Me.RemoteIPsTextEdit
        Me.ItemForRemoteIPs.Location = New System.Drawing.Point(0, 330)
        Me.ItemForRemoteIPs.Name = "ItemForRemoteIPs"
        Me.ItemForRemoteIPs.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForRemoteIPs.Size = New System.Drawing.Size(633, 40)
        Me.ItemForRemoteIPs.Text = "Remote IPs"
        Me.ItemForRemoteIPs.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForMessageType
        '
        Me.ItemForMessageType.Control = Me.MessageTypeLookUpEdit
        Me.ItemForMessageType.Location = New System.Drawing.Point(0, 370)
        Me.ItemForMessageType.Name = "ItemForMessageType"
        Me.ItemForMessageType.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForMessageType.Size = New System.Drawing.Size(633, 40)
        Me.ItemForMessageType.Text = "Message Type"
        Me.ItemForMessageType.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForEnabled
        '
        Me.ItemForEnabled.Control = Me.EnabledCheckEdit
        Me.ItemForEnabled.Location = New System.Drawing.Point(0, 410)
        Me.ItemForEnabled.Name = "ItemForEnabled"
        Me.ItemForEnabled.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForEnabled.Size = New System.Drawing.Size(633, 40)
        Me.ItemForEnabled.Text = "Enabled"
        Me.ItemForEnabled.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForLinkTypes
        '
        Me.ItemForLinkTypes.Control = Me.LinkTypesCheckedComboBoxEdit
        Me.ItemForLinkTypes.Location = New System.Drawing.Point(0, 450)
        Me.ItemForLinkTypes.Name = "ItemForLinkTypes"
        Me.ItemForLinkTypes.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForLinkTypes.Size = New System.Drawing.Size(633, 40)
        Me.ItemForLinkTypes.Text = "Link Types"
        Me.ItemForLinkTypes.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForMachineTypes
        '
        Me.ItemForMachineTypes.Control = Me.MachineTypesCheckedComboBoxEdit
        Me.ItemForMachineTypes.Location = New System.Drawing.Point(0, 490)
        Me.ItemForMachineTypes.Name = "ItemForMachineTypes"
        Me.ItemForMachineTypes.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForMachineTypes.Size = New System.Drawing.Size(633, 40)
        Me.ItemForMachineTypes.Text = "Machine Types"
        Me.ItemForMachineTypes.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForMinJackpot
        '
        Me.ItemForMinJackpot.Control = Me.MinJackpotTextEdit
        Me.ItemForMinJackpot.Location = New System.Drawing.Point(0, 530)
        Me.ItemForMinJackpot.Name = "ItemForMinJackpot"
        Me.ItemForMinJackpot.Padding = New DevExpress.XtraLayout.Utils.Padding(7, 7, 8, 8)
        Me.ItemForMinJackpot.Size = New System.Drawing.Size(633, 42)
        Me.ItemForMinJackpot.Text = "Min Jackpot"
        Me.ItemForMinJackpot.TextSize = New System.Drawing.Size(114, 13)
        '
        'ListBox1
        '
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(0, 651)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(846, 147)
        Me.ListBox1.TabIndex = 9
        '
        'AlertTypesCheckedComboBoxEdit
        '
        Me.AlertTypesCheckedComboBoxEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "AlertTypes", True))
        Me.AlertTypesCheckedComboBoxEdit.Location = New System.Drawing.Point(140, 60)
        Me.AlertTypesCheckedComboBoxEdit.MenuManager = Me.BarManager1
        Me.AlertTypesCheckedComboBoxEdit.Name = "AlertTypesCheckedComboBoxEdit"
        Me.AlertTypesCheckedComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.AlertTypesCheckedComboBoxEdit.Size = New System.Drawing.Size(483, 20)
        Me.AlertTypesCheckedComboBoxEdit.StyleController = Me.DataLayoutControl1
        Me.AlertTypesCheckedComboBoxEdit.TabIndex = 20
        '
        'ItemForAlertTypes
        '
        Me.ItemForAlertTypes.Control = Me.AlertTypesCheckedComboBoxEdit
        Me.ItemForAlertTypes.Location = New System.Drawing.Point(0, 40)
        Me.ItemForAlertTypes.Name = "ItemForAlertTypes"
        Me.ItemForAlertTypes.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForAlertTypes.Size = New System.Drawing.Size(633, 50)
        Me.ItemForAlertTypes.Text = "Output Types"
        Me.ItemForAlertTypes.TextSize = New System.Drawing.Size(114, 13)
        '
        'frmJackpotsandPSOConEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.ValraNia.My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(846, 798)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmJackpotsandPSOConEdit"
        Me.Text = "Edit Connection Settings"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.AMNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListeningPortTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RegularWaitSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RemotePortTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RetryConnectwaitSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IPAddressTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeoutMSTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RemoteIPsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MessageTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EnabledCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LinkTypesCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MachineTypesCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinJackpotTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAMName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForListeningPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRegularWaitSecs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRemotePort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRetryConnectwaitSecs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForIPAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTimeoutMS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRemoteIPs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMessageType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForLinkTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMachineTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMinJackpot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AlertTypesCheckedComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAlertTypes, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents AMConnectionBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents AMNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForAMName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ListeningPortTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RegularWaitSecsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RemotePortTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RetryConnectwaitSecsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents IPAddressTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TimeoutMSTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForListeningPort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForRegularWaitSecs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForRemotePort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForRetryConnectwaitSecs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForIPAddress As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForTimeoutMS As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RemoteIPsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForRemoteIPs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents barTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MessageTypeLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ItemForMessageType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents barTestUnlinked As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barTestLinkedContoller As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents EnabledCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForEnabled As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LinkTypesCheckedComboBoxEdit As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents MachineTypesCheckedComboBoxEdit As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents ItemForLinkTypes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMachineTypes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MinJackpotTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForMinJackpot As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AlertTypesCheckedComboBoxEdit As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents ItemForAlertTypes As DevExpress.XtraLayout.LayoutControlItem
End Class
