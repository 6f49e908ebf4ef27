<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMachineGroupAverages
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
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barSave = New DevExpress.XtraBars.BarButtonItem()
        Me.FundsInTurnover_AveragesBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.AverageTurnOverToFundsInTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AverageCashOutToWinsStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AverageFundsIndecTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AverageBetsizeDecTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForAverageTurnOverToFundsIn = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAverageCashOutToWinsString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAverageFundsIndec = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAverageBetsizeDec = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsInTurnover_AveragesBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.AverageTurnOverToFundsInTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AverageCashOutToWinsStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AverageFundsIndecTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AverageBetsizeDecTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAverageTurnOverToFundsIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAverageCashOutToWinsString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAverageFundsIndec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAverageBetsizeDec, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.Text = "Tools"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(800, 47)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 450)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(800, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 47)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 403)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(800, 47)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 403)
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
        'barSave
        '
        Me.barSave.Caption = "Save"
        Me.barSave.CausesValidation = True
        Me.barSave.Id = 3
        Me.barSave.ImageOptions.Image = Global.ValraNia.My.Resources.Resources._32_Save
        Me.barSave.Name = "barSave"
        '
        'FundsInTurnover_AveragesBindingSource
        '
        Me.FundsInTurnover_AveragesBindingSource.DataSource = GetType(DAL.OBJ.FundsInTurnover.Averages)
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.AverageTurnOverToFundsInTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AverageCashOutToWinsStringTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AverageFundsIndecTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AverageBetsizeDecTextEdit)
        Me.DataLayoutControl1.DataSource = Me.FundsInTurnover_AveragesBindingSource
        Me.DataLayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataLayoutControl1.Location = New System.Drawing.Point(0, 47)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(1120, 204, 450, 400))
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(800, 403)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'AverageTurnOverToFundsInTextEdit
        '
        Me.AverageTurnOverToFundsInTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.FundsInTurnover_AveragesBindingSource, "AverageTurnOverToFundsIn", True))
        Me.AverageTurnOverToFundsInTextEdit.Location = New System.Drawing.Point(176, 25)
        Me.AverageTurnOverToFundsInTextEdit.MenuManager = Me.BarManager1
        Me.AverageTurnOverToFundsInTextEdit.Name = "AverageTurnOverToFundsInTextEdit"
        Me.AverageTurnOverToFundsInTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.AverageTurnOverToFundsInTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.AverageTurnOverToFundsInTextEdit.Properties.DisplayFormat.FormatString = "{0:#,0.000}"
        Me.AverageTurnOverToFundsInTextEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.AverageTurnOverToFundsInTextEdit.Properties.Mask.EditMask = "n3"
        Me.AverageTurnOverToFundsInTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.AverageTurnOverToFundsInTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.AverageTurnOverToFundsInTextEdit.Size = New System.Drawing.Size(599, 20)
        Me.AverageTurnOverToFundsInTextEdit.StyleController = Me.DataLayoutControl1
        Me.AverageTurnOverToFundsInTextEdit.TabIndex = 4
        '
        'AverageCashOutToWinsStringTextEdit
        '
        Me.AverageCashOutToWinsStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.FundsInTurnover_AveragesBindingSource, "AverageCashOutToWinsString", True))
        Me.AverageCashOutToWinsStringTextEdit.Location = New System.Drawing.Point(176, 75)
        Me.AverageCashOutToWinsStringTextEdit.MenuManager = Me.BarManager1
        Me.AverageCashOutToWinsStringTextEdit.Name = "AverageCashOutToWinsStringTextEdit"
        Me.AverageCashOutToWinsStringTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.AverageCashOutToWinsStringTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.AverageCashOutToWinsStringTextEdit.Properties.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.AverageCashOutToWinsStringTextEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.AverageCashOutToWinsStringTextEdit.Properties.ReadOnly = True
        Me.AverageCashOutToWinsStringTextEdit.Size = New System.Drawing.Size(599, 20)
        Me.AverageCashOutToWinsStringTextEdit.StyleController = Me.DataLayoutControl1
        Me.AverageCashOutToWinsStringTextEdit.TabIndex = 6
        '
        'AverageFundsIndecTextEdit
        '
        Me.AverageFundsIndecTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.FundsInTurnover_AveragesBindingSource, "AverageFundsIndec", True))
        Me.AverageFundsIndecTextEdit.Location = New System.Drawing.Point(176, 125)
        Me.AverageFundsIndecTextEdit.MenuManager = Me.BarManager1
        Me.AverageFundsIndecTextEdit.Name = "AverageFundsIndecTextEdit"
        Me.AverageFundsIndecTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.AverageFundsIndecTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.AverageFundsIndecTextEdit.Properties.DisplayFormat.FormatString = "{0:#,0.00}"
        Me.AverageFundsIndecTextEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.AverageFundsIndecTextEdit.Properties.Mask.EditMask = "n2"
        Me.AverageFundsIndecTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.AverageFundsIndecTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.AverageFundsIndecTextEdit.Properties.ReadOnly = True
        Me.AverageFundsIndecTextEdit.Size = New System.Drawing.Size(599, 20)
        Me.AverageFundsIndecTextEdit.StyleController = Me.DataLayoutControl1
        Me.AverageFundsIndecTextEdit.TabIndex = 7
        '
        'AverageBetsizeDecTextEdit
        '
        Me.AverageBetsizeDecTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.FundsInTurnover_AveragesBindingSource, "AverageBetsizeDec", True))
        Me.AverageBetsizeDecTextEdit.Location = New System.Drawing.Point(176, 175)
        Me.AverageBetsizeDecTextEdit.MenuManager = Me.BarManager1
        Me.AverageBetsizeDecTextEdit.Name = "AverageBetsizeDecTextEdit"
        Me.AverageBetsizeDecTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.AverageBetsizeDecTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.AverageBetsizeDecTextEdit.Properties.DisplayFormat.FormatString = "{0:#,0.000}"
        Me.AverageBetsizeDecTextEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.AverageBetsizeDecTextEdit.Properties.Mask.EditMask = "n3"
        Me.AverageBetsizeDecTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.AverageBetsizeDecTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.AverageBetsizeDecTextEdit.Properties.ReadOnly = True
        Me.AverageBetsizeDecTextEdit.Size = New System.Drawing.Size(599, 20)
        Me.AverageBetsizeDecTextEdit.StyleController = Me.DataLayoutControl1
        Me.AverageBetsizeDecTextEdit.TabIndex = 8
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(800, 403)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForAverageTurnOverToFundsIn, Me.ItemForAverageCashOutToWinsString, Me.ItemForAverageFundsIndec, Me.ItemForAverageBetsizeDec})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(780, 383)
        '
        'ItemForAverageTurnOverToFundsIn
        '
        Me.ItemForAverageTurnOverToFundsIn.Control = Me.AverageTurnOverToFundsInTextEdit
        Me.ItemForAverageTurnOverToFundsIn.Location = New System.Drawing.Point(0, 0)
        Me.ItemForAverageTurnOverToFundsIn.Name = "ItemForAverageTurnOverToFundsIn"
        Me.ItemForAverageTurnOverToFundsIn.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForAverageTurnOverToFundsIn.Size = New System.Drawing.Size(780, 50)
        Me.ItemForAverageTurnOverToFundsIn.Text = "Average Turnover To Funds In"
        Me.ItemForAverageTurnOverToFundsIn.TextSize = New System.Drawing.Size(148, 13)
        '
        'ItemForAverageCashOutToWinsString
        '
        Me.ItemForAverageCashOutToWinsString.Control = Me.AverageCashOutToWinsStringTextEdit
        Me.ItemForAverageCashOutToWinsString.Location = New System.Drawing.Point(0, 50)
        Me.ItemForAverageCashOutToWinsString.Name = "ItemForAverageCashOutToWinsString"
        Me.ItemForAverageCashOutToWinsString.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForAverageCashOutToWinsString.Size = New System.Drawing.Size(780, 50)
        Me.ItemForAverageCashOutToWinsString.Text = "Average Cash Out To Wins"
        Me.ItemForAverageCashOutToWinsString.TextSize = New System.Drawing.Size(148, 13)
        '
        'ItemForAverageFundsIndec
        '
        Me.ItemForAverageFundsIndec.Control = Me.AverageFundsIndecTextEdit
        Me.ItemForAverageFundsIndec.Location = New System.Drawing.Point(0, 100)
        Me.ItemForAverageFundsIndec.Name = "ItemForAverageFundsIndec"
        Me.ItemForAverageFundsIndec.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForAverageFundsIndec.Size = New System.Drawing.Size(780, 50)
        Me.ItemForAverageFundsIndec.Text = "Average Funds In Per Session"
        Me.ItemForAverageFundsIndec.TextSize = New System.Drawing.Size(148, 13)
        '
        'ItemForAverageBetsizeDec
        '
        Me.ItemForAverageBetsizeDec.Control = Me.AverageBetsizeDecTextEdit
        Me.ItemForAverageBetsizeDec.Location = New System.Drawing.Point(0, 150)
        Me.ItemForAverageBetsizeDec.Name = "ItemForAverageBetsizeDec"
        Me.ItemForAverageBetsizeDec.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForAverageBetsizeDec.Size = New System.Drawing.Size(780, 233)
        Me.ItemForAverageBetsizeDec.Text = "Average Bet Size"
        Me.ItemForAverageBetsizeDec.TextSize = New System.Drawing.Size(148, 13)
        '
        'frmMachineGroupAverages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.ValraNia.My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmMachineGroupAverages"
        Me.Text = "Machine Group Averages"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsInTurnover_AveragesBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.AverageTurnOverToFundsInTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AverageCashOutToWinsStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AverageFundsIndecTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AverageBetsizeDecTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAverageTurnOverToFundsIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAverageCashOutToWinsString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAverageFundsIndec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAverageBetsizeDec, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents FundsInTurnover_AveragesBindingSource As BindingSource
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents AverageTurnOverToFundsInTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents AverageCashOutToWinsStringTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents AverageFundsIndecTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents AverageBetsizeDecTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemForAverageTurnOverToFundsIn As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForAverageCashOutToWinsString As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForAverageFundsIndec As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForAverageBetsizeDec As DevExpress.XtraLayout.LayoutControlItem
End Class
