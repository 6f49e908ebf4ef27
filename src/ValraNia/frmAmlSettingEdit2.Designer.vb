Partial Class frmAmlSettingEdit2
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.barSave = New DevExpress.XtraBars.BarButtonItem()
        Me.barefreshvalues = New DevExpress.XtraBars.BarButtonItem()
        Me.barshowAverages = New DevExpress.XtraBars.BarButtonItem()
        Me.BarExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.DataLayoutControl1 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.GreenThresholdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AMlSettingBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.RedThreshholdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsInThresholdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsInWeightingTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TurnoverToFundsInWeightingTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AverageBetWeightingTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.CashOutWeightingTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.OrangeThresholdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.WinsToCashOutPercentThresholdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AverageBetThresholdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TurnoverToFundsInThresholdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.GamesPlayedReverseWeightingTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.GamesPlayedThresholdSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.FundsInLimitingConstantTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsOutLimitingConstantTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsInOutProximityWeightingTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsInOutProximityThresholdTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForTurnoverToFundsInWeighting = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator2 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.SimpleSeparator3 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.SimpleSeparator1 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.ItemForAverageBetWeighting = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator5 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.ItemForGamesPlayedThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsInOutProximityThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator6 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.ItemForCashOutWeighting = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator4 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.ItemForAverageBetThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsInWeighting = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsInLimitingConstant = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTurnoverToFundsInThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForOrangeThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForRedThreshhold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsOutLimitingConstant = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForGreenThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForWinsToCashOutPercentThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsInThreshold = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForGamesPlayedReverseWeighting = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsInOutProximityWeighting = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FundsInTurnover_AveragesBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataLayoutControl2 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.Debit_ElectronicTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FrmAmlSettingEdit2_iamlBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEdit2 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEdit3 = New DevExpress.XtraEditors.TextEdit()
        Me.TicketedfundsOutTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TicketedfundsInTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TotalCashTransferedBeteweenSessionsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AverageBetTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.CashInDecTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsOutNotToEGMDecTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForDebit_Electronic = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTicketedfundsOut = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTotalCashTransferedBeteweenSessions = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAverageBet = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForCashInDec = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTicketedfundsIn = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsOutNotToEGMDec = New DevExpress.XtraLayout.LayoutControlItem()
        Me.GameAndSAPWonTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ItemForGameAndSAPWon = New DevExpress.XtraLayout.LayoutControlItem()
        Me.WinMeterTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ItemForWinMeter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TurnoverTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ItemForTurnover = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FundsInTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ItemForFundsIn = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FundsOutTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ItemForFundsOut = New DevExpress.XtraLayout.LayoutControlItem()
        Me.GamesPlayedTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ItemForGamesPlayed = New DevExpress.XtraLayout.LayoutControlItem()
        Me.DataLayoutControl3 = New DevExpress.XtraDataLayout.DataLayoutControl()
        Me.TurnoverFundsInFactorStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsInFactorStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsOutFactorStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.GamesPlayedFactorStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AverageBetFactorStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TurnoverFundsInFactorResultTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsInFactorResultTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsOutFactorResultTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.GamesPlayedFactorResultTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AverageBetFactorResultTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TotalAmlRatingTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsOutCoefficientTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsOutCoefficientStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsInCoefficientStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsInOutProximityFactorResultTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsInOutProximityStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TotalResultStringTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TotalResultDescriptionTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FundsInCoefficientTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup5 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup6 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemForGamesPlayedFactorString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsInFactorString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTurnoverFundsInFactorString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAverageBetFactorString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsOutCoefficientString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsInCoefficientString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsInOutProximityString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsOutFactorString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTotalAmlRating = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsInFactorResult = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsOutFactorResult = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTurnoverFundsInFactorResult = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForAverageBetFactorResult = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForGamesPlayedFactorResult = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsOutCoefficient = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsInOutProximityFactorResult = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForFundsInCoefficient = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTotalResultDescription = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemForTotalResultString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl1.SuspendLayout()
        CType(Me.GreenThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AMlSettingBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RedThreshholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsInThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsInWeightingTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TurnoverToFundsInWeightingTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AverageBetWeightingTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CashOutWeightingTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrangeThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WinsToCashOutPercentThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AverageBetThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TurnoverToFundsInThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GamesPlayedReverseWeightingTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GamesPlayedThresholdSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsInLimitingConstantTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsOutLimitingConstantTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsInOutProximityWeightingTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsInOutProximityThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTurnoverToFundsInWeighting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAverageBetWeighting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForGamesPlayedThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsInOutProximityThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForCashOutWeighting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAverageBetThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsInWeighting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsInLimitingConstant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTurnoverToFundsInThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForOrangeThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForRedThreshhold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsOutLimitingConstant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForGreenThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForWinsToCashOutPercentThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsInThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForGamesPlayedReverseWeighting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsInOutProximityWeighting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsInTurnover_AveragesBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl2.SuspendLayout()
        CType(Me.Debit_ElectronicTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FrmAmlSettingEdit2_iamlBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TicketedfundsOutTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TicketedfundsInTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalCashTransferedBeteweenSessionsTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AverageBetTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CashInDecTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsOutNotToEGMDecTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForDebit_Electronic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTicketedfundsOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTotalCashTransferedBeteweenSessions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAverageBet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForCashInDec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTicketedfundsIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsOutNotToEGMDec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GameAndSAPWonTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForGameAndSAPWon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WinMeterTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForWinMeter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TurnoverTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTurnover, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsInTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsOutTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GamesPlayedTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForGamesPlayed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataLayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataLayoutControl3.SuspendLayout()
        CType(Me.TurnoverFundsInFactorStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsInFactorStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsOutFactorStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GamesPlayedFactorStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AverageBetFactorStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TurnoverFundsInFactorResultTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsInFactorResultTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsOutFactorResultTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GamesPlayedFactorResultTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AverageBetFactorResultTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalAmlRatingTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsOutCoefficientTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsOutCoefficientStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsInCoefficientStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsInOutProximityFactorResultTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsInOutProximityStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalResultStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalResultDescriptionTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FundsInCoefficientTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForGamesPlayedFactorString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsInFactorString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTurnoverFundsInFactorString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAverageBetFactorString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsOutCoefficientString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsInCoefficientString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsInOutProximityString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsOutFactorString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTotalAmlRating, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsInFactorResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsOutFactorResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTurnoverFundsInFactorResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForAverageBetFactorResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForGamesPlayedFactorResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsOutCoefficient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsInOutProximityFactorResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForFundsInCoefficient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTotalResultDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemForTotalResultString, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarAdd, Me.barDelete, Me.BarExit, Me.barSave, Me.barshowAverages, Me.BarButtonItem1, Me.barefreshvalues})
        Me.BarManager1.MaxItemId = 7
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSave, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barefreshvalues, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barshowAverages, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarExit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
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
        'barefreshvalues
        '
        Me.barefreshvalues.Caption = "Refresh Values"
        Me.barefreshvalues.Id = 6
        Me.barefreshvalues.ImageOptions.Image = My.Resources.Resources.Colors_Change
        Me.barefreshvalues.Name = "barefreshvalues"
        '
        'barshowAverages
        '
        Me.barshowAverages.Caption = "Show Averages"
        Me.barshowAverages.Id = 4
        Me.barshowAverages.ImageOptions.Image = My.Resources.Resources.Chart
        Me.barshowAverages.Name = "barshowAverages"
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
        Me.barDockControlTop.Size = New System.Drawing.Size(1456, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 932)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1456, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 892)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1456, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 892)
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
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "old edit"
        Me.BarButtonItem1.Id = 5
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'DataLayoutControl1
        '
        Me.DataLayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl1.Controls.Add(Me.GreenThresholdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.RedThreshholdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.FundsInThresholdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.FundsInWeightingTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.TurnoverToFundsInWeightingTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AverageBetWeightingTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.CashOutWeightingTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.OrangeThresholdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.WinsToCashOutPercentThresholdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.AverageBetThresholdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.TurnoverToFundsInThresholdTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.GamesPlayedReverseWeightingTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.GamesPlayedThresholdSpinEdit)
        Me.DataLayoutControl1.Controls.Add(Me.FundsInLimitingConstantTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.FundsOutLimitingConstantTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.FundsInOutProximityWeightingTextEdit)
        Me.DataLayoutControl1.Controls.Add(Me.FundsInOutProximityThresholdTextEdit)
        Me.DataLayoutControl1.DataSource = Me.AMlSettingBindingSource
        Me.DataLayoutControl1.Location = New System.Drawing.Point(3, 3)
        Me.DataLayoutControl1.LookAndFeel.SkinName = "Visual Studio 2013 Blue"
        Me.DataLayoutControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.DataLayoutControl1.Name = "DataLayoutControl1"
        Me.DataLayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(1127, 362, 450, 400))
        Me.DataLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl1.Root = Me.LayoutControlGroup1
        Me.DataLayoutControl1.Size = New System.Drawing.Size(1067, 318)
        Me.DataLayoutControl1.TabIndex = 4
        Me.DataLayoutControl1.Text = "DataLayoutControl1"
        '
        'GreenThresholdTextEdit
        '
        Me.GreenThresholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "GreenThreshold", True))
        Me.GreenThresholdTextEdit.Location = New System.Drawing.Point(184, 20)
        Me.GreenThresholdTextEdit.MenuManager = Me.BarManager1
        Me.GreenThresholdTextEdit.Name = "GreenThresholdTextEdit"
        Me.GreenThresholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.GreenThresholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.GreenThresholdTextEdit.Properties.Mask.EditMask = "F"
        Me.GreenThresholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.GreenThresholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.GreenThresholdTextEdit.Size = New System.Drawing.Size(292, 20)
        Me.GreenThresholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.GreenThresholdTextEdit.TabIndex = 5
        '
        'AMlSettingBindingSource
        '
        Me.AMlSettingBindingSource.DataSource = GetType(CyroRo.ServiceFuncs.AMLS)
        '
        'RedThreshholdTextEdit
        '
        Me.RedThreshholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "RedThreshhold", True))
        Me.RedThreshholdTextEdit.Location = New System.Drawing.Point(898, 20)
        Me.RedThreshholdTextEdit.MenuManager = Me.BarManager1
        Me.RedThreshholdTextEdit.Name = "RedThreshholdTextEdit"
        Me.RedThreshholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.RedThreshholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RedThreshholdTextEdit.Properties.Mask.EditMask = "F"
        Me.RedThreshholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.RedThreshholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.RedThreshholdTextEdit.Size = New System.Drawing.Size(149, 20)
        Me.RedThreshholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.RedThreshholdTextEdit.TabIndex = 7
        '
        'FundsInThresholdTextEdit
        '
        Me.FundsInThresholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsInThreshold", True))
        Me.FundsInThresholdTextEdit.Location = New System.Drawing.Point(184, 60)
        Me.FundsInThresholdTextEdit.MenuManager = Me.BarManager1
        Me.FundsInThresholdTextEdit.Name = "FundsInThresholdTextEdit"
        Me.FundsInThresholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsInThresholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsInThresholdTextEdit.Properties.Mask.EditMask = "n0"
        Me.FundsInThresholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsInThresholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsInThresholdTextEdit.Size = New System.Drawing.Size(96, 20)
        Me.FundsInThresholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.FundsInThresholdTextEdit.TabIndex = 8
        '
        'FundsInWeightingTextEdit
        '
        Me.FundsInWeightingTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsInWeighting", True))
        Me.FundsInWeightingTextEdit.Location = New System.Drawing.Point(464, 61)
        Me.FundsInWeightingTextEdit.MenuManager = Me.BarManager1
        Me.FundsInWeightingTextEdit.Name = "FundsInWeightingTextEdit"
        Me.FundsInWeightingTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsInWeightingTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsInWeightingTextEdit.Properties.Mask.EditMask = "n4"
        Me.FundsInWeightingTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsInWeightingTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsInWeightingTextEdit.Size = New System.Drawing.Size(249, 20)
        Me.FundsInWeightingTextEdit.StyleController = Me.DataLayoutControl1
        Me.FundsInWeightingTextEdit.TabIndex = 9
        '
        'TurnoverToFundsInWeightingTextEdit
        '
        Me.TurnoverToFundsInWeightingTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "TurnoverToFundsInWeighting", True))
        Me.TurnoverToFundsInWeightingTextEdit.Location = New System.Drawing.Point(184, 151)
        Me.TurnoverToFundsInWeightingTextEdit.MenuManager = Me.BarManager1
        Me.TurnoverToFundsInWeightingTextEdit.Name = "TurnoverToFundsInWeightingTextEdit"
        Me.TurnoverToFundsInWeightingTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TurnoverToFundsInWeightingTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TurnoverToFundsInWeightingTextEdit.Properties.Mask.EditMask = "n3"
        Me.TurnoverToFundsInWeightingTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TurnoverToFundsInWeightingTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TurnoverToFundsInWeightingTextEdit.Size = New System.Drawing.Size(292, 20)
        Me.TurnoverToFundsInWeightingTextEdit.StyleController = Me.DataLayoutControl1
        Me.TurnoverToFundsInWeightingTextEdit.TabIndex = 10
        '
        'AverageBetWeightingTextEdit
        '
        Me.AverageBetWeightingTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "AverageBetWeighting", True))
        Me.AverageBetWeightingTextEdit.Location = New System.Drawing.Point(184, 192)
        Me.AverageBetWeightingTextEdit.MenuManager = Me.BarManager1
        Me.AverageBetWeightingTextEdit.Name = "AverageBetWeightingTextEdit"
        Me.AverageBetWeightingTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.AverageBetWeightingTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.AverageBetWeightingTextEdit.Properties.Mask.EditMask = "n4"
        Me.AverageBetWeightingTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.AverageBetWeightingTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.AverageBetWeightingTextEdit.Size = New System.Drawing.Size(292, 20)
        Me.AverageBetWeightingTextEdit.StyleController = Me.DataLayoutControl1
        Me.AverageBetWeightingTextEdit.TabIndex = 11
        '
        'CashOutWeightingTextEdit
        '
        Me.CashOutWeightingTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "CashOutWeighting", True))
        Me.CashOutWeightingTextEdit.Location = New System.Drawing.Point(464, 102)
        Me.CashOutWeightingTextEdit.MenuManager = Me.BarManager1
        Me.CashOutWeightingTextEdit.Name = "CashOutWeightingTextEdit"
        Me.CashOutWeightingTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.CashOutWeightingTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.CashOutWeightingTextEdit.Properties.Mask.EditMask = "n4"
        Me.CashOutWeightingTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.CashOutWeightingTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.CashOutWeightingTextEdit.Size = New System.Drawing.Size(249, 20)
        Me.CashOutWeightingTextEdit.StyleController = Me.DataLayoutControl1
        Me.CashOutWeightingTextEdit.TabIndex = 12
        '
        'OrangeThresholdTextEdit
        '
        Me.OrangeThresholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "OrangeThreshold", True))
        Me.OrangeThresholdTextEdit.Location = New System.Drawing.Point(660, 20)
        Me.OrangeThresholdTextEdit.MenuManager = Me.BarManager1
        Me.OrangeThresholdTextEdit.Name = "OrangeThresholdTextEdit"
        Me.OrangeThresholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.OrangeThresholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.OrangeThresholdTextEdit.Properties.Mask.EditMask = "F"
        Me.OrangeThresholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.OrangeThresholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.OrangeThresholdTextEdit.Size = New System.Drawing.Size(54, 20)
        Me.OrangeThresholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.OrangeThresholdTextEdit.TabIndex = 14
        '
        'WinsToCashOutPercentThresholdTextEdit
        '
        Me.WinsToCashOutPercentThresholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "WinsToCashOutPercentThreshold", True))
        Me.WinsToCashOutPercentThresholdTextEdit.Location = New System.Drawing.Point(201, 102)
        Me.WinsToCashOutPercentThresholdTextEdit.MenuManager = Me.BarManager1
        Me.WinsToCashOutPercentThresholdTextEdit.Name = "WinsToCashOutPercentThresholdTextEdit"
        Me.WinsToCashOutPercentThresholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.WinsToCashOutPercentThresholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.WinsToCashOutPercentThresholdTextEdit.Properties.Mask.EditMask = "p"
        Me.WinsToCashOutPercentThresholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.WinsToCashOutPercentThresholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.WinsToCashOutPercentThresholdTextEdit.Size = New System.Drawing.Size(79, 20)
        Me.WinsToCashOutPercentThresholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.WinsToCashOutPercentThresholdTextEdit.TabIndex = 15
        '
        'AverageBetThresholdTextEdit
        '
        Me.AverageBetThresholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "AverageBetThreshold", True))
        Me.AverageBetThresholdTextEdit.Location = New System.Drawing.Point(660, 192)
        Me.AverageBetThresholdTextEdit.MenuManager = Me.BarManager1
        Me.AverageBetThresholdTextEdit.Name = "AverageBetThresholdTextEdit"
        Me.AverageBetThresholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.AverageBetThresholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.AverageBetThresholdTextEdit.Properties.Mask.EditMask = "n3"
        Me.AverageBetThresholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.AverageBetThresholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.AverageBetThresholdTextEdit.Size = New System.Drawing.Size(387, 20)
        Me.AverageBetThresholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.AverageBetThresholdTextEdit.TabIndex = 16
        '
        'TurnoverToFundsInThresholdTextEdit
        '
        Me.TurnoverToFundsInThresholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "TurnoverToFundsInThreshold", True))
        Me.TurnoverToFundsInThresholdTextEdit.Location = New System.Drawing.Point(660, 151)
        Me.TurnoverToFundsInThresholdTextEdit.MenuManager = Me.BarManager1
        Me.TurnoverToFundsInThresholdTextEdit.Name = "TurnoverToFundsInThresholdTextEdit"
        Me.TurnoverToFundsInThresholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TurnoverToFundsInThresholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TurnoverToFundsInThresholdTextEdit.Properties.Mask.EditMask = "n3"
        Me.TurnoverToFundsInThresholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TurnoverToFundsInThresholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TurnoverToFundsInThresholdTextEdit.Size = New System.Drawing.Size(387, 20)
        Me.TurnoverToFundsInThresholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.TurnoverToFundsInThresholdTextEdit.TabIndex = 17
        '
        'GamesPlayedReverseWeightingTextEdit
        '
        Me.GamesPlayedReverseWeightingTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "GamesPlayedReverseWeighting", True))
        Me.GamesPlayedReverseWeightingTextEdit.Location = New System.Drawing.Point(184, 233)
        Me.GamesPlayedReverseWeightingTextEdit.MenuManager = Me.BarManager1
        Me.GamesPlayedReverseWeightingTextEdit.Name = "GamesPlayedReverseWeightingTextEdit"
        Me.GamesPlayedReverseWeightingTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.GamesPlayedReverseWeightingTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.GamesPlayedReverseWeightingTextEdit.Properties.Mask.EditMask = "n4"
        Me.GamesPlayedReverseWeightingTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.GamesPlayedReverseWeightingTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.GamesPlayedReverseWeightingTextEdit.Size = New System.Drawing.Size(292, 20)
        Me.GamesPlayedReverseWeightingTextEdit.StyleController = Me.DataLayoutControl1
        Me.GamesPlayedReverseWeightingTextEdit.TabIndex = 18
        '
        'GamesPlayedThresholdSpinEdit
        '
        Me.GamesPlayedThresholdSpinEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "GamesPlayedThreshold", True))
        Me.GamesPlayedThresholdSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.GamesPlayedThresholdSpinEdit.Location = New System.Drawing.Point(660, 233)
        Me.GamesPlayedThresholdSpinEdit.MenuManager = Me.BarManager1
        Me.GamesPlayedThresholdSpinEdit.Name = "GamesPlayedThresholdSpinEdit"
        Me.GamesPlayedThresholdSpinEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.GamesPlayedThresholdSpinEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.GamesPlayedThresholdSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GamesPlayedThresholdSpinEdit.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.GamesPlayedThresholdSpinEdit.Properties.Mask.EditMask = "N0"
        Me.GamesPlayedThresholdSpinEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.GamesPlayedThresholdSpinEdit.Properties.MaxValue = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.GamesPlayedThresholdSpinEdit.Size = New System.Drawing.Size(387, 20)
        Me.GamesPlayedThresholdSpinEdit.StyleController = Me.DataLayoutControl1
        Me.GamesPlayedThresholdSpinEdit.TabIndex = 19
        '
        'FundsInLimitingConstantTextEdit
        '
        Me.FundsInLimitingConstantTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsInLimitingConstant", True))
        Me.FundsInLimitingConstantTextEdit.Location = New System.Drawing.Point(897, 61)
        Me.FundsInLimitingConstantTextEdit.MenuManager = Me.BarManager1
        Me.FundsInLimitingConstantTextEdit.Name = "FundsInLimitingConstantTextEdit"
        Me.FundsInLimitingConstantTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsInLimitingConstantTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsInLimitingConstantTextEdit.Properties.Mask.EditMask = "n1"
        Me.FundsInLimitingConstantTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsInLimitingConstantTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsInLimitingConstantTextEdit.Size = New System.Drawing.Size(150, 20)
        Me.FundsInLimitingConstantTextEdit.StyleController = Me.DataLayoutControl1
        Me.FundsInLimitingConstantTextEdit.TabIndex = 20
        '
        'FundsOutLimitingConstantTextEdit
        '
        Me.FundsOutLimitingConstantTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsOutLimitingConstant", True))
        Me.FundsOutLimitingConstantTextEdit.Location = New System.Drawing.Point(901, 106)
        Me.FundsOutLimitingConstantTextEdit.MenuManager = Me.BarManager1
        Me.FundsOutLimitingConstantTextEdit.Name = "FundsOutLimitingConstantTextEdit"
        Me.FundsOutLimitingConstantTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsOutLimitingConstantTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsOutLimitingConstantTextEdit.Properties.Mask.EditMask = "n1"
        Me.FundsOutLimitingConstantTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsOutLimitingConstantTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsOutLimitingConstantTextEdit.Size = New System.Drawing.Size(142, 20)
        Me.FundsOutLimitingConstantTextEdit.StyleController = Me.DataLayoutControl1
        Me.FundsOutLimitingConstantTextEdit.TabIndex = 21
        '
        'FundsInOutProximityWeightingTextEdit
        '
        Me.FundsInOutProximityWeightingTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsInOutProximityWeighting", True))
        Me.FundsInOutProximityWeightingTextEdit.Location = New System.Drawing.Point(184, 274)
        Me.FundsInOutProximityWeightingTextEdit.MenuManager = Me.BarManager1
        Me.FundsInOutProximityWeightingTextEdit.Name = "FundsInOutProximityWeightingTextEdit"
        Me.FundsInOutProximityWeightingTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsInOutProximityWeightingTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsInOutProximityWeightingTextEdit.Properties.Mask.EditMask = "n3"
        Me.FundsInOutProximityWeightingTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsInOutProximityWeightingTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsInOutProximityWeightingTextEdit.Size = New System.Drawing.Size(292, 20)
        Me.FundsInOutProximityWeightingTextEdit.StyleController = Me.DataLayoutControl1
        Me.FundsInOutProximityWeightingTextEdit.TabIndex = 22
        '
        'FundsInOutProximityThresholdTextEdit
        '
        Me.FundsInOutProximityThresholdTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsInOutProximityThreshold", True))
        Me.FundsInOutProximityThresholdTextEdit.Location = New System.Drawing.Point(660, 274)
        Me.FundsInOutProximityThresholdTextEdit.MenuManager = Me.BarManager1
        Me.FundsInOutProximityThresholdTextEdit.Name = "FundsInOutProximityThresholdTextEdit"
        Me.FundsInOutProximityThresholdTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsInOutProximityThresholdTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsInOutProximityThresholdTextEdit.Properties.Mask.EditMask = "p2"
        Me.FundsInOutProximityThresholdTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsInOutProximityThresholdTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsInOutProximityThresholdTextEdit.Size = New System.Drawing.Size(387, 20)
        Me.FundsInOutProximityThresholdTextEdit.StyleController = Me.DataLayoutControl1
        Me.FundsInOutProximityThresholdTextEdit.TabIndex = 23
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AllowBorderColorBlending = True
        Me.LayoutControlGroup1.AppearanceGroup.BackColor = System.Drawing.Color.Transparent
        Me.LayoutControlGroup1.AppearanceGroup.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LayoutControlGroup1.AppearanceGroup.Options.UseBackColor = True
        Me.LayoutControlGroup1.AppearanceGroup.Options.UseBorderColor = True
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1067, 318)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.AllowDrawBackground = False
        Me.LayoutControlGroup2.AppearanceGroup.BorderColor = System.Drawing.Color.Black
        Me.LayoutControlGroup2.AppearanceGroup.Options.UseBorderColor = True
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForTurnoverToFundsInWeighting, Me.SimpleSeparator2, Me.SimpleSeparator3, Me.SimpleSeparator1, Me.ItemForAverageBetWeighting, Me.SimpleSeparator5, Me.ItemForGamesPlayedThreshold, Me.ItemForFundsInOutProximityThreshold, Me.SimpleSeparator6, Me.ItemForCashOutWeighting, Me.SimpleSeparator4, Me.ItemForAverageBetThreshold, Me.ItemForFundsInWeighting, Me.ItemForFundsInLimitingConstant, Me.ItemForTurnoverToFundsInThreshold, Me.ItemForOrangeThreshold, Me.ItemForRedThreshhold, Me.ItemForFundsOutLimitingConstant, Me.ItemForGreenThreshold, Me.ItemForWinsToCashOutPercentThreshold, Me.ItemForFundsInThreshold, Me.ItemForGamesPlayedReverseWeighting, Me.ItemForFundsInOutProximityWeighting})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup2.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1047, 298)
        '
        'ItemForTurnoverToFundsInWeighting
        '
        Me.ItemForTurnoverToFundsInWeighting.Control = Me.TurnoverToFundsInWeightingTextEdit
        Me.ItemForTurnoverToFundsInWeighting.Location = New System.Drawing.Point(0, 131)
        Me.ItemForTurnoverToFundsInWeighting.Name = "ItemForTurnoverToFundsInWeighting"
        Me.ItemForTurnoverToFundsInWeighting.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForTurnoverToFundsInWeighting.Size = New System.Drawing.Size(476, 40)
        Me.ItemForTurnoverToFundsInWeighting.Text = "Turnover To Funds In Weighting"
        Me.ItemForTurnoverToFundsInWeighting.TextSize = New System.Drawing.Size(162, 13)
        '
        'SimpleSeparator2
        '
        Me.SimpleSeparator2.Location = New System.Drawing.Point(0, 81)
        Me.SimpleSeparator2.Name = "SimpleSeparator2"
        Me.SimpleSeparator2.Size = New System.Drawing.Size(1047, 1)
        '
        'SimpleSeparator3
        '
        Me.SimpleSeparator3.Location = New System.Drawing.Point(0, 171)
        Me.SimpleSeparator3.Name = "SimpleSeparator3"
        Me.SimpleSeparator3.Size = New System.Drawing.Size(1047, 1)
        '
        'SimpleSeparator1
        '
        Me.SimpleSeparator1.Location = New System.Drawing.Point(280, 40)
        Me.SimpleSeparator1.Name = "SimpleSeparator1"
        Me.SimpleSeparator1.Size = New System.Drawing.Size(767, 1)
        '
        'ItemForAverageBetWeighting
        '
        Me.ItemForAverageBetWeighting.Control = Me.AverageBetWeightingTextEdit
        Me.ItemForAverageBetWeighting.Location = New System.Drawing.Point(0, 172)
        Me.ItemForAverageBetWeighting.Name = "ItemForAverageBetWeighting"
        Me.ItemForAverageBetWeighting.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForAverageBetWeighting.Size = New System.Drawing.Size(476, 40)
        Me.ItemForAverageBetWeighting.Text = "Average Bet Weighting"
        Me.ItemForAverageBetWeighting.TextSize = New System.Drawing.Size(162, 13)
        '
        'SimpleSeparator5
        '
        Me.SimpleSeparator5.Location = New System.Drawing.Point(0, 212)
        Me.SimpleSeparator5.Name = "SimpleSeparator5"
        Me.SimpleSeparator5.Size = New System.Drawing.Size(1047, 1)
        '
        'ItemForGamesPlayedThreshold
        '
        Me.ItemForGamesPlayedThreshold.Control = Me.GamesPlayedThresholdSpinEdit
        Me.ItemForGamesPlayedThreshold.Location = New System.Drawing.Point(476, 213)
        Me.ItemForGamesPlayedThreshold.Name = "ItemForGamesPlayedThreshold"
        Me.ItemForGamesPlayedThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForGamesPlayedThreshold.Size = New System.Drawing.Size(571, 40)
        Me.ItemForGamesPlayedThreshold.Text = "Games Played Threshold"
        Me.ItemForGamesPlayedThreshold.TextSize = New System.Drawing.Size(162, 13)
        '
        'ItemForFundsInOutProximityThreshold
        '
        Me.ItemForFundsInOutProximityThreshold.Control = Me.FundsInOutProximityThresholdTextEdit
        Me.ItemForFundsInOutProximityThreshold.Location = New System.Drawing.Point(476, 254)
        Me.ItemForFundsInOutProximityThreshold.Name = "ItemForFundsInOutProximityThreshold"
        Me.ItemForFundsInOutProximityThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForFundsInOutProximityThreshold.Size = New System.Drawing.Size(571, 44)
        Me.ItemForFundsInOutProximityThreshold.Text = "Funds In Out Proximity Threshold"
        Me.ItemForFundsInOutProximityThreshold.TextSize = New System.Drawing.Size(162, 13)
        '
        'SimpleSeparator6
        '
        Me.SimpleSeparator6.Location = New System.Drawing.Point(0, 253)
        Me.SimpleSeparator6.Name = "SimpleSeparator6"
        Me.SimpleSeparator6.Size = New System.Drawing.Size(1047, 1)
        '
        'ItemForCashOutWeighting
        '
        Me.ItemForCashOutWeighting.Control = Me.CashOutWeightingTextEdit
        Me.ItemForCashOutWeighting.Location = New System.Drawing.Point(280, 82)
        Me.ItemForCashOutWeighting.Name = "ItemForCashOutWeighting"
        Me.ItemForCashOutWeighting.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForCashOutWeighting.Size = New System.Drawing.Size(433, 48)
        Me.ItemForCashOutWeighting.Text = "Funds Out Weighting"
        Me.ItemForCashOutWeighting.TextSize = New System.Drawing.Size(162, 13)
        '
        'SimpleSeparator4
        '
        Me.SimpleSeparator4.Location = New System.Drawing.Point(0, 130)
        Me.SimpleSeparator4.Name = "SimpleSeparator4"
        Me.SimpleSeparator4.Size = New System.Drawing.Size(1047, 1)
        '
        'ItemForAverageBetThreshold
        '
        Me.ItemForAverageBetThreshold.Control = Me.AverageBetThresholdTextEdit
        Me.ItemForAverageBetThreshold.Location = New System.Drawing.Point(476, 172)
        Me.ItemForAverageBetThreshold.Name = "ItemForAverageBetThreshold"
        Me.ItemForAverageBetThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForAverageBetThreshold.Size = New System.Drawing.Size(571, 40)
        Me.ItemForAverageBetThreshold.Text = "Average Bet Threshold"
        Me.ItemForAverageBetThreshold.TextSize = New System.Drawing.Size(162, 13)
        '
        'ItemForFundsInWeighting
        '
        Me.ItemForFundsInWeighting.Control = Me.FundsInWeightingTextEdit
        Me.ItemForFundsInWeighting.Location = New System.Drawing.Point(280, 41)
        Me.ItemForFundsInWeighting.Name = "ItemForFundsInWeighting"
        Me.ItemForFundsInWeighting.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForFundsInWeighting.Size = New System.Drawing.Size(433, 40)
        Me.ItemForFundsInWeighting.Text = "Funds In Weighting"
        Me.ItemForFundsInWeighting.TextSize = New System.Drawing.Size(162, 13)
        '
        'ItemForFundsInLimitingConstant
        '
        Me.ItemForFundsInLimitingConstant.Control = Me.FundsInLimitingConstantTextEdit
        Me.ItemForFundsInLimitingConstant.Location = New System.Drawing.Point(713, 41)
        Me.ItemForFundsInLimitingConstant.Name = "ItemForFundsInLimitingConstant"
        Me.ItemForFundsInLimitingConstant.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForFundsInLimitingConstant.Size = New System.Drawing.Size(334, 40)
        Me.ItemForFundsInLimitingConstant.Text = "Funds In Limiting Constant"
        Me.ItemForFundsInLimitingConstant.TextSize = New System.Drawing.Size(162, 13)
        '
        'ItemForTurnoverToFundsInThreshold
        '
        Me.ItemForTurnoverToFundsInThreshold.Control = Me.TurnoverToFundsInThresholdTextEdit
        Me.ItemForTurnoverToFundsInThreshold.Location = New System.Drawing.Point(476, 131)
        Me.ItemForTurnoverToFundsInThreshold.Name = "ItemForTurnoverToFundsInThreshold"
        Me.ItemForTurnoverToFundsInThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForTurnoverToFundsInThreshold.Size = New System.Drawing.Size(571, 40)
        Me.ItemForTurnoverToFundsInThreshold.Text = "Turnover To Funds In Threshold"
        Me.ItemForTurnoverToFundsInThreshold.TextSize = New System.Drawing.Size(162, 13)
        '
        'ItemForOrangeThreshold
        '
        Me.ItemForOrangeThreshold.Control = Me.OrangeThresholdTextEdit
        Me.ItemForOrangeThreshold.Location = New System.Drawing.Point(476, 0)
        Me.ItemForOrangeThreshold.Name = "ItemForOrangeThreshold"
        Me.ItemForOrangeThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForOrangeThreshold.Size = New System.Drawing.Size(238, 40)
        Me.ItemForOrangeThreshold.Text = "Orange Threshold"
        Me.ItemForOrangeThreshold.TextSize = New System.Drawing.Size(162, 13)
        '
        'ItemForRedThreshhold
        '
        Me.ItemForRedThreshhold.Control = Me.RedThreshholdTextEdit
        Me.ItemForRedThreshhold.Location = New System.Drawing.Point(714, 0)
        Me.ItemForRedThreshhold.Name = "ItemForRedThreshhold"
        Me.ItemForRedThreshhold.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForRedThreshhold.Size = New System.Drawing.Size(333, 40)
        Me.ItemForRedThreshhold.Text = "Red Threshhold"
        Me.ItemForRedThreshhold.TextSize = New System.Drawing.Size(162, 13)
        '
        'ItemForFundsOutLimitingConstant
        '
        Me.ItemForFundsOutLimitingConstant.Control = Me.FundsOutLimitingConstantTextEdit
        Me.ItemForFundsOutLimitingConstant.Location = New System.Drawing.Point(713, 82)
        Me.ItemForFundsOutLimitingConstant.Name = "ItemForFundsOutLimitingConstant"
        Me.ItemForFundsOutLimitingConstant.Padding = New DevExpress.XtraLayout.Utils.Padding(14, 14, 14, 14)
        Me.ItemForFundsOutLimitingConstant.Size = New System.Drawing.Size(334, 48)
        Me.ItemForFundsOutLimitingConstant.Text = "Funds Out Limiting Constant"
        Me.ItemForFundsOutLimitingConstant.TextSize = New System.Drawing.Size(162, 13)
        '
        'ItemForGreenThreshold
        '
        Me.ItemForGreenThreshold.Control = Me.GreenThresholdTextEdit
        Me.ItemForGreenThreshold.Location = New System.Drawing.Point(0, 0)
        Me.ItemForGreenThreshold.Name = "ItemForGreenThreshold"
        Me.ItemForGreenThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForGreenThreshold.Size = New System.Drawing.Size(476, 40)
        Me.ItemForGreenThreshold.Text = "Green Threshold"
        Me.ItemForGreenThreshold.TextSize = New System.Drawing.Size(162, 13)
        '
        'ItemForWinsToCashOutPercentThreshold
        '
        Me.ItemForWinsToCashOutPercentThreshold.Control = Me.WinsToCashOutPercentThresholdTextEdit
        Me.ItemForWinsToCashOutPercentThreshold.Location = New System.Drawing.Point(0, 82)
        Me.ItemForWinsToCashOutPercentThreshold.Name = "ItemForWinsToCashOutPercentThreshold"
        Me.ItemForWinsToCashOutPercentThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForWinsToCashOutPercentThreshold.Size = New System.Drawing.Size(280, 48)
        Me.ItemForWinsToCashOutPercentThreshold.Text = "Win to Funds Out  Percent Threshold"
        Me.ItemForWinsToCashOutPercentThreshold.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.ItemForWinsToCashOutPercentThreshold.TextSize = New System.Drawing.Size(176, 13)
        Me.ItemForWinsToCashOutPercentThreshold.TextToControlDistance = 5
        '
        'ItemForFundsInThreshold
        '
        Me.ItemForFundsInThreshold.Control = Me.FundsInThresholdTextEdit
        Me.ItemForFundsInThreshold.Location = New System.Drawing.Point(0, 40)
        Me.ItemForFundsInThreshold.Name = "ItemForFundsInThreshold"
        Me.ItemForFundsInThreshold.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForFundsInThreshold.Size = New System.Drawing.Size(280, 41)
        Me.ItemForFundsInThreshold.Text = "Funds In Threshold"
        Me.ItemForFundsInThreshold.TextSize = New System.Drawing.Size(162, 13)
        '
        'ItemForGamesPlayedReverseWeighting
        '
        Me.ItemForGamesPlayedReverseWeighting.Control = Me.GamesPlayedReverseWeightingTextEdit
        Me.ItemForGamesPlayedReverseWeighting.Location = New System.Drawing.Point(0, 213)
        Me.ItemForGamesPlayedReverseWeighting.Name = "ItemForGamesPlayedReverseWeighting"
        Me.ItemForGamesPlayedReverseWeighting.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForGamesPlayedReverseWeighting.Size = New System.Drawing.Size(476, 40)
        Me.ItemForGamesPlayedReverseWeighting.Text = "Games Played Reverse Weighting"
        Me.ItemForGamesPlayedReverseWeighting.TextSize = New System.Drawing.Size(162, 13)
        '
        'ItemForFundsInOutProximityWeighting
        '
        Me.ItemForFundsInOutProximityWeighting.Control = Me.FundsInOutProximityWeightingTextEdit
        Me.ItemForFundsInOutProximityWeighting.Location = New System.Drawing.Point(0, 254)
        Me.ItemForFundsInOutProximityWeighting.Name = "ItemForFundsInOutProximityWeighting"
        Me.ItemForFundsInOutProximityWeighting.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForFundsInOutProximityWeighting.Size = New System.Drawing.Size(476, 44)
        Me.ItemForFundsInOutProximityWeighting.Text = "Funds In Out Proximity Weighting"
        Me.ItemForFundsInOutProximityWeighting.TextSize = New System.Drawing.Size(162, 13)
        '
        'FundsInTurnover_AveragesBindingSource
        '
        Me.FundsInTurnover_AveragesBindingSource.DataSource = GetType(DAL.OBJ.FundsInTurnover.Averages)
        '
        'DataLayoutControl2
        '
        Me.DataLayoutControl2.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl2.Controls.Add(Me.Debit_ElectronicTextEdit)
        Me.DataLayoutControl2.Controls.Add(Me.TextEdit1)
        Me.DataLayoutControl2.Controls.Add(Me.TextEdit2)
        Me.DataLayoutControl2.Controls.Add(Me.TextEdit3)
        Me.DataLayoutControl2.Controls.Add(Me.TicketedfundsOutTextEdit)
        Me.DataLayoutControl2.Controls.Add(Me.TicketedfundsInTextEdit)
        Me.DataLayoutControl2.Controls.Add(Me.TotalCashTransferedBeteweenSessionsTextEdit)
        Me.DataLayoutControl2.Controls.Add(Me.AverageBetTextEdit)
        Me.DataLayoutControl2.Controls.Add(Me.CashInDecTextEdit)
        Me.DataLayoutControl2.Controls.Add(Me.FundsOutNotToEGMDecTextEdit)
        Me.DataLayoutControl2.DataSource = Me.FrmAmlSettingEdit2_iamlBindingSource
        Me.DataLayoutControl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataLayoutControl2.Location = New System.Drawing.Point(15, -1)
        Me.DataLayoutControl2.Name = "DataLayoutControl2"
        Me.DataLayoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(1127, 362, 450, 400))
        Me.DataLayoutControl2.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl2.Root = Me.LayoutControlGroup3
        Me.DataLayoutControl2.Size = New System.Drawing.Size(433, 542)
        Me.DataLayoutControl2.TabIndex = 9
        Me.DataLayoutControl2.Text = "DataLayoutControl2"
        '
        'Debit_ElectronicTextEdit
        '
        Me.Debit_ElectronicTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.FrmAmlSettingEdit2_iamlBindingSource, "Debit_ElectronicDec", True))
        Me.Debit_ElectronicTextEdit.Location = New System.Drawing.Point(223, 60)
        Me.Debit_ElectronicTextEdit.MenuManager = Me.BarManager1
        Me.Debit_ElectronicTextEdit.Name = "Debit_ElectronicTextEdit"
        Me.Debit_ElectronicTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.Debit_ElectronicTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.Debit_ElectronicTextEdit.Properties.DisplayFormat.FormatString = "{0:N02}"
        Me.Debit_ElectronicTextEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.Debit_ElectronicTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.Debit_ElectronicTextEdit.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.NumericMaskManager))
        Me.Debit_ElectronicTextEdit.Properties.MaskSettings.Set("mask", "f")
        Me.Debit_ElectronicTextEdit.Size = New System.Drawing.Size(190, 20)
        Me.Debit_ElectronicTextEdit.StyleController = Me.DataLayoutControl2
        Me.Debit_ElectronicTextEdit.TabIndex = 4
        '
        'FrmAmlSettingEdit2_iamlBindingSource
        '
        Me.FrmAmlSettingEdit2_iamlBindingSource.DataSource = GetType(ValraNia.Settings.AML.AmlLocalSessionTotals)
        '
        'TextEdit1
        '
        Me.TextEdit1.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.FrmAmlSettingEdit2_iamlBindingSource, "TurnoverDec", True))
        Me.TextEdit1.Location = New System.Drawing.Point(223, 140)
        Me.TextEdit1.MenuManager = Me.BarManager1
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEdit1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TextEdit1.Properties.DisplayFormat.FormatString = "{0:N02}"
        Me.TextEdit1.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TextEdit1.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TextEdit1.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.NumericMaskManager))
        Me.TextEdit1.Properties.MaskSettings.Set("mask", "f")
        Me.TextEdit1.Size = New System.Drawing.Size(190, 20)
        Me.TextEdit1.StyleController = Me.DataLayoutControl2
        Me.TextEdit1.TabIndex = 9
        '
        'TextEdit2
        '
        Me.TextEdit2.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.FrmAmlSettingEdit2_iamlBindingSource, "GameAndSAPWonDec", True))
        Me.TextEdit2.Location = New System.Drawing.Point(223, 180)
        Me.TextEdit2.MenuManager = Me.BarManager1
        Me.TextEdit2.Name = "TextEdit2"
        Me.TextEdit2.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEdit2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TextEdit2.Properties.DisplayFormat.FormatString = "{0:N02}"
        Me.TextEdit2.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TextEdit2.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TextEdit2.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.NumericMaskManager))
        Me.TextEdit2.Properties.MaskSettings.Set("mask", "f")
        Me.TextEdit2.Size = New System.Drawing.Size(190, 20)
        Me.TextEdit2.StyleController = Me.DataLayoutControl2
        Me.TextEdit2.TabIndex = 10
        '
        'TextEdit3
        '
        Me.TextEdit3.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.FrmAmlSettingEdit2_iamlBindingSource, "TotalGamesPlayed", True))
        Me.TextEdit3.Location = New System.Drawing.Point(223, 220)
        Me.TextEdit3.MenuManager = Me.BarManager1
        Me.TextEdit3.Name = "TextEdit3"
        Me.TextEdit3.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEdit3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TextEdit3.Properties.DisplayFormat.FormatString = "{0:N00}"
        Me.TextEdit3.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TextEdit3.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TextEdit3.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.NumericMaskManager))
        Me.TextEdit3.Properties.MaskSettings.Set("mask", "d")
        Me.TextEdit3.Size = New System.Drawing.Size(190, 20)
        Me.TextEdit3.StyleController = Me.DataLayoutControl2
        Me.TextEdit3.TabIndex = 11
        '
        'TicketedfundsOutTextEdit
        '
        Me.TicketedfundsOutTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.FrmAmlSettingEdit2_iamlBindingSource, "TicketedfundsOutDec", True))
        Me.TicketedfundsOutTextEdit.Location = New System.Drawing.Point(223, 300)
        Me.TicketedfundsOutTextEdit.MenuManager = Me.BarManager1
        Me.TicketedfundsOutTextEdit.Name = "TicketedfundsOutTextEdit"
        Me.TicketedfundsOutTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TicketedfundsOutTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TicketedfundsOutTextEdit.Properties.DisplayFormat.FormatString = "{0:N02}"
        Me.TicketedfundsOutTextEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TicketedfundsOutTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TicketedfundsOutTextEdit.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.NumericMaskManager))
        Me.TicketedfundsOutTextEdit.Properties.MaskSettings.Set("mask", "f")
        Me.TicketedfundsOutTextEdit.Size = New System.Drawing.Size(190, 20)
        Me.TicketedfundsOutTextEdit.StyleController = Me.DataLayoutControl2
        Me.TicketedfundsOutTextEdit.TabIndex = 12
        '
        'TicketedfundsInTextEdit
        '
        Me.TicketedfundsInTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.FrmAmlSettingEdit2_iamlBindingSource, "TicketedfundsInDec", True))
        Me.TicketedfundsInTextEdit.Location = New System.Drawing.Point(223, 100)
        Me.TicketedfundsInTextEdit.MenuManager = Me.BarManager1
        Me.TicketedfundsInTextEdit.Name = "TicketedfundsInTextEdit"
        Me.TicketedfundsInTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TicketedfundsInTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TicketedfundsInTextEdit.Properties.DisplayFormat.FormatString = "{0:N02}"
        Me.TicketedfundsInTextEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TicketedfundsInTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TicketedfundsInTextEdit.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.NumericMaskManager))
        Me.TicketedfundsInTextEdit.Properties.MaskSettings.Set("mask", "f")
        Me.TicketedfundsInTextEdit.Size = New System.Drawing.Size(190, 20)
        Me.TicketedfundsInTextEdit.StyleController = Me.DataLayoutControl2
        Me.TicketedfundsInTextEdit.TabIndex = 13
        '
        'TotalCashTransferedBeteweenSessionsTextEdit
        '
        Me.TotalCashTransferedBeteweenSessionsTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.FrmAmlSettingEdit2_iamlBindingSource, "TotalCashTransferedBeteweenSessionsDec", True))
        Me.TotalCashTransferedBeteweenSessionsTextEdit.Location = New System.Drawing.Point(223, 340)
        Me.TotalCashTransferedBeteweenSessionsTextEdit.MenuManager = Me.BarManager1
        Me.TotalCashTransferedBeteweenSessionsTextEdit.Name = "TotalCashTransferedBeteweenSessionsTextEdit"
        Me.TotalCashTransferedBeteweenSessionsTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TotalCashTransferedBeteweenSessionsTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TotalCashTransferedBeteweenSessionsTextEdit.Properties.DisplayFormat.FormatString = "{0:N02}"
        Me.TotalCashTransferedBeteweenSessionsTextEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TotalCashTransferedBeteweenSessionsTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TotalCashTransferedBeteweenSessionsTextEdit.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.NumericMaskManager))
        Me.TotalCashTransferedBeteweenSessionsTextEdit.Properties.MaskSettings.Set("mask", "n")
        Me.TotalCashTransferedBeteweenSessionsTextEdit.Size = New System.Drawing.Size(190, 20)
        Me.TotalCashTransferedBeteweenSessionsTextEdit.StyleController = Me.DataLayoutControl2
        Me.TotalCashTransferedBeteweenSessionsTextEdit.TabIndex = 14
        '
        'AverageBetTextEdit
        '
        Me.AverageBetTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.FrmAmlSettingEdit2_iamlBindingSource, "AverageBet", True))
        Me.AverageBetTextEdit.Location = New System.Drawing.Point(223, 380)
        Me.AverageBetTextEdit.MenuManager = Me.BarManager1
        Me.AverageBetTextEdit.Name = "AverageBetTextEdit"
        Me.AverageBetTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.AverageBetTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.AverageBetTextEdit.Properties.DisplayFormat.FormatString = "{0:N03}"
        Me.AverageBetTextEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.AverageBetTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.AverageBetTextEdit.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.NumericMaskManager))
        Me.AverageBetTextEdit.Properties.MaskSettings.Set("mask", "F")
        Me.AverageBetTextEdit.Properties.ReadOnly = True
        Me.AverageBetTextEdit.Size = New System.Drawing.Size(190, 20)
        Me.AverageBetTextEdit.StyleController = Me.DataLayoutControl2
        Me.AverageBetTextEdit.TabIndex = 16
        '
        'CashInDecTextEdit
        '
        Me.CashInDecTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.FrmAmlSettingEdit2_iamlBindingSource, "CashInDec", True))
        Me.CashInDecTextEdit.Location = New System.Drawing.Point(223, 20)
        Me.CashInDecTextEdit.MenuManager = Me.BarManager1
        Me.CashInDecTextEdit.Name = "CashInDecTextEdit"
        Me.CashInDecTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.CashInDecTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.CashInDecTextEdit.Properties.DisplayFormat.FormatString = "{0:N02}"
        Me.CashInDecTextEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.CashInDecTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.CashInDecTextEdit.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.NumericMaskManager))
        Me.CashInDecTextEdit.Properties.MaskSettings.Set("mask", "F")
        Me.CashInDecTextEdit.Size = New System.Drawing.Size(190, 20)
        Me.CashInDecTextEdit.StyleController = Me.DataLayoutControl2
        Me.CashInDecTextEdit.TabIndex = 17
        '
        'FundsOutNotToEGMDecTextEdit
        '
        Me.FundsOutNotToEGMDecTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.FrmAmlSettingEdit2_iamlBindingSource, "FundsOutNotToEGMDec", True))
        Me.FundsOutNotToEGMDecTextEdit.Location = New System.Drawing.Point(223, 260)
        Me.FundsOutNotToEGMDecTextEdit.MenuManager = Me.BarManager1
        Me.FundsOutNotToEGMDecTextEdit.Name = "FundsOutNotToEGMDecTextEdit"
        Me.FundsOutNotToEGMDecTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsOutNotToEGMDecTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsOutNotToEGMDecTextEdit.Properties.DisplayFormat.FormatString = "{0:N02}"
        Me.FundsOutNotToEGMDecTextEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.FundsOutNotToEGMDecTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsOutNotToEGMDecTextEdit.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.NumericMaskManager))
        Me.FundsOutNotToEGMDecTextEdit.Properties.MaskSettings.Set("mask", "F")
        Me.FundsOutNotToEGMDecTextEdit.Size = New System.Drawing.Size(190, 20)
        Me.FundsOutNotToEGMDecTextEdit.StyleController = Me.DataLayoutControl2
        Me.FundsOutNotToEGMDecTextEdit.TabIndex = 18
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.AppearanceGroup.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LayoutControlGroup3.AppearanceGroup.Options.UseBorderColor = True
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup4})
        Me.LayoutControlGroup3.Name = "Root"
        Me.LayoutControlGroup3.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(433, 542)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlGroup4
        '
        Me.LayoutControlGroup4.AllowDrawBackground = False
        Me.LayoutControlGroup4.GroupBordersVisible = False
        Me.LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForDebit_Electronic, Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.ItemForTicketedfundsOut, Me.ItemForTotalCashTransferedBeteweenSessions, Me.ItemForAverageBet, Me.ItemForCashInDec, Me.ItemForTicketedfundsIn, Me.ItemForFundsOutNotToEGMDec})
        Me.LayoutControlGroup4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup4.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup4.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup4.Size = New System.Drawing.Size(413, 522)
        '
        'ItemForDebit_Electronic
        '
        Me.ItemForDebit_Electronic.Control = Me.Debit_ElectronicTextEdit
        Me.ItemForDebit_Electronic.Location = New System.Drawing.Point(0, 40)
        Me.ItemForDebit_Electronic.Name = "ItemForDebit_Electronic"
        Me.ItemForDebit_Electronic.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForDebit_Electronic.Size = New System.Drawing.Size(413, 40)
        Me.ItemForDebit_Electronic.Text = "Electronic Fund In"
        Me.ItemForDebit_Electronic.TextSize = New System.Drawing.Size(201, 13)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.TextEdit1
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 120)
        Me.LayoutControlItem1.Name = "ItemForTurnover"
        Me.LayoutControlItem1.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.LayoutControlItem1.Size = New System.Drawing.Size(413, 40)
        Me.LayoutControlItem1.Text = "Turnover"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(201, 13)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.TextEdit2
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 160)
        Me.LayoutControlItem2.Name = "ItemForGameAndSAPWon"
        Me.LayoutControlItem2.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.LayoutControlItem2.Size = New System.Drawing.Size(413, 40)
        Me.LayoutControlItem2.Text = "Game And SAP Won"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(201, 13)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.TextEdit3
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 200)
        Me.LayoutControlItem3.Name = "ItemForGamesPlayed"
        Me.LayoutControlItem3.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.LayoutControlItem3.Size = New System.Drawing.Size(413, 40)
        Me.LayoutControlItem3.Text = "Games Played"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(201, 13)
        '
        'ItemForTicketedfundsOut
        '
        Me.ItemForTicketedfundsOut.Control = Me.TicketedfundsOutTextEdit
        Me.ItemForTicketedfundsOut.Location = New System.Drawing.Point(0, 280)
        Me.ItemForTicketedfundsOut.Name = "ItemForTicketedfundsOut"
        Me.ItemForTicketedfundsOut.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForTicketedfundsOut.Size = New System.Drawing.Size(413, 40)
        Me.ItemForTicketedfundsOut.Text = "Tickets Out to EGM"
        Me.ItemForTicketedfundsOut.TextSize = New System.Drawing.Size(201, 13)
        '
        'ItemForTotalCashTransferedBeteweenSessions
        '
        Me.ItemForTotalCashTransferedBeteweenSessions.Control = Me.TotalCashTransferedBeteweenSessionsTextEdit
        Me.ItemForTotalCashTransferedBeteweenSessions.Location = New System.Drawing.Point(0, 320)
        Me.ItemForTotalCashTransferedBeteweenSessions.Name = "ItemForTotalCashTransferedBeteweenSessions"
        Me.ItemForTotalCashTransferedBeteweenSessions.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForTotalCashTransferedBeteweenSessions.Size = New System.Drawing.Size(413, 40)
        Me.ItemForTotalCashTransferedBeteweenSessions.Text = "Total Cash Transfered Beteween Sessions"
        Me.ItemForTotalCashTransferedBeteweenSessions.TextSize = New System.Drawing.Size(201, 13)
        '
        'ItemForAverageBet
        '
        Me.ItemForAverageBet.Control = Me.AverageBetTextEdit
        Me.ItemForAverageBet.Location = New System.Drawing.Point(0, 360)
        Me.ItemForAverageBet.Name = "ItemForAverageBet"
        Me.ItemForAverageBet.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForAverageBet.Size = New System.Drawing.Size(413, 162)
        Me.ItemForAverageBet.Text = "Average Bet"
        Me.ItemForAverageBet.TextSize = New System.Drawing.Size(201, 13)
        '
        'ItemForCashInDec
        '
        Me.ItemForCashInDec.Control = Me.CashInDecTextEdit
        Me.ItemForCashInDec.Location = New System.Drawing.Point(0, 0)
        Me.ItemForCashInDec.Name = "ItemForCashInDec"
        Me.ItemForCashInDec.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForCashInDec.Size = New System.Drawing.Size(413, 40)
        Me.ItemForCashInDec.Text = "Cash In "
        Me.ItemForCashInDec.TextSize = New System.Drawing.Size(201, 13)
        '
        'ItemForTicketedfundsIn
        '
        Me.ItemForTicketedfundsIn.Control = Me.TicketedfundsInTextEdit
        Me.ItemForTicketedfundsIn.Location = New System.Drawing.Point(0, 80)
        Me.ItemForTicketedfundsIn.Name = "ItemForTicketedfundsIn"
        Me.ItemForTicketedfundsIn.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForTicketedfundsIn.Size = New System.Drawing.Size(413, 40)
        Me.ItemForTicketedfundsIn.Text = "Ticketed Funds In"
        Me.ItemForTicketedfundsIn.TextSize = New System.Drawing.Size(201, 13)
        '
        'ItemForFundsOutNotToEGMDec
        '
        Me.ItemForFundsOutNotToEGMDec.Control = Me.FundsOutNotToEGMDecTextEdit
        Me.ItemForFundsOutNotToEGMDec.Location = New System.Drawing.Point(0, 240)
        Me.ItemForFundsOutNotToEGMDec.Name = "ItemForFundsOutNotToEGMDec"
        Me.ItemForFundsOutNotToEGMDec.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForFundsOutNotToEGMDec.Size = New System.Drawing.Size(413, 40)
        Me.ItemForFundsOutNotToEGMDec.Text = "Funds Out Not To EGM"
        Me.ItemForFundsOutNotToEGMDec.TextSize = New System.Drawing.Size(201, 13)
        '
        'GameAndSAPWonTextEdit
        '
        Me.GameAndSAPWonTextEdit.Location = New System.Drawing.Point(264, 22)
        Me.GameAndSAPWonTextEdit.MenuManager = Me.BarManager1
        Me.GameAndSAPWonTextEdit.Name = "GameAndSAPWonTextEdit"
        Me.GameAndSAPWonTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.GameAndSAPWonTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.GameAndSAPWonTextEdit.Properties.Mask.EditMask = "F"
        Me.GameAndSAPWonTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.GameAndSAPWonTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.GameAndSAPWonTextEdit.Size = New System.Drawing.Size(374, 20)
        Me.GameAndSAPWonTextEdit.TabIndex = 4
        '
        'ItemForGameAndSAPWon
        '
        Me.ItemForGameAndSAPWon.Control = Me.GameAndSAPWonTextEdit
        Me.ItemForGameAndSAPWon.Location = New System.Drawing.Point(153, 10)
        Me.ItemForGameAndSAPWon.Name = "ItemForGameAndSAPWon"
        Me.ItemForGameAndSAPWon.Size = New System.Drawing.Size(477, 24)
        Me.ItemForGameAndSAPWon.Text = "Game And SAP Won"
        Me.ItemForGameAndSAPWon.TextSize = New System.Drawing.Size(96, 13)
        '
        'WinMeterTextEdit
        '
        Me.WinMeterTextEdit.Location = New System.Drawing.Point(264, 46)
        Me.WinMeterTextEdit.MenuManager = Me.BarManager1
        Me.WinMeterTextEdit.Name = "WinMeterTextEdit"
        Me.WinMeterTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.WinMeterTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.WinMeterTextEdit.Properties.Mask.EditMask = "F"
        Me.WinMeterTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.WinMeterTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.WinMeterTextEdit.Size = New System.Drawing.Size(374, 20)
        Me.WinMeterTextEdit.TabIndex = 5
        '
        'ItemForWinMeter
        '
        Me.ItemForWinMeter.Control = Me.WinMeterTextEdit
        Me.ItemForWinMeter.Location = New System.Drawing.Point(153, 34)
        Me.ItemForWinMeter.Name = "ItemForWinMeter"
        Me.ItemForWinMeter.Size = New System.Drawing.Size(477, 24)
        Me.ItemForWinMeter.Text = "Win Meter"
        Me.ItemForWinMeter.TextSize = New System.Drawing.Size(96, 13)
        '
        'TurnoverTextEdit
        '
        Me.TurnoverTextEdit.Location = New System.Drawing.Point(264, 70)
        Me.TurnoverTextEdit.MenuManager = Me.BarManager1
        Me.TurnoverTextEdit.Name = "TurnoverTextEdit"
        Me.TurnoverTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TurnoverTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TurnoverTextEdit.Properties.Mask.EditMask = "F"
        Me.TurnoverTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TurnoverTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TurnoverTextEdit.Size = New System.Drawing.Size(374, 20)
        Me.TurnoverTextEdit.TabIndex = 6
        '
        'ItemForTurnover
        '
        Me.ItemForTurnover.Control = Me.TurnoverTextEdit
        Me.ItemForTurnover.Location = New System.Drawing.Point(153, 58)
        Me.ItemForTurnover.Name = "ItemForTurnover"
        Me.ItemForTurnover.Size = New System.Drawing.Size(477, 24)
        Me.ItemForTurnover.Text = "Turnover"
        Me.ItemForTurnover.TextSize = New System.Drawing.Size(96, 13)
        '
        'FundsInTextEdit
        '
        Me.FundsInTextEdit.Location = New System.Drawing.Point(111, 12)
        Me.FundsInTextEdit.MenuManager = Me.BarManager1
        Me.FundsInTextEdit.Name = "FundsInTextEdit"
        Me.FundsInTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsInTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsInTextEdit.Properties.Mask.EditMask = "F"
        Me.FundsInTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsInTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsInTextEdit.Size = New System.Drawing.Size(50, 20)
        Me.FundsInTextEdit.TabIndex = 7
        '
        'ItemForFundsIn
        '
        Me.ItemForFundsIn.Control = Me.FundsInTextEdit
        Me.ItemForFundsIn.Location = New System.Drawing.Point(0, 0)
        Me.ItemForFundsIn.Name = "ItemForFundsIn"
        Me.ItemForFundsIn.Size = New System.Drawing.Size(153, 106)
        Me.ItemForFundsIn.Text = "Funds In"
        Me.ItemForFundsIn.TextSize = New System.Drawing.Size(96, 13)
        '
        'FundsOutTextEdit
        '
        Me.FundsOutTextEdit.Location = New System.Drawing.Point(264, 94)
        Me.FundsOutTextEdit.MenuManager = Me.BarManager1
        Me.FundsOutTextEdit.Name = "FundsOutTextEdit"
        Me.FundsOutTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsOutTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsOutTextEdit.Properties.Mask.EditMask = "F"
        Me.FundsOutTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsOutTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsOutTextEdit.Size = New System.Drawing.Size(374, 20)
        Me.FundsOutTextEdit.TabIndex = 8
        '
        'ItemForFundsOut
        '
        Me.ItemForFundsOut.Control = Me.FundsOutTextEdit
        Me.ItemForFundsOut.Location = New System.Drawing.Point(153, 82)
        Me.ItemForFundsOut.Name = "ItemForFundsOut"
        Me.ItemForFundsOut.Size = New System.Drawing.Size(477, 24)
        Me.ItemForFundsOut.Text = "Funds Out"
        Me.ItemForFundsOut.TextSize = New System.Drawing.Size(96, 13)
        '
        'GamesPlayedTextEdit
        '
        Me.GamesPlayedTextEdit.Location = New System.Drawing.Point(111, 118)
        Me.GamesPlayedTextEdit.MenuManager = Me.BarManager1
        Me.GamesPlayedTextEdit.Name = "GamesPlayedTextEdit"
        Me.GamesPlayedTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.GamesPlayedTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.GamesPlayedTextEdit.Properties.Mask.EditMask = "N0"
        Me.GamesPlayedTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.GamesPlayedTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.GamesPlayedTextEdit.Size = New System.Drawing.Size(527, 20)
        Me.GamesPlayedTextEdit.TabIndex = 9
        '
        'ItemForGamesPlayed
        '
        Me.ItemForGamesPlayed.Control = Me.GamesPlayedTextEdit
        Me.ItemForGamesPlayed.Location = New System.Drawing.Point(0, 106)
        Me.ItemForGamesPlayed.Name = "ItemForGamesPlayed"
        Me.ItemForGamesPlayed.Size = New System.Drawing.Size(630, 291)
        Me.ItemForGamesPlayed.Text = "Games Played"
        Me.ItemForGamesPlayed.TextSize = New System.Drawing.Size(96, 13)
        '
        'DataLayoutControl3
        '
        Me.DataLayoutControl3.BackColor = System.Drawing.Color.Transparent
        Me.DataLayoutControl3.Controls.Add(Me.TurnoverFundsInFactorStringTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.FundsInFactorStringTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.FundsOutFactorStringTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.GamesPlayedFactorStringTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.AverageBetFactorStringTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.TurnoverFundsInFactorResultTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.FundsInFactorResultTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.FundsOutFactorResultTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.GamesPlayedFactorResultTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.AverageBetFactorResultTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.TotalAmlRatingTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.FundsOutCoefficientTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.FundsOutCoefficientStringTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.FundsInCoefficientStringTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.FundsInOutProximityFactorResultTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.FundsInOutProximityStringTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.TotalResultStringTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.TotalResultDescriptionTextEdit)
        Me.DataLayoutControl3.Controls.Add(Me.FundsInCoefficientTextEdit)
        Me.DataLayoutControl3.DataSource = Me.AMlSettingBindingSource
        Me.DataLayoutControl3.Location = New System.Drawing.Point(5, 8)
        Me.DataLayoutControl3.Name = "DataLayoutControl3"
        Me.DataLayoutControl3.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(1127, 362, 477, 628))
        Me.DataLayoutControl3.OptionsView.UseDefaultDragAndDropRendering = False
        Me.DataLayoutControl3.Root = Me.LayoutControlGroup5
        Me.DataLayoutControl3.Size = New System.Drawing.Size(881, 507)
        Me.DataLayoutControl3.TabIndex = 14
        Me.DataLayoutControl3.Text = "DataLayoutControl3"
        '
        'TurnoverFundsInFactorStringTextEdit
        '
        Me.TurnoverFundsInFactorStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "TurnoverFundsInFactorString", True))
        Me.TurnoverFundsInFactorStringTextEdit.Location = New System.Drawing.Point(15, 222)
        Me.TurnoverFundsInFactorStringTextEdit.MenuManager = Me.BarManager1
        Me.TurnoverFundsInFactorStringTextEdit.Name = "TurnoverFundsInFactorStringTextEdit"
        Me.TurnoverFundsInFactorStringTextEdit.Properties.ReadOnly = True
        Me.TurnoverFundsInFactorStringTextEdit.Size = New System.Drawing.Size(234, 20)
        Me.TurnoverFundsInFactorStringTextEdit.StyleController = Me.DataLayoutControl3
        Me.TurnoverFundsInFactorStringTextEdit.TabIndex = 4
        '
        'FundsInFactorStringTextEdit
        '
        Me.FundsInFactorStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsInFactorString", True))
        Me.FundsInFactorStringTextEdit.Location = New System.Drawing.Point(15, 126)
        Me.FundsInFactorStringTextEdit.MenuManager = Me.BarManager1
        Me.FundsInFactorStringTextEdit.Name = "FundsInFactorStringTextEdit"
        Me.FundsInFactorStringTextEdit.Properties.ReadOnly = True
        Me.FundsInFactorStringTextEdit.Size = New System.Drawing.Size(234, 20)
        Me.FundsInFactorStringTextEdit.StyleController = Me.DataLayoutControl3
        Me.FundsInFactorStringTextEdit.TabIndex = 5
        '
        'FundsOutFactorStringTextEdit
        '
        Me.FundsOutFactorStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsOutFactorString", True))
        Me.FundsOutFactorStringTextEdit.Location = New System.Drawing.Point(15, 174)
        Me.FundsOutFactorStringTextEdit.MenuManager = Me.BarManager1
        Me.FundsOutFactorStringTextEdit.Name = "FundsOutFactorStringTextEdit"
        Me.FundsOutFactorStringTextEdit.Properties.ReadOnly = True
        Me.FundsOutFactorStringTextEdit.Size = New System.Drawing.Size(234, 20)
        Me.FundsOutFactorStringTextEdit.StyleController = Me.DataLayoutControl3
        Me.FundsOutFactorStringTextEdit.TabIndex = 6
        '
        'GamesPlayedFactorStringTextEdit
        '
        Me.GamesPlayedFactorStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "GamesPlayedFactorString", True))
        Me.GamesPlayedFactorStringTextEdit.Location = New System.Drawing.Point(15, 318)
        Me.GamesPlayedFactorStringTextEdit.MenuManager = Me.BarManager1
        Me.GamesPlayedFactorStringTextEdit.Name = "GamesPlayedFactorStringTextEdit"
        Me.GamesPlayedFactorStringTextEdit.Properties.ReadOnly = True
        Me.GamesPlayedFactorStringTextEdit.Size = New System.Drawing.Size(234, 20)
        Me.GamesPlayedFactorStringTextEdit.StyleController = Me.DataLayoutControl3
        Me.GamesPlayedFactorStringTextEdit.TabIndex = 7
        '
        'AverageBetFactorStringTextEdit
        '
        Me.AverageBetFactorStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "AverageBetFactorString", True))
        Me.AverageBetFactorStringTextEdit.Location = New System.Drawing.Point(15, 270)
        Me.AverageBetFactorStringTextEdit.MenuManager = Me.BarManager1
        Me.AverageBetFactorStringTextEdit.Name = "AverageBetFactorStringTextEdit"
        Me.AverageBetFactorStringTextEdit.Properties.ReadOnly = True
        Me.AverageBetFactorStringTextEdit.Size = New System.Drawing.Size(234, 20)
        Me.AverageBetFactorStringTextEdit.StyleController = Me.DataLayoutControl3
        Me.AverageBetFactorStringTextEdit.TabIndex = 8
        '
        'TurnoverFundsInFactorResultTextEdit
        '
        Me.TurnoverFundsInFactorResultTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "TurnoverFundsInFactorResult", True))
        Me.TurnoverFundsInFactorResultTextEdit.Location = New System.Drawing.Point(259, 222)
        Me.TurnoverFundsInFactorResultTextEdit.MenuManager = Me.BarManager1
        Me.TurnoverFundsInFactorResultTextEdit.Name = "TurnoverFundsInFactorResultTextEdit"
        Me.TurnoverFundsInFactorResultTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TurnoverFundsInFactorResultTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TurnoverFundsInFactorResultTextEdit.Properties.Mask.EditMask = "n3"
        Me.TurnoverFundsInFactorResultTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TurnoverFundsInFactorResultTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TurnoverFundsInFactorResultTextEdit.Properties.ReadOnly = True
        Me.TurnoverFundsInFactorResultTextEdit.Size = New System.Drawing.Size(607, 20)
        Me.TurnoverFundsInFactorResultTextEdit.StyleController = Me.DataLayoutControl3
        Me.TurnoverFundsInFactorResultTextEdit.TabIndex = 9
        '
        'FundsInFactorResultTextEdit
        '
        Me.FundsInFactorResultTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsInFactorResult", True))
        Me.FundsInFactorResultTextEdit.Location = New System.Drawing.Point(259, 126)
        Me.FundsInFactorResultTextEdit.MenuManager = Me.BarManager1
        Me.FundsInFactorResultTextEdit.Name = "FundsInFactorResultTextEdit"
        Me.FundsInFactorResultTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsInFactorResultTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsInFactorResultTextEdit.Properties.Mask.EditMask = "n3"
        Me.FundsInFactorResultTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsInFactorResultTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsInFactorResultTextEdit.Properties.ReadOnly = True
        Me.FundsInFactorResultTextEdit.Size = New System.Drawing.Size(607, 20)
        Me.FundsInFactorResultTextEdit.StyleController = Me.DataLayoutControl3
        Me.FundsInFactorResultTextEdit.TabIndex = 10
        '
        'FundsOutFactorResultTextEdit
        '
        Me.FundsOutFactorResultTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsOutFactorResult", True))
        Me.FundsOutFactorResultTextEdit.Location = New System.Drawing.Point(259, 174)
        Me.FundsOutFactorResultTextEdit.MenuManager = Me.BarManager1
        Me.FundsOutFactorResultTextEdit.Name = "FundsOutFactorResultTextEdit"
        Me.FundsOutFactorResultTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsOutFactorResultTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsOutFactorResultTextEdit.Properties.Mask.EditMask = "n3"
        Me.FundsOutFactorResultTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsOutFactorResultTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsOutFactorResultTextEdit.Properties.ReadOnly = True
        Me.FundsOutFactorResultTextEdit.Size = New System.Drawing.Size(607, 20)
        Me.FundsOutFactorResultTextEdit.StyleController = Me.DataLayoutControl3
        Me.FundsOutFactorResultTextEdit.TabIndex = 11
        '
        'GamesPlayedFactorResultTextEdit
        '
        Me.GamesPlayedFactorResultTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "GamesPlayedFactorResult", True))
        Me.GamesPlayedFactorResultTextEdit.Location = New System.Drawing.Point(259, 318)
        Me.GamesPlayedFactorResultTextEdit.MenuManager = Me.BarManager1
        Me.GamesPlayedFactorResultTextEdit.Name = "GamesPlayedFactorResultTextEdit"
        Me.GamesPlayedFactorResultTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.GamesPlayedFactorResultTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.GamesPlayedFactorResultTextEdit.Properties.Mask.EditMask = "n3"
        Me.GamesPlayedFactorResultTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.GamesPlayedFactorResultTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.GamesPlayedFactorResultTextEdit.Properties.ReadOnly = True
        Me.GamesPlayedFactorResultTextEdit.Size = New System.Drawing.Size(607, 20)
        Me.GamesPlayedFactorResultTextEdit.StyleController = Me.DataLayoutControl3
        Me.GamesPlayedFactorResultTextEdit.TabIndex = 12
        '
        'AverageBetFactorResultTextEdit
        '
        Me.AverageBetFactorResultTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "AverageBetFactorResult", True))
        Me.AverageBetFactorResultTextEdit.Location = New System.Drawing.Point(259, 270)
        Me.AverageBetFactorResultTextEdit.MenuManager = Me.BarManager1
        Me.AverageBetFactorResultTextEdit.Name = "AverageBetFactorResultTextEdit"
        Me.AverageBetFactorResultTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.AverageBetFactorResultTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.AverageBetFactorResultTextEdit.Properties.Mask.EditMask = "n3"
        Me.AverageBetFactorResultTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.AverageBetFactorResultTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.AverageBetFactorResultTextEdit.Properties.ReadOnly = True
        Me.AverageBetFactorResultTextEdit.Size = New System.Drawing.Size(607, 20)
        Me.AverageBetFactorResultTextEdit.StyleController = Me.DataLayoutControl3
        Me.AverageBetFactorResultTextEdit.TabIndex = 13
        '
        'TotalAmlRatingTextEdit
        '
        Me.TotalAmlRatingTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "TotalAmlRating", True))
        Me.TotalAmlRatingTextEdit.Location = New System.Drawing.Point(157, 398)
        Me.TotalAmlRatingTextEdit.MenuManager = Me.BarManager1
        Me.TotalAmlRatingTextEdit.Name = "TotalAmlRatingTextEdit"
        Me.TotalAmlRatingTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.TotalAmlRatingTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TotalAmlRatingTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TotalAmlRatingTextEdit.Properties.MaskSettings.Set("MaskManagerType", GetType(DevExpress.Data.Mask.NumericMaskManager))
        Me.TotalAmlRatingTextEdit.Properties.MaskSettings.Set("mask", "n3")
        Me.TotalAmlRatingTextEdit.Properties.ReadOnly = True
        Me.TotalAmlRatingTextEdit.Size = New System.Drawing.Size(87, 20)
        Me.TotalAmlRatingTextEdit.StyleController = Me.DataLayoutControl3
        Me.TotalAmlRatingTextEdit.TabIndex = 14
        '
        'FundsOutCoefficientTextEdit
        '
        Me.FundsOutCoefficientTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsOutCoefficient", True))
        Me.FundsOutCoefficientTextEdit.Location = New System.Drawing.Point(259, 78)
        Me.FundsOutCoefficientTextEdit.MenuManager = Me.BarManager1
        Me.FundsOutCoefficientTextEdit.Name = "FundsOutCoefficientTextEdit"
        Me.FundsOutCoefficientTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsOutCoefficientTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsOutCoefficientTextEdit.Properties.Mask.EditMask = "n3"
        Me.FundsOutCoefficientTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsOutCoefficientTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsOutCoefficientTextEdit.Properties.ReadOnly = True
        Me.FundsOutCoefficientTextEdit.Size = New System.Drawing.Size(607, 20)
        Me.FundsOutCoefficientTextEdit.StyleController = Me.DataLayoutControl3
        Me.FundsOutCoefficientTextEdit.TabIndex = 16
        '
        'FundsOutCoefficientStringTextEdit
        '
        Me.FundsOutCoefficientStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsOutCoefficientString", True))
        Me.FundsOutCoefficientStringTextEdit.Location = New System.Drawing.Point(15, 75)
        Me.FundsOutCoefficientStringTextEdit.MenuManager = Me.BarManager1
        Me.FundsOutCoefficientStringTextEdit.Name = "FundsOutCoefficientStringTextEdit"
        Me.FundsOutCoefficientStringTextEdit.Properties.ReadOnly = True
        Me.FundsOutCoefficientStringTextEdit.Size = New System.Drawing.Size(234, 20)
        Me.FundsOutCoefficientStringTextEdit.StyleController = Me.DataLayoutControl3
        Me.FundsOutCoefficientStringTextEdit.TabIndex = 17
        '
        'FundsInCoefficientStringTextEdit
        '
        Me.FundsInCoefficientStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsInCoefficientString", True))
        Me.FundsInCoefficientStringTextEdit.Location = New System.Drawing.Point(15, 30)
        Me.FundsInCoefficientStringTextEdit.MenuManager = Me.BarManager1
        Me.FundsInCoefficientStringTextEdit.Name = "FundsInCoefficientStringTextEdit"
        Me.FundsInCoefficientStringTextEdit.Properties.ReadOnly = True
        Me.FundsInCoefficientStringTextEdit.Size = New System.Drawing.Size(234, 20)
        Me.FundsInCoefficientStringTextEdit.StyleController = Me.DataLayoutControl3
        Me.FundsInCoefficientStringTextEdit.TabIndex = 18
        '
        'FundsInOutProximityFactorResultTextEdit
        '
        Me.FundsInOutProximityFactorResultTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsInOutProximityFactorResult", True))
        Me.FundsInOutProximityFactorResultTextEdit.Location = New System.Drawing.Point(259, 363)
        Me.FundsInOutProximityFactorResultTextEdit.MenuManager = Me.BarManager1
        Me.FundsInOutProximityFactorResultTextEdit.Name = "FundsInOutProximityFactorResultTextEdit"
        Me.FundsInOutProximityFactorResultTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsInOutProximityFactorResultTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsInOutProximityFactorResultTextEdit.Properties.Mask.EditMask = "n3"
        Me.FundsInOutProximityFactorResultTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsInOutProximityFactorResultTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsInOutProximityFactorResultTextEdit.Properties.ReadOnly = True
        Me.FundsInOutProximityFactorResultTextEdit.Size = New System.Drawing.Size(607, 20)
        Me.FundsInOutProximityFactorResultTextEdit.StyleController = Me.DataLayoutControl3
        Me.FundsInOutProximityFactorResultTextEdit.TabIndex = 19
        '
        'FundsInOutProximityStringTextEdit
        '
        Me.FundsInOutProximityStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsInOutProximityString", True))
        Me.FundsInOutProximityStringTextEdit.Location = New System.Drawing.Point(15, 363)
        Me.FundsInOutProximityStringTextEdit.MenuManager = Me.BarManager1
        Me.FundsInOutProximityStringTextEdit.Name = "FundsInOutProximityStringTextEdit"
        Me.FundsInOutProximityStringTextEdit.Properties.ReadOnly = True
        Me.FundsInOutProximityStringTextEdit.Size = New System.Drawing.Size(234, 20)
        Me.FundsInOutProximityStringTextEdit.StyleController = Me.DataLayoutControl3
        Me.FundsInOutProximityStringTextEdit.TabIndex = 20
        '
        'TotalResultStringTextEdit
        '
        Me.TotalResultStringTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "TotalResultString", True))
        Me.TotalResultStringTextEdit.Location = New System.Drawing.Point(20, 438)
        Me.TotalResultStringTextEdit.MenuManager = Me.BarManager1
        Me.TotalResultStringTextEdit.Name = "TotalResultStringTextEdit"
        Me.TotalResultStringTextEdit.Properties.ReadOnly = True
        Me.TotalResultStringTextEdit.Size = New System.Drawing.Size(841, 20)
        Me.TotalResultStringTextEdit.StyleController = Me.DataLayoutControl3
        Me.TotalResultStringTextEdit.TabIndex = 21
        '
        'TotalResultDescriptionTextEdit
        '
        Me.TotalResultDescriptionTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "TotalResultDescription", True))
        Me.TotalResultDescriptionTextEdit.Location = New System.Drawing.Point(264, 398)
        Me.TotalResultDescriptionTextEdit.MenuManager = Me.BarManager1
        Me.TotalResultDescriptionTextEdit.Name = "TotalResultDescriptionTextEdit"
        Me.TotalResultDescriptionTextEdit.Properties.ReadOnly = True
        Me.TotalResultDescriptionTextEdit.Size = New System.Drawing.Size(597, 20)
        Me.TotalResultDescriptionTextEdit.StyleController = Me.DataLayoutControl3
        Me.TotalResultDescriptionTextEdit.TabIndex = 22
        '
        'FundsInCoefficientTextEdit
        '
        Me.FundsInCoefficientTextEdit.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.AMlSettingBindingSource, "FundsInCoefficient", True))
        Me.FundsInCoefficientTextEdit.Location = New System.Drawing.Point(258, 29)
        Me.FundsInCoefficientTextEdit.MenuManager = Me.BarManager1
        Me.FundsInCoefficientTextEdit.Name = "FundsInCoefficientTextEdit"
        Me.FundsInCoefficientTextEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.FundsInCoefficientTextEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.FundsInCoefficientTextEdit.Properties.Mask.EditMask = "F"
        Me.FundsInCoefficientTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.FundsInCoefficientTextEdit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.FundsInCoefficientTextEdit.Properties.ReadOnly = True
        Me.FundsInCoefficientTextEdit.Size = New System.Drawing.Size(609, 20)
        Me.FundsInCoefficientTextEdit.StyleController = Me.DataLayoutControl3
        Me.FundsInCoefficientTextEdit.TabIndex = 23
        '
        'LayoutControlGroup5
        '
        Me.LayoutControlGroup5.AppearanceGroup.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LayoutControlGroup5.AppearanceGroup.Options.UseBorderColor = True
        Me.LayoutControlGroup5.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup5.GroupBordersVisible = False
        Me.LayoutControlGroup5.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup6})
        Me.LayoutControlGroup5.Name = "Root"
        Me.LayoutControlGroup5.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup5.Size = New System.Drawing.Size(881, 507)
        Me.LayoutControlGroup5.TextVisible = False
        '
        'LayoutControlGroup6
        '
        Me.LayoutControlGroup6.AllowDrawBackground = False
        Me.LayoutControlGroup6.GroupBordersVisible = False
        Me.LayoutControlGroup6.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemForGamesPlayedFactorString, Me.ItemForFundsInFactorString, Me.ItemForTurnoverFundsInFactorString, Me.ItemForAverageBetFactorString, Me.ItemForFundsOutCoefficientString, Me.ItemForFundsInCoefficientString, Me.ItemForFundsInOutProximityString, Me.ItemForFundsOutFactorString, Me.ItemForTotalAmlRating, Me.ItemForFundsInFactorResult, Me.ItemForFundsOutFactorResult, Me.ItemForTurnoverFundsInFactorResult, Me.ItemForAverageBetFactorResult, Me.ItemForGamesPlayedFactorResult, Me.ItemForFundsOutCoefficient, Me.ItemForFundsInOutProximityFactorResult, Me.ItemForFundsInCoefficient, Me.ItemForTotalResultDescription, Me.ItemForTotalResultString})
        Me.LayoutControlGroup6.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup6.Name = "autoGeneratedGroup0"
        Me.LayoutControlGroup6.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup6.Size = New System.Drawing.Size(861, 487)
        '
        'ItemForGamesPlayedFactorString
        '
        Me.ItemForGamesPlayedFactorString.Control = Me.GamesPlayedFactorStringTextEdit
        Me.ItemForGamesPlayedFactorString.Location = New System.Drawing.Point(0, 285)
        Me.ItemForGamesPlayedFactorString.Name = "ItemForGamesPlayedFactorString"
        Me.ItemForGamesPlayedFactorString.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.ItemForGamesPlayedFactorString.Size = New System.Drawing.Size(244, 48)
        Me.ItemForGamesPlayedFactorString.Text = "Games Played Factor"
        Me.ItemForGamesPlayedFactorString.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.ItemForGamesPlayedFactorString.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForGamesPlayedFactorString.TextSize = New System.Drawing.Size(101, 13)
        Me.ItemForGamesPlayedFactorString.TextToControlDistance = 5
        '
        'ItemForFundsInFactorString
        '
        Me.ItemForFundsInFactorString.Control = Me.FundsInFactorStringTextEdit
        Me.ItemForFundsInFactorString.Location = New System.Drawing.Point(0, 93)
        Me.ItemForFundsInFactorString.Name = "ItemForFundsInFactorString"
        Me.ItemForFundsInFactorString.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.ItemForFundsInFactorString.Size = New System.Drawing.Size(244, 48)
        Me.ItemForFundsInFactorString.Text = "Funds In Factor "
        Me.ItemForFundsInFactorString.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.ItemForFundsInFactorString.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForFundsInFactorString.TextSize = New System.Drawing.Size(126, 13)
        Me.ItemForFundsInFactorString.TextToControlDistance = 5
        '
        'ItemForTurnoverFundsInFactorString
        '
        Me.ItemForTurnoverFundsInFactorString.Control = Me.TurnoverFundsInFactorStringTextEdit
        Me.ItemForTurnoverFundsInFactorString.Location = New System.Drawing.Point(0, 189)
        Me.ItemForTurnoverFundsInFactorString.Name = "ItemForTurnoverFundsInFactorString"
        Me.ItemForTurnoverFundsInFactorString.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.ItemForTurnoverFundsInFactorString.Size = New System.Drawing.Size(244, 48)
        Me.ItemForTurnoverFundsInFactorString.Text = "Turnover Funds In Factor "
        Me.ItemForTurnoverFundsInFactorString.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.ItemForTurnoverFundsInFactorString.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForTurnoverFundsInFactorString.TextSize = New System.Drawing.Size(123, 13)
        Me.ItemForTurnoverFundsInFactorString.TextToControlDistance = 5
        '
        'ItemForAverageBetFactorString
        '
        Me.ItemForAverageBetFactorString.Control = Me.AverageBetFactorStringTextEdit
        Me.ItemForAverageBetFactorString.Location = New System.Drawing.Point(0, 237)
        Me.ItemForAverageBetFactorString.Name = "ItemForAverageBetFactorString"
        Me.ItemForAverageBetFactorString.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.ItemForAverageBetFactorString.Size = New System.Drawing.Size(244, 48)
        Me.ItemForAverageBetFactorString.Text = "Average Bet Factor"
        Me.ItemForAverageBetFactorString.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.ItemForAverageBetFactorString.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForAverageBetFactorString.TextSize = New System.Drawing.Size(92, 13)
        Me.ItemForAverageBetFactorString.TextToControlDistance = 5
        '
        'ItemForFundsOutCoefficientString
        '
        Me.ItemForFundsOutCoefficientString.Control = Me.FundsOutCoefficientStringTextEdit
        Me.ItemForFundsOutCoefficientString.Location = New System.Drawing.Point(0, 45)
        Me.ItemForFundsOutCoefficientString.Name = "ItemForFundsOutCoefficientString"
        Me.ItemForFundsOutCoefficientString.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.ItemForFundsOutCoefficientString.Size = New System.Drawing.Size(244, 48)
        Me.ItemForFundsOutCoefficientString.Text = "Funds Out Coefficient String"
        Me.ItemForFundsOutCoefficientString.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForFundsOutCoefficientString.TextSize = New System.Drawing.Size(135, 13)
        '
        'ItemForFundsInCoefficientString
        '
        Me.ItemForFundsInCoefficientString.Control = Me.FundsInCoefficientStringTextEdit
        Me.ItemForFundsInCoefficientString.CustomizationFormText = "Funds In Coefficient String "
        Me.ItemForFundsInCoefficientString.Location = New System.Drawing.Point(0, 0)
        Me.ItemForFundsInCoefficientString.Name = "ItemForFundsInCoefficientString"
        Me.ItemForFundsInCoefficientString.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.ItemForFundsInCoefficientString.Size = New System.Drawing.Size(244, 45)
        Me.ItemForFundsInCoefficientString.Text = "Funds In Coefficient String"
        Me.ItemForFundsInCoefficientString.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForFundsInCoefficientString.TextSize = New System.Drawing.Size(135, 13)
        '
        'ItemForFundsInOutProximityString
        '
        Me.ItemForFundsInOutProximityString.Control = Me.FundsInOutProximityStringTextEdit
        Me.ItemForFundsInOutProximityString.Location = New System.Drawing.Point(0, 333)
        Me.ItemForFundsInOutProximityString.Name = "ItemForFundsInOutProximityString"
        Me.ItemForFundsInOutProximityString.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.ItemForFundsInOutProximityString.Size = New System.Drawing.Size(244, 45)
        Me.ItemForFundsInOutProximityString.Text = "Funds In Out Proximity String"
        Me.ItemForFundsInOutProximityString.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForFundsInOutProximityString.TextSize = New System.Drawing.Size(135, 13)
        '
        'ItemForFundsOutFactorString
        '
        Me.ItemForFundsOutFactorString.Control = Me.FundsOutFactorStringTextEdit
        Me.ItemForFundsOutFactorString.Location = New System.Drawing.Point(0, 141)
        Me.ItemForFundsOutFactorString.Name = "ItemForFundsOutFactorString"
        Me.ItemForFundsOutFactorString.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.ItemForFundsOutFactorString.Size = New System.Drawing.Size(244, 48)
        Me.ItemForFundsOutFactorString.Text = "Funds Out Factor"
        Me.ItemForFundsOutFactorString.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.ItemForFundsOutFactorString.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForFundsOutFactorString.TextSize = New System.Drawing.Size(82, 13)
        Me.ItemForFundsOutFactorString.TextToControlDistance = 5
        '
        'ItemForTotalAmlRating
        '
        Me.ItemForTotalAmlRating.Control = Me.TotalAmlRatingTextEdit
        Me.ItemForTotalAmlRating.Location = New System.Drawing.Point(0, 378)
        Me.ItemForTotalAmlRating.Name = "ItemForTotalAmlRating"
        Me.ItemForTotalAmlRating.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForTotalAmlRating.Size = New System.Drawing.Size(244, 40)
        Me.ItemForTotalAmlRating.Text = "Total Aml Rating"
        Me.ItemForTotalAmlRating.TextLocation = DevExpress.Utils.Locations.Left
        Me.ItemForTotalAmlRating.TextSize = New System.Drawing.Size(135, 13)
        '
        'ItemForFundsInFactorResult
        '
        Me.ItemForFundsInFactorResult.Control = Me.FundsInFactorResultTextEdit
        Me.ItemForFundsInFactorResult.Location = New System.Drawing.Point(244, 93)
        Me.ItemForFundsInFactorResult.Name = "ItemForFundsInFactorResult"
        Me.ItemForFundsInFactorResult.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.ItemForFundsInFactorResult.Size = New System.Drawing.Size(617, 48)
        Me.ItemForFundsInFactorResult.Text = "Funds In Factor"
        Me.ItemForFundsInFactorResult.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.ItemForFundsInFactorResult.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForFundsInFactorResult.TextSize = New System.Drawing.Size(74, 13)
        Me.ItemForFundsInFactorResult.TextToControlDistance = 5
        '
        'ItemForFundsOutFactorResult
        '
        Me.ItemForFundsOutFactorResult.Control = Me.FundsOutFactorResultTextEdit
        Me.ItemForFundsOutFactorResult.Location = New System.Drawing.Point(244, 141)
        Me.ItemForFundsOutFactorResult.Name = "ItemForFundsOutFactorResult"
        Me.ItemForFundsOutFactorResult.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.ItemForFundsOutFactorResult.Size = New System.Drawing.Size(617, 48)
        Me.ItemForFundsOutFactorResult.Text = "Funds Out Factor"
        Me.ItemForFundsOutFactorResult.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.ItemForFundsOutFactorResult.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForFundsOutFactorResult.TextSize = New System.Drawing.Size(82, 13)
        Me.ItemForFundsOutFactorResult.TextToControlDistance = 5
        '
        'ItemForTurnoverFundsInFactorResult
        '
        Me.ItemForTurnoverFundsInFactorResult.Control = Me.TurnoverFundsInFactorResultTextEdit
        Me.ItemForTurnoverFundsInFactorResult.Location = New System.Drawing.Point(244, 189)
        Me.ItemForTurnoverFundsInFactorResult.Name = "ItemForTurnoverFundsInFactorResult"
        Me.ItemForTurnoverFundsInFactorResult.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.ItemForTurnoverFundsInFactorResult.Size = New System.Drawing.Size(617, 48)
        Me.ItemForTurnoverFundsInFactorResult.Text = "Turnover Funds In Factor"
        Me.ItemForTurnoverFundsInFactorResult.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.ItemForTurnoverFundsInFactorResult.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForTurnoverFundsInFactorResult.TextSize = New System.Drawing.Size(120, 13)
        Me.ItemForTurnoverFundsInFactorResult.TextToControlDistance = 5
        '
        'ItemForAverageBetFactorResult
        '
        Me.ItemForAverageBetFactorResult.Control = Me.AverageBetFactorResultTextEdit
        Me.ItemForAverageBetFactorResult.Location = New System.Drawing.Point(244, 237)
        Me.ItemForAverageBetFactorResult.Name = "ItemForAverageBetFactorResult"
        Me.ItemForAverageBetFactorResult.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.ItemForAverageBetFactorResult.Size = New System.Drawing.Size(617, 48)
        Me.ItemForAverageBetFactorResult.Text = "Average Bet Factor"
        Me.ItemForAverageBetFactorResult.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.ItemForAverageBetFactorResult.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForAverageBetFactorResult.TextSize = New System.Drawing.Size(92, 13)
        Me.ItemForAverageBetFactorResult.TextToControlDistance = 5
        '
        'ItemForGamesPlayedFactorResult
        '
        Me.ItemForGamesPlayedFactorResult.Control = Me.GamesPlayedFactorResultTextEdit
        Me.ItemForGamesPlayedFactorResult.Location = New System.Drawing.Point(244, 285)
        Me.ItemForGamesPlayedFactorResult.Name = "ItemForGamesPlayedFactorResult"
        Me.ItemForGamesPlayedFactorResult.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.ItemForGamesPlayedFactorResult.Size = New System.Drawing.Size(617, 48)
        Me.ItemForGamesPlayedFactorResult.Text = "Games Played Factor"
        Me.ItemForGamesPlayedFactorResult.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.ItemForGamesPlayedFactorResult.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForGamesPlayedFactorResult.TextSize = New System.Drawing.Size(101, 13)
        Me.ItemForGamesPlayedFactorResult.TextToControlDistance = 5
        '
        'ItemForFundsOutCoefficient
        '
        Me.ItemForFundsOutCoefficient.Control = Me.FundsOutCoefficientTextEdit
        Me.ItemForFundsOutCoefficient.Location = New System.Drawing.Point(244, 45)
        Me.ItemForFundsOutCoefficient.Name = "ItemForFundsOutCoefficient"
        Me.ItemForFundsOutCoefficient.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.ItemForFundsOutCoefficient.Size = New System.Drawing.Size(617, 48)
        Me.ItemForFundsOutCoefficient.Text = "Funds Out Coefficient"
        Me.ItemForFundsOutCoefficient.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.ItemForFundsOutCoefficient.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForFundsOutCoefficient.TextSize = New System.Drawing.Size(136, 13)
        Me.ItemForFundsOutCoefficient.TextToControlDistance = 5
        '
        'ItemForFundsInOutProximityFactorResult
        '
        Me.ItemForFundsInOutProximityFactorResult.Control = Me.FundsInOutProximityFactorResultTextEdit
        Me.ItemForFundsInOutProximityFactorResult.Location = New System.Drawing.Point(244, 333)
        Me.ItemForFundsInOutProximityFactorResult.Name = "ItemForFundsInOutProximityFactorResult"
        Me.ItemForFundsInOutProximityFactorResult.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.ItemForFundsInOutProximityFactorResult.Size = New System.Drawing.Size(617, 45)
        Me.ItemForFundsInOutProximityFactorResult.Text = "Funds In Out Proximity"
        Me.ItemForFundsInOutProximityFactorResult.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForFundsInOutProximityFactorResult.TextSize = New System.Drawing.Size(135, 13)
        '
        'ItemForFundsInCoefficient
        '
        Me.ItemForFundsInCoefficient.Control = Me.FundsInCoefficientTextEdit
        Me.ItemForFundsInCoefficient.Location = New System.Drawing.Point(244, 0)
        Me.ItemForFundsInCoefficient.Name = "ItemForFundsInCoefficient"
        Me.ItemForFundsInCoefficient.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.ItemForFundsInCoefficient.Size = New System.Drawing.Size(617, 45)
        Me.ItemForFundsInCoefficient.Text = "Funds In Coefficient"
        Me.ItemForFundsInCoefficient.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForFundsInCoefficient.TextSize = New System.Drawing.Size(135, 13)
        '
        'ItemForTotalResultDescription
        '
        Me.ItemForTotalResultDescription.Control = Me.TotalResultDescriptionTextEdit
        Me.ItemForTotalResultDescription.Location = New System.Drawing.Point(244, 378)
        Me.ItemForTotalResultDescription.Name = "ItemForTotalResultDescription"
        Me.ItemForTotalResultDescription.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForTotalResultDescription.Size = New System.Drawing.Size(617, 40)
        Me.ItemForTotalResultDescription.Text = "Total Result Description"
        Me.ItemForTotalResultDescription.TextVisible = False
        '
        'ItemForTotalResultString
        '
        Me.ItemForTotalResultString.Control = Me.TotalResultStringTextEdit
        Me.ItemForTotalResultString.Location = New System.Drawing.Point(0, 418)
        Me.ItemForTotalResultString.Name = "ItemForTotalResultString"
        Me.ItemForTotalResultString.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10)
        Me.ItemForTotalResultString.Size = New System.Drawing.Size(861, 69)
        Me.ItemForTotalResultString.Text = "Total Result"
        Me.ItemForTotalResultString.TextLocation = DevExpress.Utils.Locations.Top
        Me.ItemForTotalResultString.TextVisible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.DataLayoutControl1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 40)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1456, 322)
        Me.Panel1.TabIndex = 19
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.DataLayoutControl2)
        Me.Panel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel2.Location = New System.Drawing.Point(964, 368)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(456, 552)
        Me.Panel2.TabIndex = 20
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.DataLayoutControl3)
        Me.Panel3.Location = New System.Drawing.Point(2, 369)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(928, 521)
        Me.Panel3.TabIndex = 21
        '
        'frmAmlSettingEdit2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.aaShadedBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1456, 932)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "frmAmlSettingEdit2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit AML Setting"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl1.ResumeLayout(False)
        CType(Me.GreenThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AMlSettingBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RedThreshholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsInThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsInWeightingTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TurnoverToFundsInWeightingTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AverageBetWeightingTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CashOutWeightingTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrangeThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WinsToCashOutPercentThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AverageBetThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TurnoverToFundsInThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GamesPlayedReverseWeightingTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GamesPlayedThresholdSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsInLimitingConstantTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsOutLimitingConstantTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsInOutProximityWeightingTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsInOutProximityThresholdTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTurnoverToFundsInWeighting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAverageBetWeighting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForGamesPlayedThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsInOutProximityThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForCashOutWeighting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAverageBetThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsInWeighting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsInLimitingConstant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTurnoverToFundsInThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForOrangeThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForRedThreshhold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsOutLimitingConstant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForGreenThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForWinsToCashOutPercentThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsInThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForGamesPlayedReverseWeighting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsInOutProximityWeighting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsInTurnover_AveragesBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl2.ResumeLayout(False)
        CType(Me.Debit_ElectronicTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FrmAmlSettingEdit2_iamlBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TicketedfundsOutTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TicketedfundsInTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalCashTransferedBeteweenSessionsTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AverageBetTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CashInDecTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsOutNotToEGMDecTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForDebit_Electronic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTicketedfundsOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTotalCashTransferedBeteweenSessions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAverageBet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForCashInDec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTicketedfundsIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsOutNotToEGMDec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GameAndSAPWonTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForGameAndSAPWon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WinMeterTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForWinMeter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TurnoverTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTurnover, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsInTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsOutTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GamesPlayedTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForGamesPlayed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataLayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataLayoutControl3.ResumeLayout(False)
        CType(Me.TurnoverFundsInFactorStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsInFactorStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsOutFactorStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GamesPlayedFactorStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AverageBetFactorStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TurnoverFundsInFactorResultTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsInFactorResultTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsOutFactorResultTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GamesPlayedFactorResultTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AverageBetFactorResultTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalAmlRatingTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsOutCoefficientTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsOutCoefficientStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsInCoefficientStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsInOutProximityFactorResultTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsInOutProximityStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalResultStringTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalResultDescriptionTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FundsInCoefficientTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForGamesPlayedFactorString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsInFactorString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTurnoverFundsInFactorString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAverageBetFactorString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsOutCoefficientString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsInCoefficientString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsInOutProximityString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsOutFactorString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTotalAmlRating, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsInFactorResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsOutFactorResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTurnoverFundsInFactorResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForAverageBetFactorResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForGamesPlayedFactorResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsOutCoefficient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsInOutProximityFactorResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForFundsInCoefficient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTotalResultDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemForTotalResultString, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
