<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGroupConfigSettings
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
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarTestCon = New DevExpress.XtraBars.BarButtonItem()
        Me.MachineConfigSettingsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.UpdateTimeInSecondsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TotalSecondsBeforeDormantTextEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.TotalSecondsBeforeRepeatAlertSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.StatisticsDayCountTextEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.ReportMinutesAfterAlertTextEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.ReportMinutesBeforeAlertTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.SiteOpeningDTTimeEdit = New DevExpress.XtraEditors.TimeEdit()
        Me.MinimumBalanceBeforeDormantTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TicketFundsInDivisorDollarsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.SearchVariancePcntForSimilarFundsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.SearchMinutesForSimilarFundsSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.VenueGroupTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.CherrycheckAuthorisationStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.UseMemberDataCreationTimeCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.AutoSearchMinutesForJoinedSessionsSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.DataFailTimeOutMinutesSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.ConnectionFailTimeoutMinutesSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.MinimumBeforeDormantTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.SiteTimeForValueResetDateEdit = New DevExpress.XtraEditors.TimeEdit()
        Me.MaxMatchSecondsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MatchRecentCardoutsCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ZeroBalanceTimeOutSecondsLookUpEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MaxMinutesBetweenTicketsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.NoSingleSessionAlertRequiredCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.MaxCountMemSessTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ExcludeTicketoutForAMLCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.CardNotOutAcceptDelayMinsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.CardNotOutDenyDataMinsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForUpdateTimeInSeconds = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTotalSecondsBeforeRepeatAlert = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForStatisticsDayCount = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForReportMinutesBeforeAlert = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTicketFundsInDivisorDollars = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSearchVariancePcntForSimilarFunds = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForReportMinutesAfterAlert = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForVenueGroup = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForCherrycheckAuthorisationString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAutoSearchMinutesForJoinedSessions = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSearchMinutesForSimilarFunds = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForDataFailTimeOutMinutes = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForConnectionFailTimeoutMinutes = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMinimumBeforeDormant = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator1 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.SimpleSeparator2 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.SimpleSeparator3 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.ItemForTimeoutSecsAfterReachingMinBalance = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTotalSecondsBeforeDormant = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMinimumBalanceBeforeDormant = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSiteTimeForValueReset = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForUseMemberDataCreationTime = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForSiteOpeningDT = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMaxMatchSeconds = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMatchRecentCardouts = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForZeroBalanceTimeOutSeconds = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMaxMinutesBetweenTickets = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForNoSingleSessionAlertRequired = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForMaxCountMemSess = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForExcludeTicketoutForAML = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForCardNotOutDenyDataMins = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForCardNotOutAcceptDelayMins = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ClosingTimeTimeEdit = New DevExpress.XtraEditors.TimeEdit()
        Me.ItemForClosingTime = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MachineConfigSettingsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.UpdateTimeInSecondsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalSecondsBeforeDormantTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalSecondsBeforeRepeatAlertSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatisticsDayCountTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReportMinutesAfterAlertTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReportMinutesBeforeAlertTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SiteOpeningDTTimeEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinimumBalanceBeforeDormantTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TicketFundsInDivisorDollarsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchVariancePcntForSimilarFundsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchMinutesForSimilarFundsSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VenueGroupTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CherrycheckAuthorisationStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UseMemberDataCreationTimeCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AutoSearchMinutesForJoinedSessionsSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataFailTimeOutMinutesSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConnectionFailTimeoutMinutesSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinimumBeforeDormantTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeoutSecsAfterReachingMinBalanceTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SiteTimeForValueResetDateEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxMatchSecondsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MatchRecentCardoutsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZeroBalanceTimeOutSecondsLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxMinutesBetweenTicketsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NoSingleSessionAlertRequiredCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxCountMemSessTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExcludeTicketoutForAMLCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CardNotOutAcceptDelayMinsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CardNotOutDenyDataMinsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForUpdateTimeInSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTotalSecondsBeforeRepeatAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForStatisticsDayCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForReportMinutesBeforeAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTicketFundsInDivisorDollars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSearchVariancePcntForSimilarFunds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForReportMinutesAfterAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForVenueGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForCherrycheckAuthorisationString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAutoSearchMinutesForJoinedSessions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSearchMinutesForSimilarFunds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDataFailTimeOutMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForConnectionFailTimeoutMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMinimumBeforeDormant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTimeoutSecsAfterReachingMinBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTotalSecondsBeforeDormant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMinimumBalanceBeforeDormant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSiteTimeForValueReset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForUseMemberDataCreationTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForSiteOpeningDT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMaxMatchSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMatchRecentCardouts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForZeroBalanceTimeOutSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMaxMinutesBetweenTickets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForNoSingleSessionAlertRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForMaxCountMemSess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForExcludeTicketoutForAML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForCardNotOutDenyDataMins, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForCardNotOutAcceptDelayMins, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClosingTimeTimeEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForClosingTime, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barSave, Me.BarExit, Me.BarTestCon})
        Me.BarManager1.MaxItemId = 3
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
        Me.barSave.Id = 0
        Me.barSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.barSave.Name = "barSave"
        '
        'BarExit
        '
        Me.BarExit.Caption = "Exit"
        Me.BarExit.Id = 1
        Me.BarExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.BarExit.Name = "BarExit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(778, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 906)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(778, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 866)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(778, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 866)
        '
        'BarTestCon
        '
        Me.BarTestCon.Caption = "Test Connection"
        Me.BarTestCon.Id = 2
        Me.BarTestCon.ImageOptions.Image = My.Resources.Resources.Shape_Perpendicular_Line
        Me.BarTestCon.Name = "BarTestCon"
        '
        'MachineConfigSettingsBindingSource
        '
        Me.MachineConfigSettingsBindingSource.DataSource = GetType(DAL.OBJ.SiteConfigSetting)
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.UpdateTimeInSecondsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.TotalSecondsBeforeDormantTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.TotalSecondsBeforeRepeatAlertSpinEdit)
        Me.DataLayoutControl1.Controls.Add(Me.StatisticsDayCountTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ReportMinutesAfterAlertTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ReportMinutesBeforeAlertTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.SiteOpeningDTTimeEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MinimumBalanceBeforeDormantTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.TicketFundsInDivisorDollarsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.SearchVariancePcntForSimilarFundsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.SearchMinutesForSimilarFundsSpinEdit)
        Me.DataLayoutControl1.Controls.Add(Me.VenueGroupTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.CherrycheckAuthorisationStringTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.UseMemberDataCreationTimeCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AutoSearchMinutesForJoinedSessionsSpinEdit)
        Me.DataLayoutControl1.Controls.Add(Me.DataFailTimeOutMinutesSpinEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ConnectionFailTimeoutMinutesSpinEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MinimumBeforeDormantTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.TimeoutSecsAfterReachingMinBalanceTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.SiteTimeForValueResetDateEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MaxMatchSecondsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MatchRecentCardoutsCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ZeroBalanceTimeOutSecondsLookUpEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MaxMinutesBetweenTicketsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.NoSingleSessionAlertRequiredCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.MaxCountMemSessTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ExcludeTicketoutForAMLCheckEdit)
        Me.DataLayoutControl1.Controls.Add(Me.CardNotOutAcceptDelayMinsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.CardNotOutDenyDataMinsTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.ClosingTimeTimeEdit)
        Me.DataLayoutControl1.DataSource = Me.MachineConfigSettingsBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(41, 69)
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(1255, 304, 650, 400))
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(713, 829)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'UpdateTimeInSecondsTextEdit
        '
        Me.UpdateTimeInSecondsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "UpdateTimeInSeconds", True))
        Me.UpdateTimeInSecondsTextEdit.Location = New System.Drawing.Point(275, 203)
        Me.UpdateTimeInSecondsTextEdit.MenuManager = Me.BarManager1
        Me.UpdateTimeInSecondsTextEdit.Name = "UpdateTimeInSecondsTextEdit"
        Me.UpdateTimeInSecondsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.UpdateTimeInSecondsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.UpdateTimeInSecondsTextEdit.Properties.Mask.EditMask = "F"
        Me.UpdateTimeInSecondsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.UpdateTimeInSecondsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.UpdateTimeInSecondsTextEdit.Size = New System.Drawing.Size(61, 20)
        Me.UpdateTimeInSecondsTextEdit.StyleController = Me.DataLayoutControl1
        Me.UpdateTimeInSecondsTextEdit.TabIndex = 11
        '
        'TotalSecondsBeforeDormantTextEdit
        '
        Me.TotalSecondsBeforeDormantTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "TotalSecondsBeforeDormant", True))
        Me.TotalSecondsBeforeDormantTextEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.TotalSecondsBeforeDormantTextEdit.Location = New System.Drawing.Point(611, 111)
        Me.TotalSecondsBeforeDormantTextEdit.MenuManager = Me.BarManager1
        Me.TotalSecondsBeforeDormantTextEdit.Name = "TotalSecondsBeforeDormantTextEdit"
        Me.TotalSecondsBeforeDormantTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TotalSecondsBeforeDormantTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TotalSecondsBeforeDormantTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TotalSecondsBeforeDormantTextEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.TotalSecondsBeforeDormantTextEdit.Properties.Mask.EditMask = "N0"
        Me.TotalSecondsBeforeDormantTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TotalSecondsBeforeDormantTextEdit.Properties.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.TotalSecondsBeforeDormantTextEdit.Size = New System.Drawing.Size(82, 20)
        Me.TotalSecondsBeforeDormantTextEdit.StyleController = Me.DataLayoutControl1
        Me.TotalSecondsBeforeDormantTextEdit.TabIndex = 12
        '
        'TotalSecondsBeforeRepeatAlertSpinEdit
        '
        Me.TotalSecondsBeforeRepeatAlertSpinEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "TotalSecondsBeforeRepeatAlert", True))
        Me.TotalSecondsBeforeRepeatAlertSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.TotalSecondsBeforeRepeatAlertSpinEdit.Location = New System.Drawing.Point(275, 243)
        Me.TotalSecondsBeforeRepeatAlertSpinEdit.MenuManager = Me.BarManager1
        Me.TotalSecondsBeforeRepeatAlertSpinEdit.Name = "TotalSecondsBeforeRepeatAlertSpinEdit"
        Me.TotalSecondsBeforeRepeatAlertSpinEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TotalSecondsBeforeRepeatAlertSpinEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TotalSecondsBeforeRepeatAlertSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TotalSecondsBeforeRepeatAlertSpinEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.TotalSecondsBeforeRepeatAlertSpinEdit.Properties.Mask.EditMask = "N0"
        Me.TotalSecondsBeforeRepeatAlertSpinEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TotalSecondsBeforeRepeatAlertSpinEdit.Properties.MaxValue = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.TotalSecondsBeforeRepeatAlertSpinEdit.Size = New System.Drawing.Size(61, 20)
        Me.TotalSecondsBeforeRepeatAlertSpinEdit.StyleController = Me.DataLayoutControl1
        Me.TotalSecondsBeforeRepeatAlertSpinEdit.TabIndex = 13
        '
        'StatisticsDayCountTextEdit
        '
        Me.StatisticsDayCountTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "StatisticsDayCount", True))
        Me.StatisticsDayCountTextEdit.EditValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.StatisticsDayCountTextEdit.Location = New System.Drawing.Point(275, 283)
        Me.StatisticsDayCountTextEdit.MenuManager = Me.BarManager1
        Me.StatisticsDayCountTextEdit.Name = "StatisticsDayCountTextEdit"
        Me.StatisticsDayCountTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.StatisticsDayCountTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.StatisticsDayCountTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.StatisticsDayCountTextEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.StatisticsDayCountTextEdit.Properties.Mask.EditMask = "N0"
        Me.StatisticsDayCountTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.StatisticsDayCountTextEdit.Properties.MaxValue = New Decimal(New Integer() {200, 0, 0, 0})
        Me.StatisticsDayCountTextEdit.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.StatisticsDayCountTextEdit.Size = New System.Drawing.Size(61, 20)
        Me.StatisticsDayCountTextEdit.StyleController = Me.DataLayoutControl1
        Me.StatisticsDayCountTextEdit.TabIndex = 14
        '
        'ReportMinutesAfterAlertTextEdit
        '
        Me.ReportMinutesAfterAlertTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "ReportMinutesAfterAlert", True))
        Me.ReportMinutesAfterAlertTextEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ReportMinutesAfterAlertTextEdit.Location = New System.Drawing.Point(611, 283)
        Me.ReportMinutesAfterAlertTextEdit.MenuManager = Me.BarManager1
        Me.ReportMinutesAfterAlertTextEdit.Name = "ReportMinutesAfterAlertTextEdit"
        Me.ReportMinutesAfterAlertTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.ReportMinutesAfterAlertTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ReportMinutesAfterAlertTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ReportMinutesAfterAlertTextEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.ReportMinutesAfterAlertTextEdit.Properties.Mask.EditMask = "N0"
        Me.ReportMinutesAfterAlertTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.ReportMinutesAfterAlertTextEdit.Size = New System.Drawing.Size(82, 20)
        Me.ReportMinutesAfterAlertTextEdit.StyleController = Me.DataLayoutControl1
        Me.ReportMinutesAfterAlertTextEdit.TabIndex = 15
        '
        'ReportMinutesBeforeAlertTextEdit
        '
        Me.ReportMinutesBeforeAlertTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "ReportMinutesBeforeAlert", True))
        Me.ReportMinutesBeforeAlertTextEdit.Location = New System.Drawing.Point(275, 323)
        Me.ReportMinutesBeforeAlertTextEdit.MenuManager = Me.BarManager1
        Me.ReportMinutesBeforeAlertTextEdit.Name = "ReportMinutesBeforeAlertTextEdit"
        Me.ReportMinutesBeforeAlertTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.ReportMinutesBeforeAlertTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ReportMinutesBeforeAlertTextEdit.Properties.Mask.EditMask = "N0"
        Me.ReportMinutesBeforeAlertTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.ReportMinutesBeforeAlertTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.ReportMinutesBeforeAlertTextEdit.Size = New System.Drawing.Size(61, 20)
        Me.ReportMinutesBeforeAlertTextEdit.StyleController = Me.DataLayoutControl1
        Me.ReportMinutesBeforeAlertTextEdit.TabIndex = 16
        '
        'SiteOpeningDTTimeEdit
        '
        Me.SiteOpeningDTTimeEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "SiteOpeningDT", True))
        Me.SiteOpeningDTTimeEdit.EditValue = New Date(2022, 6, 30, 0, 0, 0, 0)
        Me.SiteOpeningDTTimeEdit.Location = New System.Drawing.Point(275, 493)
        Me.SiteOpeningDTTimeEdit.MenuManager = Me.BarManager1
        Me.SiteOpeningDTTimeEdit.Name = "SiteOpeningDTTimeEdit"
        Me.SiteOpeningDTTimeEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SiteOpeningDTTimeEdit.Properties.DisplayFormat.FormatString = "HH:mm:ss"
        Me.SiteOpeningDTTimeEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.SiteOpeningDTTimeEdit.Properties.EditFormat.FormatString = "HH:mm:ss"
        Me.SiteOpeningDTTimeEdit.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.SiteOpeningDTTimeEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.SiteOpeningDTTimeEdit.Properties.Mask.EditMask = "HH:mm:ss"
        Me.SiteOpeningDTTimeEdit.Properties.TimeEditStyle = DevExpress.XtraEditors.Repository.TimeEditStyle.TouchUI
        Me.SiteOpeningDTTimeEdit.Size = New System.Drawing.Size(71, 20)
        Me.SiteOpeningDTTimeEdit.StyleController = Me.DataLayoutControl1
        Me.SiteOpeningDTTimeEdit.TabIndex = 17
        '
        'MinimumBalanceBeforeDormantTextEdit
        '
        Me.MinimumBalanceBeforeDormantTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "MinimumBalanceBeforeDormant", True))
        Me.MinimumBalanceBeforeDormantTextEdit.Location = New System.Drawing.Point(275, 151)
        Me.MinimumBalanceBeforeDormantTextEdit.MenuManager = Me.BarManager1
        Me.MinimumBalanceBeforeDormantTextEdit.Name = "MinimumBalanceBeforeDormantTextEdit"
        Me.MinimumBalanceBeforeDormantTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MinimumBalanceBeforeDormantTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MinimumBalanceBeforeDormantTextEdit.Properties.Mask.EditMask = "n2"
        Me.MinimumBalanceBeforeDormantTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MinimumBalanceBeforeDormantTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MinimumBalanceBeforeDormantTextEdit.Size = New System.Drawing.Size(61, 20)
        Me.MinimumBalanceBeforeDormantTextEdit.StyleController = Me.DataLayoutControl1
        Me.MinimumBalanceBeforeDormantTextEdit.TabIndex = 20
        '
        'TicketFundsInDivisorDollarsTextEdit
        '
        Me.TicketFundsInDivisorDollarsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "TicketFundsInDivisorDollars", True))
        Me.TicketFundsInDivisorDollarsTextEdit.Location = New System.Drawing.Point(611, 203)
        Me.TicketFundsInDivisorDollarsTextEdit.MenuManager = Me.BarManager1
        Me.TicketFundsInDivisorDollarsTextEdit.Name = "TicketFundsInDivisorDollarsTextEdit"
        Me.TicketFundsInDivisorDollarsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TicketFundsInDivisorDollarsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TicketFundsInDivisorDollarsTextEdit.Properties.Mask.EditMask = "c"
        Me.TicketFundsInDivisorDollarsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TicketFundsInDivisorDollarsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TicketFundsInDivisorDollarsTextEdit.Size = New System.Drawing.Size(82, 20)
        Me.TicketFundsInDivisorDollarsTextEdit.StyleController = Me.DataLayoutControl1
        Me.TicketFundsInDivisorDollarsTextEdit.TabIndex = 21
        '
        'SearchVariancePcntForSimilarFundsTextEdit
        '
        Me.SearchVariancePcntForSimilarFundsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "SearchVariancePcntForSimilarFunds", True))
        Me.SearchVariancePcntForSimilarFundsTextEdit.Location = New System.Drawing.Point(611, 243)
        Me.SearchVariancePcntForSimilarFundsTextEdit.MenuManager = Me.BarManager1
        Me.SearchVariancePcntForSimilarFundsTextEdit.Name = "SearchVariancePcntForSimilarFundsTextEdit"
        Me.SearchVariancePcntForSimilarFundsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.SearchVariancePcntForSimilarFundsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.SearchVariancePcntForSimilarFundsTextEdit.Properties.Mask.EditMask = "p2"
        Me.SearchVariancePcntForSimilarFundsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.SearchVariancePcntForSimilarFundsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.SearchVariancePcntForSimilarFundsTextEdit.Size = New System.Drawing.Size(82, 20)
        Me.SearchVariancePcntForSimilarFundsTextEdit.StyleController = Me.DataLayoutControl1
        Me.SearchVariancePcntForSimilarFundsTextEdit.TabIndex = 23
        '
        'SearchMinutesForSimilarFundsSpinEdit
        '
        Me.SearchMinutesForSimilarFundsSpinEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "SearchMinutesForSimilarFunds", True))
        Me.SearchMinutesForSimilarFundsSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.SearchMinutesForSimilarFundsSpinEdit.Location = New System.Drawing.Point(611, 403)
        Me.SearchMinutesForSimilarFundsSpinEdit.MenuManager = Me.BarManager1
        Me.SearchMinutesForSimilarFundsSpinEdit.Name = "SearchMinutesForSimilarFundsSpinEdit"
        Me.SearchMinutesForSimilarFundsSpinEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.SearchMinutesForSimilarFundsSpinEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.SearchMinutesForSimilarFundsSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SearchMinutesForSimilarFundsSpinEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.SearchMinutesForSimilarFundsSpinEdit.Properties.Mask.EditMask = "N0"
        Me.SearchMinutesForSimilarFundsSpinEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.SearchMinutesForSimilarFundsSpinEdit.Size = New System.Drawing.Size(82, 20)
        Me.SearchMinutesForSimilarFundsSpinEdit.StyleController = Me.DataLayoutControl1
        Me.SearchMinutesForSimilarFundsSpinEdit.TabIndex = 22
        '
        'VenueGroupTextEdit
        '
        Me.VenueGroupTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "VenueGroup", True))
        Me.VenueGroupTextEdit.Location = New System.Drawing.Point(275, 60)
        Me.VenueGroupTextEdit.MenuManager = Me.BarManager1
        Me.VenueGroupTextEdit.Name = "VenueGroupTextEdit"
        Me.VenueGroupTextEdit.Size = New System.Drawing.Size(418, 20)
        Me.VenueGroupTextEdit.StyleController = Me.DataLayoutControl1
        Me.VenueGroupTextEdit.TabIndex = 25
        '
        'CherrycheckAuthorisationStringTextEdit
        '
        Me.CherrycheckAuthorisationStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "CherrycheckAuthorisationString", True))
        Me.CherrycheckAuthorisationStringTextEdit.Location = New System.Drawing.Point(275, 363)
        Me.CherrycheckAuthorisationStringTextEdit.MenuManager = Me.BarManager1
        Me.CherrycheckAuthorisationStringTextEdit.Name = "CherrycheckAuthorisationStringTextEdit"
        Me.CherrycheckAuthorisationStringTextEdit.Properties.UseSystemPasswordChar = True
        Me.CherrycheckAuthorisationStringTextEdit.Size = New System.Drawing.Size(418, 20)
        Me.CherrycheckAuthorisationStringTextEdit.StyleController = Me.DataLayoutControl1
        Me.CherrycheckAuthorisationStringTextEdit.TabIndex = 26
        '
        'UseMemberDataCreationTimeCheckEdit
        '
        Me.UseMemberDataCreationTimeCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "UseMemberDataCreationTime", True))
        Me.UseMemberDataCreationTimeCheckEdit.Location = New System.Drawing.Point(611, 323)
        Me.UseMemberDataCreationTimeCheckEdit.MenuManager = Me.BarManager1
        Me.UseMemberDataCreationTimeCheckEdit.Name = "UseMemberDataCreationTimeCheckEdit"
        Me.UseMemberDataCreationTimeCheckEdit.Properties.Caption = ""
        Me.UseMemberDataCreationTimeCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.UseMemberDataCreationTimeCheckEdit.Size = New System.Drawing.Size(82, 20)
        Me.UseMemberDataCreationTimeCheckEdit.StyleController = Me.DataLayoutControl1
        Me.UseMemberDataCreationTimeCheckEdit.TabIndex = 27
        '
        'AutoSearchMinutesForJoinedSessionsSpinEdit
        '
        Me.AutoSearchMinutesForJoinedSessionsSpinEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "AutoSearchMinutesForJoinedSessions", True))
        Me.AutoSearchMinutesForJoinedSessionsSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.AutoSearchMinutesForJoinedSessionsSpinEdit.Location = New System.Drawing.Point(275, 403)
        Me.AutoSearchMinutesForJoinedSessionsSpinEdit.MenuManager = Me.BarManager1
        Me.AutoSearchMinutesForJoinedSessionsSpinEdit.Name = "AutoSearchMinutesForJoinedSessionsSpinEdit"
        Me.AutoSearchMinutesForJoinedSessionsSpinEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.AutoSearchMinutesForJoinedSessionsSpinEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.AutoSearchMinutesForJoinedSessionsSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.AutoSearchMinutesForJoinedSessionsSpinEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.AutoSearchMinutesForJoinedSessionsSpinEdit.Properties.Mask.EditMask = "N0"
        Me.AutoSearchMinutesForJoinedSessionsSpinEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.AutoSearchMinutesForJoinedSessionsSpinEdit.Size = New System.Drawing.Size(61, 20)
        Me.AutoSearchMinutesForJoinedSessionsSpinEdit.StyleController = Me.DataLayoutControl1
        Me.AutoSearchMinutesForJoinedSessionsSpinEdit.TabIndex = 28
        '
        'DataFailTimeOutMinutesSpinEdit
        '
        Me.DataFailTimeOutMinutesSpinEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "DataFailTimeOutMinutes", True))
        Me.DataFailTimeOutMinutesSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.DataFailTimeOutMinutesSpinEdit.Location = New System.Drawing.Point(280, 448)
        Me.DataFailTimeOutMinutesSpinEdit.MenuManager = Me.BarManager1
        Me.DataFailTimeOutMinutesSpinEdit.Name = "DataFailTimeOutMinutesSpinEdit"
        Me.DataFailTimeOutMinutesSpinEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.DataFailTimeOutMinutesSpinEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.DataFailTimeOutMinutesSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DataFailTimeOutMinutesSpinEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.DataFailTimeOutMinutesSpinEdit.Properties.Mask.EditMask = "N0"
        Me.DataFailTimeOutMinutesSpinEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.DataFailTimeOutMinutesSpinEdit.Size = New System.Drawing.Size(61, 20)
        Me.DataFailTimeOutMinutesSpinEdit.StyleController = Me.DataLayoutControl1
        Me.DataFailTimeOutMinutesSpinEdit.TabIndex = 29
        '
        'ConnectionFailTimeoutMinutesSpinEdit
        '
        Me.ConnectionFailTimeoutMinutesSpinEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "ConnectionFailTimeoutMinutes", True))
        Me.ConnectionFailTimeoutMinutesSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ConnectionFailTimeoutMinutesSpinEdit.Location = New System.Drawing.Point(626, 448)
        Me.ConnectionFailTimeoutMinutesSpinEdit.MenuManager = Me.BarManager1
        Me.ConnectionFailTimeoutMinutesSpinEdit.Name = "ConnectionFailTimeoutMinutesSpinEdit"
        Me.ConnectionFailTimeoutMinutesSpinEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.ConnectionFailTimeoutMinutesSpinEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ConnectionFailTimeoutMinutesSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ConnectionFailTimeoutMinutesSpinEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.ConnectionFailTimeoutMinutesSpinEdit.Properties.Mask.EditMask = "N0"
        Me.ConnectionFailTimeoutMinutesSpinEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.ConnectionFailTimeoutMinutesSpinEdit.Size = New System.Drawing.Size(62, 20)
        Me.ConnectionFailTimeoutMinutesSpinEdit.StyleController = Me.DataLayoutControl1
        Me.ConnectionFailTimeoutMinutesSpinEdit.TabIndex = 30
        '
        'MinimumBeforeDormantTextEdit
        '
        Me.MinimumBeforeDormantTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "MinimumBeforeDormant", True))
        Me.MinimumBeforeDormantTextEdit.Location = New System.Drawing.Point(275, 111)
        Me.MinimumBeforeDormantTextEdit.MenuManager = Me.BarManager1
        Me.MinimumBeforeDormantTextEdit.Name = "MinimumBeforeDormantTextEdit"
        Me.MinimumBeforeDormantTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MinimumBeforeDormantTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MinimumBeforeDormantTextEdit.Properties.Mask.EditMask = "F"
        Me.MinimumBeforeDormantTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MinimumBeforeDormantTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MinimumBeforeDormantTextEdit.Size = New System.Drawing.Size(61, 20)
        Me.MinimumBeforeDormantTextEdit.StyleController = Me.DataLayoutControl1
        Me.MinimumBeforeDormantTextEdit.TabIndex = 31
        '
        'TimeoutSecsAfterReachingMinBalanceTextEdit
        '
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "TimeoutSecsAfterReachingMinBalance", True))
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit.Location = New System.Drawing.Point(611, 151)
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit.MenuManager = Me.BarManager1
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit.Name = "TimeoutSecsAfterReachingMinBalanceTextEdit"
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit.Properties.MaskSettings.Set("mask", "N0")
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit.Size = New System.Drawing.Size(82, 20)
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit.StyleController = Me.DataLayoutControl1
        Me.TimeoutSecsAfterReachingMinBalanceTextEdit.TabIndex = 24
        '
        'SiteTimeForValueResetDateEdit
        '
        Me.SiteTimeForValueResetDateEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "SiteTimeForValueReset", True))
        Me.SiteTimeForValueResetDateEdit.EditValue = Nothing
        Me.SiteTimeForValueResetDateEdit.Location = New System.Drawing.Point(621, 493)
        Me.SiteTimeForValueResetDateEdit.MenuManager = Me.BarManager1
        Me.SiteTimeForValueResetDateEdit.Name = "SiteTimeForValueResetDateEdit"
        Me.SiteTimeForValueResetDateEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SiteTimeForValueResetDateEdit.Properties.DisplayFormat.FormatString = "HH:mm:ss"
        Me.SiteTimeForValueResetDateEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.SiteTimeForValueResetDateEdit.Properties.EditFormat.FormatString = """HH:mm:ss"""
        Me.SiteTimeForValueResetDateEdit.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.SiteTimeForValueResetDateEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.SiteTimeForValueResetDateEdit.Properties.MaskSettings.Set("mask", "HH:mm:ss")
        Me.SiteTimeForValueResetDateEdit.Size = New System.Drawing.Size(72, 20)
        Me.SiteTimeForValueResetDateEdit.StyleController = Me.DataLayoutControl1
        Me.SiteTimeForValueResetDateEdit.TabIndex = 32
        '
        'MaxMatchSecondsTextEdit
        '
        Me.MaxMatchSecondsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "MaxMatchSeconds", True))
        Me.MaxMatchSecondsTextEdit.Location = New System.Drawing.Point(275, 573)
        Me.MaxMatchSecondsTextEdit.MenuManager = Me.BarManager1
        Me.MaxMatchSecondsTextEdit.Name = "MaxMatchSecondsTextEdit"
        Me.MaxMatchSecondsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MaxMatchSecondsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MaxMatchSecondsTextEdit.Properties.Mask.EditMask = "N0"
        Me.MaxMatchSecondsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MaxMatchSecondsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MaxMatchSecondsTextEdit.Size = New System.Drawing.Size(418, 20)
        Me.MaxMatchSecondsTextEdit.StyleController = Me.DataLayoutControl1
        Me.MaxMatchSecondsTextEdit.TabIndex = 33
        '
        'MatchRecentCardoutsCheckEdit
        '
        Me.MatchRecentCardoutsCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "MatchRecentCardouts", True))
        Me.MatchRecentCardoutsCheckEdit.Location = New System.Drawing.Point(621, 533)
        Me.MatchRecentCardoutsCheckEdit.MenuManager = Me.BarManager1
        Me.MatchRecentCardoutsCheckEdit.Name = "MatchRecentCardoutsCheckEdit"
        Me.MatchRecentCardoutsCheckEdit.Properties.Caption = ""
        Me.MatchRecentCardoutsCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.MatchRecentCardoutsCheckEdit.Size = New System.Drawing.Size(72, 20)
        Me.MatchRecentCardoutsCheckEdit.StyleController = Me.DataLayoutControl1
        Me.MatchRecentCardoutsCheckEdit.TabIndex = 34
        '
        'ZeroBalanceTimeOutSecondsLookUpEdit
        '
        Me.ZeroBalanceTimeOutSecondsLookUpEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "ZeroBalanceTimeOutSeconds", True))
        Me.ZeroBalanceTimeOutSecondsLookUpEdit.Location = New System.Drawing.Point(275, 613)
        Me.ZeroBalanceTimeOutSecondsLookUpEdit.MenuManager = Me.BarManager1
        Me.ZeroBalanceTimeOutSecondsLookUpEdit.Name = "ZeroBalanceTimeOutSecondsLookUpEdit"
        Me.ZeroBalanceTimeOutSecondsLookUpEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.ZeroBalanceTimeOutSecondsLookUpEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ZeroBalanceTimeOutSecondsLookUpEdit.Properties.Mask.EditMask = "N0"
        Me.ZeroBalanceTimeOutSecondsLookUpEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.ZeroBalanceTimeOutSecondsLookUpEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.ZeroBalanceTimeOutSecondsLookUpEdit.Size = New System.Drawing.Size(418, 20)
        Me.ZeroBalanceTimeOutSecondsLookUpEdit.StyleController = Me.DataLayoutControl1
        Me.ZeroBalanceTimeOutSecondsLookUpEdit.TabIndex = 35
        '
        'MaxMinutesBetweenTicketsTextEdit
        '
        Me.MaxMinutesBetweenTicketsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "MaxMinutesBetweenTickets", True))
        Me.MaxMinutesBetweenTicketsTextEdit.Location = New System.Drawing.Point(275, 653)
        Me.MaxMinutesBetweenTicketsTextEdit.MenuManager = Me.BarManager1
        Me.MaxMinutesBetweenTicketsTextEdit.Name = "MaxMinutesBetweenTicketsTextEdit"
        Me.MaxMinutesBetweenTicketsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MaxMinutesBetweenTicketsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MaxMinutesBetweenTicketsTextEdit.Properties.Mask.EditMask = "N0"
        Me.MaxMinutesBetweenTicketsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MaxMinutesBetweenTicketsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MaxMinutesBetweenTicketsTextEdit.Size = New System.Drawing.Size(70, 20)
        Me.MaxMinutesBetweenTicketsTextEdit.StyleController = Me.DataLayoutControl1
        Me.MaxMinutesBetweenTicketsTextEdit.TabIndex = 36
        '
        'NoSingleSessionAlertRequiredCheckEdit
        '
        Me.NoSingleSessionAlertRequiredCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "NoSingleSessionAlertRequired", True))
        Me.NoSingleSessionAlertRequiredCheckEdit.Location = New System.Drawing.Point(275, 20)
        Me.NoSingleSessionAlertRequiredCheckEdit.MenuManager = Me.BarManager1
        Me.NoSingleSessionAlertRequiredCheckEdit.Name = "NoSingleSessionAlertRequiredCheckEdit"
        Me.NoSingleSessionAlertRequiredCheckEdit.Properties.Caption = ""
        Me.NoSingleSessionAlertRequiredCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.NoSingleSessionAlertRequiredCheckEdit.Size = New System.Drawing.Size(418, 20)
        Me.NoSingleSessionAlertRequiredCheckEdit.StyleController = Me.DataLayoutControl1
        Me.NoSingleSessionAlertRequiredCheckEdit.TabIndex = 37
        '
        'MaxCountMemSessTextEdit
        '
        Me.MaxCountMemSessTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "MaxCountMemSess", True))
        Me.MaxCountMemSessTextEdit.Location = New System.Drawing.Point(620, 653)
        Me.MaxCountMemSessTextEdit.MenuManager = Me.BarManager1
        Me.MaxCountMemSessTextEdit.Name = "MaxCountMemSessTextEdit"
        Me.MaxCountMemSessTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.MaxCountMemSessTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.MaxCountMemSessTextEdit.Properties.Mask.EditMask = "N0"
        Me.MaxCountMemSessTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.MaxCountMemSessTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.MaxCountMemSessTextEdit.Size = New System.Drawing.Size(73, 20)
        Me.MaxCountMemSessTextEdit.StyleController = Me.DataLayoutControl1
        Me.MaxCountMemSessTextEdit.TabIndex = 38
        '
        'ExcludeTicketoutForAMLCheckEdit
        '
        Me.ExcludeTicketoutForAMLCheckEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "ExcludeTicketoutForAML", True))
        Me.ExcludeTicketoutForAMLCheckEdit.Location = New System.Drawing.Point(275, 693)
        Me.ExcludeTicketoutForAMLCheckEdit.MenuManager = Me.BarManager1
        Me.ExcludeTicketoutForAMLCheckEdit.Name = "ExcludeTicketoutForAMLCheckEdit"
        Me.ExcludeTicketoutForAMLCheckEdit.Properties.Caption = ""
        Me.ExcludeTicketoutForAMLCheckEdit.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.ExcludeTicketoutForAMLCheckEdit.Size = New System.Drawing.Size(71, 20)
        Me.ExcludeTicketoutForAMLCheckEdit.StyleController = Me.DataLayoutControl1
        Me.ExcludeTicketoutForAMLCheckEdit.TabIndex = 39
        '
        'CardNotOutAcceptDelayMinsTextEdit
        '
        Me.CardNotOutAcceptDelayMinsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "CardNotOutAcceptDelayMins", True))
        Me.CardNotOutAcceptDelayMinsTextEdit.Location = New System.Drawing.Point(621, 693)
        Me.CardNotOutAcceptDelayMinsTextEdit.MenuManager = Me.BarManager1
        Me.CardNotOutAcceptDelayMinsTextEdit.Name = "CardNotOutAcceptDelayMinsTextEdit"
        Me.CardNotOutAcceptDelayMinsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.CardNotOutAcceptDelayMinsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.CardNotOutAcceptDelayMinsTextEdit.Properties.Mask.EditMask = "N0"
        Me.CardNotOutAcceptDelayMinsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.CardNotOutAcceptDelayMinsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.CardNotOutAcceptDelayMinsTextEdit.Size = New System.Drawing.Size(72, 20)
        Me.CardNotOutAcceptDelayMinsTextEdit.StyleController = Me.DataLayoutControl1
        Me.CardNotOutAcceptDelayMinsTextEdit.TabIndex = 40
        '
        'CardNotOutDenyDataMinsTextEdit
        '
        Me.CardNotOutDenyDataMinsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "CardNotOutDenyDataMins", True))
        Me.CardNotOutDenyDataMinsTextEdit.Location = New System.Drawing.Point(275, 733)
        Me.CardNotOutDenyDataMinsTextEdit.MenuManager = Me.BarManager1
        Me.CardNotOutDenyDataMinsTextEdit.Name = "CardNotOutDenyDataMinsTextEdit"
        Me.CardNotOutDenyDataMinsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.CardNotOutDenyDataMinsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.CardNotOutDenyDataMinsTextEdit.Properties.Mask.EditMask = "N0"
        Me.CardNotOutDenyDataMinsTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.CardNotOutDenyDataMinsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.CardNotOutDenyDataMinsTextEdit.Size = New System.Drawing.Size(418, 20)
        Me.CardNotOutDenyDataMinsTextEdit.StyleController = Me.DataLayoutControl1
        Me.CardNotOutDenyDataMinsTextEdit.TabIndex = 41
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(713, 829)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForUpdateTimeInSeconds, Me.ItemForTotalSecondsBeforeRepeatAlert, Me.ItemForStatisticsDayCount, Me.ItemForReportMinutesBeforeAlert, Me.ItemForTicketFundsInDivisorDollars, Me.ItemForSearchVariancePcntForSimilarFunds, Me.ItemForReportMinutesAfterAlert, Me.ItemForVenueGroup, Me.ItemForCherrycheckAuthorisationString, Me.ItemForAutoSearchMinutesForJoinedSessions, Me.ItemForSearchMinutesForSimilarFunds, Me.ItemForDataFailTimeOutMinutes, Me.ItemForConnectionFailTimeoutMinutes, Me.ItemForMinimumBeforeDormant, Me.SimpleSeparator1, Me.SimpleSeparator2, Me.SimpleSeparator3, Me.ItemForTimeoutSecsAfterReachingMinBalance, Me.ItemForTotalSecondsBeforeDormant, Me.ItemForMinimumBalanceBeforeDormant, Me.ItemForSiteTimeForValueReset, Me.ItemForUseMemberDataCreationTime, Me.ItemForSiteOpeningDT, Me.ItemForMaxMatchSeconds, Me.ItemForMatchRecentCardouts, Me.ItemForZeroBalanceTimeOutSeconds, Me.ItemForMaxMinutesBetweenTickets, Me.ItemForNoSingleSessionAlertRequired, Me.ItemForMaxCountMemSess, Me.ItemForExcludeTicketoutForAML, Me.ItemForCardNotOutDenyDataMins, Me.ItemForCardNotOutAcceptDelayMins, Me.ItemForClosingTime})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(693, 809)
        '
        'ItemForUpdateTimeInSeconds
        '
        Me.ItemForUpdateTimeInSeconds.Control = Me.UpdateTimeInSecondsTextEdit
        Me.ItemForUpdateTimeInSeconds.Enabled = False
        Me.ItemForUpdateTimeInSeconds.Location = New System.Drawing.Point(0, 183)
        Me.ItemForUpdateTimeInSeconds.Name = "ItemForUpdateTimeInSeconds"
        Me.ItemForUpdateTimeInSeconds.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForUpdateTimeInSeconds.Size = New System.Drawing.Size(336, 40)
        Me.ItemForUpdateTimeInSeconds.Text = "Upload Time in Seconds"
        Me.ItemForUpdateTimeInSeconds.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForTotalSecondsBeforeRepeatAlert
        '
        Me.ItemForTotalSecondsBeforeRepeatAlert.Control = Me.TotalSecondsBeforeRepeatAlertSpinEdit
        Me.ItemForTotalSecondsBeforeRepeatAlert.Location = New System.Drawing.Point(0, 223)
        Me.ItemForTotalSecondsBeforeRepeatAlert.Name = "ItemForTotalSecondsBeforeRepeatAlert"
        Me.ItemForTotalSecondsBeforeRepeatAlert.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForTotalSecondsBeforeRepeatAlert.Size = New System.Drawing.Size(336, 40)
        Me.ItemForTotalSecondsBeforeRepeatAlert.Text = "Total Seconds Before Repeat Alert"
        Me.ItemForTotalSecondsBeforeRepeatAlert.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForStatisticsDayCount
        '
        Me.ItemForStatisticsDayCount.Control = Me.StatisticsDayCountTextEdit
        Me.ItemForStatisticsDayCount.Location = New System.Drawing.Point(0, 263)
        Me.ItemForStatisticsDayCount.Name = "ItemForStatisticsDayCount"
        Me.ItemForStatisticsDayCount.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForStatisticsDayCount.Size = New System.Drawing.Size(336, 40)
        Me.ItemForStatisticsDayCount.Text = "Statitistics Day Count"
        Me.ItemForStatisticsDayCount.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForReportMinutesBeforeAlert
        '
        Me.ItemForReportMinutesBeforeAlert.Control = Me.ReportMinutesBeforeAlertTextEdit
        Me.ItemForReportMinutesBeforeAlert.Location = New System.Drawing.Point(0, 303)
        Me.ItemForReportMinutesBeforeAlert.Name = "ItemForReportMinutesBeforeAlert"
        Me.ItemForReportMinutesBeforeAlert.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForReportMinutesBeforeAlert.Size = New System.Drawing.Size(336, 40)
        Me.ItemForReportMinutesBeforeAlert.Text = "Report Minutes Before Alert"
        Me.ItemForReportMinutesBeforeAlert.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForTicketFundsInDivisorDollars
        '
        Me.ItemForTicketFundsInDivisorDollars.Control = Me.TicketFundsInDivisorDollarsTextEdit
        Me.ItemForTicketFundsInDivisorDollars.Location = New System.Drawing.Point(336, 183)
        Me.ItemForTicketFundsInDivisorDollars.Name = "ItemForTicketFundsInDivisorDollars"
        Me.ItemForTicketFundsInDivisorDollars.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForTicketFundsInDivisorDollars.Size = New System.Drawing.Size(357, 40)
        Me.ItemForTicketFundsInDivisorDollars.Text = "Ticket Funds In Divisor Dollars"
        Me.ItemForTicketFundsInDivisorDollars.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForSearchVariancePcntForSimilarFunds
        '
        Me.ItemForSearchVariancePcntForSimilarFunds.Control = Me.SearchVariancePcntForSimilarFundsTextEdit
        Me.ItemForSearchVariancePcntForSimilarFunds.Location = New System.Drawing.Point(336, 223)
        Me.ItemForSearchVariancePcntForSimilarFunds.Name = "ItemForSearchVariancePcntForSimilarFunds"
        Me.ItemForSearchVariancePcntForSimilarFunds.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForSearchVariancePcntForSimilarFunds.Size = New System.Drawing.Size(357, 40)
        Me.ItemForSearchVariancePcntForSimilarFunds.Text = "Search Variance Pcnt For Similar Funds"
        Me.ItemForSearchVariancePcntForSimilarFunds.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForReportMinutesAfterAlert
        '
        Me.ItemForReportMinutesAfterAlert.Control = Me.ReportMinutesAfterAlertTextEdit
        Me.ItemForReportMinutesAfterAlert.Location = New System.Drawing.Point(336, 263)
        Me.ItemForReportMinutesAfterAlert.Name = "ItemForReportMinutesAfterAlert"
        Me.ItemForReportMinutesAfterAlert.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForReportMinutesAfterAlert.Size = New System.Drawing.Size(357, 40)
        Me.ItemForReportMinutesAfterAlert.Text = "Report Minutes After Alert"
        Me.ItemForReportMinutesAfterAlert.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForVenueGroup
        '
        Me.ItemForVenueGroup.Control = Me.VenueGroupTextEdit
        Me.ItemForVenueGroup.Location = New System.Drawing.Point(0, 40)
        Me.ItemForVenueGroup.Name = "ItemForVenueGroup"
        Me.ItemForVenueGroup.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForVenueGroup.Size = New System.Drawing.Size(693, 40)
        Me.ItemForVenueGroup.Text = "Grroup Name"
        Me.ItemForVenueGroup.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForCherrycheckAuthorisationString
        '
        Me.ItemForCherrycheckAuthorisationString.Control = Me.CherrycheckAuthorisationStringTextEdit
        Me.ItemForCherrycheckAuthorisationString.Location = New System.Drawing.Point(0, 343)
        Me.ItemForCherrycheckAuthorisationString.Name = "ItemForCherrycheckAuthorisationString"
        Me.ItemForCherrycheckAuthorisationString.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForCherrycheckAuthorisationString.Size = New System.Drawing.Size(693, 40)
        Me.ItemForCherrycheckAuthorisationString.Text = "Cherrycheck Authorisation String"
        Me.ItemForCherrycheckAuthorisationString.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForAutoSearchMinutesForJoinedSessions
        '
        Me.ItemForAutoSearchMinutesForJoinedSessions.Control = Me.AutoSearchMinutesForJoinedSessionsSpinEdit
        Me.ItemForAutoSearchMinutesForJoinedSessions.Location = New System.Drawing.Point(0, 383)
        Me.ItemForAutoSearchMinutesForJoinedSessions.Name = "ItemForAutoSearchMinutesForJoinedSessions"
        Me.ItemForAutoSearchMinutesForJoinedSessions.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForAutoSearchMinutesForJoinedSessions.Size = New System.Drawing.Size(336, 40)
        Me.ItemForAutoSearchMinutesForJoinedSessions.Text = "Auto Search Minutes For Joined Sessions"
        Me.ItemForAutoSearchMinutesForJoinedSessions.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForSearchMinutesForSimilarFunds
        '
        Me.ItemForSearchMinutesForSimilarFunds.Control = Me.SearchMinutesForSimilarFundsSpinEdit
        Me.ItemForSearchMinutesForSimilarFunds.Location = New System.Drawing.Point(336, 383)
        Me.ItemForSearchMinutesForSimilarFunds.Name = "ItemForSearchMinutesForSimilarFunds"
        Me.ItemForSearchMinutesForSimilarFunds.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForSearchMinutesForSimilarFunds.Size = New System.Drawing.Size(357, 40)
        Me.ItemForSearchMinutesForSimilarFunds.Text = "Search Minutes For Cash Tracking"
        Me.ItemForSearchMinutesForSimilarFunds.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForDataFailTimeOutMinutes
        '
        Me.ItemForDataFailTimeOutMinutes.Control = Me.DataFailTimeOutMinutesSpinEdit
        Me.ItemForDataFailTimeOutMinutes.Location = New System.Drawing.Point(0, 423)
        Me.ItemForDataFailTimeOutMinutes.Name = "ItemForDataFailTimeOutMinutes"
        Me.ItemForDataFailTimeOutMinutes.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForDataFailTimeOutMinutes.Size = New System.Drawing.Size(346, 50)
        Me.ItemForDataFailTimeOutMinutes.Text = "Data Fail Time Out Minutes"
        Me.ItemForDataFailTimeOutMinutes.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForConnectionFailTimeoutMinutes
        '
        Me.ItemForConnectionFailTimeoutMinutes.Control = Me.ConnectionFailTimeoutMinutesSpinEdit
        Me.ItemForConnectionFailTimeoutMinutes.Location = New System.Drawing.Point(346, 423)
        Me.ItemForConnectionFailTimeoutMinutes.Name = "ItemForConnectionFailTimeoutMinutes"
        Me.ItemForConnectionFailTimeoutMinutes.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 15)
        Me.ItemForConnectionFailTimeoutMinutes.Size = New System.Drawing.Size(347, 50)
        Me.ItemForConnectionFailTimeoutMinutes.Text = "Connection Fail Timeout Minutes"
        Me.ItemForConnectionFailTimeoutMinutes.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForMinimumBeforeDormant
        '
        Me.ItemForMinimumBeforeDormant.Control = Me.MinimumBeforeDormantTextEdit
        Me.ItemForMinimumBeforeDormant.Location = New System.Drawing.Point(0, 81)
        Me.ItemForMinimumBeforeDormant.Name = "ItemForMinimumBeforeDormant"
        Me.ItemForMinimumBeforeDormant.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 20, 10)
        Me.ItemForMinimumBeforeDormant.Size = New System.Drawing.Size(336, 50)
        Me.ItemForMinimumBeforeDormant.Text = "Upper Cashable  Dormancy Threshold"
        Me.ItemForMinimumBeforeDormant.TextSize = New System.Drawing.Size(243, 13)
        '
        'SimpleSeparator1
        '
        Me.SimpleSeparator1.Location = New System.Drawing.Point(0, 182)
        Me.SimpleSeparator1.Name = "SimpleSeparator1"
        Me.SimpleSeparator1.Size = New System.Drawing.Size(693, 1)
        '
        'SimpleSeparator2
        '
        Me.SimpleSeparator2.Location = New System.Drawing.Point(0, 80)
        Me.SimpleSeparator2.Name = "SimpleSeparator2"
        Me.SimpleSeparator2.Size = New System.Drawing.Size(693, 1)
        '
        'SimpleSeparator3
        '
        Me.SimpleSeparator3.Location = New System.Drawing.Point(0, 181)
        Me.SimpleSeparator3.Name = "SimpleSeparator3"
        Me.SimpleSeparator3.Size = New System.Drawing.Size(693, 1)
        '
        'ItemForTimeoutSecsAfterReachingMinBalance
        '
        Me.ItemForTimeoutSecsAfterReachingMinBalance.Control = Me.TimeoutSecsAfterReachingMinBalanceTextEdit
        Me.ItemForTimeoutSecsAfterReachingMinBalance.Location = New System.Drawing.Point(336, 131)
        Me.ItemForTimeoutSecsAfterReachingMinBalance.Name = "ItemForTimeoutSecsAfterReachingMinBalance"
        Me.ItemForTimeoutSecsAfterReachingMinBalance.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 20)
        Me.ItemForTimeoutSecsAfterReachingMinBalance.Size = New System.Drawing.Size(357, 50)
        Me.ItemForTimeoutSecsAfterReachingMinBalance.Text = "Lower Threshold  Timeout Seconds"
        Me.ItemForTimeoutSecsAfterReachingMinBalance.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForTotalSecondsBeforeDormant
        '
        Me.ItemForTotalSecondsBeforeDormant.Control = Me.TotalSecondsBeforeDormantTextEdit
        Me.ItemForTotalSecondsBeforeDormant.Location = New System.Drawing.Point(336, 81)
        Me.ItemForTotalSecondsBeforeDormant.Name = "ItemForTotalSecondsBeforeDormant"
        Me.ItemForTotalSecondsBeforeDormant.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 20, 10)
        Me.ItemForTotalSecondsBeforeDormant.Size = New System.Drawing.Size(357, 50)
        Me.ItemForTotalSecondsBeforeDormant.Text = "Upper Threshold  Timeout Seconds"
        Me.ItemForTotalSecondsBeforeDormant.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForMinimumBalanceBeforeDormant
        '
        Me.ItemForMinimumBalanceBeforeDormant.Control = Me.MinimumBalanceBeforeDormantTextEdit
        Me.ItemForMinimumBalanceBeforeDormant.CustomizationFormText = "Lower Cashable Threshhold"
        Me.ItemForMinimumBalanceBeforeDormant.Location = New System.Drawing.Point(0, 131)
        Me.ItemForMinimumBalanceBeforeDormant.Name = "ItemForMinimumBalanceBeforeDormant"
        Me.ItemForMinimumBalanceBeforeDormant.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForMinimumBalanceBeforeDormant.Size = New System.Drawing.Size(336, 50)
        Me.ItemForMinimumBalanceBeforeDormant.Text = "Lower Cashable  Dormancy Threshold"
        Me.ItemForMinimumBalanceBeforeDormant.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForSiteTimeForValueReset
        '
        Me.ItemForSiteTimeForValueReset.Control = Me.SiteTimeForValueResetDateEdit
        Me.ItemForSiteTimeForValueReset.Location = New System.Drawing.Point(346, 473)
        Me.ItemForSiteTimeForValueReset.Name = "ItemForSiteTimeForValueReset"
        Me.ItemForSiteTimeForValueReset.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForSiteTimeForValueReset.Size = New System.Drawing.Size(347, 40)
        Me.ItemForSiteTimeForValueReset.Text = "Site Time For Value Reset"
        Me.ItemForSiteTimeForValueReset.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForUseMemberDataCreationTime
        '
        Me.ItemForUseMemberDataCreationTime.Control = Me.UseMemberDataCreationTimeCheckEdit
        Me.ItemForUseMemberDataCreationTime.Location = New System.Drawing.Point(336, 303)
        Me.ItemForUseMemberDataCreationTime.Name = "ItemForUseMemberDataCreationTime"
        Me.ItemForUseMemberDataCreationTime.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForUseMemberDataCreationTime.Size = New System.Drawing.Size(357, 40)
        Me.ItemForUseMemberDataCreationTime.Text = "Use Member Data Creation Time"
        Me.ItemForUseMemberDataCreationTime.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForSiteOpeningDT
        '
        Me.ItemForSiteOpeningDT.Control = Me.SiteOpeningDTTimeEdit
        Me.ItemForSiteOpeningDT.CustomizationFormText = "Site Opening Time"
        Me.ItemForSiteOpeningDT.Location = New System.Drawing.Point(0, 473)
        Me.ItemForSiteOpeningDT.Name = "ItemForSiteOpeningDT"
        Me.ItemForSiteOpeningDT.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForSiteOpeningDT.Size = New System.Drawing.Size(346, 40)
        Me.ItemForSiteOpeningDT.Text = "Site Opening Time"
        Me.ItemForSiteOpeningDT.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForMaxMatchSeconds
        '
        Me.ItemForMaxMatchSeconds.Control = Me.MaxMatchSecondsTextEdit
        Me.ItemForMaxMatchSeconds.Location = New System.Drawing.Point(0, 553)
        Me.ItemForMaxMatchSeconds.Name = "ItemForMaxMatchSeconds"
        Me.ItemForMaxMatchSeconds.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForMaxMatchSeconds.Size = New System.Drawing.Size(693, 40)
        Me.ItemForMaxMatchSeconds.Text = "Max Match Seconds"
        Me.ItemForMaxMatchSeconds.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForMatchRecentCardouts
        '
        Me.ItemForMatchRecentCardouts.Control = Me.MatchRecentCardoutsCheckEdit
        Me.ItemForMatchRecentCardouts.Location = New System.Drawing.Point(346, 513)
        Me.ItemForMatchRecentCardouts.Name = "ItemForMatchRecentCardouts"
        Me.ItemForMatchRecentCardouts.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForMatchRecentCardouts.Size = New System.Drawing.Size(347, 40)
        Me.ItemForMatchRecentCardouts.Text = "Match Recent Cardouts"
        Me.ItemForMatchRecentCardouts.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForZeroBalanceTimeOutSeconds
        '
        Me.ItemForZeroBalanceTimeOutSeconds.Control = Me.ZeroBalanceTimeOutSecondsLookUpEdit
        Me.ItemForZeroBalanceTimeOutSeconds.Location = New System.Drawing.Point(0, 593)
        Me.ItemForZeroBalanceTimeOutSeconds.Name = "ItemForZeroBalanceTimeOutSeconds"
        Me.ItemForZeroBalanceTimeOutSeconds.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForZeroBalanceTimeOutSeconds.Size = New System.Drawing.Size(693, 40)
        Me.ItemForZeroBalanceTimeOutSeconds.Text = "Zero Balance Time Out Seconds"
        Me.ItemForZeroBalanceTimeOutSeconds.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForMaxMinutesBetweenTickets
        '
        Me.ItemForMaxMinutesBetweenTickets.Control = Me.MaxMinutesBetweenTicketsTextEdit
        Me.ItemForMaxMinutesBetweenTickets.Location = New System.Drawing.Point(0, 633)
        Me.ItemForMaxMinutesBetweenTickets.Name = "ItemForMaxMinutesBetweenTickets"
        Me.ItemForMaxMinutesBetweenTickets.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForMaxMinutesBetweenTickets.Size = New System.Drawing.Size(345, 40)
        Me.ItemForMaxMinutesBetweenTickets.Text = "Max Minutes Between Tickets"
        Me.ItemForMaxMinutesBetweenTickets.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForNoSingleSessionAlertRequired
        '
        Me.ItemForNoSingleSessionAlertRequired.Control = Me.NoSingleSessionAlertRequiredCheckEdit
        Me.ItemForNoSingleSessionAlertRequired.Location = New System.Drawing.Point(0, 0)
        Me.ItemForNoSingleSessionAlertRequired.Name = "ItemForNoSingleSessionAlertRequired"
        Me.ItemForNoSingleSessionAlertRequired.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForNoSingleSessionAlertRequired.Size = New System.Drawing.Size(693, 40)
        Me.ItemForNoSingleSessionAlertRequired.Text = "No Single Session Alert Required"
        Me.ItemForNoSingleSessionAlertRequired.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForMaxCountMemSess
        '
        Me.ItemForMaxCountMemSess.Control = Me.MaxCountMemSessTextEdit
        Me.ItemForMaxCountMemSess.Location = New System.Drawing.Point(345, 633)
        Me.ItemForMaxCountMemSess.Name = "ItemForMaxCountMemSess"
        Me.ItemForMaxCountMemSess.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForMaxCountMemSess.Size = New System.Drawing.Size(348, 40)
        Me.ItemForMaxCountMemSess.Text = "Maximum EGM Count for Member Session Matching"
        Me.ItemForMaxCountMemSess.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForExcludeTicketoutForAML
        '
        Me.ItemForExcludeTicketoutForAML.Control = Me.ExcludeTicketoutForAMLCheckEdit
        Me.ItemForExcludeTicketoutForAML.Location = New System.Drawing.Point(0, 673)
        Me.ItemForExcludeTicketoutForAML.Name = "ItemForExcludeTicketoutForAML"
        Me.ItemForExcludeTicketoutForAML.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForExcludeTicketoutForAML.Size = New System.Drawing.Size(346, 40)
        Me.ItemForExcludeTicketoutForAML.Tag = "Exclude Tickets Out For AML"
        Me.ItemForExcludeTicketoutForAML.Text = "Exclude Tickets Out For AML"
        Me.ItemForExcludeTicketoutForAML.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForCardNotOutDenyDataMins
        '
        Me.ItemForCardNotOutDenyDataMins.Control = Me.CardNotOutDenyDataMinsTextEdit
        Me.ItemForCardNotOutDenyDataMins.Location = New System.Drawing.Point(0, 713)
        Me.ItemForCardNotOutDenyDataMins.Name = "ItemForCardNotOutDenyDataMins"
        Me.ItemForCardNotOutDenyDataMins.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForCardNotOutDenyDataMins.Size = New System.Drawing.Size(693, 96)
        Me.ItemForCardNotOutDenyDataMins.Text = "Card Not Out Deny Data Mins"
        Me.ItemForCardNotOutDenyDataMins.TextSize = New System.Drawing.Size(243, 13)
        '
        'ItemForCardNotOutAcceptDelayMins
        '
        Me.ItemForCardNotOutAcceptDelayMins.Control = Me.CardNotOutAcceptDelayMinsTextEdit
        Me.ItemForCardNotOutAcceptDelayMins.Location = New System.Drawing.Point(346, 673)
        Me.ItemForCardNotOutAcceptDelayMins.Name = "ItemForCardNotOutAcceptDelayMins"
        Me.ItemForCardNotOutAcceptDelayMins.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForCardNotOutAcceptDelayMins.Size = New System.Drawing.Size(347, 40)
        Me.ItemForCardNotOutAcceptDelayMins.Text = "Card Not Out Accept Delay Mins"
        Me.ItemForCardNotOutAcceptDelayMins.TextSize = New System.Drawing.Size(243, 13)
        '
        'ClosingTimeTimeEdit
        '
        Me.ClosingTimeTimeEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MachineConfigSettingsBindingSource, "ClosingTime", True))
        Me.ClosingTimeTimeEdit.EditValue = New Date(2026, 5, 1, 0, 0, 0, 0)
        Me.ClosingTimeTimeEdit.Location = New System.Drawing.Point(275, 533)
        Me.ClosingTimeTimeEdit.MenuManager = Me.BarManager1
        Me.ClosingTimeTimeEdit.Name = "ClosingTimeTimeEdit"
        Me.ClosingTimeTimeEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ClosingTimeTimeEdit.Properties.DisplayFormat.FormatString = "HH:mm:ss"
        Me.ClosingTimeTimeEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.ClosingTimeTimeEdit.Properties.EditFormat.FormatString = "HH:mm:ss"
        Me.ClosingTimeTimeEdit.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.ClosingTimeTimeEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.ClosingTimeTimeEdit.Properties.MaskSettings.Set("mask", "HH:mm:ss")
        Me.ClosingTimeTimeEdit.Size = New System.Drawing.Size(71, 20)
        Me.ClosingTimeTimeEdit.StyleController = Me.DataLayoutControl1
        Me.ClosingTimeTimeEdit.TabIndex = 42
        '
        'ItemForClosingTime
        '
        Me.ItemForClosingTime.Control = Me.ClosingTimeTimeEdit
        Me.ItemForClosingTime.Location = New System.Drawing.Point(0, 513)
        Me.ItemForClosingTime.Name = "ItemForClosingTime"
        Me.ItemForClosingTime.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForClosingTime.Size = New System.Drawing.Size(346, 40)
        Me.ItemForClosingTime.Text = "Closing Time"
        Me.ItemForClosingTime.TextSize = New System.Drawing.Size(243, 13)
        '
        'frmGroupConfigSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(778, 906)
        Me.Controls.Add(Me.DataLayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmGroupConfigSettings"
        Me.Text = "Group Configuration Settings"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MachineConfigSettingsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.UpdateTimeInSecondsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalSecondsBeforeDormantTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalSecondsBeforeRepeatAlertSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatisticsDayCountTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReportMinutesAfterAlertTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReportMinutesBeforeAlertTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SiteOpeningDTTimeEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinimumBalanceBeforeDormantTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TicketFundsInDivisorDollarsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchVariancePcntForSimilarFundsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchMinutesForSimilarFundsSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VenueGroupTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CherrycheckAuthorisationStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UseMemberDataCreationTimeCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AutoSearchMinutesForJoinedSessionsSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataFailTimeOutMinutesSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConnectionFailTimeoutMinutesSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinimumBeforeDormantTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeoutSecsAfterReachingMinBalanceTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SiteTimeForValueResetDateEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxMatchSecondsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MatchRecentCardoutsCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZeroBalanceTimeOutSecondsLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxMinutesBetweenTicketsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NoSingleSessionAlertRequiredCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxCountMemSessTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExcludeTicketoutForAMLCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CardNotOutAcceptDelayMinsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CardNotOutDenyDataMinsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForUpdateTimeInSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTotalSecondsBeforeRepeatAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForStatisticsDayCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForReportMinutesBeforeAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTicketFundsInDivisorDollars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSearchVariancePcntForSimilarFunds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForReportMinutesAfterAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForVenueGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForCherrycheckAuthorisationString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAutoSearchMinutesForJoinedSessions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSearchMinutesForSimilarFunds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDataFailTimeOutMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForConnectionFailTimeoutMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMinimumBeforeDormant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTimeoutSecsAfterReachingMinBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTotalSecondsBeforeDormant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMinimumBalanceBeforeDormant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSiteTimeForValueReset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForUseMemberDataCreationTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForSiteOpeningDT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMaxMatchSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMatchRecentCardouts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForZeroBalanceTimeOutSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMaxMinutesBetweenTickets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForNoSingleSessionAlertRequired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForMaxCountMemSess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForExcludeTicketoutForAML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForCardNotOutDenyDataMins, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForCardNotOutAcceptDelayMins, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClosingTimeTimeEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForClosingTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarTestCon As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DataLayoutControl1 As DevExpress.XtraDataLayout.DataLayoutControl
    Friend WithEvents MachineConfigSettingsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents UpdateTimeInSecondsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForUpdateTimeInSeconds As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TotalSecondsBeforeDormantTextEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ItemForTotalSecondsBeforeDormant As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TotalSecondsBeforeRepeatAlertSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ItemForTotalSecondsBeforeRepeatAlert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents StatisticsDayCountTextEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ItemForStatisticsDayCount As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ReportMinutesAfterAlertTextEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ItemForReportMinutesAfterAlert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ReportMinutesBeforeAlertTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForReportMinutesBeforeAlert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SiteOpeningDTTimeEdit As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents ItemForSiteOpeningDT As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MinimumBalanceBeforeDormantTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForMinimumBalanceBeforeDormant As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TicketFundsInDivisorDollarsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents SearchVariancePcntForSimilarFundsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents SearchMinutesForSimilarFundsSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ItemForTicketFundsInDivisorDollars As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForSearchMinutesForSimilarFunds As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForSearchVariancePcntForSimilarFunds As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForTimeoutSecsAfterReachingMinBalance As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents VenueGroupTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForVenueGroup As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CherrycheckAuthorisationStringTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForCherrycheckAuthorisationString As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents UseMemberDataCreationTimeCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForUseMemberDataCreationTime As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AutoSearchMinutesForJoinedSessionsSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ItemForAutoSearchMinutesForJoinedSessions As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DataFailTimeOutMinutesSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ConnectionFailTimeoutMinutesSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ItemForDataFailTimeOutMinutes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForConnectionFailTimeoutMinutes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MinimumBeforeDormantTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForMinimumBeforeDormant As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents SimpleSeparator2 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents SimpleSeparator3 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents TimeoutSecsAfterReachingMinBalanceTextEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents SiteTimeForValueResetDateEdit As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents ItemForSiteTimeForValueReset As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MaxMatchSecondsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MatchRecentCardoutsCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForMaxMatchSeconds As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForMatchRecentCardouts As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForZeroBalanceTimeOutSeconds As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ZeroBalanceTimeOutSecondsLookUpEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MaxMinutesBetweenTicketsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForMaxMinutesBetweenTickets As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents NoSingleSessionAlertRequiredCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForNoSingleSessionAlertRequired As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MaxCountMemSessTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForMaxCountMemSess As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ExcludeTicketoutForAMLCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ItemForExcludeTicketoutForAML As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CardNotOutAcceptDelayMinsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CardNotOutDenyDataMinsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ItemForCardNotOutAcceptDelayMins As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForCardNotOutDenyDataMins As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ClosingTimeTimeEdit As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents ItemForClosingTime As DevExpress.XtraLayout.LayoutControlItem
End Class
