<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class rptPSAllAlerts
    Inherits DevExpress.XtraReports.UI.XtraReport

    'Required by the Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Designer
    'It can be modified using the Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Designer
    'NOTE: The following procedure is required by the Report Designer
    'It can be modified using the Report Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        TopMargin = New DevExpress.XtraReports.UI.TopMarginBand()
        BottomMargin = New DevExpress.XtraReports.UI.BottomMarginBand()
        pageInfo1 = New DevExpress.XtraReports.UI.XRPageInfo()
        pageInfo2 = New DevExpress.XtraReports.UI.XRPageInfo()
        ReportHeader = New DevExpress.XtraReports.UI.ReportHeaderBand()
        xrlNoData = New DevExpress.XtraReports.UI.XRLabel()
        XrDateTime = New DevExpress.XtraReports.UI.XRLabel()
        xrTitle = New DevExpress.XtraReports.UI.XRLabel()
        GroupHeader1 = New DevExpress.XtraReports.UI.GroupHeaderBand()
        table1 = New DevExpress.XtraReports.UI.XRTable()
        tableRow1 = New DevExpress.XtraReports.UI.XRTableRow()
        tableCell2 = New DevExpress.XtraReports.UI.XRTableCell()
        Detail = New DevExpress.XtraReports.UI.DetailBand()
        table3 = New DevExpress.XtraReports.UI.XRTable()
        tableRow3 = New DevExpress.XtraReports.UI.XRTableRow()
        XrTableCell2 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell25 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell23 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell21 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell7 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell3 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell5 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell6 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell8 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell9 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell10 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell11 = New DevExpress.XtraReports.UI.XRTableCell()
        GroupFooter1 = New DevExpress.XtraReports.UI.GroupFooterBand()
        label2 = New DevExpress.XtraReports.UI.XRLabel()
        ReportFooter = New DevExpress.XtraReports.UI.ReportFooterBand()
        Title = New DevExpress.XtraReports.UI.XRControlStyle()
        GroupCaption1 = New DevExpress.XtraReports.UI.XRControlStyle()
        GroupData1 = New DevExpress.XtraReports.UI.XRControlStyle()
        DetailCaption1 = New DevExpress.XtraReports.UI.XRControlStyle()
        DetailData1 = New DevExpress.XtraReports.UI.XRControlStyle()
        GroupFooterBackground3 = New DevExpress.XtraReports.UI.XRControlStyle()
        DetailData3_Odd = New DevExpress.XtraReports.UI.XRControlStyle()
        TotalCaption1 = New DevExpress.XtraReports.UI.XRControlStyle()
        TotalData1 = New DevExpress.XtraReports.UI.XRControlStyle()
        TotalBackground1 = New DevExpress.XtraReports.UI.XRControlStyle()
        GrandTotalCaption1 = New DevExpress.XtraReports.UI.XRControlStyle()
        GrandTotalData1 = New DevExpress.XtraReports.UI.XRControlStyle()
        GrandTotalBackground1 = New DevExpress.XtraReports.UI.XRControlStyle()
        PageInfo = New DevExpress.XtraReports.UI.XRControlStyle()
        PageHeader = New DevExpress.XtraReports.UI.PageHeaderBand()
        table2 = New DevExpress.XtraReports.UI.XRTable()
        tableRow2 = New DevExpress.XtraReports.UI.XRTableRow()
        XrTableCell1 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell24 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell22 = New DevExpress.XtraReports.UI.XRTableCell()
        tableCell4 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell12 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell13 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell15 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell16 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell17 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell18 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell19 = New DevExpress.XtraReports.UI.XRTableCell()
        XrTableCell20 = New DevExpress.XtraReports.UI.XRTableCell()
        ObjectDataSource1 = New DevExpress.DataAccess.ObjectBinding.ObjectDataSource(components)
        CType(table1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(table3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(table2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ObjectDataSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TopMargin
        '
        TopMargin.HeightF = 9.375F
        TopMargin.Name = "TopMargin"
        '
        'BottomMargin
        '
        BottomMargin.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {pageInfo1, pageInfo2})
        BottomMargin.HeightF = 47.12499F
        BottomMargin.Name = "BottomMargin"
        '
        'pageInfo1
        '
        pageInfo1.LocationFloat = New DevExpress.Utils.PointFloat(0F, 10.00001F)
        pageInfo1.Name = "pageInfo1"
        pageInfo1.PageInfo = DevExpress.XtraPrinting.PageInfo.DateTime
        pageInfo1.SizeF = New System.Drawing.SizeF(325F, 23F)
        pageInfo1.StyleName = "PageInfo"
        '
        'pageInfo2
        '
        pageInfo2.LocationFloat = New DevExpress.Utils.PointFloat(787.9999F, 10.00001F)
        pageInfo2.Name = "pageInfo2"
        pageInfo2.SizeF = New System.Drawing.SizeF(335.0002F, 23F)
        pageInfo2.StyleName = "PageInfo"
        pageInfo2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        pageInfo2.TextFormatString = "Page {0} of {1}"
        '
        'ReportHeader
        '
        ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {xrlNoData, XrDateTime, xrTitle})
        ReportHeader.HeightF = 82.76367F
        ReportHeader.Name = "ReportHeader"
        '
        'xrlNoData
        '
        xrlNoData.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 14.25F, DevExpress.Drawing.DXFontStyle.Bold)
        xrlNoData.LocationFloat = New DevExpress.Utils.PointFloat(0.0001907349F, 58.56934F)
        xrlNoData.Name = "xrlNoData"
        xrlNoData.SizeF = New System.Drawing.SizeF(1123F, 24.19433F)
        xrlNoData.StyleName = "Title"
        xrlNoData.StylePriority.UseFont = False
        xrlNoData.StylePriority.UseTextAlignment = False
        xrlNoData.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        xrlNoData.Visible = False
        '
        'XrDateTime
        '
        XrDateTime.Font = New DevExpress.Drawing.DXFont("Arial Narrow", 14.25F, DevExpress.Drawing.DXFontStyle.Bold)
        XrDateTime.LocationFloat = New DevExpress.Utils.PointFloat(0F, 28.19F)
        XrDateTime.Name = "XrDateTime"
        XrDateTime.SizeF = New System.Drawing.SizeF(1123F, 24.19433F)
        XrDateTime.StyleName = "Title"
        XrDateTime.StylePriority.UseFont = False
        XrDateTime.StylePriority.UseTextAlignment = False
        XrDateTime.Text = "Date Time"
        XrDateTime.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'xrTitle
        '
        xrTitle.CanShrink = True
        xrTitle.Font = New DevExpress.Drawing.DXFont("Arial", 15.75F, DevExpress.Drawing.DXFontStyle.Bold)
        xrTitle.ForeColor = System.Drawing.Color.Teal
        xrTitle.LocationFloat = New DevExpress.Utils.PointFloat(0F, 0F)
        xrTitle.Name = "xrTitle"
        xrTitle.SizeF = New System.Drawing.SizeF(1123F, 24.19433F)
        xrTitle.StyleName = "Title"
        xrTitle.StylePriority.UseFont = False
        xrTitle.StylePriority.UseForeColor = False
        xrTitle.StylePriority.UseTextAlignment = False
        xrTitle.Text = "Report Title"
        xrTitle.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
        '
        'GroupHeader1
        '
        GroupHeader1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {table1})
        GroupHeader1.GroupFields.AddRange(New DevExpress.XtraReports.UI.GroupField() {New DevExpress.XtraReports.UI.GroupField("SiteName", DevExpress.XtraReports.UI.XRColumnSortOrder.Ascending)})
        GroupHeader1.GroupUnion = DevExpress.XtraReports.UI.GroupUnion.WithFirstDetail
        GroupHeader1.HeightF = 27.00001F
        GroupHeader1.Level = 1
        GroupHeader1.Name = "GroupHeader1"
        '
        'table1
        '
        table1.LocationFloat = New DevExpress.Utils.PointFloat(0F, 2.000014F)
        table1.Name = "table1"
        table1.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {tableRow1})
        table1.SizeF = New System.Drawing.SizeF(1123F, 25F)
        '
        'tableRow1
        '
        tableRow1.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {tableCell2})
        tableRow1.Name = "tableRow1"
        tableRow1.Weight = 1R
        '
        'tableCell2
        '
        tableCell2.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[SiteName]")})
        tableCell2.ForeColor = System.Drawing.Color.Black
        tableCell2.Name = "tableCell2"
        tableCell2.StyleName = "DetailData1"
        tableCell2.Weight = 17245980.54519219R
        '
        'Detail
        '
        Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {table3})
        Detail.HeightF = 25.62498F
        Detail.Name = "Detail"
        Detail.SnapLinePadding = New DevExpress.XtraPrinting.PaddingInfo(5, 5, 5, 5, 100.0!)
        '
        'table3
        '
        table3.LocationFloat = New DevExpress.Utils.PointFloat(0F, 0F)
        table3.Name = "table3"
        table3.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {tableRow3})
        table3.SizeF = New System.Drawing.SizeF(1096.677F, 25F)
        '
        'tableRow3
        '
        tableRow3.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {XrTableCell2, XrTableCell25, XrTableCell23, XrTableCell21, XrTableCell7, XrTableCell3, XrTableCell5, XrTableCell6, XrTableCell8, XrTableCell9, XrTableCell10, XrTableCell11})
        tableRow3.Name = "tableRow3"
        tableRow3.Weight = 11.5R
        '
        'XrTableCell2
        '
        XrTableCell2.Borders = DevExpress.XtraPrinting.BorderSide.None
        XrTableCell2.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[GMID]")})
        XrTableCell2.Name = "XrTableCell2"
        XrTableCell2.StyleName = "DetailData1"
        XrTableCell2.StylePriority.UseBorders = False
        XrTableCell2.StylePriority.UseForeColor = False
        XrTableCell2.StylePriority.UseTextAlignment = False
        XrTableCell2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrTableCell2.Weight = 0.090376671889720078R
        '
        'XrTableCell25
        '
        XrTableCell25.Borders = DevExpress.XtraPrinting.BorderSide.None
        XrTableCell25.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[MachineId]")})
        XrTableCell25.Multiline = True
        XrTableCell25.Name = "XrTableCell25"
        XrTableCell25.StyleName = "DetailData1"
        XrTableCell25.StylePriority.UseBorders = False
        XrTableCell25.StylePriority.UseForeColor = False
        XrTableCell25.StylePriority.UseTextAlignment = False
        XrTableCell25.Text = "XrTableCell25"
        XrTableCell25.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrTableCell25.Weight = 0.12986695872868026R
        '
        'XrTableCell23
        '
        XrTableCell23.Borders = DevExpress.XtraPrinting.BorderSide.None
        XrTableCell23.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[AlertName]")})
        XrTableCell23.Multiline = True
        XrTableCell23.Name = "XrTableCell23"
        XrTableCell23.StyleName = "DetailData1"
        XrTableCell23.StylePriority.UseBorders = False
        XrTableCell23.StylePriority.UseForeColor = False
        XrTableCell23.StylePriority.UseTextAlignment = False
        XrTableCell23.Text = "XrTableCell23"
        XrTableCell23.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrTableCell23.Weight = 0.3627514200071839R
        '
        'XrTableCell21
        '
        XrTableCell21.Borders = DevExpress.XtraPrinting.BorderSide.None
        XrTableCell21.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[UpdateTime]")})
        XrTableCell21.Multiline = True
        XrTableCell21.Name = "XrTableCell21"
        XrTableCell21.StyleName = "DetailData1"
        XrTableCell21.StylePriority.UseBorders = False
        XrTableCell21.StylePriority.UseForeColor = False
        XrTableCell21.StylePriority.UseTextAlignment = False
        XrTableCell21.Text = "XrTableCell21"
        XrTableCell21.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrTableCell21.TextFormatString = "{0:dd/MM/yyyy HH:mm:ss}"
        XrTableCell21.Weight = 0.24544659368511873R
        '
        'XrTableCell7
        '
        XrTableCell7.Borders = DevExpress.XtraPrinting.BorderSide.None
        XrTableCell7.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[MemberId]")})
        XrTableCell7.Multiline = True
        XrTableCell7.Name = "XrTableCell7"
        XrTableCell7.StyleName = "DetailData1"
        XrTableCell7.StylePriority.UseBorders = False
        XrTableCell7.StylePriority.UseTextAlignment = False
        XrTableCell7.Text = "XrTableCell7"
        XrTableCell7.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrTableCell7.TextFormatString = "{0:d/MM/yyyy h:mm tt}"
        XrTableCell7.Weight = 0.13523963848193452R
        '
        'XrTableCell3
        '
        XrTableCell3.Borders = DevExpress.XtraPrinting.BorderSide.None
        XrTableCell3.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[MemberName]")})
        XrTableCell3.Multiline = True
        XrTableCell3.Name = "XrTableCell3"
        XrTableCell3.StyleName = "DetailData1"
        XrTableCell3.StylePriority.UseBorders = False
        XrTableCell3.StylePriority.UseTextAlignment = False
        XrTableCell3.Text = "XrTableCell3"
        XrTableCell3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrTableCell3.Weight = 0.14841597739345036R
        '
        'XrTableCell5
        '
        XrTableCell5.Borders = DevExpress.XtraPrinting.BorderSide.None
        XrTableCell5.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[MinutesMachine]")})
        XrTableCell5.Multiline = True
        XrTableCell5.Name = "XrTableCell5"
        XrTableCell5.StyleName = "DetailData1"
        XrTableCell5.StylePriority.UseBorders = False
        XrTableCell5.StylePriority.UseTextAlignment = False
        XrTableCell5.Text = "XrTableCell5"
        XrTableCell5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrTableCell5.Weight = 0.13305552371568882R
        '
        'XrTableCell6
        '
        XrTableCell6.Borders = DevExpress.XtraPrinting.BorderSide.None
        XrTableCell6.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[Loss_Percentage]")})
        XrTableCell6.Multiline = True
        XrTableCell6.Name = "XrTableCell6"
        XrTableCell6.StyleName = "DetailData1"
        XrTableCell6.StylePriority.UseBorders = False
        XrTableCell6.StylePriority.UseTextAlignment = False
        XrTableCell6.Text = "XrTableCell6"
        XrTableCell6.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrTableCell6.TextFormatString = "{0:0.00%}"
        XrTableCell6.Weight = 0.11061950218669322R
        '
        'XrTableCell8
        '
        XrTableCell8.Borders = DevExpress.XtraPrinting.BorderSide.None
        XrTableCell8.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[GamesPlayed]")})
        XrTableCell8.Multiline = True
        XrTableCell8.Name = "XrTableCell8"
        XrTableCell8.StyleName = "DetailData1"
        XrTableCell8.StylePriority.UseBorders = False
        XrTableCell8.StylePriority.UseTextAlignment = False
        XrTableCell8.Text = "XrTableCell8"
        XrTableCell8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrTableCell8.Weight = 0.11031107155685738R
        '
        'XrTableCell9
        '
        XrTableCell9.Borders = DevExpress.XtraPrinting.BorderSide.None
        XrTableCell9.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[TurnoverDec]")})
        XrTableCell9.Multiline = True
        XrTableCell9.Name = "XrTableCell9"
        XrTableCell9.StyleName = "DetailData1"
        XrTableCell9.StylePriority.UseBorders = False
        XrTableCell9.StylePriority.UseTextAlignment = False
        XrTableCell9.Text = "XrTableCell9"
        XrTableCell9.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrTableCell9.TextFormatString = "{0:#,0.00}"
        XrTableCell9.Weight = 0.13791895149812R
        '
        'XrTableCell10
        '
        XrTableCell10.Borders = DevExpress.XtraPrinting.BorderSide.None
        XrTableCell10.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[Funds_InDec]")})
        XrTableCell10.Multiline = True
        XrTableCell10.Name = "XrTableCell10"
        XrTableCell10.StyleName = "DetailData1"
        XrTableCell10.StylePriority.UseBorders = False
        XrTableCell10.StylePriority.UseTextAlignment = False
        XrTableCell10.Text = "XrTableCell10"
        XrTableCell10.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrTableCell10.TextFormatString = "{0:#,0.00}"
        XrTableCell10.Weight = 0.12739201180581455R
        '
        'XrTableCell11
        '
        XrTableCell11.Borders = DevExpress.XtraPrinting.BorderSide.None
        XrTableCell11.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[GameAndSAPWonDec]")})
        XrTableCell11.Multiline = True
        XrTableCell11.Name = "XrTableCell11"
        XrTableCell11.StyleName = "DetailData1"
        XrTableCell11.StylePriority.UseBorders = False
        XrTableCell11.StylePriority.UseTextAlignment = False
        XrTableCell11.Text = "XrTableCell11"
        XrTableCell11.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        XrTableCell11.TextFormatString = "{0:#,0.00}"
        XrTableCell11.Weight = 0.1339101901077831R
        '
        'GroupFooter1
        '
        GroupFooter1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {label2})
        GroupFooter1.GroupUnion = DevExpress.XtraReports.UI.GroupFooterUnion.WithLastDetail
        GroupFooter1.HeightF = 2.87501F
        GroupFooter1.Name = "GroupFooter1"
        '
        'label2
        '
        label2.Borders = DevExpress.XtraPrinting.BorderSide.None
        label2.LocationFloat = New DevExpress.Utils.PointFloat(0F, 0F)
        label2.Name = "label2"
        label2.SizeF = New System.Drawing.SizeF(1113F, 2.08F)
        label2.StyleName = "GroupFooterBackground3"
        label2.StylePriority.UseBorders = False
        '
        'ReportFooter
        '
        ReportFooter.HeightF = 0F
        ReportFooter.Name = "ReportFooter"
        '
        'Title
        '
        Title.BackColor = System.Drawing.Color.Transparent
        Title.BorderColor = System.Drawing.Color.Black
        Title.Borders = DevExpress.XtraPrinting.BorderSide.None
        Title.BorderWidth = 1F
        Title.Font = New DevExpress.Drawing.DXFont("Arial", 14.25F)
        Title.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer))
        Title.Name = "Title"
        Title.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 6, 0, 0, 100.0!)
        '
        'GroupCaption1
        '
        GroupCaption1.BackColor = System.Drawing.Color.FromArgb(CType(CType(162, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(162, Byte), Integer))
        GroupCaption1.BorderColor = System.Drawing.Color.White
        GroupCaption1.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        GroupCaption1.BorderWidth = 2F
        GroupCaption1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25F, DevExpress.Drawing.DXFontStyle.Bold)
        GroupCaption1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer))
        GroupCaption1.Name = "GroupCaption1"
        GroupCaption1.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 2, 0, 0, 100.0!)
        GroupCaption1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'GroupData1
        '
        GroupData1.BackColor = System.Drawing.Color.FromArgb(CType(CType(162, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(162, Byte), Integer))
        GroupData1.BorderColor = System.Drawing.Color.White
        GroupData1.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        GroupData1.BorderWidth = 2F
        GroupData1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25F, DevExpress.Drawing.DXFontStyle.Bold)
        GroupData1.ForeColor = System.Drawing.Color.White
        GroupData1.Name = "GroupData1"
        GroupData1.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 2, 0, 0, 100.0!)
        GroupData1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'DetailCaption1
        '
        DetailCaption1.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer))
        DetailCaption1.BorderColor = System.Drawing.Color.White
        DetailCaption1.Borders = DevExpress.XtraPrinting.BorderSide.Left
        DetailCaption1.BorderWidth = 2F
        DetailCaption1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25F, DevExpress.Drawing.DXFontStyle.Bold)
        DetailCaption1.ForeColor = System.Drawing.Color.White
        DetailCaption1.Name = "DetailCaption1"
        DetailCaption1.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 6, 0, 0, 100.0!)
        DetailCaption1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'DetailData1
        '
        DetailData1.BorderColor = System.Drawing.Color.Transparent
        DetailData1.Borders = DevExpress.XtraPrinting.BorderSide.Left
        DetailData1.BorderWidth = 2F
        DetailData1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25F)
        DetailData1.ForeColor = System.Drawing.Color.Black
        DetailData1.Name = "DetailData1"
        DetailData1.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 6, 0, 0, 100.0!)
        DetailData1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'GroupFooterBackground3
        '
        GroupFooterBackground3.BackColor = System.Drawing.Color.FromArgb(CType(CType(137, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(137, Byte), Integer))
        GroupFooterBackground3.BorderColor = System.Drawing.Color.White
        GroupFooterBackground3.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        GroupFooterBackground3.BorderWidth = 2F
        GroupFooterBackground3.Font = New DevExpress.Drawing.DXFont("Arial", 8.25F, DevExpress.Drawing.DXFontStyle.Bold)
        GroupFooterBackground3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer))
        GroupFooterBackground3.Name = "GroupFooterBackground3"
        GroupFooterBackground3.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 2, 0, 0, 100.0!)
        GroupFooterBackground3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'DetailData3_Odd
        '
        DetailData3_Odd.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer))
        DetailData3_Odd.BorderColor = System.Drawing.Color.Transparent
        DetailData3_Odd.Borders = DevExpress.XtraPrinting.BorderSide.None
        DetailData3_Odd.BorderWidth = 1F
        DetailData3_Odd.Font = New DevExpress.Drawing.DXFont("Arial", 8.25F)
        DetailData3_Odd.ForeColor = System.Drawing.Color.Black
        DetailData3_Odd.Name = "DetailData3_Odd"
        DetailData3_Odd.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 6, 0, 0, 100.0!)
        DetailData3_Odd.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'TotalCaption1
        '
        TotalCaption1.Borders = DevExpress.XtraPrinting.BorderSide.None
        TotalCaption1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25F, DevExpress.Drawing.DXFontStyle.Bold)
        TotalCaption1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(137, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(137, Byte), Integer))
        TotalCaption1.Name = "TotalCaption1"
        TotalCaption1.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 2, 0, 0, 100.0!)
        TotalCaption1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'TotalData1
        '
        TotalData1.Borders = DevExpress.XtraPrinting.BorderSide.None
        TotalData1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25F, DevExpress.Drawing.DXFontStyle.Bold)
        TotalData1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer))
        TotalData1.Name = "TotalData1"
        TotalData1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 6, 0, 0, 100.0!)
        TotalData1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'TotalBackground1
        '
        TotalBackground1.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer))
        TotalBackground1.BorderColor = System.Drawing.Color.White
        TotalBackground1.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        TotalBackground1.BorderWidth = 2F
        TotalBackground1.Name = "TotalBackground1"
        '
        'GrandTotalCaption1
        '
        GrandTotalCaption1.Borders = DevExpress.XtraPrinting.BorderSide.None
        GrandTotalCaption1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25F, DevExpress.Drawing.DXFontStyle.Bold)
        GrandTotalCaption1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(147, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(147, Byte), Integer))
        GrandTotalCaption1.Name = "GrandTotalCaption1"
        GrandTotalCaption1.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 2, 0, 0, 100.0!)
        GrandTotalCaption1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'GrandTotalData1
        '
        GrandTotalData1.Borders = DevExpress.XtraPrinting.BorderSide.None
        GrandTotalData1.Font = New DevExpress.Drawing.DXFont("Arial", 8.25F, DevExpress.Drawing.DXFontStyle.Bold)
        GrandTotalData1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer))
        GrandTotalData1.Name = "GrandTotalData1"
        GrandTotalData1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 6, 0, 0, 100.0!)
        GrandTotalData1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'GrandTotalBackground1
        '
        GrandTotalBackground1.BackColor = System.Drawing.Color.White
        GrandTotalBackground1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer))
        GrandTotalBackground1.Borders = DevExpress.XtraPrinting.BorderSide.Bottom
        GrandTotalBackground1.BorderWidth = 2F
        GrandTotalBackground1.Name = "GrandTotalBackground1"
        '
        'PageInfo
        '
        PageInfo.Font = New DevExpress.Drawing.DXFont("Arial", 8.25F, DevExpress.Drawing.DXFontStyle.Bold)
        PageInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer))
        PageInfo.Name = "PageInfo"
        PageInfo.Padding = New DevExpress.XtraPrinting.PaddingInfo(6, 6, 0, 0, 100.0!)
        '
        'PageHeader
        '
        PageHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {table2})
        PageHeader.HeightF = 28F
        PageHeader.Name = "PageHeader"
        PageHeader.SnapLinePadding = New DevExpress.XtraPrinting.PaddingInfo(5, 5, 5, 5, 100.0!)
        '
        'table2
        '
        table2.LocationFloat = New DevExpress.Utils.PointFloat(0F, 0F)
        table2.Name = "table2"
        table2.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {tableRow2})
        table2.SizeF = New System.Drawing.SizeF(1096.677F, 28F)
        '
        'tableRow2
        '
        tableRow2.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {XrTableCell1, XrTableCell24, XrTableCell22, tableCell4, XrTableCell12, XrTableCell13, XrTableCell15, XrTableCell16, XrTableCell17, XrTableCell18, XrTableCell19, XrTableCell20})
        tableRow2.Name = "tableRow2"
        tableRow2.Weight = 1R
        '
        'XrTableCell1
        '
        XrTableCell1.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(228, Byte), Integer))
        XrTableCell1.Borders = DevExpress.XtraPrinting.BorderSide.None
        XrTableCell1.Multiline = True
        XrTableCell1.Name = "XrTableCell1"
        XrTableCell1.StyleName = "DetailCaption1"
        XrTableCell1.StylePriority.UseBackColor = False
        XrTableCell1.StylePriority.UseBorders = False
        XrTableCell1.Text = "GMID"
        XrTableCell1.Weight = 0.096867985713794258R
        '
        'XrTableCell24
        '
        XrTableCell24.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(228, Byte), Integer))
        XrTableCell24.Borders = DevExpress.XtraPrinting.BorderSide.None
        XrTableCell24.Multiline = True
        XrTableCell24.Name = "XrTableCell24"
        XrTableCell24.StyleName = "DetailCaption1"
        XrTableCell24.StylePriority.UseBackColor = False
        XrTableCell24.StylePriority.UseBorders = False
        XrTableCell24.Text = "Machine ID"
        XrTableCell24.Weight = 0.13919483738693217R
        '
        'XrTableCell22
        '
        XrTableCell22.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(228, Byte), Integer))
        XrTableCell22.Borders = DevExpress.XtraPrinting.BorderSide.None
        XrTableCell22.Multiline = True
        XrTableCell22.Name = "XrTableCell22"
        XrTableCell22.StyleName = "DetailCaption1"
        XrTableCell22.StylePriority.UseBackColor = False
        XrTableCell22.StylePriority.UseBorders = False
        XrTableCell22.Text = "Alert Name"
        XrTableCell22.Weight = 0.34963395304220274R
        '
        'tableCell4
        '
        tableCell4.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(228, Byte), Integer))
        tableCell4.Name = "tableCell4"
        tableCell4.StyleName = "DetailCaption1"
        tableCell4.StylePriority.UseBackColor = False
        tableCell4.Text = "Alert Time"
        tableCell4.TextFormatString = "{0:dd/MM/yyyy HH:mm:ss}"
        tableCell4.Weight = 0.24658380676322092R
        '
        'XrTableCell12
        '
        XrTableCell12.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(228, Byte), Integer))
        XrTableCell12.Multiline = True
        XrTableCell12.Name = "XrTableCell12"
        XrTableCell12.StyleName = "DetailCaption1"
        XrTableCell12.StylePriority.UseBackColor = False
        XrTableCell12.Text = "Member Id"
        XrTableCell12.Weight = 0.13586631599746166R
        '
        'XrTableCell13
        '
        XrTableCell13.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(228, Byte), Integer))
        XrTableCell13.Multiline = True
        XrTableCell13.Name = "XrTableCell13"
        XrTableCell13.StyleName = "DetailCaption1"
        XrTableCell13.StylePriority.UseBackColor = False
        XrTableCell13.Text = "Member Name"
        XrTableCell13.Weight = 0.14910379260079623R
        '
        'XrTableCell15
        '
        XrTableCell15.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(228, Byte), Integer))
        XrTableCell15.Multiline = True
        XrTableCell15.Name = "XrTableCell15"
        XrTableCell15.StyleName = "DetailCaption1"
        XrTableCell15.StylePriority.UseBackColor = False
        XrTableCell15.Text = "Minutes at Machine"
        XrTableCell15.Weight = 0.13367200657458458R
        '
        'XrTableCell16
        '
        XrTableCell16.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(228, Byte), Integer))
        XrTableCell16.Multiline = True
        XrTableCell16.Name = "XrTableCell16"
        XrTableCell16.StyleName = "DetailCaption1"
        XrTableCell16.StylePriority.UseBackColor = False
        XrTableCell16.Text = "Loss Percent"
        XrTableCell16.Weight = 0.11113225815277382R
        '
        'XrTableCell17
        '
        XrTableCell17.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(228, Byte), Integer))
        XrTableCell17.Multiline = True
        XrTableCell17.Name = "XrTableCell17"
        XrTableCell17.StyleName = "DetailCaption1"
        XrTableCell17.StylePriority.UseBackColor = False
        XrTableCell17.Text = "Games Played"
        XrTableCell17.Weight = 0.11082234570213345R
        '
        'XrTableCell18
        '
        XrTableCell18.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(228, Byte), Integer))
        XrTableCell18.Multiline = True
        XrTableCell18.Name = "XrTableCell18"
        XrTableCell18.StyleName = "DetailCaption1"
        XrTableCell18.StylePriority.UseBackColor = False
        XrTableCell18.Text = "Turnover"
        XrTableCell18.Weight = 0.13855794919306907R
        '
        'XrTableCell19
        '
        XrTableCell19.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(228, Byte), Integer))
        XrTableCell19.Multiline = True
        XrTableCell19.Name = "XrTableCell19"
        XrTableCell19.StyleName = "DetailCaption1"
        XrTableCell19.StylePriority.UseBackColor = False
        XrTableCell19.Text = "Funds in"
        XrTableCell19.Weight = 0.1279824311568744R
        '
        'XrTableCell20
        '
        XrTableCell20.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(228, Byte), Integer))
        XrTableCell20.Multiline = True
        XrTableCell20.Name = "XrTableCell20"
        XrTableCell20.StyleName = "DetailCaption1"
        XrTableCell20.StylePriority.UseBackColor = False
        XrTableCell20.Text = "GamesandSAP Won"
        XrTableCell20.Weight = 0.13453079190504444R
        '
        'ObjectDataSource1
        '
        ObjectDataSource1.DataSource = GetType(ObjectOverrides.PSADD)
        ObjectDataSource1.Name = "ObjectDataSource1"
        '
        'rptPSAllAlerts
        '
        Bands.AddRange(New DevExpress.XtraReports.UI.Band() {TopMargin, BottomMargin, ReportHeader, GroupHeader1, Detail, GroupFooter1, ReportFooter, PageHeader})
        ComponentStorage.AddRange(New System.ComponentModel.IComponent() {ObjectDataSource1})
        DataSource = ObjectDataSource1
        Font = New DevExpress.Drawing.DXFont("Arial", 9.75F)
        Landscape = True
        Margins = New DevExpress.Drawing.DXMargins(20F, 26F, 9.375F, 47.12499F)
        PageHeight = 827
        PageWidth = 1169
        PaperKind = DevExpress.Drawing.Printing.DXPaperKind.A4
        StyleSheet.AddRange(New DevExpress.XtraReports.UI.XRControlStyle() {Title, GroupCaption1, GroupData1, DetailCaption1, DetailData1, GroupFooterBackground3, DetailData3_Odd, TotalCaption1, TotalData1, TotalBackground1, GrandTotalCaption1, GrandTotalData1, GrandTotalBackground1, PageInfo})
        Version = "24.2"
        CType(table1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(table3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(table2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ObjectDataSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
    Friend WithEvents pageInfo1 As DevExpress.XtraReports.UI.XRPageInfo
    Friend WithEvents pageInfo2 As DevExpress.XtraReports.UI.XRPageInfo
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents xrTitle As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents GroupHeader1 As DevExpress.XtraReports.UI.GroupHeaderBand
    Friend WithEvents table1 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents tableRow1 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents tableCell2 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents table3 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents tableRow3 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents GroupFooter1 As DevExpress.XtraReports.UI.GroupFooterBand
    Friend WithEvents label2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents ObjectDataSource1 As DevExpress.DataAccess.ObjectBinding.ObjectDataSource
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
    Friend WithEvents XrDateTime As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTableCell2 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell3 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell7 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell5 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell6 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell8 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell9 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell10 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell11 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents PageHeader As DevExpress.XtraReports.UI.PageHeaderBand
    Friend WithEvents table2 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents tableRow2 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell1 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents tableCell4 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell12 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell13 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell15 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell16 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell17 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell18 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell19 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell20 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell21 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell23 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell22 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell25 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell24 As DevExpress.XtraReports.UI.XRTableCell
    Public WithEvents xrlNoData As DevExpress.XtraReports.UI.XRLabel
End Class
