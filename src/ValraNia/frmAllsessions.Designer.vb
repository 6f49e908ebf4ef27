<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAllsessions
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
        Me.BarAlert = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.PSAlertBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.BarTestLongsession = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.barSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarsetPath = New DevExpress.XtraBars.BarButtonItem()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.Barcashable = New DevExpress.XtraBars.BarButtonItem()
        Me.Baregmedit = New DevExpress.XtraBars.BarEditItem()
        Me.reEgm = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.barAddmember = New DevExpress.XtraBars.BarButtonItem()
        Me.barDeleteMember = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEgmName = New DevExpress.XtraBars.BarStaticItem()
        Me.BarClearPm = New DevExpress.XtraBars.BarButtonItem()
        Me.reAlert = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.AlertTypeImageComboBoxEdit = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.AlertNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MaxFundsInTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MaxMinutesAtMachineTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LossToFundsInRatioThresholdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MinMemberSessBreakTimeMinutesTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MinLossAmountThresholdDecTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForAlertType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMaxFundsIn = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMaxMinutesAtMachine = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForLossToFundsInRatioThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMinMemberSessBreakTimeMinutes = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMinLossAmountThresholdDec = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAlertName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.AMCBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colLongSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSessionCount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMinutesatmachines = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGMID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSite_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colUpdateTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDebit_Non_Electronic = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDebit_Electronic = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTicketedFundsIn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colHandpayAndVoucher = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGameAndSAPWon = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTurnover = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGamesPlayed = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCashable1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTotalCashIn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberSession_ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMemberData_Id = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SidePanel1 = New DevExpress.XtraEditors.SidePanel()
        Me.SidePanel2 = New DevExpress.XtraEditors.SidePanel()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PSAlertBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.reEgm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.reAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.AlertTypeImageComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AlertNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxFundsInTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxMinutesAtMachineTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LossToFundsInRatioThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinMemberSessBreakTimeMinutesTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinLossAmountThresholdDecTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAlertType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMaxFundsIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMaxMinutesAtMachine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForLossToFundsInRatioThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMinMemberSessBreakTimeMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMinLossAmountThresholdDec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAlertName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AMCBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SidePanel1.SuspendLayout()
        Me.SidePanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barSave, Me.BarExit, Me.BarsetPath, Me.BarAdd, Me.BarDelete, Me.Barcashable, Me.Baregmedit, Me.barAddmember, Me.barDeleteMember, Me.BarEgmName, Me.BarClearPm, Me.BarAlert, Me.BarTestLongsession})
        Me.BarManager1.MaxItemId = 13
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.reEgm, Me.reAlert, Me.RepositoryItemLookUpEdit1})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.Width Or DevExpress.XtraBars.BarLinkUserDefines.PaintStyle), DevExpress.XtraBars.BarLinkUserDefines), Me.BarAlert, "", False, True, True, 316, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.BarTestLongsession)})
        Me.Bar1.Text = "Tools"
        '
        'BarAlert
        '
        Me.BarAlert.Caption = "Alert"
        Me.BarAlert.Edit = Me.RepositoryItemLookUpEdit1
        Me.BarAlert.EditWidth = 200
        Me.BarAlert.Id = 11
        Me.BarAlert.Name = "BarAlert"
        '
        'RepositoryItemLookUpEdit1
        '
        Me.RepositoryItemLookUpEdit1.AutoHeight = False
        Me.RepositoryItemLookUpEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit1.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("AlertName", "Alert Name")})
        Me.RepositoryItemLookUpEdit1.DataSource = Me.PSAlertBindingSource
        Me.RepositoryItemLookUpEdit1.DisplayMember = "AlertName"
        Me.RepositoryItemLookUpEdit1.Name = "RepositoryItemLookUpEdit1"
        '
        'PSAlertBindingSource
        '
        Me.PSAlertBindingSource.DataSource = GetType(PSDAL.OBJ.PSAlert)
        '
        'BarExit
        '
        Me.BarExit.Caption = "Exit"
        Me.BarExit.Id = 1
        Me.BarExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.BarExit.Name = "BarExit"
        '
        'BarTestLongsession
        '
        Me.BarTestLongsession.Caption = "Test long Session  Alert"
        Me.BarTestLongsession.Id = 12
        Me.BarTestLongsession.Name = "BarTestLongsession"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Custom 3"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar2.Text = "Custom 3"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1553, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 727)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1553, 20)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 687)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1553, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 687)
        '
        'barSave
        '
        Me.barSave.Caption = "Save"
        Me.barSave.Id = 0
        Me.barSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barSave.Name = "barSave"
        '
        'BarsetPath
        '
        Me.BarsetPath.Caption = "Set Path"
        Me.BarsetPath.Id = 2
        Me.BarsetPath.ImageOptions.Image = My.Resources.Resources._32_Folder_Open
        Me.BarsetPath.Name = "BarsetPath"
        '
        'BarAdd
        '
        Me.BarAdd.Caption = "AddLinkEgm Test Item"
        Me.BarAdd.Id = 3
        Me.BarAdd.ImageOptions.Image = My.Resources.Resources._32_Tab_Sheet_Add
        Me.BarAdd.Name = "BarAdd"
        '
        'BarDelete
        '
        Me.BarDelete.Caption = "delete"
        Me.BarDelete.Id = 4
        Me.BarDelete.ImageOptions.Image = My.Resources.Resources._32_Delete_Red
        Me.BarDelete.Name = "BarDelete"
        '
        'Barcashable
        '
        Me.Barcashable.Caption = "Calculate cashable"
        Me.Barcashable.Id = 5
        Me.Barcashable.ImageOptions.Image = My.Resources.Resources._32_Flag_Purple
        Me.Barcashable.Name = "Barcashable"
        '
        'Baregmedit
        '
        Me.Baregmedit.Caption = "Egm"
        Me.Baregmedit.Edit = Me.reEgm
        Me.Baregmedit.Id = 6
        Me.Baregmedit.Name = "Baregmedit"
        Me.Baregmedit.Size = New System.Drawing.Size(180, 0)
        '
        'reEgm
        '
        Me.reEgm.AutoHeight = False
        Me.reEgm.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.reEgm.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("egmElectronicId", "GMID", 63, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near, DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("MachineID", "Machineid")})
        Me.reEgm.DisplayMember = "GMIDMachine"
        Me.reEgm.DropDownRows = 10
        Me.reEgm.Name = "reEgm"
        Me.reEgm.ShowFooter = False
        Me.reEgm.ShowHeader = False
        '
        'barAddmember
        '
        Me.barAddmember.Caption = "Clone swipe Add 10"
        Me.barAddmember.Id = 7
        Me.barAddmember.ImageOptions.Image = My.Resources.Resources._32_Item_Add
        Me.barAddmember.Name = "barAddmember"
        '
        'barDeleteMember
        '
        Me.barDeleteMember.Caption = "Delete member"
        Me.barDeleteMember.Id = 8
        Me.barDeleteMember.ImageOptions.Image = My.Resources.Resources._32_Item_Delete
        Me.barDeleteMember.Name = "barDeleteMember"
        '
        'BarEgmName
        '
        Me.BarEgmName.Caption = "EGM Name"
        Me.BarEgmName.Id = 9
        Me.BarEgmName.Name = "BarEgmName"
        '
        'BarClearPm
        '
        Me.BarClearPm.Caption = "Clear machine History"
        Me.BarClearPm.Id = 10
        Me.BarClearPm.ImageOptions.Image = My.Resources.Resources.History
        Me.BarClearPm.Name = "BarClearPm"
        '
        'reAlert
        '
        Me.reAlert.AutoHeight = False
        Me.reAlert.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.reAlert.CheckBoxSelectorMember = "AlertName"
        Me.reAlert.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("AlertName", "Alert Name", 61, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Center, DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default])})
        Me.reAlert.DisplayMember = "AlertName"
        Me.reAlert.Name = "reAlert"
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.Controls.Add(Me.AlertTypeImageComboBoxEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AlertNameTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MaxFundsInTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MaxMinutesAtMachineTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.LossToFundsInRatioThresholdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MinMemberSessBreakTimeMinutesTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MinLossAmountThresholdDecTextEdit)
        Me.DataLayoutControl1.DataSource = Me.PSAlertBindingSource
        Me.DataLayoutControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.DataLayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.Root = Me.Root
        Me.DataLayoutControl1.Size = New System.Drawing.Size(307, 348)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'AlertTypeImageComboBoxEdit
        '
        Me.AlertTypeImageComboBoxEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PSAlertBindingSource, "AlertType", True))
        Me.AlertTypeImageComboBoxEdit.Location = New System.Drawing.Point(213, 60)
        Me.AlertTypeImageComboBoxEdit.MenuManager = Me.BarManager1
        Me.AlertTypeImageComboBoxEdit.Name = "AlertTypeImageComboBoxEdit"
        Me.AlertTypeImageComboBoxEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.AlertTypeImageComboBoxEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.AlertTypeImageComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.AlertTypeImageComboBoxEdit.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("One_Session_Time_At_Machine", NMPApp.PlaySafe.AlertTypes.One_Session_Time_At_Machine, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("One_Session_Funds_In", NMPApp.PlaySafe.AlertTypes.One_Session_Funds_In, 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("One_Session_Loss_Percent", NMPApp.PlaySafe.AlertTypes.One_Session_Loss_Percent, 2), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Multi_Session_Loss_Percent", NMPApp.PlaySafe.AlertTypes.Multi_Session_Loss_Percent, 3), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Multi_Session_TimeAt_Machine", NMPApp.PlaySafe.AlertTypes.Multi_Session_TimeAt_Machine, 4), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Multi_Session_Funds_In", NMPApp.PlaySafe.AlertTypes.Multi_Session_Funds_In, 5)})
        Me.AlertTypeImageComboBoxEdit.Properties.UseCtrlScroll = True
        Me.AlertTypeImageComboBoxEdit.Size = New System.Drawing.Size(74, 20)
        Me.AlertTypeImageComboBoxEdit.StyleController = Me.DataLayoutControl1
        Me.AlertTypeImageComboBoxEdit.TabIndex = 2
        '
        'AlertNameTextEdit
        '
        Me.AlertNameTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PSAlertBindingSource, "AlertName", True))
        Me.AlertNameTextEdit.Location = New System.Drawing.Point(213, 20)
        Me.AlertNameTextEdit.MenuManager = Me.BarManager1
        Me.AlertNameTextEdit.Name = "AlertNameTextEdit"
        Me.AlertNameTextEdit.Size = New System.Drawing.Size(74, 20)
        Me.AlertNameTextEdit.StyleController = Me.DataLayoutControl1
        Me.AlertNameTextEdit.TabIndex = 0
        '
        'MaxFundsInTextEdit
        '
        Me.MaxFundsInTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PSAlertBindingSource, "MaxFundsIn", True))
        Me.MaxFundsInTextEdit.Location = New System.Drawing.Point(213, 100)
        Me.MaxFundsInTextEdit.MenuManager = Me.BarManager1
        Me.MaxFundsInTextEdit.Name = "MaxFundsInTextEdit"
        Me.MaxFundsInTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MaxFundsInTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MaxFundsInTextEdit.Properties.Mask.EditMask = "F"
        Me.MaxFundsInTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MaxFundsInTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MaxFundsInTextEdit.Size = New System.Drawing.Size(74, 20)
        Me.MaxFundsInTextEdit.StyleController = Me.DataLayoutControl1
        Me.MaxFundsInTextEdit.TabIndex = 3
        '
        'MaxMinutesAtMachineTextEdit
        '
        Me.MaxMinutesAtMachineTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PSAlertBindingSource, "MaxMinutesAtMachine", True))
        Me.MaxMinutesAtMachineTextEdit.Location = New System.Drawing.Point(213, 140)
        Me.MaxMinutesAtMachineTextEdit.MenuManager = Me.BarManager1
        Me.MaxMinutesAtMachineTextEdit.Name = "MaxMinutesAtMachineTextEdit"
        Me.MaxMinutesAtMachineTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MaxMinutesAtMachineTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MaxMinutesAtMachineTextEdit.Properties.Mask.EditMask = "N0"
        Me.MaxMinutesAtMachineTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MaxMinutesAtMachineTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MaxMinutesAtMachineTextEdit.Size = New System.Drawing.Size(74, 20)
        Me.MaxMinutesAtMachineTextEdit.StyleController = Me.DataLayoutControl1
        Me.MaxMinutesAtMachineTextEdit.TabIndex = 4
        '
        'LossToFundsInRatioThresholdTextEdit
        '
        Me.LossToFundsInRatioThresholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PSAlertBindingSource, "LossToFundsInRatioThreshold", True))
        Me.LossToFundsInRatioThresholdTextEdit.Location = New System.Drawing.Point(213, 180)
        Me.LossToFundsInRatioThresholdTextEdit.MenuManager = Me.BarManager1
        Me.LossToFundsInRatioThresholdTextEdit.Name = "LossToFundsInRatioThresholdTextEdit"
        Me.LossToFundsInRatioThresholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.LossToFundsInRatioThresholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LossToFundsInRatioThresholdTextEdit.Properties.Mask.EditMask = "F"
        Me.LossToFundsInRatioThresholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.LossToFundsInRatioThresholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.LossToFundsInRatioThresholdTextEdit.Size = New System.Drawing.Size(74, 20)
        Me.LossToFundsInRatioThresholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.LossToFundsInRatioThresholdTextEdit.TabIndex = 5
        '
        'MinMemberSessBreakTimeMinutesTextEdit
        '
        Me.MinMemberSessBreakTimeMinutesTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PSAlertBindingSource, "MinMemberSessBreakTimeMinutes", True))
        Me.MinMemberSessBreakTimeMinutesTextEdit.Location = New System.Drawing.Point(213, 220)
        Me.MinMemberSessBreakTimeMinutesTextEdit.MenuManager = Me.BarManager1
        Me.MinMemberSessBreakTimeMinutesTextEdit.Name = "MinMemberSessBreakTimeMinutesTextEdit"
        Me.MinMemberSessBreakTimeMinutesTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MinMemberSessBreakTimeMinutesTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MinMemberSessBreakTimeMinutesTextEdit.Properties.Mask.EditMask = "N0"
        Me.MinMemberSessBreakTimeMinutesTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MinMemberSessBreakTimeMinutesTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MinMemberSessBreakTimeMinutesTextEdit.Size = New System.Drawing.Size(74, 20)
        Me.MinMemberSessBreakTimeMinutesTextEdit.StyleController = Me.DataLayoutControl1
        Me.MinMemberSessBreakTimeMinutesTextEdit.TabIndex = 6
        '
        'MinLossAmountThresholdDecTextEdit
        '
        Me.MinLossAmountThresholdDecTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PSAlertBindingSource, "MinLossAmountThresholdDec", True))
        Me.MinLossAmountThresholdDecTextEdit.Location = New System.Drawing.Point(213, 260)
        Me.MinLossAmountThresholdDecTextEdit.MenuManager = Me.BarManager1
        Me.MinLossAmountThresholdDecTextEdit.Name = "MinLossAmountThresholdDecTextEdit"
        Me.MinLossAmountThresholdDecTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MinLossAmountThresholdDecTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MinLossAmountThresholdDecTextEdit.Properties.Mask.EditMask = "F"
        Me.MinLossAmountThresholdDecTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MinLossAmountThresholdDecTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MinLossAmountThresholdDecTextEdit.Size = New System.Drawing.Size(74, 20)
        Me.MinLossAmountThresholdDecTextEdit.StyleController = Me.DataLayoutControl1
        Me.MinLossAmountThresholdDecTextEdit.TabIndex = 7
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup1})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(307, 348)
        Me.Root.TextVisible = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AllowDrawBackground = False
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForAlertType, Me.ItemForMaxFundsIn, Me.ItemForMaxMinutesAtMachine, Me.ItemForLossToFundsInRatioThreshold, Me.ItemForMinMemberSessBreakTimeMinutes, Me.ItemForMinLossAmountThresholdDec, Me.ItemForAlertName})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(287, 328)
        '
        'ItemForAlertType
        '
        Me.ItemForAlertType.Control = Me.AlertTypeImageComboBoxEdit
        Me.ItemForAlertType.Location = New System.Drawing.Point(0, 40)
        Me.ItemForAlertType.Name = "ItemForAlertType"
        Me.ItemForAlertType.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForAlertType.Size = New System.Drawing.Size(287, 40)
        Me.ItemForAlertType.Text = "Alert Type"
        Me.ItemForAlertType.TextSize = New System.Drawing.Size(181, 13)
        '
        'ItemForMaxFundsIn
        '
        Me.ItemForMaxFundsIn.Control = Me.MaxFundsInTextEdit
        Me.ItemForMaxFundsIn.Location = New System.Drawing.Point(0, 80)
        Me.ItemForMaxFundsIn.Name = "ItemForMaxFundsIn"
        Me.ItemForMaxFundsIn.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForMaxFundsIn.Size = New System.Drawing.Size(287, 40)
        Me.ItemForMaxFundsIn.Text = "Max Funds In"
        Me.ItemForMaxFundsIn.TextSize = New System.Drawing.Size(181, 13)
        '
        'ItemForMaxMinutesAtMachine
        '
        Me.ItemForMaxMinutesAtMachine.Control = Me.MaxMinutesAtMachineTextEdit
        Me.ItemForMaxMinutesAtMachine.Location = New System.Drawing.Point(0, 120)
        Me.ItemForMaxMinutesAtMachine.Name = "ItemForMaxMinutesAtMachine"
        Me.ItemForMaxMinutesAtMachine.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForMaxMinutesAtMachine.Size = New System.Drawing.Size(287, 40)
        Me.ItemForMaxMinutesAtMachine.Text = "Max Minutes At Machine"
        Me.ItemForMaxMinutesAtMachine.TextSize = New System.Drawing.Size(181, 13)
        '
        'ItemForLossToFundsInRatioThreshold
        '
        Me.ItemForLossToFundsInRatioThreshold.Control = Me.LossToFundsInRatioThresholdTextEdit
        Me.ItemForLossToFundsInRatioThreshold.Location = New System.Drawing.Point(0, 160)
        Me.ItemForLossToFundsInRatioThreshold.Name = "ItemForLossToFundsInRatioThreshold"
        Me.ItemForLossToFundsInRatioThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForLossToFundsInRatioThreshold.Size = New System.Drawing.Size(287, 40)
        Me.ItemForLossToFundsInRatioThreshold.Text = "Loss To Funds In Ratio Threshold"
        Me.ItemForLossToFundsInRatioThreshold.TextSize = New System.Drawing.Size(181, 13)
        '
        'ItemForMinMemberSessBreakTimeMinutes
        '
        Me.ItemForMinMemberSessBreakTimeMinutes.Control = Me.MinMemberSessBreakTimeMinutesTextEdit
        Me.ItemForMinMemberSessBreakTimeMinutes.Location = New System.Drawing.Point(0, 200)
        Me.ItemForMinMemberSessBreakTimeMinutes.Name = "ItemForMinMemberSessBreakTimeMinutes"
        Me.ItemForMinMemberSessBreakTimeMinutes.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForMinMemberSessBreakTimeMinutes.Size = New System.Drawing.Size(287, 40)
        Me.ItemForMinMemberSessBreakTimeMinutes.Text = "Min Member Sess Break Time Minutes"
        Me.ItemForMinMemberSessBreakTimeMinutes.TextSize = New System.Drawing.Size(181, 13)
        '
        'ItemForMinLossAmountThresholdDec
        '
        Me.ItemForMinLossAmountThresholdDec.Control = Me.MinLossAmountThresholdDecTextEdit
        Me.ItemForMinLossAmountThresholdDec.Location = New System.Drawing.Point(0, 240)
        Me.ItemForMinLossAmountThresholdDec.Name = "ItemForMinLossAmountThresholdDec"
        Me.ItemForMinLossAmountThresholdDec.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForMinLossAmountThresholdDec.Size = New System.Drawing.Size(287, 88)
        Me.ItemForMinLossAmountThresholdDec.Text = "Min Loss Amount Threshold Dec"
        Me.ItemForMinLossAmountThresholdDec.TextSize = New System.Drawing.Size(181, 13)
        '
        'ItemForAlertName
        '
        Me.ItemForAlertName.Control = Me.AlertNameTextEdit
        Me.ItemForAlertName.Location = New System.Drawing.Point(0, 0)
        Me.ItemForAlertName.Name = "ItemForAlertName"
        Me.ItemForAlertName.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForAlertName.Size = New System.Drawing.Size(287, 40)
        Me.ItemForAlertName.Text = "Alert Name"
        Me.ItemForAlertName.TextSize = New System.Drawing.Size(181, 13)
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.AMCBindingSource
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1245, 687)
        Me.GridControl1.TabIndex = 9
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'AMCBindingSource
        '
        Me.AMCBindingSource.DataSource = GetType(ValraNia.AlertTest.AmcPres)
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colLongSession_ID, Me.colSession_ID, Me.colSessionCount, Me.colMinutesatmachines, Me.colGMID, Me.colSite_ID, Me.colUpdateTime, Me.colDebit_Non_Electronic, Me.colDebit_Electronic, Me.colTicketedFundsIn, Me.colHandpayAndVoucher, Me.colGameAndSAPWon, Me.colTurnover, Me.colGamesPlayed, Me.colCashable1, Me.colTotalCashIn, Me.colMemberSession_ID, Me.colMemberData_Id})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.GroupCount = 2
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsSelection.MultiSelect = True
        Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colLongSession_ID, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colSession_ID, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colUpdateTime, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'colLongSession_ID
        '
        Me.colLongSession_ID.FieldName = "LongSession_ID"
        Me.colLongSession_ID.Name = "colLongSession_ID"
        Me.colLongSession_ID.Visible = True
        Me.colLongSession_ID.VisibleIndex = 0
        '
        'colSession_ID
        '
        Me.colSession_ID.FieldName = "Session_ID"
        Me.colSession_ID.Name = "colSession_ID"
        Me.colSession_ID.Visible = True
        Me.colSession_ID.VisibleIndex = 0
        '
        'colSessionCount
        '
        Me.colSessionCount.FieldName = "SessionCount"
        Me.colSessionCount.Name = "colSessionCount"
        Me.colSessionCount.Visible = True
        Me.colSessionCount.VisibleIndex = 2
        Me.colSessionCount.Width = 93
        '
        'colMinutesatmachines
        '
        Me.colMinutesatmachines.FieldName = "Minutesatmachines"
        Me.colMinutesatmachines.Name = "colMinutesatmachines"
        Me.colMinutesatmachines.Visible = True
        Me.colMinutesatmachines.VisibleIndex = 3
        Me.colMinutesatmachines.Width = 74
        '
        'colGMID
        '
        Me.colGMID.FieldName = "GMID"
        Me.colGMID.Name = "colGMID"
        Me.colGMID.Visible = True
        Me.colGMID.VisibleIndex = 0
        Me.colGMID.Width = 93
        '
        'colSite_ID
        '
        Me.colSite_ID.FieldName = "Site_ID"
        Me.colSite_ID.Name = "colSite_ID"
        Me.colSite_ID.Visible = True
        Me.colSite_ID.VisibleIndex = 1
        Me.colSite_ID.Width = 93
        '
        'colUpdateTime
        '
        Me.colUpdateTime.DisplayFormat.FormatString = "ddd  h:mm:ss tt"
        Me.colUpdateTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colUpdateTime.FieldName = "UpdateTime"
        Me.colUpdateTime.Name = "colUpdateTime"
        Me.colUpdateTime.Visible = True
        Me.colUpdateTime.VisibleIndex = 5
        Me.colUpdateTime.Width = 94
        '
        'colDebit_Non_Electronic
        '
        Me.colDebit_Non_Electronic.FieldName = "Debit_Non_Electronic"
        Me.colDebit_Non_Electronic.Name = "colDebit_Non_Electronic"
        Me.colDebit_Non_Electronic.Visible = True
        Me.colDebit_Non_Electronic.VisibleIndex = 6
        Me.colDebit_Non_Electronic.Width = 94
        '
        'colDebit_Electronic
        '
        Me.colDebit_Electronic.FieldName = "Debit_Electronic"
        Me.colDebit_Electronic.Name = "colDebit_Electronic"
        Me.colDebit_Electronic.Visible = True
        Me.colDebit_Electronic.VisibleIndex = 7
        Me.colDebit_Electronic.Width = 94
        '
        'colTicketedFundsIn
        '
        Me.colTicketedFundsIn.FieldName = "TicketedFundsIn"
        Me.colTicketedFundsIn.Name = "colTicketedFundsIn"
        Me.colTicketedFundsIn.Visible = True
        Me.colTicketedFundsIn.VisibleIndex = 8
        Me.colTicketedFundsIn.Width = 94
        '
        'colHandpayAndVoucher
        '
        Me.colHandpayAndVoucher.FieldName = "HandpayAndVoucher"
        Me.colHandpayAndVoucher.Name = "colHandpayAndVoucher"
        Me.colHandpayAndVoucher.Visible = True
        Me.colHandpayAndVoucher.VisibleIndex = 9
        Me.colHandpayAndVoucher.Width = 94
        '
        'colGameAndSAPWon
        '
        Me.colGameAndSAPWon.FieldName = "GameAndSAPWon"
        Me.colGameAndSAPWon.Name = "colGameAndSAPWon"
        Me.colGameAndSAPWon.Visible = True
        Me.colGameAndSAPWon.VisibleIndex = 10
        Me.colGameAndSAPWon.Width = 94
        '
        'colTurnover
        '
        Me.colTurnover.FieldName = "Turnover"
        Me.colTurnover.Name = "colTurnover"
        Me.colTurnover.Visible = True
        Me.colTurnover.VisibleIndex = 11
        Me.colTurnover.Width = 94
        '
        'colGamesPlayed
        '
        Me.colGamesPlayed.FieldName = "GamesPlayed"
        Me.colGamesPlayed.Name = "colGamesPlayed"
        Me.colGamesPlayed.Visible = True
        Me.colGamesPlayed.VisibleIndex = 12
        Me.colGamesPlayed.Width = 94
        '
        'colCashable1
        '
        Me.colCashable1.FieldName = "Cashable"
        Me.colCashable1.Name = "colCashable1"
        Me.colCashable1.Visible = True
        Me.colCashable1.VisibleIndex = 13
        Me.colCashable1.Width = 115
        '
        'colTotalCashIn
        '
        Me.colTotalCashIn.FieldName = "TotalCashIn"
        Me.colTotalCashIn.Name = "colTotalCashIn"
        Me.colTotalCashIn.Visible = True
        Me.colTotalCashIn.VisibleIndex = 4
        '
        'colMemberSession_ID
        '
        Me.colMemberSession_ID.FieldName = "MemberSession_ID"
        Me.colMemberSession_ID.Name = "colMemberSession_ID"
        Me.colMemberSession_ID.Visible = True
        Me.colMemberSession_ID.VisibleIndex = 14
        '
        'colMemberData_Id
        '
        Me.colMemberData_Id.FieldName = "MemberData_Id"
        Me.colMemberData_Id.Name = "colMemberData_Id"
        Me.colMemberData_Id.Visible = True
        Me.colMemberData_Id.VisibleIndex = 15
        '
        'SidePanel1
        '
        Me.SidePanel1.Controls.Add(Me.GridControl1)
        Me.SidePanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.SidePanel1.Location = New System.Drawing.Point(0, 40)
        Me.SidePanel1.Name = "SidePanel1"
        Me.SidePanel1.Size = New System.Drawing.Size(1246, 687)
        Me.SidePanel1.TabIndex = 10
        Me.SidePanel1.Text = "SidePanel1"
        '
        'SidePanel2
        '
        Me.SidePanel2.Controls.Add(Me.DataLayoutControl1)
        Me.SidePanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SidePanel2.Location = New System.Drawing.Point(1246, 40)
        Me.SidePanel2.Name = "SidePanel2"
        Me.SidePanel2.Size = New System.Drawing.Size(307, 687)
        Me.SidePanel2.TabIndex = 11
        Me.SidePanel2.Text = "SidePanel2"
        '
        'frmAllsessions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1553, 747)
        Me.Controls.Add(Me.SidePanel2)
        Me.Controls.Add(Me.SidePanel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmAllsessions"
        Me.Text = "frmAllsessions"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PSAlertBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.reEgm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.reAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.AlertTypeImageComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AlertNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxFundsInTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxMinutesAtMachineTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LossToFundsInRatioThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinMemberSessBreakTimeMinutesTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinLossAmountThresholdDecTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAlertType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMaxFundsIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMaxMinutesAtMachine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForLossToFundsInRatioThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMinMemberSessBreakTimeMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMinLossAmountThresholdDec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAlertName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AMCBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel1.ResumeLayout(False)
        Me.SidePanel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarAlert As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemLookUpEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents BarDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Barcashable As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Baregmedit As DevExpress.XtraBars.BarEditItem
    Friend WithEvents reEgm As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents BarEgmName As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarsetPath As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barAddmember As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDeleteMember As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarClearPm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents reAlert As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents PSAlertBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents AlertTypeImageComboBoxEdit As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents AlertNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MaxFundsInTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MaxMinutesAtMachineTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LossToFundsInRatioThresholdTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MinMemberSessBreakTimeMinutesTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MinLossAmountThresholdDecTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemForAlertType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForAlertName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMaxFundsIn As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMaxMinutesAtMachine As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForLossToFundsInRatioThreshold As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMinMemberSessBreakTimeMinutes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMinLossAmountThresholdDec As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents AMCBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SidePanel1 As DevExpress.XtraEditors.SidePanel
    Friend WithEvents SidePanel2 As DevExpress.XtraEditors.SidePanel
    Friend WithEvents colLongSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGMID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSite_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colUpdateTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDebit_Non_Electronic As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDebit_Electronic As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTicketedFundsIn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colHandpayAndVoucher As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGameAndSAPWon As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTurnover As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGamesPlayed As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCashable1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSessionCount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMinutesatmachines As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotalCashIn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarTestLongsession As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colMemberSession_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMemberData_Id As DevExpress.XtraGrid.Columns.GridColumn
End Class
