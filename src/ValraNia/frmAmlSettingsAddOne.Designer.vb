<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAmlSettingsAddOne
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
        Me.barSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.AMLSettingBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.MachineTypeStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MachineGroup_ParentLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.MachineGroupBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Site_ParentLookupEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.SiteBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForMachineGroup_Parent = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMachineTypeString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSite_Parent = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AMLSettingBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.MachineTypeStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MachineGroup_ParentLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MachineGroupBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Site_ParentLookupEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SiteBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMachineGroup_Parent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMachineTypeString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSite_Parent, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarAdd, Me.barDelete, Me.BarExit, Me.barSave})
        Me.BarManager1.MaxItemId = 4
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
        Me.barDockControlTop.Size = New System.Drawing.Size(721, 47)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 455)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(721, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 47)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 408)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(721, 47)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 408)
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
        'AMLSettingBindingSource
        '
        Me.AMLSettingBindingSource.DataSource = GetType(DAL.OBJ.AMLSetting)
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.MachineTypeStringTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MachineGroup_ParentLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.Site_ParentLookupEdit)
        Me.DataLayoutControl1.DataSource = Me.AMLSettingBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(67, 103)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(541, 246)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'MachineTypeStringTextEdit
        '
        Me.MachineTypeStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLSettingBindingSource, "MachineTypeString", True))
        Me.MachineTypeStringTextEdit.Location = New System.Drawing.Point(99, 125)
        Me.MachineTypeStringTextEdit.MenuManager = Me.BarManager1
        Me.MachineTypeStringTextEdit.Name = "MachineTypeStringTextEdit"
        Me.MachineTypeStringTextEdit.Properties.ReadOnly = True
        Me.MachineTypeStringTextEdit.Size = New System.Drawing.Size(417, 20)
        Me.MachineTypeStringTextEdit.StyleController = Me.DataLayoutControl1
        Me.MachineTypeStringTextEdit.TabIndex = 6
        '
        'MachineGroup_ParentLookUpEdit
        '
        Me.MachineGroup_ParentLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLSettingBindingSource, "MachineGroup_Parent", True))
        Me.MachineGroup_ParentLookUpEdit.Location = New System.Drawing.Point(99, 75)
        Me.MachineGroup_ParentLookUpEdit.MenuManager = Me.BarManager1
        Me.MachineGroup_ParentLookUpEdit.Name = "MachineGroup_ParentLookUpEdit"
        Me.MachineGroup_ParentLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MachineGroup_ParentLookUpEdit.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("GroupName", "Group Name", 5, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near)})
        Me.MachineGroup_ParentLookUpEdit.Properties.DataSource = Me.MachineGroupBindingSource
        Me.MachineGroup_ParentLookUpEdit.Properties.DisplayMember = "GroupName"
        Me.MachineGroup_ParentLookUpEdit.Properties.NullText = ""
        Me.MachineGroup_ParentLookUpEdit.Properties.ShowFooter = False
        Me.MachineGroup_ParentLookUpEdit.Properties.ShowHeader = False
        Me.MachineGroup_ParentLookUpEdit.Size = New System.Drawing.Size(417, 20)
        Me.MachineGroup_ParentLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.MachineGroup_ParentLookUpEdit.TabIndex = 4
        '
        'MachineGroupBindingSource
        '
        Me.MachineGroupBindingSource.DataSource = GetType(DAL.OBJ.MachineGroup)
        '
        'Site_ParentLookupEdit
        '
        Me.Site_ParentLookupEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMLSettingBindingSource, "Site_Parent", True))
        Me.Site_ParentLookupEdit.Location = New System.Drawing.Point(99, 25)
        Me.Site_ParentLookupEdit.MenuManager = Me.BarManager1
        Me.Site_ParentLookupEdit.Name = "Site_ParentLookupEdit"
        Me.Site_ParentLookupEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Site_ParentLookupEdit.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("SiteName", "Site Name", 58, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near)})
        Me.Site_ParentLookupEdit.Properties.DataSource = Me.SiteBindingSource
        Me.Site_ParentLookupEdit.Properties.DisplayMember = "SiteName"
        Me.Site_ParentLookupEdit.Properties.NullText = ""
        Me.Site_ParentLookupEdit.Properties.ShowFooter = False
        Me.Site_ParentLookupEdit.Properties.ShowHeader = False
        Me.Site_ParentLookupEdit.Size = New System.Drawing.Size(417, 20)
        Me.Site_ParentLookupEdit.StyleController = Me.DataLayoutControl1
        Me.Site_ParentLookupEdit.TabIndex = 7
        '
        'SiteBindingSource
        '
        Me.SiteBindingSource.DataSource = GetType(DAL.OBJ.Site)
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(541, 246)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForMachineGroup_Parent, Me.ItemForMachineTypeString, Me.ItemForSite_Parent})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(521, 226)
        '
        'ItemForMachineGroup_Parent
        '
        Me.ItemForMachineGroup_Parent.Control = Me.MachineGroup_ParentLookUpEdit
        Me.ItemForMachineGroup_Parent.Enabled = False
        Me.ItemForMachineGroup_Parent.Location = New System.Drawing.Point(0, 50)
        Me.ItemForMachineGroup_Parent.Name = "ItemForMachineGroup_Parent"
        Me.ItemForMachineGroup_Parent.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForMachineGroup_Parent.Size = New System.Drawing.Size(521, 50)
        Me.ItemForMachineGroup_Parent.Text = "Machine Group"
        Me.ItemForMachineGroup_Parent.TextSize = New System.Drawing.Size(71, 13)
        '
        'ItemForMachineTypeString
        '
        Me.ItemForMachineTypeString.Control = Me.MachineTypeStringTextEdit
        Me.ItemForMachineTypeString.Location = New System.Drawing.Point(0, 100)
        Me.ItemForMachineTypeString.Name = "ItemForMachineTypeString"
        Me.ItemForMachineTypeString.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForMachineTypeString.Size = New System.Drawing.Size(521, 126)
        Me.ItemForMachineTypeString.Text = "Machine Type"
        Me.ItemForMachineTypeString.TextSize = New System.Drawing.Size(71, 13)
        '
        'ItemForSite_Parent
        '
        Me.ItemForSite_Parent.Control = Me.Site_ParentLookupEdit
        Me.ItemForSite_Parent.Location = New System.Drawing.Point(0, 0)
        Me.ItemForSite_Parent.Name = "ItemForSite_Parent"
        Me.ItemForSite_Parent.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForSite_Parent.Size = New System.Drawing.Size(521, 50)
        Me.ItemForSite_Parent.Text = "Site"
        Me.ItemForSite_Parent.TextSize = New System.Drawing.Size(71, 13)
        '
        'frmAmlSettingsAddOne
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(721, 455)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmAmlSettingsAddOne"
        Me.Text = "AddLinkEgm AML Settings"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AMLSettingBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.MachineTypeStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MachineGroup_ParentLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MachineGroupBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Site_ParentLookupEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SiteBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMachineGroup_Parent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMachineTypeString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSite_Parent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents AMLSettingBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents MachineTypeStringTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MachineGroup_ParentLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemForMachineGroup_Parent As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMachineTypeString As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MachineGroupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Site_ParentLookupEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ItemForSite_Parent As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SiteBindingSource As System.Windows.Forms.BindingSource
End Class
