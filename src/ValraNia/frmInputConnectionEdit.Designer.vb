<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmInputConnectionEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInputConnectionEdit))
        Me.AMConnectionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barsetDirectory = New DevExpress.XtraBars.BarButtonItem()
        Me.barGetAsciiVals = New DevExpress.XtraBars.BarButtonItem()
        Me.BarClear = New DevExpress.XtraBars.BarButtonItem()
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.AMNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.PassthroughIPTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.DateFormatTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ListeningPortTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RegularWaitSecsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RemotePortTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RetryConnectwaitSecsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.IPAddressTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TimeoutMSTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ReceiveBuffLenTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.Splitter_ParentLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.SocketTypeLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.DefaultNotifyTypeLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForAMName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForPassthroughIP = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForDateFormat = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSplitter_Parent = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForListeningPort = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRegularWaitSecs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRemotePort = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRetryConnectwaitSecs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForIPAddress = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTimeoutMS = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForReceiveBuffLen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSocketType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForDefaultNotifyType = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.AMNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PassthroughIPTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateFormatTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListeningPortTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RegularWaitSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RemotePortTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RetryConnectwaitSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IPAddressTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeoutMSTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReceiveBuffLenTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Splitter_ParentLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SocketTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DefaultNotifyTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAMName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForPassthroughIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDateFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSplitter_Parent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForListeningPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRegularWaitSecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRemotePort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRetryConnectwaitSecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForIPAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTimeoutMS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForReceiveBuffLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSocketType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDefaultNotifyType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AMConnectionBindingSource
        '
        Me.AMConnectionBindingSource.DataSource = GetType(DAL.OBJ.AMConnection)
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarAdd, Me.barDelete, Me.BarExit, Me.barSave, Me.barsetDirectory, Me.barGetAsciiVals, Me.BarClear})
        Me.BarManager1.MaxItemId = 7
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'barSave
        '
        Me.barSave.Caption = "Save"
        Me.barSave.CausesValidation = True
        Me.barSave.Id = 3
        Me.barSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barSave.Name = "barSave"
        '
        'BarExit
        '
        Me.BarExit.Caption = "Exit"
        Me.BarExit.Id = 2
        Me.BarExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.BarExit.Name = "BarExit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(800, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 661)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(800, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 621)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(800, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 621)
        '
        'BarAdd
        '
        Me.BarAdd.Caption = "AddLinkEgm Notification"
        Me.BarAdd.Id = 0
        Me.BarAdd.ImageOptions.Image = My.Resources.Resources.Plus
        Me.BarAdd.Name = "BarAdd"
        '
        'barDelete
        '
        Me.barDelete.Caption = "Delete Notification"
        Me.barDelete.Id = 1
        Me.barDelete.ImageOptions.Image = My.Resources.Resources._32_Delete_Red
        Me.barDelete.Name = "barDelete"
        '
        'barsetDirectory
        '
        Me.barsetDirectory.Caption = "Set ImportDirectory"
        Me.barsetDirectory.Id = 4
        Me.barsetDirectory.ImageOptions.Image = My.Resources.Resources._32_Folder_Open
        Me.barsetDirectory.Name = "barsetDirectory"
        '
        'barGetAsciiVals
        '
        Me.barGetAsciiVals.Caption = "Get Ascii Values"
        Me.barGetAsciiVals.Id = 5
        Me.barGetAsciiVals.ImageOptions.Image = My.Resources.Resources.Font_Decrease
        Me.barGetAsciiVals.Name = "barGetAsciiVals"
        '
        'BarClear
        '
        Me.BarClear.Caption = "Clear Split"
        Me.BarClear.Id = 6
        Me.BarClear.ImageOptions.Image = My.Resources.Resources.Clear
        Me.BarClear.Name = "BarClear"
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.AMNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.PassthroughIPTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.DateFormatTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ListeningPortTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RegularWaitSecsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RemotePortTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RetryConnectwaitSecsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.IPAddressTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.TimeoutMSTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ReceiveBuffLenTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.Splitter_ParentLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.SocketTypeLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.DefaultNotifyTypeLookUpEdit)
        Me.DataLayoutControl1.DataSource = Me.AMConnectionBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(51, 58)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.Root = Me.Root
        Me.DataLayoutControl1.Size = New System.Drawing.Size(660, 549)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'AMNameTextEdit
        '
        Me.AMNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "AMName", True))
        Me.AMNameTextEdit.Location = New System.Drawing.Point(146, 20)
        Me.AMNameTextEdit.MenuManager = Me.BarManager1
        Me.AMNameTextEdit.Name = "AMNameTextEdit"
        Me.AMNameTextEdit.Size = New System.Drawing.Size(494, 20)
        Me.AMNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.AMNameTextEdit.TabIndex = 6
        '
        'PassthroughIPTextEdit
        '
        Me.PassthroughIPTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "PassthroughIP", True))
        Me.PassthroughIPTextEdit.Location = New System.Drawing.Point(146, 60)
        Me.PassthroughIPTextEdit.MenuManager = Me.BarManager1
        Me.PassthroughIPTextEdit.Name = "PassthroughIPTextEdit"
        Me.PassthroughIPTextEdit.Size = New System.Drawing.Size(494, 20)
        Me.PassthroughIPTextEdit.StyleController = Me.DataLayoutControl1
        Me.PassthroughIPTextEdit.TabIndex = 7
        '
        'DateFormatTextEdit
        '
        Me.DateFormatTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "DateFormat", True))
        Me.DateFormatTextEdit.Location = New System.Drawing.Point(146, 100)
        Me.DateFormatTextEdit.MenuManager = Me.BarManager1
        Me.DateFormatTextEdit.Name = "DateFormatTextEdit"
        Me.DateFormatTextEdit.Size = New System.Drawing.Size(494, 20)
        Me.DateFormatTextEdit.StyleController = Me.DataLayoutControl1
        Me.DateFormatTextEdit.TabIndex = 8
        '
        'ListeningPortTextEdit
        '
        Me.ListeningPortTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "ListeningPort", True))
        Me.ListeningPortTextEdit.Location = New System.Drawing.Point(146, 180)
        Me.ListeningPortTextEdit.MenuManager = Me.BarManager1
        Me.ListeningPortTextEdit.Name = "ListeningPortTextEdit"
        Me.ListeningPortTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.ListeningPortTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ListeningPortTextEdit.Properties.Mask.EditMask = "N0"
        Me.ListeningPortTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.ListeningPortTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.ListeningPortTextEdit.Size = New System.Drawing.Size(494, 20)
        Me.ListeningPortTextEdit.StyleController = Me.DataLayoutControl1
        Me.ListeningPortTextEdit.TabIndex = 10
        '
        'RegularWaitSecsTextEdit
        '
        Me.RegularWaitSecsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "RegularWaitSecs", True))
        Me.RegularWaitSecsTextEdit.Location = New System.Drawing.Point(146, 260)
        Me.RegularWaitSecsTextEdit.MenuManager = Me.BarManager1
        Me.RegularWaitSecsTextEdit.Name = "RegularWaitSecsTextEdit"
        Me.RegularWaitSecsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.RegularWaitSecsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RegularWaitSecsTextEdit.Properties.Mask.EditMask = "N0"
        Me.RegularWaitSecsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.RegularWaitSecsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.RegularWaitSecsTextEdit.Size = New System.Drawing.Size(494, 20)
        Me.RegularWaitSecsTextEdit.StyleController = Me.DataLayoutControl1
        Me.RegularWaitSecsTextEdit.TabIndex = 12
        '
        'RemotePortTextEdit
        '
        Me.RemotePortTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "RemotePort", True))
        Me.RemotePortTextEdit.Location = New System.Drawing.Point(146, 300)
        Me.RemotePortTextEdit.MenuManager = Me.BarManager1
        Me.RemotePortTextEdit.Name = "RemotePortTextEdit"
        Me.RemotePortTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.RemotePortTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RemotePortTextEdit.Properties.Mask.EditMask = "N0"
        Me.RemotePortTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.RemotePortTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.RemotePortTextEdit.Size = New System.Drawing.Size(494, 20)
        Me.RemotePortTextEdit.StyleController = Me.DataLayoutControl1
        Me.RemotePortTextEdit.TabIndex = 13
        '
        'RetryConnectwaitSecsTextEdit
        '
        Me.RetryConnectwaitSecsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "RetryConnectwaitSecs", True))
        Me.RetryConnectwaitSecsTextEdit.Location = New System.Drawing.Point(146, 340)
        Me.RetryConnectwaitSecsTextEdit.MenuManager = Me.BarManager1
        Me.RetryConnectwaitSecsTextEdit.Name = "RetryConnectwaitSecsTextEdit"
        Me.RetryConnectwaitSecsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.RetryConnectwaitSecsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RetryConnectwaitSecsTextEdit.Properties.Mask.EditMask = "N0"
        Me.RetryConnectwaitSecsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.RetryConnectwaitSecsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.RetryConnectwaitSecsTextEdit.Size = New System.Drawing.Size(494, 20)
        Me.RetryConnectwaitSecsTextEdit.StyleController = Me.DataLayoutControl1
        Me.RetryConnectwaitSecsTextEdit.TabIndex = 14
        '
        'IPAddressTextEdit
        '
        Me.IPAddressTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "IPAddress", True))
        Me.IPAddressTextEdit.Location = New System.Drawing.Point(146, 380)
        Me.IPAddressTextEdit.MenuManager = Me.BarManager1
        Me.IPAddressTextEdit.Name = "IPAddressTextEdit"
        Me.IPAddressTextEdit.Size = New System.Drawing.Size(494, 20)
        Me.IPAddressTextEdit.StyleController = Me.DataLayoutControl1
        Me.IPAddressTextEdit.TabIndex = 15
        '
        'TimeoutMSTextEdit
        '
        Me.TimeoutMSTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "TimeoutMS", True))
        Me.TimeoutMSTextEdit.Location = New System.Drawing.Point(146, 420)
        Me.TimeoutMSTextEdit.MenuManager = Me.BarManager1
        Me.TimeoutMSTextEdit.Name = "TimeoutMSTextEdit"
        Me.TimeoutMSTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TimeoutMSTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TimeoutMSTextEdit.Properties.Mask.EditMask = "N0"
        Me.TimeoutMSTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TimeoutMSTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TimeoutMSTextEdit.Size = New System.Drawing.Size(494, 20)
        Me.TimeoutMSTextEdit.StyleController = Me.DataLayoutControl1
        Me.TimeoutMSTextEdit.TabIndex = 16
        '
        'ReceiveBuffLenTextEdit
        '
        Me.ReceiveBuffLenTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "ReceiveBuffLen", True))
        Me.ReceiveBuffLenTextEdit.Location = New System.Drawing.Point(146, 460)
        Me.ReceiveBuffLenTextEdit.MenuManager = Me.BarManager1
        Me.ReceiveBuffLenTextEdit.Name = "ReceiveBuffLenTextEdit"
        Me.ReceiveBuffLenTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.ReceiveBuffLenTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ReceiveBuffLenTextEdit.Properties.Mask.EditMask = "N0"
        Me.ReceiveBuffLenTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.ReceiveBuffLenTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.ReceiveBuffLenTextEdit.Size = New System.Drawing.Size(494, 20)
        Me.ReceiveBuffLenTextEdit.StyleController = Me.DataLayoutControl1
        Me.ReceiveBuffLenTextEdit.TabIndex = 17
        '
        'Splitter_ParentLookUpEdit
        '
        Me.Splitter_ParentLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "Splitter_Parent", True))
        Me.Splitter_ParentLookUpEdit.Location = New System.Drawing.Point(146, 140)
        Me.Splitter_ParentLookUpEdit.MenuManager = Me.BarManager1
        Me.Splitter_ParentLookUpEdit.Name = "Splitter_ParentLookUpEdit"
        Me.Splitter_ParentLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Splitter_ParentLookUpEdit.Properties.NullText = ""
        Me.Splitter_ParentLookUpEdit.Size = New System.Drawing.Size(494, 20)
        Me.Splitter_ParentLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.Splitter_ParentLookUpEdit.TabIndex = 9
        '
        'SocketTypeLookUpEdit
        '
        Me.SocketTypeLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "SocketType", True))
        Me.SocketTypeLookUpEdit.Location = New System.Drawing.Point(146, 220)
        Me.SocketTypeLookUpEdit.MenuManager = Me.BarManager1
        Me.SocketTypeLookUpEdit.Name = "SocketTypeLookUpEdit"
        Me.SocketTypeLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.SocketTypeLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.SocketTypeLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SocketTypeLookUpEdit.Properties.NullText = ""
        Me.SocketTypeLookUpEdit.Properties.PopupSizeable = False
        Me.SocketTypeLookUpEdit.Size = New System.Drawing.Size(494, 20)
        Me.SocketTypeLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.SocketTypeLookUpEdit.TabIndex = 18
        '
        'DefaultNotifyTypeLookUpEdit
        '
        Me.DefaultNotifyTypeLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConnectionBindingSource, "DefaultNotifyType", True))
        Me.DefaultNotifyTypeLookUpEdit.Location = New System.Drawing.Point(146, 500)
        Me.DefaultNotifyTypeLookUpEdit.MenuManager = Me.BarManager1
        Me.DefaultNotifyTypeLookUpEdit.Name = "DefaultNotifyTypeLookUpEdit"
        Me.DefaultNotifyTypeLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.DefaultNotifyTypeLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.DefaultNotifyTypeLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DefaultNotifyTypeLookUpEdit.Properties.NullText = ""
        Me.DefaultNotifyTypeLookUpEdit.Properties.PopupSizeable = False
        Me.DefaultNotifyTypeLookUpEdit.Size = New System.Drawing.Size(494, 20)
        Me.DefaultNotifyTypeLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.DefaultNotifyTypeLookUpEdit.TabIndex = 19
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup1})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(660, 549)
        Me.Root.TextVisible = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AllowDrawBackground = False
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForAMName, Me.ItemForPassthroughIP, Me.ItemForDateFormat, Me.ItemForSplitter_Parent, Me.ItemForListeningPort, Me.ItemForRegularWaitSecs, Me.ItemForRemotePort, Me.ItemForRetryConnectwaitSecs, Me.ItemForIPAddress, Me.ItemForTimeoutMS, Me.ItemForReceiveBuffLen, Me.ItemForSocketType, Me.ItemForDefaultNotifyType})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(640, 529)
        '
        'ItemForAMName
        '
        Me.ItemForAMName.Control = Me.AMNameTextEdit
        Me.ItemForAMName.Location = New System.Drawing.Point(0, 0)
        Me.ItemForAMName.Name = "ItemForAMName"
        Me.ItemForAMName.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForAMName.Size = New System.Drawing.Size(640, 40)
        Me.ItemForAMName.Text = " Name"
        Me.ItemForAMName.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForPassthroughIP
        '
        Me.ItemForPassthroughIP.Control = Me.PassthroughIPTextEdit
        Me.ItemForPassthroughIP.Location = New System.Drawing.Point(0, 40)
        Me.ItemForPassthroughIP.Name = "ItemForPassthroughIP"
        Me.ItemForPassthroughIP.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForPassthroughIP.Size = New System.Drawing.Size(640, 40)
        Me.ItemForPassthroughIP.Text = "Passthrough IP"
        Me.ItemForPassthroughIP.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForDateFormat
        '
        Me.ItemForDateFormat.Control = Me.DateFormatTextEdit
        Me.ItemForDateFormat.Location = New System.Drawing.Point(0, 80)
        Me.ItemForDateFormat.Name = "ItemForDateFormat"
        Me.ItemForDateFormat.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForDateFormat.Size = New System.Drawing.Size(640, 40)
        Me.ItemForDateFormat.Text = "Date Format"
        Me.ItemForDateFormat.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForSplitter_Parent
        '
        Me.ItemForSplitter_Parent.Control = Me.Splitter_ParentLookUpEdit
        Me.ItemForSplitter_Parent.Location = New System.Drawing.Point(0, 120)
        Me.ItemForSplitter_Parent.Name = "ItemForSplitter_Parent"
        Me.ItemForSplitter_Parent.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForSplitter_Parent.Size = New System.Drawing.Size(640, 40)
        Me.ItemForSplitter_Parent.Text = "Splitter"
        Me.ItemForSplitter_Parent.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForListeningPort
        '
        Me.ItemForListeningPort.Control = Me.ListeningPortTextEdit
        Me.ItemForListeningPort.Location = New System.Drawing.Point(0, 160)
        Me.ItemForListeningPort.Name = "ItemForListeningPort"
        Me.ItemForListeningPort.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForListeningPort.Size = New System.Drawing.Size(640, 40)
        Me.ItemForListeningPort.Text = "Listening Port"
        Me.ItemForListeningPort.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForRegularWaitSecs
        '
        Me.ItemForRegularWaitSecs.Control = Me.RegularWaitSecsTextEdit
        Me.ItemForRegularWaitSecs.Location = New System.Drawing.Point(0, 240)
        Me.ItemForRegularWaitSecs.Name = "ItemForRegularWaitSecs"
        Me.ItemForRegularWaitSecs.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForRegularWaitSecs.Size = New System.Drawing.Size(640, 40)
        Me.ItemForRegularWaitSecs.Text = "Regular Wait Secs"
        Me.ItemForRegularWaitSecs.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForRemotePort
        '
        Me.ItemForRemotePort.Control = Me.RemotePortTextEdit
        Me.ItemForRemotePort.Location = New System.Drawing.Point(0, 280)
        Me.ItemForRemotePort.Name = "ItemForRemotePort"
        Me.ItemForRemotePort.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForRemotePort.Size = New System.Drawing.Size(640, 40)
        Me.ItemForRemotePort.Text = "Remote Port"
        Me.ItemForRemotePort.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForRetryConnectwaitSecs
        '
        Me.ItemForRetryConnectwaitSecs.Control = Me.RetryConnectwaitSecsTextEdit
        Me.ItemForRetryConnectwaitSecs.Location = New System.Drawing.Point(0, 320)
        Me.ItemForRetryConnectwaitSecs.Name = "ItemForRetryConnectwaitSecs"
        Me.ItemForRetryConnectwaitSecs.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForRetryConnectwaitSecs.Size = New System.Drawing.Size(640, 40)
        Me.ItemForRetryConnectwaitSecs.Text = "Retry Connectwait Secs"
        Me.ItemForRetryConnectwaitSecs.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForIPAddress
        '
        Me.ItemForIPAddress.Control = Me.IPAddressTextEdit
        Me.ItemForIPAddress.Location = New System.Drawing.Point(0, 360)
        Me.ItemForIPAddress.Name = "ItemForIPAddress"
        Me.ItemForIPAddress.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForIPAddress.Size = New System.Drawing.Size(640, 40)
        Me.ItemForIPAddress.Text = "IP Address"
        Me.ItemForIPAddress.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForTimeoutMS
        '
        Me.ItemForTimeoutMS.Control = Me.TimeoutMSTextEdit
        Me.ItemForTimeoutMS.Location = New System.Drawing.Point(0, 400)
        Me.ItemForTimeoutMS.Name = "ItemForTimeoutMS"
        Me.ItemForTimeoutMS.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForTimeoutMS.Size = New System.Drawing.Size(640, 40)
        Me.ItemForTimeoutMS.Text = "Timeout MS"
        Me.ItemForTimeoutMS.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForReceiveBuffLen
        '
        Me.ItemForReceiveBuffLen.Control = Me.ReceiveBuffLenTextEdit
        Me.ItemForReceiveBuffLen.Location = New System.Drawing.Point(0, 440)
        Me.ItemForReceiveBuffLen.Name = "ItemForReceiveBuffLen"
        Me.ItemForReceiveBuffLen.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForReceiveBuffLen.Size = New System.Drawing.Size(640, 40)
        Me.ItemForReceiveBuffLen.Text = "Receive Buff Len"
        Me.ItemForReceiveBuffLen.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForSocketType
        '
        Me.ItemForSocketType.Control = Me.SocketTypeLookUpEdit
        Me.ItemForSocketType.Location = New System.Drawing.Point(0, 200)
        Me.ItemForSocketType.Name = "ItemForSocketType"
        Me.ItemForSocketType.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForSocketType.Size = New System.Drawing.Size(640, 40)
        Me.ItemForSocketType.Text = "Socket Type"
        Me.ItemForSocketType.TextSize = New System.Drawing.Size(114, 13)
        '
        'ItemForDefaultNotifyType
        '
        Me.ItemForDefaultNotifyType.Control = Me.DefaultNotifyTypeLookUpEdit
        Me.ItemForDefaultNotifyType.Location = New System.Drawing.Point(0, 480)
        Me.ItemForDefaultNotifyType.Name = "ItemForDefaultNotifyType"
        Me.ItemForDefaultNotifyType.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForDefaultNotifyType.Size = New System.Drawing.Size(640, 49)
        Me.ItemForDefaultNotifyType.Text = "Default Notify Type"
        Me.ItemForDefaultNotifyType.TextSize = New System.Drawing.Size(114, 13)
        '
        'frmInputConnectionEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(800, 661)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmInputConnectionEdit"
        Me.Text = "frmFileConnectionEdit"
        CType(Me.AMConnectionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.AMNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PassthroughIPTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateFormatTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListeningPortTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RegularWaitSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RemotePortTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RetryConnectwaitSecsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IPAddressTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeoutMSTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReceiveBuffLenTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Splitter_ParentLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SocketTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DefaultNotifyTypeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAMName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForPassthroughIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDateFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSplitter_Parent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForListeningPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRegularWaitSecs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRemotePort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRetryConnectwaitSecs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForIPAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTimeoutMS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForReceiveBuffLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSocketType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDefaultNotifyType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents AMConnectionBindingSource As BindingSource
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barsetDirectory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarClear As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barGetAsciiVals As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents AMNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForAMName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PassthroughIPTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents DateFormatTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ListeningPortTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RegularWaitSecsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RemotePortTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RetryConnectwaitSecsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents IPAddressTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TimeoutMSTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ReceiveBuffLenTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForPassthroughIP As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForDateFormat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForSplitter_Parent As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForListeningPort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForRegularWaitSecs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForRemotePort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForRetryConnectwaitSecs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForIPAddress As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForTimeoutMS As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForReceiveBuffLen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Splitter_ParentLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents SocketTypeLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ItemForSocketType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DefaultNotifyTypeLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ItemForDefaultNotifyType As DevExpress.XtraLayout.LayoutControlItem
End Class
