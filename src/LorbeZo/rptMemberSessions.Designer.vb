<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rptMemberSessions
    Inherits DevExpress.XtraReports.UI.XtraReport

    'Required by the Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Designer
    'It can be modified using the Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim XrSummary1 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary2 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary3 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary4 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary5 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary6 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary7 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary8 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary9 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary10 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary11 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim Watermark1 As DevExpress.XtraReports.UI.XRWatermark = New DevExpress.XtraReports.UI.XRWatermark()
        Me.TopMargin = New DevExpress.XtraReports.UI.TopMarginBand()
        Me.BottomMargin = New DevExpress.XtraReports.UI.BottomMarginBand()
        Me.pageInfo1 = New DevExpress.XtraReports.UI.XRPageInfo()
        Me.pageInfo2 = New DevExpress.XtraReports.UI.XRPageInfo()
        Me.ReportHeader = New DevExpress.XtraReports.UI.ReportHeaderBand()
        Me.XrPanelReportH = New DevExpress.XtraReports.UI.XRPanel()
        Me.xrlMemberName = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlmemberId = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlTimeAtMachineDesc = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlfundsin = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlGamesPlayed = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlDate = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlLosspercentage = New DevExpress.XtraReports.UI.XRLabel()
        Me.lbHeader = New DevExpress.XtraReports.UI.XRLabel()
        Me.GroupHeader1 = New DevExpress.XtraReports.UI.GroupHeaderBand()
        Me.XrTable3 = New DevExpress.XtraReports.UI.XRTable()
        Me.xrTRUnknown = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell13 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell14 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell35 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.xrtccardout = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableRow4 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell16 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell17 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell36 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell38 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.tableDetail = New DevExpress.XtraReports.UI.XRTable()
        Me.tableRowDetail = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCellupdateTime = New DevExpress.XtraReports.UI.XRTableCell()
        Me.GroupFooter2 = New DevExpress.XtraReports.UI.GroupFooterBand()
        Me.xrtGroupfooter = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow1 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell21 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.ReportFooter = New DevExpress.XtraReports.UI.ReportFooterBand()
        Me.XrTReportFooter = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow2 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell12 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.Title = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.GroupCaption1 = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.GroupData1 = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.DetailCaption1 = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.DetailData1 = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.GroupFooterBackground3 = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.DetailData3_Odd = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.TotalCaption1 = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.TotalData1 = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.TotalBackground1 = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.GrandTotalCaption1 = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.GrandTotalData1 = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.GrandTotalBackground1 = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.PageInfo = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.CalculatedField1 = New DevExpress.XtraReports.UI.CalculatedField()
        Me.CalculatedField2 = New DevExpress.XtraReports.UI.CalculatedField()
        Me.CalculatedField3 = New DevExpress.XtraReports.UI.CalculatedField()
        Me.AverageBetReportTotal = New DevExpress.XtraReports.UI.CalculatedField()
        Me.LastWgd_ID = New DevExpress.XtraReports.Parameters.Parameter()
        Me.ColourValue = New DevExpress.XtraReports.Parameters.Parameter()
        Me.PageHeader = New DevExpress.XtraReports.UI.PageHeaderBand()
        Me.xrtTablePageHeader = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow3 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell1 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell2 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell3 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.PSAddBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.WGDBindingSource = New DevExpress.DataAccess.ObjectBinding.ObjectDataSource(Me.components)
        CType(Me.XrTable3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tableDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xrtGroupfooter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrTReportFooter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xrtTablePageHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PSAddBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WGDBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TopMargin
        '
        Me.TopMargin.HeightF = 0.0!
        Me.TopMargin.Name = "TopMargin"
        '
        'BottomMargin
        '
        Me.BottomMargin.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.pageInfo1, Me.pageInfo2})
        Me.BottomMargin.HeightF = 31.96678!
        Me.BottomMargin.Name = "BottomMargin"
        '
        'pageInfo1
        '
        Me.pageInfo1.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.pageInfo1.Name = "pageInfo1"
        Me.pageInfo1.PageInfo = DevExpress.XtraPrinting.PageInfo.DateTime
        Me.pageInfo1.SizeF = New System.Drawing.SizeF(450.0!, 23.0!)
        Me.pageInfo1.StyleName = "PageInfo"
        '
        'pageInfo2
        '
        Me.pageInfo2.LocationFloat = New DevExpress.Utils.PointFloat(588.9999!, 0.0!)
        Me.pageInfo2.Name = "pageInfo2"
        Me.pageInfo2.SizeF = New System.Drawing.SizeF(450.0!, 23.0!)
        Me.pageInfo2.StyleName = "PageInfo"
        Me.pageInfo2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        Me.pageInfo2.TextFormatString = "Page {0} of {1}"
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrPanelReportH, Me.lbHeader})
        Me.ReportHeader.HeightF = 163.875!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'XrPanelReportH
        '
        Me.XrPanelReportH.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrPanelReportH.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xrlMemberName, Me.xrlmemberId, Me.xrlTimeAtMachineDesc, Me.xrlfundsin, Me.xrlGamesPlayed, Me.xrlDate, Me.xrlLosspercentage})
        Me.XrPanelReportH.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 42.18999!)
        Me.XrPanelReportH.Name = "XrPanelReportH"
        Me.XrPanelReportH.SizeF = New System.Drawing.SizeF(1047.0!, 118.8474!)
        Me.XrPanelReportH.StylePriority.UseBorders = False
        '
        'xrlMemberName
        '
        Me.xrlMemberName.BorderColor = System.Drawing.Color.IndianRed
        Me.xrlMemberName.Font = New DevExpress.Drawing.DXFont("Arial", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.xrlMemberName.ForeColor = System.Drawing.Color.IndianRed
        Me.xrlMemberName.LocationFloat = New DevExpress.Utils.PointFloat(561.41!, 6.0!)
        Me.xrlMemberName.Name = "xrlMemberName"
        Me.xrlMemberName.SizeF = New System.Drawing.SizeF(457.5888!, 24.19434!)
        Me.xrlMemberName.StyleName = "Title"
        Me.xrlMemberName.StylePriority.UseBorderColor = False
        Me.xrlMemberName.StylePriority.UseFont = False
        Me.xrlMemberName.StylePriority.UseForeColor = False
        Me.xrlMemberName.StylePriority.UseTextAlignment = False
        Me.xrlMemberName.Text = "Non member Sessions"
        Me.xrlMemberName.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'xrlmemberId
        '
        Me.xrlmemberId.BorderColor = System.Drawing.Color.IndianRed
        Me.xrlmemberId.Font = New DevExpress.Drawing.DXFont("Arial", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.xrlmemberId.ForeColor = System.Drawing.Color.IndianRed
        Me.xrlmemberId.LocationFloat = New DevExpress.Utils.PointFloat(10.25!, 6.0!)
        Me.xrlmemberId.Name = "xrlmemberId"
        Me.xrlmemberId.SizeF = New System.Drawing.SizeF(528.9928!, 24.19434!)
        Me.xrlmemberId.StyleName = "Title"
        Me.xrlmemberId.StylePriority.UseBorderColor = False
        Me.xrlmemberId.StylePriority.UseFont = False
        Me.xrlmemberId.StylePriority.UseForeColor = False
        Me.xrlmemberId.StylePriority.UseTextAlignment = False
        Me.xrlmemberId.Text = "Non member Sessions"
        Me.xrlmemberId.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'xrlTimeAtMachineDesc
        '
        Me.xrlTimeAtMachineDesc.BorderColor = System.Drawing.Color.IndianRed
        Me.xrlTimeAtMachineDesc.Font = New DevExpress.Drawing.DXFont("Arial", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.xrlTimeAtMachineDesc.ForeColor = System.Drawing.Color.IndianRed
        Me.xrlTimeAtMachineDesc.LocationFloat = New DevExpress.Utils.PointFloat(10.25!, 61.06468!)
        Me.xrlTimeAtMachineDesc.Name = "xrlTimeAtMachineDesc"
        Me.xrlTimeAtMachineDesc.SizeF = New System.Drawing.SizeF(528.1226!, 24.19433!)
        Me.xrlTimeAtMachineDesc.StyleName = "Title"
        Me.xrlTimeAtMachineDesc.StylePriority.UseBorderColor = False
        Me.xrlTimeAtMachineDesc.StylePriority.UseFont = False
        Me.xrlTimeAtMachineDesc.StylePriority.UseForeColor = False
        Me.xrlTimeAtMachineDesc.StylePriority.UseTextAlignment = False
        Me.xrlTimeAtMachineDesc.Text = "Non member Sessions"
        Me.xrlTimeAtMachineDesc.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'xrlfundsin
        '
        Me.xrlfundsin.BorderColor = System.Drawing.Color.IndianRed
        Me.xrlfundsin.Font = New DevExpress.Drawing.DXFont("Arial", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.xrlfundsin.ForeColor = System.Drawing.Color.IndianRed
        Me.xrlfundsin.LocationFloat = New DevExpress.Utils.PointFloat(562.6642!, 33.53234!)
        Me.xrlfundsin.Name = "xrlfundsin"
        Me.xrlfundsin.SizeF = New System.Drawing.SizeF(456.3346!, 24.19432!)
        Me.xrlfundsin.StyleName = "Title"
        Me.xrlfundsin.StylePriority.UseBorderColor = False
        Me.xrlfundsin.StylePriority.UseFont = False
        Me.xrlfundsin.StylePriority.UseForeColor = False
        Me.xrlfundsin.StylePriority.UseTextAlignment = False
        Me.xrlfundsin.Text = "Non member Sessions"
        Me.xrlfundsin.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'xrlGamesPlayed
        '
        Me.xrlGamesPlayed.BorderColor = System.Drawing.Color.IndianRed
        Me.xrlGamesPlayed.Font = New DevExpress.Drawing.DXFont("Arial", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.xrlGamesPlayed.ForeColor = System.Drawing.Color.IndianRed
        Me.xrlGamesPlayed.LocationFloat = New DevExpress.Utils.PointFloat(564.6655!, 61.06469!)
        Me.xrlGamesPlayed.Name = "xrlGamesPlayed"
        Me.xrlGamesPlayed.SizeF = New System.Drawing.SizeF(454.3333!, 24.19432!)
        Me.xrlGamesPlayed.StyleName = "Title"
        Me.xrlGamesPlayed.StylePriority.UseBorderColor = False
        Me.xrlGamesPlayed.StylePriority.UseFont = False
        Me.xrlGamesPlayed.StylePriority.UseForeColor = False
        Me.xrlGamesPlayed.StylePriority.UseTextAlignment = False
        Me.xrlGamesPlayed.Text = "Non member Sessions"
        Me.xrlGamesPlayed.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'xrlDate
        '
        Me.xrlDate.BorderColor = System.Drawing.Color.IndianRed
        Me.xrlDate.Font = New DevExpress.Drawing.DXFont("Arial", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.xrlDate.ForeColor = System.Drawing.Color.IndianRed
        Me.xrlDate.LocationFloat = New DevExpress.Utils.PointFloat(10.25!, 33.53234!)
        Me.xrlDate.Name = "xrlDate"
        Me.xrlDate.SizeF = New System.Drawing.SizeF(528.9928!, 24.19434!)
        Me.xrlDate.StyleName = "Title"
        Me.xrlDate.StylePriority.UseBorderColor = False
        Me.xrlDate.StylePriority.UseFont = False
        Me.xrlDate.StylePriority.UseForeColor = False
        Me.xrlDate.StylePriority.UseTextAlignment = False
        Me.xrlDate.Text = "Non member Sessions"
        Me.xrlDate.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'xrlLosspercentage
        '
        Me.xrlLosspercentage.BorderColor = System.Drawing.Color.IndianRed
        Me.xrlLosspercentage.Font = New DevExpress.Drawing.DXFont("Arial", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.xrlLosspercentage.ForeColor = System.Drawing.Color.IndianRed
        Me.xrlLosspercentage.LocationFloat = New DevExpress.Utils.PointFloat(10.25!, 88.59702!)
        Me.xrlLosspercentage.Name = "xrlLosspercentage"
        Me.xrlLosspercentage.SizeF = New System.Drawing.SizeF(527.8726!, 24.19432!)
        Me.xrlLosspercentage.StyleName = "Title"
        Me.xrlLosspercentage.StylePriority.UseBorderColor = False
        Me.xrlLosspercentage.StylePriority.UseFont = False
        Me.xrlLosspercentage.StylePriority.UseForeColor = False
        Me.xrlLosspercentage.StylePriority.UseTextAlignment = False
        Me.xrlLosspercentage.Text = "Non member Sessions"
        Me.xrlLosspercentage.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'lbHeader
        '
        Me.lbHeader.BorderColor = System.Drawing.Color.IndianRed
        Me.lbHeader.Font = New DevExpress.Drawing.DXFont("Arial", 16.25!)
        Me.lbHeader.ForeColor = System.Drawing.Color.IndianRed
        Me.lbHeader.LocationFloat = New DevExpress.Utils.PointFloat(1.000214!, 10.00001!)
        Me.lbHeader.Name = "lbHeader"
        Me.lbHeader.SizeF = New System.Drawing.SizeF(1046.0!, 24.19433!)
        Me.lbHeader.StyleName = "Title"
        Me.lbHeader.StylePriority.UseBorderColor = False
        Me.lbHeader.StylePriority.UseFont = False
        Me.lbHeader.StylePriority.UseForeColor = False
        Me.lbHeader.StylePriority.UseTextAlignment = False
        Me.lbHeader.Text = "Member Sessions"
        Me.lbHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrTable3})
        Me.GroupHeader1.GroupFields.AddRange(New DevExpress.XtraReports.UI.GroupField() {New DevExpress.XtraReports.UI.GroupField("Session_ID", DevExpress.XtraReports.UI.XRColumnSortOrder.Ascending)})
        Me.GroupHeader1.GroupUnion = DevExpress.XtraReports.UI.GroupUnion.WithFirstDetail
        Me.GroupHeader1.HeightF = 67.95829!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'XrTable3
        '
        Me.XrTable3.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrTable3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.XrTable3.LocationFloat = New DevExpress.Utils.PointFloat(1.000023!, 7.000001!)
        Me.XrTable3.Name = "XrTable3"
        Me.XrTable3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 96.0!)
        Me.XrTable3.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.xrTRUnknown, Me.XrTableRow4})
        Me.XrTable3.SizeF = New System.Drawing.SizeF(1077.0!, 47.08331!)
        Me.XrTable3.StylePriority.UseBorders = False
        Me.XrTable3.StylePriority.UseForeColor = False
        '
        'xrTRUnknown
        '
        Me.xrTRUnknown.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell13, Me.XrTableCell14, Me.XrTableCell35, Me.xrtccardout})
        Me.xrTRUnknown.Name = "xrTRUnknown"
        Me.xrTRUnknown.Weight = 1.0R
        '
        'XrTableCell13
        '
        Me.XrTableCell13.BorderColor = System.Drawing.Color.LightGray
        Me.XrTableCell13.Borders = CType((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top), DevExpress.XtraPrinting.BorderSide)
        Me.XrTableCell13.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "'GMID : ' + [GMID]")})
        Me.XrTableCell13.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!)
        Me.XrTableCell13.Multiline = True
        Me.XrTableCell13.Name = "XrTableCell13"
        Me.XrTableCell13.StylePriority.UseBorderColor = False
        Me.XrTableCell13.StylePriority.UseBorders = False
        Me.XrTableCell13.StylePriority.UseFont = False
        Me.XrTableCell13.StylePriority.UseTextAlignment = False
        XrSummary1.FormatString = "{0:n0}"
        Me.XrTableCell13.Summary = XrSummary1
        Me.XrTableCell13.Text = "XrTableCell13"
        Me.XrTableCell13.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        Me.XrTableCell13.Weight = 2.0515102409476715R
        '
        'XrTableCell14
        '
        Me.XrTableCell14.BorderColor = System.Drawing.Color.LightGray
        Me.XrTableCell14.Borders = DevExpress.XtraPrinting.BorderSide.Top
        Me.XrTableCell14.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "'Machine Id : ' + [MachineID]")})
        Me.XrTableCell14.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!)
        Me.XrTableCell14.Multiline = True
        Me.XrTableCell14.Name = "XrTableCell14"
        Me.XrTableCell14.StylePriority.UseBorderColor = False
        Me.XrTableCell14.StylePriority.UseBorders = False
        Me.XrTableCell14.StylePriority.UseFont = False
        Me.XrTableCell14.StylePriority.UseTextAlignment = False
        XrSummary2.FormatString = "{0:n0}"
        Me.XrTableCell14.Summary = XrSummary2
        Me.XrTableCell14.Text = "XrTableCell14"
        Me.XrTableCell14.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        Me.XrTableCell14.Weight = 2.451410333190556R
        '
        'XrTableCell35
        '
        Me.XrTableCell35.BorderColor = System.Drawing.Color.LightGray
        Me.XrTableCell35.Borders = DevExpress.XtraPrinting.BorderSide.Top
        Me.XrTableCell35.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "'Card In Time : ' + [CardTimeStartString]" & Global.Microsoft.VisualBasic.ChrW(10))})
        Me.XrTableCell35.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!)
        Me.XrTableCell35.Multiline = True
        Me.XrTableCell35.Name = "XrTableCell35"
        Me.XrTableCell35.StylePriority.UseBorderColor = False
        Me.XrTableCell35.StylePriority.UseBorders = False
        Me.XrTableCell35.StylePriority.UseFont = False
        Me.XrTableCell35.StylePriority.UseTextAlignment = False
        XrSummary3.FormatString = "{0:n0}"
        Me.XrTableCell35.Summary = XrSummary3
        Me.XrTableCell35.Text = "XrTableCell35"
        Me.XrTableCell35.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        Me.XrTableCell35.Weight = 2.904723934560743R
        '
        'xrtccardout
        '
        Me.xrtccardout.BorderColor = System.Drawing.Color.LightGray
        Me.xrtccardout.Borders = CType((DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Right), DevExpress.XtraPrinting.BorderSide)
        Me.xrtccardout.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "'Card Out Time : ' + [Cardoutstring]" & Global.Microsoft.VisualBasic.ChrW(10))})
        Me.xrtccardout.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!)
        Me.xrtccardout.Multiline = True
        Me.xrtccardout.Name = "xrtccardout"
        Me.xrtccardout.StylePriority.UseBorderColor = False
        Me.xrtccardout.StylePriority.UseBorders = False
        Me.xrtccardout.StylePriority.UseFont = False
        Me.xrtccardout.StylePriority.UseTextAlignment = False
        XrSummary4.FormatString = "{0:n0}"
        Me.xrtccardout.Summary = XrSummary4
        Me.xrtccardout.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        Me.xrtccardout.Weight = 2.904723934560743R
        '
        'XrTableRow4
        '
        Me.XrTableRow4.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell16, Me.XrTableCell17, Me.XrTableCell36, Me.XrTableCell38})
        Me.XrTableRow4.Name = "XrTableRow4"
        Me.XrTableRow4.Weight = 1.0R
        '
        'XrTableCell16
        '
        Me.XrTableCell16.BorderColor = System.Drawing.Color.LightGray
        Me.XrTableCell16.Borders = CType((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.XrTableCell16.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "'Machine Type : ' + [MachineType]")})
        Me.XrTableCell16.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!)
        Me.XrTableCell16.Multiline = True
        Me.XrTableCell16.Name = "XrTableCell16"
        Me.XrTableCell16.StylePriority.UseBorderColor = False
        Me.XrTableCell16.StylePriority.UseBorders = False
        Me.XrTableCell16.StylePriority.UseFont = False
        Me.XrTableCell16.StylePriority.UseTextAlignment = False
        XrSummary5.FormatString = "{0:n0}"
        Me.XrTableCell16.Summary = XrSummary5
        Me.XrTableCell16.Text = "XrTableCell16"
        Me.XrTableCell16.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        Me.XrTableCell16.Weight = 2.0515105329817453R
        '
        'XrTableCell17
        '
        Me.XrTableCell17.BorderColor = System.Drawing.Color.LightGray
        Me.XrTableCell17.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.XrTableCell17.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "'Time at Machine : ' + [TotalTimeatMachine]")})
        Me.XrTableCell17.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!)
        Me.XrTableCell17.Multiline = True
        Me.XrTableCell17.Name = "XrTableCell17"
        Me.XrTableCell17.StylePriority.UseBorderColor = False
        Me.XrTableCell17.StylePriority.UseBorders = False
        Me.XrTableCell17.StylePriority.UseFont = False
        Me.XrTableCell17.StylePriority.UseTextAlignment = False
        XrSummary6.FormatString = "{0:n0}"
        Me.XrTableCell17.Summary = XrSummary6
        Me.XrTableCell17.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        Me.XrTableCell17.Weight = 2.451409330148167R
        '
        'XrTableCell36
        '
        Me.XrTableCell36.BorderColor = System.Drawing.Color.LightGray
        Me.XrTableCell36.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.XrTableCell36.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "'Last Update Time : ' + [LastUpdateTimeString]")})
        Me.XrTableCell36.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!)
        Me.XrTableCell36.Multiline = True
        Me.XrTableCell36.Name = "XrTableCell36"
        Me.XrTableCell36.StylePriority.UseBorderColor = False
        Me.XrTableCell36.StylePriority.UseBorders = False
        Me.XrTableCell36.StylePriority.UseFont = False
        Me.XrTableCell36.StylePriority.UseTextAlignment = False
        XrSummary7.FormatString = "{0:n0}"
        Me.XrTableCell36.Summary = XrSummary7
        Me.XrTableCell36.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        Me.XrTableCell36.Weight = 2.9047238583765203R
        '
        'XrTableCell38
        '
        Me.XrTableCell38.BorderColor = System.Drawing.Color.LightGray
        Me.XrTableCell38.Borders = CType((DevExpress.XtraPrinting.BorderSide.Bottom Or DevExpress.XtraPrinting.BorderSide.Right), DevExpress.XtraPrinting.BorderSide)
        Me.XrTableCell38.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!)
        Me.XrTableCell38.Multiline = True
        Me.XrTableCell38.Name = "XrTableCell38"
        Me.XrTableCell38.StylePriority.UseBorderColor = False
        Me.XrTableCell38.StylePriority.UseBorders = False
        Me.XrTableCell38.StylePriority.UseFont = False
        Me.XrTableCell38.StylePriority.UseTextAlignment = False
        XrSummary8.FormatString = "{0:n0}"
        Me.XrTableCell38.Summary = XrSummary8
        Me.XrTableCell38.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        Me.XrTableCell38.Weight = 2.9047238583765203R
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.tableDetail})
        Me.Detail.HeightF = 26.29134!
        Me.Detail.Name = "Detail"
        '
        'tableDetail
        '
        Me.tableDetail.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!)
        Me.tableDetail.LocationFloat = New DevExpress.Utils.PointFloat(1.000214!, 0.0!)
        Me.tableDetail.Name = "tableDetail"
        Me.tableDetail.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.tableRowDetail})
        Me.tableDetail.SizeF = New System.Drawing.SizeF(1077.0!, 25.0!)
        Me.tableDetail.StylePriority.UseFont = False
        Me.tableDetail.StylePriority.UseForeColor = False
        '
        'tableRowDetail
        '
        Me.tableRowDetail.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCellupdateTime})
        Me.tableRowDetail.Name = "tableRowDetail"
        Me.tableRowDetail.Weight = 11.5R
        '
        'XrTableCellupdateTime
        '
        Me.XrTableCellupdateTime.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrTableCellupdateTime.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[UpdateTime]")})
        Me.XrTableCellupdateTime.ForeColor = System.Drawing.Color.IndianRed
        Me.XrTableCellupdateTime.Multiline = True
        Me.XrTableCellupdateTime.Name = "XrTableCellupdateTime"
        Me.XrTableCellupdateTime.StyleName = "DetailData1"
        Me.XrTableCellupdateTime.StylePriority.UseBorders = False
        Me.XrTableCellupdateTime.StylePriority.UseForeColor = False
        Me.XrTableCellupdateTime.StylePriority.UseTextAlignment = False
        Me.XrTableCellupdateTime.Text = "XrTableCellupdateTime"
        Me.XrTableCellupdateTime.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.XrTableCellupdateTime.Weight = 0.2480185603805128R
        '
        'GroupFooter2
        '
        Me.GroupFooter2.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xrtGroupfooter})
        Me.GroupFooter2.HeightF = 37.99998!
        Me.GroupFooter2.Name = "GroupFooter2"
        '
        'xrtGroupfooter
        '
        Me.xrtGroupfooter.BackColor = System.Drawing.Color.White
        Me.xrtGroupfooter.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!)
        Me.xrtGroupfooter.LocationFloat = New DevExpress.Utils.PointFloat(1.000023!, 6.00001!)
        Me.xrtGroupfooter.Name = "xrtGroupfooter"
        Me.xrtGroupfooter.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.xrtGroupfooter.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow1})
        Me.xrtGroupfooter.SizeF = New System.Drawing.SizeF(1075.012!, 22.0!)
        Me.xrtGroupfooter.StylePriority.UseBackColor = False
        Me.xrtGroupfooter.StylePriority.UseFont = False
        Me.xrtGroupfooter.StylePriority.UsePadding = False
        '
        'XrTableRow1
        '
        Me.XrTableRow1.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell21})
        Me.XrTableRow1.Name = "XrTableRow1"
        Me.XrTableRow1.Weight = 1.0R
        '
        'XrTableCell21
        '
        Me.XrTableCell21.BackColor = System.Drawing.Color.Transparent
        Me.XrTableCell21.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!)
        Me.XrTableCell21.Multiline = True
        Me.XrTableCell21.Name = "XrTableCell21"
        Me.XrTableCell21.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 5, 5, 5, 100.0!)
        Me.XrTableCell21.StylePriority.UseBackColor = False
        Me.XrTableCell21.StylePriority.UseFont = False
        Me.XrTableCell21.StylePriority.UsePadding = False
        Me.XrTableCell21.Text = "XrTableCell21"
        Me.XrTableCell21.Weight = 1.0R
        '
        'ReportFooter
        '
        Me.ReportFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrTReportFooter})
        Me.ReportFooter.HeightF = 53.46578!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'XrTReportFooter
        '
        Me.XrTReportFooter.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrTReportFooter.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.XrTReportFooter.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 8.38!)
        Me.XrTReportFooter.Name = "XrTReportFooter"
        Me.XrTReportFooter.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.XrTReportFooter.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow2})
        Me.XrTReportFooter.SizeF = New System.Drawing.SizeF(1075.012!, 27.08334!)
        Me.XrTReportFooter.StylePriority.UseBackColor = False
        Me.XrTReportFooter.StylePriority.UseBorders = False
        Me.XrTReportFooter.StylePriority.UseFont = False
        Me.XrTReportFooter.StylePriority.UsePadding = False
        '
        'XrTableRow2
        '
        Me.XrTableRow2.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell12})
        Me.XrTableRow2.Name = "XrTableRow2"
        Me.XrTableRow2.Weight = 1.0R
        '
        'XrTableCell12
        '
        Me.XrTableCell12.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!)
        Me.XrTableCell12.Multiline = True
        Me.XrTableCell12.Name = "XrTableCell12"
        Me.XrTableCell12.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 5, 5, 5, 100.0!)
        Me.XrTableCell12.StylePriority.UseFont = False
        Me.XrTableCell12.StylePriority.UsePadding = False
        Me.XrTableCell12.Text = "XrTableCell21"
        Me.XrTableCell12.Weight = 1.0R
        '
        'Title
        '
        Me.Title.BackColor = System.Drawing.Color.Transparent
        Me.Title.BorderColor = System.Drawing.Color.Black
        Me.Title.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.Title.BorderWidth = 1.0!
        Me.Title.Font = New DevExpress.Drawing.DXFont("Arial", 14.25!)
        Me.Title.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.Title.Name = "Title"
        Me.Title.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 6, 0, 0, 100.0!)
        '
        'GroupCaption1
        '
        Me.GroupCaption1.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.GroupCaption1.BorderColor = System.Drawing.Color.White
        Me.GroupCaption1.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.GroupCaption1.BorderWidth = 2.0!
        Me.GroupCaption1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.GroupCaption1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.GroupCaption1.Name = "GroupCaption1"
        Me.GroupCaption1.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 2, 0, 0, 100.0!)
        Me.GroupCaption1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'GroupData1
        '
        Me.GroupData1.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.GroupData1.BorderColor = System.Drawing.Color.White
        Me.GroupData1.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.GroupData1.BorderWidth = 2.0!
        Me.GroupData1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.GroupData1.ForeColor = System.Drawing.Color.White
        Me.GroupData1.Name = "GroupData1"
        Me.GroupData1.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 2, 0, 0, 100.0!)
        Me.GroupData1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'DetailCaption1
        '
        Me.DetailCaption1.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.DetailCaption1.BorderColor = System.Drawing.Color.White
        Me.DetailCaption1.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.DetailCaption1.BorderWidth = 2.0!
        Me.DetailCaption1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.DetailCaption1.ForeColor = System.Drawing.Color.White
        Me.DetailCaption1.Name = "DetailCaption1"
        Me.DetailCaption1.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 6, 0, 0, 100.0!)
        Me.DetailCaption1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'DetailData1
        '
        Me.DetailData1.BorderColor = System.Drawing.Color.Transparent
        Me.DetailData1.Borders = DevExpress.XtraPrinting.BorderSide.Left
        Me.DetailData1.BorderWidth = 2.0!
        Me.DetailData1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!)
        Me.DetailData1.ForeColor = System.Drawing.Color.Black
        Me.DetailData1.Name = "DetailData1"
        Me.DetailData1.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 6, 0, 0, 100.0!)
        Me.DetailData1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'GroupFooterBackground3
        '
        Me.GroupFooterBackground3.BackColor = System.Drawing.Color.FromArgb(CType(CType(109, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.GroupFooterBackground3.BorderColor = System.Drawing.Color.White
        Me.GroupFooterBackground3.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.GroupFooterBackground3.BorderWidth = 2.0!
        Me.GroupFooterBackground3.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.GroupFooterBackground3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.GroupFooterBackground3.Name = "GroupFooterBackground3"
        Me.GroupFooterBackground3.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 2, 0, 0, 100.0!)
        Me.GroupFooterBackground3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'DetailData3_Odd
        '
        Me.DetailData3_Odd.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.DetailData3_Odd.BorderColor = System.Drawing.Color.Transparent
        Me.DetailData3_Odd.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.DetailData3_Odd.BorderWidth = 1.0!
        Me.DetailData3_Odd.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!)
        Me.DetailData3_Odd.ForeColor = System.Drawing.Color.Black
        Me.DetailData3_Odd.Name = "DetailData3_Odd"
        Me.DetailData3_Odd.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 6, 0, 0, 100.0!)
        Me.DetailData3_Odd.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'TotalCaption1
        '
        Me.TotalCaption1.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.TotalCaption1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.TotalCaption1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(182, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TotalCaption1.Name = "TotalCaption1"
        Me.TotalCaption1.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 2, 0, 0, 100.0!)
        Me.TotalCaption1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'TotalData1
        '
        Me.TotalData1.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.TotalData1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.TotalData1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.TotalData1.Name = "TotalData1"
        Me.TotalData1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 6, 0, 0, 100.0!)
        Me.TotalData1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'TotalBackground1
        '
        Me.TotalBackground1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.TotalBackground1.BorderColor = System.Drawing.Color.White
        Me.TotalBackground1.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.TotalBackground1.BorderWidth = 2.0!
        Me.TotalBackground1.Name = "TotalBackground1"
        '
        'GrandTotalCaption1
        '
        Me.GrandTotalCaption1.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.GrandTotalCaption1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.GrandTotalCaption1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(147, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(147, Byte), Integer))
        Me.GrandTotalCaption1.Name = "GrandTotalCaption1"
        Me.GrandTotalCaption1.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 2, 0, 0, 100.0!)
        Me.GrandTotalCaption1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'GrandTotalData1
        '
        Me.GrandTotalData1.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.GrandTotalData1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.GrandTotalData1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.GrandTotalData1.Name = "GrandTotalData1"
        Me.GrandTotalData1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 6, 0, 0, 100.0!)
        Me.GrandTotalData1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'GrandTotalBackground1
        '
        Me.GrandTotalBackground1.BackColor = System.Drawing.Color.White
        Me.GrandTotalBackground1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.GrandTotalBackground1.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        Me.GrandTotalBackground1.BorderWidth = 2.0!
        Me.GrandTotalBackground1.Name = "GrandTotalBackground1"
        '
        'PageInfo
        '
        Me.PageInfo.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.PageInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.PageInfo.Name = "PageInfo"
        Me.PageInfo.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 6, 0, 0, 100.0!)
        '
        'CalculatedField1
        '
        Me.CalculatedField1.DataMember = "Datatable"
        Me.CalculatedField1.DataSource = Me.PSAddBindingSource
        Me.CalculatedField1.Name = "CalculatedField1"
        '
        'CalculatedField2
        '
        Me.CalculatedField2.DataSource = Me.PSAddBindingSource
        Me.CalculatedField2.Name = "CalculatedField2"
        '
        'CalculatedField3
        '
        Me.CalculatedField3.DisplayName = "AverageBetGroupSum"
        Me.CalculatedField3.Expression = "iif([][[Session_ID] == [^.Session_ID]].Sum([Games_Played]) <> 0," & Global.Microsoft.VisualBasic.ChrW(10) & "[][[Session_ID] == [^.Session_ID]].Sum([TurnoverDec])  /[][[Ses" &
    "sion_ID] == [^.Session_ID]].Sum([Games_Played]),0)" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.CalculatedField3.Name = "CalculatedField3"
        '
        'AverageBetReportTotal
        '
        Me.AverageBetReportTotal.Expression = "iif(Sum([Games_Played]) <> 0, sum([TurnoverDec])/ Sum([Games_Played]),0)"
        Me.AverageBetReportTotal.Name = "AverageBetReportTotal"
        '
        'LastWgd_ID
        '
        Me.LastWgd_ID.AllowNull = True
        Me.LastWgd_ID.Description = "LastWgd_ID"
        Me.LastWgd_ID.Enabled = False
        Me.LastWgd_ID.MultiValue = True
        Me.LastWgd_ID.Name = "LastWgd_ID"
        Me.LastWgd_ID.Type = GetType(Long)
        Me.LastWgd_ID.ValueInfo = "0"
        Me.LastWgd_ID.Visible = False
        '
        'ColourValue
        '
        Me.ColourValue.AllowNull = True
        Me.ColourValue.Description = "ColourValue"
        Me.ColourValue.Enabled = False
        Me.ColourValue.MultiValue = True
        Me.ColourValue.Name = "ColourValue"
        Me.ColourValue.Type = GetType(Integer)
        Me.ColourValue.ValueInfo = "0"
        Me.ColourValue.Visible = False
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xrtTablePageHeader})
        Me.PageHeader.HeightF = 51.41665!
        Me.PageHeader.Name = "PageHeader"
        '
        'xrtTablePageHeader
        '
        Me.xrtTablePageHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(97, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.xrtTablePageHeader.Font = New DevExpress.Drawing.DXFont("Arial", 8.25!)
        Me.xrtTablePageHeader.ForeColor = System.Drawing.Color.White
        Me.xrtTablePageHeader.LocationFloat = New DevExpress.Utils.PointFloat(1.000277!, 10.00001!)
        Me.xrtTablePageHeader.Name = "xrtTablePageHeader"
        Me.xrtTablePageHeader.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 3, 0, 100.0!)
        Me.xrtTablePageHeader.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow3})
        Me.xrtTablePageHeader.SizeF = New System.Drawing.SizeF(1077.0!, 32.42!)
        Me.xrtTablePageHeader.StylePriority.UseBackColor = False
        Me.xrtTablePageHeader.StylePriority.UseFont = False
        Me.xrtTablePageHeader.StylePriority.UseForeColor = False
        Me.xrtTablePageHeader.StylePriority.UsePadding = False
        '
        'XrTableRow3
        '
        Me.XrTableRow3.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell1, Me.XrTableCell2, Me.XrTableCell3})
        Me.XrTableRow3.Name = "XrTableRow3"
        Me.XrTableRow3.Weight = 1.0R
        '
        'XrTableCell1
        '
        Me.XrTableCell1.Multiline = True
        Me.XrTableCell1.Name = "XrTableCell1"
        XrSummary9.FormatString = "{0:n0}"
        Me.XrTableCell1.Summary = XrSummary9
        Me.XrTableCell1.Text = "XrTableCell1"
        Me.XrTableCell1.Weight = 1.025280041641064R
        '
        'XrTableCell2
        '
        Me.XrTableCell2.Multiline = True
        Me.XrTableCell2.Name = "XrTableCell2"
        XrSummary10.FormatString = "{0:n0}"
        Me.XrTableCell2.Summary = XrSummary10
        Me.XrTableCell2.Text = "XrTableCell2"
        Me.XrTableCell2.Weight = 1.0R
        '
        'XrTableCell3
        '
        Me.XrTableCell3.Multiline = True
        Me.XrTableCell3.Name = "XrTableCell3"
        XrSummary11.FormatString = "{0:n0}"
        Me.XrTableCell3.Summary = XrSummary11
        Me.XrTableCell3.Text = "XrTableCell3"
        Me.XrTableCell3.Weight = 1.0R
        '
        'PSAddBindingSource
        '
        Me.PSAddBindingSource.DataSource = GetType(PSReports.ObjectOverrides.PSADD)
        '
        'WGDBindingSource
        '
        Me.WGDBindingSource.DataSource = GetType(LorbeZo.ReportObjects.MemberSessions.WGDMS)
        Me.WGDBindingSource.Name = "WGDBindingSource"
        '
        'rptMemberSessions
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.TopMargin, Me.BottomMargin, Me.ReportHeader, Me.GroupHeader1, Me.Detail, Me.GroupFooter2, Me.ReportFooter, Me.PageHeader})
        Me.CalculatedFields.AddRange(New DevExpress.XtraReports.UI.CalculatedField() {Me.CalculatedField1, Me.CalculatedField2, Me.CalculatedField3, Me.AverageBetReportTotal})
        Me.ComponentStorage.AddRange(New System.ComponentModel.IComponent() {Me.WGDBindingSource, Me.PSAddBindingSource})
        Me.DataSource = Me.WGDBindingSource
        Me.Font = New DevExpress.Drawing.DXFont("Arial", 9.75!)
        Me.Landscape = True
        Me.Margins = New DevExpress.Drawing.DXMargins(11.0!, 11.0!, 0.0!, 31.96678!)
        Me.PageHeight = 850
        Me.PageWidth = 1100
        Me.ParameterPanelLayoutItems.AddRange(New DevExpress.XtraReports.Parameters.ParameterPanelLayoutItem() {New DevExpress.XtraReports.Parameters.ParameterLayoutItem(Me.LastWgd_ID, DevExpress.XtraReports.Parameters.Orientation.Horizontal), New DevExpress.XtraReports.Parameters.ParameterLayoutItem(Me.ColourValue, DevExpress.XtraReports.Parameters.Orientation.Horizontal)})
        Me.Parameters.AddRange(New DevExpress.XtraReports.Parameters.Parameter() {Me.LastWgd_ID, Me.ColourValue})
        Me.StyleSheet.AddRange(New DevExpress.XtraReports.UI.XRControlStyle() {Me.Title, Me.GroupCaption1, Me.GroupData1, Me.DetailCaption1, Me.DetailData1, Me.GroupFooterBackground3, Me.DetailData3_Odd, Me.TotalCaption1, Me.TotalData1, Me.TotalBackground1, Me.GrandTotalCaption1, Me.GrandTotalData1, Me.GrandTotalBackground1, Me.PageInfo})
        Me.Version = "24.2"
        Watermark1.Id = "Watermark1"
        Me.Watermarks.AddRange(New DevExpress.XtraPrinting.Drawing.Watermark() {Watermark1})
        CType(Me.XrTable3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tableDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xrtGroupfooter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrTReportFooter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xrtTablePageHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PSAddBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WGDBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
    Friend WithEvents pageInfo1 As DevExpress.XtraReports.UI.XRPageInfo
    Friend WithEvents pageInfo2 As DevExpress.XtraReports.UI.XRPageInfo
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents lbHeader As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents GroupHeader1 As DevExpress.XtraReports.UI.GroupHeaderBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents GroupFooter2 As DevExpress.XtraReports.UI.GroupFooterBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents WGDBindingSource As DevExpress.DataAccess.ObjectBinding.ObjectDataSource
    Friend WithEvents Title As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents GroupCaption1 As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents GroupData1 As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents DetailCaption1 As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents DetailData1 As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents GroupFooterBackground3 As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents DetailData3_Odd As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents TotalCaption1 As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents TotalData1 As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents TotalBackground1 As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents GrandTotalCaption1 As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents GrandTotalData1 As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents GrandTotalBackground1 As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents PageInfo As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents PSAddBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents tableDetail As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents tableRowDetail As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCellupdateTime As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents xrlLosspercentage As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlDate As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents CalculatedField1 As DevExpress.XtraReports.UI.CalculatedField
    Friend WithEvents CalculatedField2 As DevExpress.XtraReports.UI.CalculatedField
    Friend WithEvents CalculatedField3 As DevExpress.XtraReports.UI.CalculatedField
    Friend WithEvents AverageBetReportTotal As DevExpress.XtraReports.UI.CalculatedField
    Friend WithEvents LastWgd_ID As DevExpress.XtraReports.Parameters.Parameter
    Friend WithEvents ColourValue As DevExpress.XtraReports.Parameters.Parameter
    Friend WithEvents XrPanelReportH As DevExpress.XtraReports.UI.XRPanel
    Friend WithEvents xrlGamesPlayed As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlTimeAtMachineDesc As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlfundsin As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlMemberName As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlmemberId As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTable3 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents xrTRUnknown As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell13 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell14 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableRow4 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell16 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell17 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents PageHeader As DevExpress.XtraReports.UI.PageHeaderBand
    Friend WithEvents XrTableCell35 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell36 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents xrtccardout As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell38 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents xrtGroupfooter As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell21 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTReportFooter As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow2 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell12 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents xrtTablePageHeader As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow3 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell1 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell2 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell3 As DevExpress.XtraReports.UI.XRTableCell
End Class
