<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnectionHeaderEdit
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
        Me.BarSave = New DevExpress.XtraBars.BarButtonItem()
        Me.barExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarDisconnect = New DevExpress.XtraBars.BarButtonItem()
        Me.barLogPath = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.BarAddSmsConnection = New DevExpress.XtraBars.BarButtonItem()
        Me.barMapInput = New DevExpress.XtraBars.BarButtonItem()
        Me.Baredit = New DevExpress.XtraBars.BarButtonItem()
        Me.AMConHeaderBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.HeaderKeyTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.HeaderValueTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.Site_ParentLookup = New DevExpress.XtraEditors.LookUpEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForHeaderKey = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForHeaderValue = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSite_Parent = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AMConHeaderBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.HeaderKeyTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderValueTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Site_ParentLookup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForHeaderKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForHeaderValue, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarDisconnect, Me.barExit, Me.barLogPath, Me.BarSave, Me.barDelete, Me.BarAddSmsConnection, Me.barMapInput, Me.Baredit})
        Me.BarManager1.MaxItemId = 9
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarSave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
        '
        'BarSave
        '
        Me.BarSave.Caption = "Save"
        Me.BarSave.Id = 4
        Me.BarSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.BarSave.Name = "BarSave"
        '
        'barExit
        '
        Me.barExit.Caption = "Exit"
        Me.barExit.Id = 2
        Me.barExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.barExit.Name = "barExit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(855, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 473)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(855, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 433)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(855, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 433)
        '
        'BarDisconnect
        '
        Me.BarDisconnect.Caption = "Disconnect"
        Me.BarDisconnect.Id = 1
        Me.BarDisconnect.ImageOptions.Image = My.Resources.Resources._32_Flag_Red
        Me.BarDisconnect.Name = "BarDisconnect"
        '
        'barLogPath
        '
        Me.barLogPath.Caption = "Set Log File Path"
        Me.barLogPath.Id = 3
        Me.barLogPath.ImageOptions.Image = My.Resources.Resources._32_Folder_Open
        Me.barLogPath.Name = "barLogPath"
        '
        'barDelete
        '
        Me.barDelete.Caption = "Delete Header"
        Me.barDelete.Id = 5
        Me.barDelete.ImageOptions.Image = My.Resources.Resources._32_Delete_Red
        Me.barDelete.ImageOptions.LargeImage = My.Resources.Resources._32_Delete_Red
        Me.barDelete.Name = "barDelete"
        '
        'BarAddSmsConnection
        '
        Me.BarAddSmsConnection.Caption = "AddLinkEgm SMS Connection"
        Me.BarAddSmsConnection.Id = 6
        Me.BarAddSmsConnection.ImageOptions.Image = My.Resources.Resources.Sale
        Me.BarAddSmsConnection.Name = "BarAddSmsConnection"
        '
        'barMapInput
        '
        Me.barMapInput.Caption = "Map Input"
        Me.barMapInput.Id = 7
        Me.barMapInput.ImageOptions.Image = My.Resources.Resources._32_Site_Map
        Me.barMapInput.Name = "barMapInput"
        '
        'Baredit
        '
        Me.Baredit.Caption = "Edit Connection"
        Me.Baredit.Id = 8
        Me.Baredit.ImageOptions.Image = My.Resources.Resources._32_Item_Edit
        Me.Baredit.Name = "Baredit"
        '
        'AMConHeaderBindingSource
        '
        Me.AMConHeaderBindingSource.DataSource = GetType(DAL.OBJ.AMConHeader)
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.HeaderKeyTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.HeaderValueTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.Site_ParentLookup)
        Me.DataLayoutControl1.DataSource = Me.AMConHeaderBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(35, 62)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.Root = Me.Root
        Me.DataLayoutControl1.Size = New System.Drawing.Size(742, 230)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'HeaderKeyTextEdit
        '
        Me.HeaderKeyTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConHeaderBindingSource, "HeaderKey", True))
        Me.HeaderKeyTextEdit.Location = New System.Drawing.Point(102, 25)
        Me.HeaderKeyTextEdit.MenuManager = Me.BarManager1
        Me.HeaderKeyTextEdit.Name = "HeaderKeyTextEdit"
        Me.HeaderKeyTextEdit.Size = New System.Drawing.Size(615, 20)
        Me.HeaderKeyTextEdit.StyleController = Me.DataLayoutControl1
        Me.HeaderKeyTextEdit.TabIndex = 4
        '
        'HeaderValueTextEdit
        '
        Me.HeaderValueTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConHeaderBindingSource, "HeaderValue", True))
        Me.HeaderValueTextEdit.Location = New System.Drawing.Point(102, 75)
        Me.HeaderValueTextEdit.MenuManager = Me.BarManager1
        Me.HeaderValueTextEdit.Name = "HeaderValueTextEdit"
        Me.HeaderValueTextEdit.Size = New System.Drawing.Size(615, 20)
        Me.HeaderValueTextEdit.StyleController = Me.DataLayoutControl1
        Me.HeaderValueTextEdit.TabIndex = 5
        '
        'Site_ParentLookup
        '
        Me.Site_ParentLookup.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMConHeaderBindingSource, "Site_Parent", True))
        Me.Site_ParentLookup.Location = New System.Drawing.Point(102, 125)
        Me.Site_ParentLookup.MenuManager = Me.BarManager1
        Me.Site_ParentLookup.Name = "Site_ParentLookup"
        Me.Site_ParentLookup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Site_ParentLookup.Properties.NullText = ""
        Me.Site_ParentLookup.Size = New System.Drawing.Size(615, 20)
        Me.Site_ParentLookup.StyleController = Me.DataLayoutControl1
        Me.Site_ParentLookup.TabIndex = 6
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup1})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(742, 230)
        Me.Root.TextVisible = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AllowDrawBackground = False
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForHeaderKey, Me.ItemForHeaderValue, Me.ItemForSite_Parent})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(722, 210)
        '
        'ItemForHeaderKey
        '
        Me.ItemForHeaderKey.Control = Me.HeaderKeyTextEdit
        Me.ItemForHeaderKey.Location = New System.Drawing.Point(0, 0)
        Me.ItemForHeaderKey.Name = "ItemForHeaderKey"
        Me.ItemForHeaderKey.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForHeaderKey.Size = New System.Drawing.Size(722, 50)
        Me.ItemForHeaderKey.Text = "Header Key"
        Me.ItemForHeaderKey.TextSize = New System.Drawing.Size(65, 13)
        '
        'ItemForHeaderValue
        '
        Me.ItemForHeaderValue.Control = Me.HeaderValueTextEdit
        Me.ItemForHeaderValue.Location = New System.Drawing.Point(0, 50)
        Me.ItemForHeaderValue.Name = "ItemForHeaderValue"
        Me.ItemForHeaderValue.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForHeaderValue.Size = New System.Drawing.Size(722, 50)
        Me.ItemForHeaderValue.Text = "Header Value"
        Me.ItemForHeaderValue.TextSize = New System.Drawing.Size(65, 13)
        '
        'ItemForSite_Parent
        '
        Me.ItemForSite_Parent.Control = Me.Site_ParentLookup
        Me.ItemForSite_Parent.Location = New System.Drawing.Point(0, 100)
        Me.ItemForSite_Parent.Name = "ItemForSite_Parent"
        Me.ItemForSite_Parent.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForSite_Parent.Size = New System.Drawing.Size(722, 110)
        Me.ItemForSite_Parent.Text = "Site"
        Me.ItemForSite_Parent.TextSize = New System.Drawing.Size(65, 13)
        '
        'frmConnectionHeaderEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.ClientSize = New System.Drawing.Size(855, 473)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmConnectionHeaderEdit"
        Me.Text = "Connection Headers"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AMConHeaderBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.HeaderKeyTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeaderValueTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Site_ParentLookup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForHeaderKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForHeaderValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSite_Parent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarAddSmsConnection As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Baredit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDisconnect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barLogPath As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barMapInput As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AMConHeaderBindingSource As BindingSource
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents HeaderKeyTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents HeaderValueTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Site_ParentLookup As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemForHeaderKey As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForHeaderValue As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForSite_Parent As DevExpress.XtraLayout.LayoutControlItem
End Class
